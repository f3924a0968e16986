' Builds a PDF sheet for the incidence book selected in GridLibroIncidencias, and handles the grid
' clicks and the form's exit and delete buttons. LibroIncidenciasPDF_BU reads the selected row's
' cells into label and value strings. It writes the same header block twice into one A4 document
' with iTextSharp, saves it to a temporary file and hands the file to the shell to open. Clicking
' a cell enables the print button, and CellClick also enables delete, so both actions work on the
' row that holds the first selected cell. CmdEliminar_Click deletes that row's record by its
' first-column value and then reloads the grid.
Imports System.IO
Imports System.Web
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw
Imports ClosedXML.Excel
Imports System.Net.Mail
Imports iTextSharp.text.html
Imports iTextSharp.text.api
Imports iTextSharp.text.codec
Partial Public Class C_LibroIncidencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each field is a pair: a fixed bold label (the names without _Texto) and a value (the _Texto
    ''' names) taken from the selected grid row. Every value starts as an empty string, so a NULL
    ''' column prints nothing instead of failing. Everything runs inside one Try; any exception is
    ''' logged and no PDF is opened.
    ''' </summary>
    Private Sub LibroIncidenciasPDF_BU()
        Dim Titulo1 As String = "LIBRO DE INCIDENCIAS"
        Dim Contrato As String = "Contrato "
        Dim ContratoCodigo As String = TxtContrato.Text
        Dim Plan_Seguridad_Salud_Obra = "Plan de seguridad y salud en las obras de construcción"
        Dim Codigo_Contrato_Fecha As String
        Dim Codigo_Contrato_Obra As String = "Obra "
        Dim Codigo_Contrato_Obra_Texto As String
        Dim Codigo_Contrato_Localizacion As String = "Localización y Situación "
        Dim Codigo_Contrato_Localizacion_Texto As String
        Dim Codigo_Contrato_Promotor As String = "Promotor "
        Dim Codigo_Contrato_Promotor_Texto As String
        Dim Codigo_Contrato_Autor_Proyecto_Ejecucion As String = "Autor del proyecto de Ejecución "
        Dim Codigo_Contrato_Autor_Proyecto_Ejecucion_Texto As String
        Dim Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto As String = "Coordinador en Materia de Seguridad y Salud durante la elaboración del proyecto"
        Dim Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto_Texto As String
        Dim Codigo_Contrato_Direccion_Facultativa As String = "Dirección Facultativa"
        Dim Codigo_Contrato_Direccion_Facultativa_Texto As String
        Dim Codigo_Contrato_Autor_Estudio_Seguridad_Salud As String = "Autor del Estudio de Seguridad y Salud, o del Estado Básico "
        Dim Codigo_Contrato_Autor_Plan_Seguridad_Salud As String = "Autor del Plan de Seguridad y Salud en el Trabajo "
        Dim Codigo_Contrato_Autor_Plan_Seguridad_Salud_Texto As String
        Dim Codigo_Contrato_Coordinador_Seguridad_Salud_Obra As String = "Coordinador de Seguridad y Salud durante la ejecución de la obra "
        Dim Codigo_Contrato_Coordinador_Seguridad_Salud_Obra_Texto As String
        Dim Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud As String = "Contratista Titular del Plan de Seguridad y Salud "
        Dim Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud_Texto As String
        Dim Codigo_Contrato_Libro_Numero As String = "Libro Nº "
        Dim Codigo_Contrato_Libro_Numero_Texto As String
        Dim Codigo_Contrato_Colegio_Profesional As String = "Colegio Profesional "
        Dim Codigo_Contrato_Colegio_Profesional_Texto As String
        Dim Codigo_Contrato_Oficina_Supervision_Proyectos As String = "Oficina de Supervisión de Proyectos (u órgano equivalente)"
        Dim Codigo_Contrato_Recibi As String = "Recibí"
        Dim Codigo_Contrato_Sello As String = "Sello"
        Codigo_Contrato_Fecha = ""
        Codigo_Contrato_Obra_Texto = ""
        Codigo_Contrato_Localizacion_Texto = ""
        Codigo_Contrato_Promotor_Texto = ""
        Codigo_Contrato_Autor_Proyecto_Ejecucion_Texto = ""
        Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto_Texto = ""
        Codigo_Contrato_Direccion_Facultativa_Texto = ""
        Dim Codigo_Contrato_Autor_Estudio_Seguridad_Salud_Texto = ""
        Codigo_Contrato_Autor_Plan_Seguridad_Salud_Texto = ""
        Codigo_Contrato_Coordinador_Seguridad_Salud_Obra_Texto = ""
        Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud_Texto = ""
        Codigo_Contrato_Libro_Numero_Texto = ""
        ' This value is built from G_ProvinciaColegio and never read from the grid, so it is never
        ' empty. That is why its paragraph further down pulls itself up without checking.
        Codigo_Contrato_Colegio_Profesional_Texto = "COAAT " & G_ProvinciaColegio
        Try

            ' With no rows, the method does nothing: no file is created and no message is shown.
            If GridLibroIncidencias.RowCount > 0 Then
                Dim LiCodigo As Long
                ' Despite its name, LiCodigo is the row index of the first selected cell, not a
                ' record code. If nothing is selected, SelectedCells(0) throws, and the Catch
                ' below logs the error.
                LiCodigo = GridLibroIncidencias.SelectedCells(0).RowIndex
                ' Each column is copied only when it is not DBNull, which is what a data-bound
                ' grid shows for NULL. Otherwise the empty default stays in place.
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("lifecha").Value) = False Then
                    ' The backslash keeps "d" literal, so the pattern gives day, "de", full month
                    ' name, "de", four-digit year. The month name follows the current culture.
                    Codigo_Contrato_Fecha = Format(GridLibroIncidencias.Rows(LiCodigo).Cells("lifecha").Value, "dd \de MMMM \de yyyy")
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("liobra").Value) = False Then
                    Codigo_Contrato_Obra_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("liobra").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("lidireccion").Value) = False Then
                    Codigo_Contrato_Localizacion_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("lidireccion").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("lipromotor").Value) = False Then
                    Codigo_Contrato_Promotor_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("lipromotor").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("liproyectista").Value) = False Then
                    Codigo_Contrato_Autor_Proyecto_Ejecucion_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("liproyectista").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("licoordinadorproyecto").Value) = False Then
                    Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("licoordinadorproyecto").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("lidirectorobra").Value) = False Then
                    Codigo_Contrato_Direccion_Facultativa_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("lidirectorobra").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("liautor").Value) = False Then
                    ' The Estudio author comes from liautor, while the Plan author and the
                    ' contractor title holder further down both read licontratista. Those two
                    ' lines therefore print the same text.
                    Codigo_Contrato_Autor_Estudio_Seguridad_Salud_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("liautor").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("licontratista").Value) = False Then
                    Codigo_Contrato_Autor_Plan_Seguridad_Salud_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("licontratista").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("licoordinador").Value) = False Then
                    Codigo_Contrato_Coordinador_Seguridad_Salud_Obra_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("licoordinador").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("licontratista").Value) = False Then
                    Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("licontratista").Value
                End If
                If IsDBNull(GridLibroIncidencias.Rows(LiCodigo).Cells("linumero").Value) = False Then
                    Codigo_Contrato_Libro_Numero_Texto = GridLibroIncidencias.Rows(LiCodigo).Cells("linumero").Value
                End If

                ' NuevoFicheroTemporal returns the path that is both written here and later opened
                ' with Process.Start.
                Dim fichero = NuevoFicheroTemporal("pdf")
                Dim documento As New Document(PageSize.A4, 36, 36, 36, 36) '36 = 0.5", 72 = 1", 28.3 = 1cm
                ' GetInstance links the writer to the document and the stream. FileShare.None
                ' keeps the file locked until documento.Close releases it. Open must come before
                ' any Add.
                Dim escritor As PdfWriter = PdfWriter.GetInstance(documento, New FileStream(fichero, FileMode.Create, FileAccess.Write, FileShare.None))
                documento.Open()

                ' An empty paragraph plus a NEWLINE push the title a little below the top margin.
                Dim parrafo As New Paragraph(15, "")
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                documento.Add(Chunk.NEWLINE)

                parrafo = New Paragraph(15, Titulo1, Arial_18b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' Every paragraph uses a 15-point leading. A SpacingBefore of -15 lifts this one
                ' back onto the title's line, and IndentationLeft 250 starts it to the right of
                ' the title text.
                parrafo = New Paragraph(15, Contrato, Arial_15b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 250
                documento.Add(parrafo)

                ' The contract code also goes back onto the title line, starting at 330 points,
                ' just after the "Contrato " label.
                parrafo = New Paragraph(15, ContratoCodigo, Arial_12)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 330
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Plan_Seguridad_Salud_Obra, Arial_15b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingAfter = 5
                documento.Add(parrafo)

                ' The previous paragraph used 15 of leading plus SpacingAfter 5, so -20 puts the
                ' date on the subtitle's line. Right alignment inside the 380-point indent pins it
                ' to the right margin.
                parrafo = New Paragraph(15, Codigo_Contrato_Fecha, Arial_12)
                parrafo.Alignment = Element.ALIGN_RIGHT
                parrafo.SpacingBefore = -20
                parrafo.IndentationLeft = 380
                documento.Add(parrafo)

                ' The arguments are a 1.5-point line across 100% of the width, centred. The -2
                ' offset draws it 2 points below the baseline, under the subtitle and date.
                Dim PlanDeObra = New LineSeparator(1.5, 100, ColorNegro, Element.ALIGN_CENTER, -2)
                documento.Add(PlanDeObra)

                parrafo = New Paragraph(15, Codigo_Contrato_Obra, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' Label and value share one line only when the value has text. The -15 lifts the
                ' value onto the label's line, and the indent (35 here) is set just past the end
                ' of the label. An empty value keeps its normal spacing, so nothing is laid over
                ' the label.
                parrafo = New Paragraph(15, Codigo_Contrato_Obra_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Obra_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 35
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Localizacion, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' Same label/value pattern as above. Each indent matches its own label's length,
                ' for example 120 for the location label and 50 for the promoter label.
                parrafo = New Paragraph(15, Codigo_Contrato_Localizacion_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Localizacion_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 120
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Promotor, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Promotor_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Promotor_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 50
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Proyecto_Ejecucion, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Proyecto_Ejecucion_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Autor_Proyecto_Ejecucion_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 150
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' This label is long, so the value is not pulled up. It prints on the next line
                ' with a 10-point indent.
                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.IndentationLeft = 10
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Direccion_Facultativa, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' The Dirección Facultativa value also goes on its own line, indented 10 points,
                ' with no check for empty text.
                parrafo = New Paragraph(15, Codigo_Contrato_Direccion_Facultativa_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.IndentationLeft = 10
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Estudio_Seguridad_Salud, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' The 280-point indent clears the long Estudio label, so the value ends up on the
                ' label's line.
                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Estudio_Seguridad_Salud_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Autor_Estudio_Seguridad_Salud_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 280
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Plan_Seguridad_Salud, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' The Plan author (230) and coordinator (300) indents each match how long their
                ' own labels are.
                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Plan_Seguridad_Salud_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Autor_Plan_Seguridad_Salud_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 230
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Seguridad_Salud_Obra, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Seguridad_Salud_Obra_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Coordinador_Seguridad_Salud_Obra_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 300
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 230
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Libro_Numero, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Libro_Numero_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Libro_Numero_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 40
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Colegio_Profesional, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' The value here is never empty, so the -15 pull-up is applied without a check.
                ' The 90-point indent clears "Colegio Profesional ".
                parrafo = New Paragraph(15, Codigo_Contrato_Colegio_Profesional_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 90
                documento.Add(parrafo)

                ' This label has no value paragraph, so it stands alone as the last line of the
                ' block.
                parrafo = New Paragraph(15, Codigo_Contrato_Oficina_Supervision_Proyectos, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                'FIRMAS
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                ' "Recibí" at 50 points and "Sello" at 350 (lifted by -15) share one line, making
                ' two signature spaces side by side.
                parrafo = New Paragraph(15, Codigo_Contrato_Recibi, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.IndentationLeft = 50
                documento.Add(parrafo)
                parrafo = New Paragraph(15, Codigo_Contrato_Sello, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 350
                documento.Add(parrafo)

                ' Blank lines (five here, then an empty paragraph and six more) leave room for
                ' signatures before the second copy. If the rest does not fit on the page, iText
                ' carries it onto a new page.
                For I = 0 To 4
                    documento.Add(Chunk.NEWLINE)
                Next
                parrafo = New Paragraph(15, "")
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                ' From here down, the first block is repeated with the same texts, fonts, indents
                ' and spacing. Any layout change must be made in both copies to keep them the
                ' same.
                parrafo = New Paragraph(15, Titulo1, Arial_18b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Contrato, Arial_15b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 250
                documento.Add(parrafo)

                parrafo = New Paragraph(15, ContratoCodigo, Arial_12)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 330
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Plan_Seguridad_Salud_Obra, Arial_15b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingAfter = 5
                documento.Add(parrafo)

                ' Same -20 pull-up as in the first copy, offsetting the subtitle's 15 leading and
                ' 5 SpacingAfter.
                parrafo = New Paragraph(15, Codigo_Contrato_Fecha, Arial_12)
                parrafo.Alignment = Element.ALIGN_RIGHT
                parrafo.SpacingBefore = -20
                parrafo.IndentationLeft = 380
                documento.Add(parrafo)

                ' The separator variable is reused here; the new instance has the same width,
                ' length, colour and offset as the first one.
                PlanDeObra = New LineSeparator(1.5, 100, ColorNegro, Element.ALIGN_CENTER, -2)
                documento.Add(PlanDeObra)

                parrafo = New Paragraph(15, Codigo_Contrato_Obra, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Obra_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Obra_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 35
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Localizacion, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Localizacion_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Localizacion_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 120
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Promotor, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Promotor_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Promotor_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 50
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Proyecto_Ejecucion, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' As in the first copy, the value goes onto the label's line only when it has
                ' text.
                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Proyecto_Ejecucion_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Autor_Proyecto_Ejecucion_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 150
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' As in the first copy, this value prints on its own line with a 10-point indent
                ' and no pull-up.
                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Materia_Seguridad_Salud_Proyecto_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.IndentationLeft = 10
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Direccion_Facultativa, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Direccion_Facultativa_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.IndentationLeft = 10
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Estudio_Seguridad_Salud, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Estudio_Seguridad_Salud_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Autor_Estudio_Seguridad_Salud_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 280
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Plan_Seguridad_Salud, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Autor_Plan_Seguridad_Salud_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Autor_Plan_Seguridad_Salud_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 230
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Seguridad_Salud_Obra, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Coordinador_Seguridad_Salud_Obra_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Coordinador_Seguridad_Salud_Obra_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 300
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Contratista_Titular_Plan_Seguridad_Salud_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 230
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Libro_Numero, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Libro_Numero_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                If Not Codigo_Contrato_Libro_Numero_Texto = "" Then
                    parrafo.SpacingBefore = -15
                End If
                parrafo.IndentationLeft = 40
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Colegio_Profesional, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                ' This value is never empty, so it is lifted onto its label's line without a
                ' check.
                parrafo = New Paragraph(15, Codigo_Contrato_Colegio_Profesional_Texto, Arial_10)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 90
                documento.Add(parrafo)

                parrafo = New Paragraph(15, Codigo_Contrato_Oficina_Supervision_Proyectos, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                documento.Add(parrafo)

                'FIRMAS
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                ' Signature line of the second copy, with the same 50 and 350 point positions as
                ' the first.
                parrafo = New Paragraph(15, Codigo_Contrato_Recibi, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.IndentationLeft = 50
                documento.Add(parrafo)
                parrafo = New Paragraph(15, Codigo_Contrato_Sello, Arial_10b)
                parrafo.Alignment = Element.ALIGN_LEFT
                parrafo.SpacingBefore = -15
                parrafo.IndentationLeft = 350
                documento.Add(parrafo)
                documento.Add(Chunk.NEWLINE)
                ' Close writes out the finished PDF and closes the FileStream. That has to happen
                ' before the shell opens the file, or the viewer would find it incomplete or
                ' locked.
                escritor.Flush()
                documento.Close()

                escritor = Nothing
                documento = Nothing

                ' The shell opens the file with whatever program is registered for .pdf.
                System.Diagnostics.Process.Start(fichero)
            End If
        Catch ex As Exception
            ' Errors are only logged, under the fixed code "Incidencia-XX" with the method name.
            ' The user gets no message and no PDF opens.
            AlmacenarERROR("Incidencia-XX", ex.Message, "C_LibroIncidencias - LibroIncidenciasPDF_BU", False)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking any cell selects a row, so the print and delete buttons both get a row to work on.
    ''' </summary>
    Private Sub GridLibroIncidencias_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridLibroIncidencias.CellClick
        cmdImprimir.Enabled = True
        CmdEliminar.Enabled = True
    End Sub

    ''' <summary>
    ''' A content click also makes a row current, but here only printing is enabled.
    ''' </summary>
    Private Sub GridLibroIncidencias_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridLibroIncidencias.CellContentClick
        cmdImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Closes the form in response to the exit button.
    ''' </summary>
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The confirmation shows column 1 of the selected row, and the DELETE uses column 0. Both come
    ''' from the row that holds the first selected cell.
    ''' </summary>
    Private Sub CmdEliminar_Click(sender As Object, e As EventArgs) Handles CmdEliminar.Click

        ' With an empty grid the click does nothing and shows no message.
        If GridLibroIncidencias.RowCount > 0 Then
            Dim LiCodigo As Long
            Try
                LiCodigo = GridLibroIncidencias.SelectedCells(0).RowIndex
                If MsgBox("Va a eliminar el libro de incidencia: " & GridLibroIncidencias.Rows(LiCodigo).Cells(1).Value, MsgBoxStyle.OkCancel, "Eliminar Libro Incidencia") = MsgBoxResult.Ok Then
                    ' CLng turns the key into a Long before it goes into the SQL, so the statement
                    ' gets a numeric literal. A value that is not numeric throws and ends up in
                    ' the Catch.
                    Dim SqlLibroIncidencia = "DELETE FROM LibroIncidencias WHERE licodigo=" & CLng(GridLibroIncidencias.Rows(LiCodigo).Cells(0).Value)
                    ' LanzarSQL runs the statement on the connection named "cn".
                    LanzarSQL(SqlLibroIncidencia, "cn")
                    ' Reloading the grid drops the deleted row. The message is set only after the
                    ' delete and the reload have both run without an exception.
                    CargarGridLibroIncidencias()
                    LblMensajes.Text = "LIBRO INCIDENCIA ELIMINADO CORRECTAMENTE"
                    LblMensajes.Visible = True
                End If
            Catch ex As Exception
                ' On any failure, whether in the index, the conversion, the SQL or the reload, the
                ' user sees a message and a beep, and the error is logged.
                LblMensajes.Text = "No se ha podido eliminar"
                LblMensajes.Visible = True
                AlmacenarERROR("Incidencia-XX", ex.Message, "C_LibroIncidencias CmdEliminar_Click", False)
                Beep()
            End Try
        End If
    End Sub

End Class

' Produces the order-and-visits book for the contract open on this form in three forms: bookmarks
' filled in an existing Word document through late-bound COM automation, a flowing PDF page built
' with iTextSharp, and a single PDF page stamped with four identical label blocks at fixed
' coordinates. All three read the same form controls (expediente code, work type, address fields,
' and the colegiados and propietarios grids) plus shared globals for the college name, province
' and server date. The two PDF methods create or overwrite the target file with an exclusive lock.
' Each method catches its own errors, shows a message box and records them through AlmacenarERROR
' instead of rethrowing. None of the methods needs another to run first.
Imports System.Data.SqlClient
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the Word file at rutafichero, replaces the text of named bookmarks with form values,
    ''' saves, and then leaves Word visible and running for the user. A missing bookmark name makes
    ''' Item throw, which jumps to the catch block.
    ''' </summary>
    Private Sub LibroOrdenes(ByVal rutafichero As String)
        Dim textoAportantes As String = ""
        Dim textoAportantesta As String = ""

        Dim wApp
        Dim wDoc
        Try
            wApp = CreateObject("Word.Application")
            wDoc = wApp.Documents.open(rutafichero)
            wDoc.Bookmarks.Item("colegio").Range.Text = G_NombreColegio
            wDoc.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text
            wDoc.Bookmarks.Item("obra").Range.Text = ClaseTrabajo.Text

            ' Address parts are joined with single spaces, so empty fields leave runs of spaces in
            ' the output.
            wDoc.Bookmarks.Item("emplazamiento").Range.Text = CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text & " " & CodPos.Text & " " & Municipio.Text & " " & Provincia.Text

            Dim Login As String = ""
            If (GridColegiados.Rows.Count > 0) Then
                ' Login starts empty and becomes " y " after the first name, so grid names "A",
                ' "B", "C" become "A y B y C". Only the third column, Cells(2), is read. With no
                ' rows the bookmark keeps the template text.
                For j = 1 To GridColegiados.Rows.Count
                    textoAportantes = textoAportantes & Login & GridColegiados.Rows(j - 1).Cells(2).Value
                    Login = " y "
                Next j
                wDoc.Bookmarks.Item("arquitecto").Range.Text = textoAportantes
            End If

            ' The separator is reset so the owners list does not begin with " y ".
            Login = ""
            If (GridPropietarios.Rows.Count > 0) Then
                For j = 1 To GridPropietarios.Rows.Count
                    textoAportantesta = textoAportantesta & Login & GridPropietarios.Rows(j - 1).Cells(2).Value
                    Login = " y "
                Next j
                wDoc.Bookmarks.Item("propietario").Range.Text = textoAportantesta
            End If

            wDoc.Bookmarks.Item("fechafin").Range.Text = FechaFin.Text
            wDoc.Bookmarks.Item("provincia").Range.Text = G_ProvinciaColegio
            ' The backslashes make the d of each "de" literal rather than a day specifier. The
            ' pattern gives day name, day number without a leading zero, month name and year, with
            ' names taken from the current culture.
            wDoc.Bookmarks.Item("dia").Range.Text = Format(G_FechaServidor_S, "dddd, d \de MMMM \de yyyy")

            wDoc.SaveAs()

            ' Word is shown only after a successful save. On success wApp is never released, so
            ' the user keeps the document open.
            wApp.Visible = True

        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "libro_ordenes.doc")
            AlmacenarERROR("Incidencia-143", ex.Message, "fContratos - LibroOrdenes", False)
            ' wApp is still Nothing here if CreateObject itself failed.
            CerrarWord(wApp)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the same book data as a new A4 PDF at rutafichero, laid out top to bottom as flowing
    ''' paragraphs under a header image. The file is closed in the code after the Try block, so it
    ''' is finished whether generation succeeded or not.
    ''' </summary>
    Private Sub LibroOrdenesPDF(ByVal rutafichero As String)

        ' Closing line placed at the foot of the page, in the form "<province>, d de MMMM de
        ' yyyy".
        Dim titulo As String = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")
        Dim libro As String = "LIBRO DE ÓRDENES Y VISITAS"

        Dim texto_1 As String = "Expt. Nº: "
        Dim texto_Obra As String = "Obra: "
        Dim texto_Emplazamiento As String = "Emplazamiento: "
        Dim texto_Arquitecto As String = "Arquitecto Técnico: "
        Dim texto_Propietario As String = "Propietario: "
        Dim texto_FechaTerminacion As String = "Fecha Terminación: "

        Dim texto_LeyRiesgos As String = "El contratista está enterado de lo que establece la " & _
                                         "LEY 31/1995 de 8 de noviembre de Prevención de " & _
                                         "Riesgos Laborales (B.O.E. nº 269 de 10 de " & _
                                         "noviembre de 1995) y demás disposiciones que la " & _
                                         "desarrollan."
        Dim texto_duplicado As String = "Conforme: "
        Dim texto_1contratista As String = "EL CONTRATISTA"
        Dim texto_dilincia As String = "Diligencia: Comprobada la exactitud de los datos " & _
                                       "anteriores, con esta fecha se visa el presente libro, " & _
                                       "que consta de 15 hojas convenientemente foliadas y " & _
                                       "selladas por triplicado, con los números del 1 al 15"


        Dim textoAportantes As String = ""
        Dim textoAportantesta As String = ""
        Dim Login As String = ""

        ' A4 page with 36-point margins on every side.
        Dim MiDocumento As iTextSharp.text.Document = New iTextSharp.text.Document(PageSize.A4, 36, 36, 36, 36)
        Dim IText_Cabecera As iTextSharp.text.Image
        Dim Parrafo As Paragraph
        Dim PdfWr As iTextSharp.text.pdf.PdfWriter
        Dim i As Integer

        Try
            ' FileShare.None locks the file while it is written. If the file is already open
            ' elsewhere, this throws and the error is shown and logged.
            PdfWr = PdfWriter.GetInstance(MiDocumento, New FileStream(rutafichero, FileMode.Create, FileAccess.Write, FileShare.None))
            ' Open must come before any Add, and the header image is placed right after it.
            MiDocumento.Open()

            IText_Cabecera = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            ' PDF coordinates start at the bottom-left corner, so y = 715 on an 842-point-high A4
            ' page puts the image near the top. Absolute positioning does not move the text
            ' cursor, which is why blank lines follow.
            IText_Cabecera.SetAbsolutePosition(0, 715)
            IText_Cabecera.ScalePercent(24)
            MiDocumento.Add(IText_Cabecera)

            Parrafo = New Paragraph(15, "")
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            MiDocumento.Add(Parrafo)

            ' Seven blank lines (0 to 6) push the first text below the header image.
            For i = 0 To 6
                MiDocumento.Add(Chunk.NEWLINE)
            Next
            Parrafo = New Paragraph(15, G_NombreColegio)
            Parrafo.Alignment = Element.ALIGN_CENTER
            MiDocumento.Add(Parrafo)
            MiDocumento.Add(Chunk.NEWLINE)
            Parrafo = New Paragraph(15, libro)
            Parrafo.Alignment = Element.ALIGN_CENTER
            MiDocumento.Add(Parrafo)
            MiDocumento.Add(Chunk.NEWLINE)
            Parrafo = New Paragraph(15, texto_1 & CodExpediente.Text)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            MiDocumento.Add(Parrafo)
            Parrafo = New Paragraph(15, texto_Obra & ClaseTrabajo.Text)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            MiDocumento.Add(Parrafo)

            ' Street fields are separated by spaces, then " - " before the postcode, with the
            ' municipality in parentheses before the province.
            Parrafo = New Paragraph(15, texto_Emplazamiento & CnewVia.Text & " " & _
                                            CnewDireccion.Text & " " & _
                                            CnewNumero.Text & " " & _
                                            CnewPortal.Text & " " & _
                                            CnewEscalera.Text & " " & _
                                            CnewPiso.Text & " " & _
                                            CnewPuerta.Text & " - " & _
                                            CodPos.Text & " (" & _
                                            Municipio.Text & ") " & _
                                            Provincia.Text)

            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            MiDocumento.Add(Parrafo)

            ' Builds the same " y "-joined list as the Word version. The Arquitecto line is left
            ' out entirely when the grid is empty.
            If (GridColegiados.Rows.Count > 0) Then
                For j = 1 To GridColegiados.Rows.Count
                    textoAportantes = textoAportantes & Login & GridColegiados.Rows(j - 1).Cells(2).Value
                    Login = " y "
                Next j
                Parrafo = New Paragraph(15, texto_Arquitecto & textoAportantes)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                MiDocumento.Add(Parrafo)
            End If

            ' Resets the separator so the owners list starts without " y ".
            Login = ""
            If (GridPropietarios.Rows.Count > 0) Then
                For j = 1 To GridPropietarios.Rows.Count
                    textoAportantesta = textoAportantesta & Login & GridPropietarios.Rows(j - 1).Cells(2).Value
                    Login = " y "
                Next j
                Parrafo = New Paragraph(15, texto_Propietario & textoAportantesta)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                MiDocumento.Add(Parrafo)
            End If

            Parrafo = New Paragraph(15, texto_FechaTerminacion & FechaFin.Text)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            MiDocumento.Add(Parrafo)
            MiDocumento.Add(Chunk.NEWLINE)
            Parrafo = New Paragraph(15, texto_LeyRiesgos)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            MiDocumento.Add(Parrafo)

            Parrafo = New Paragraph(15, texto_duplicado)
            Parrafo.Alignment = Element.ALIGN_CENTER
            MiDocumento.Add(Parrafo)
            Parrafo = New Paragraph(15, texto_1contratista)
            Parrafo.Alignment = Element.ALIGN_CENTER
            MiDocumento.Add(Parrafo)

            ' Five blank lines leave room for the contractor's signature.
            For i = 0 To 4
                MiDocumento.Add(Chunk.NEWLINE)
            Next

            Parrafo = New Paragraph(15, texto_dilincia)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            MiDocumento.Add(Parrafo)
            MiDocumento.Add(Chunk.NEWLINE)
            Parrafo = New Paragraph(15, titulo)
            Parrafo.Alignment = Element.ALIGN_CENTER
            ' The 40-point left indent moves this centred line slightly to the right.
            Parrafo.IndentationLeft = 40
            MiDocumento.Add(Parrafo)

            ' Reached only when every Add succeeded.
            MsgBox("Documento generado correctamente", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("No puede generarse el fichero: " & rutafichero)
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - OficioAytoPDF", False)
        End Try

        ' PdfWr is Nothing when GetInstance threw (for example, when the file is locked), so each
        ' writer call is guarded.
        If PdfWr IsNot Nothing Then PdfWr.Flush()
        ' A page counted as used lets Close finish even when nothing was added.
        If PdfWr IsNot Nothing Then PdfWr.PageEmpty = False
        ' Closing the document finishes the PDF and, through the writer, closes the file stream.
        MiDocumento.Close()
        PdfWr = Nothing
        MiDocumento = Nothing
    End Sub
    ''' <summary>
    ''' Asks for a book number, then draws four identical label blocks in a two-by-two grid on one
    ''' A4 page using absolute text positioning, and opens the finished file with the system's
    ''' associated viewer.
    ''' </summary>
    Private Sub LibroOrdenesBU(ByVal FicheroDestino As String)

        Dim Plantilla As iTextSharp.text.Document
        Dim MiContenidoPDF As PdfWriter
        Dim campos(8) As String
        Plantilla = New iTextSharp.text.Document(PageSize.A4, 72, 72, 72, 72)
        Dim canvas As iTextSharp.text.pdf.PdfContentByte
        Dim cb As iTextSharp.text.pdf.BaseFont
        Dim cbb As iTextSharp.text.pdf.BaseFont
        Dim x, y As Integer
        Dim fsDestino As FileStream = Nothing
        Try
            ' Four blocks match the four Select Case positions. A higher count would reuse the
            ' last x and y, because the variables keep their previous values.
            Dim NumeroFichas As Integer = 4

            ' Nothing checks the reply, so cancelling the prompt does not stop generation.
            Dim NumeroLibro As String = InputBox("Libro Nº: ", "Libro Ordenes")

            fsDestino = New FileStream(FicheroDestino, FileMode.Create, FileAccess.Write, FileShare.None)
            MiContenidoPDF = PdfWriter.GetInstance(Plantilla, fsDestino)
            ' Street fields only, with no postcode or municipality, and escalera placed after
            ' puerta.
            Dim ObraEmplazamiento As String = CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text & " " & CnewEscalera.Text

            campos(0) = NumeroLibro
            campos(1) = Trim(ClaseTrabajo.Text)
            ' Caps the work description at 50 characters plus "...", because the blocks sit only
            ' 280 points apart horizontally. A 60-character text prints as 53 characters.
            If Len(campos(1)) > 50 Then campos(1) = Strings.Left(campos(1), 50) & "..."
            campos(2) = AutorArquitecto.Text
            ' Only the first colegiado and first owner are used. An empty grid makes Rows(0) throw
            ' and sends control to the catch block.
            campos(3) = GridColegiados.Rows(0).Cells(2).Value
            campos(4) = GridPropietarios.Rows(0).Cells(2).Value
            campos(5) = ObraEmplazamiento
            campos(6) = CodExpediente.Text
            campos(7) = FechaContrato.Text

            Plantilla.Open()

            canvas = MiContenidoPDF.DirectContent
            ' Regular Helvetica is used for values and bold for labels. CP1252 covers accented
            ' characters such as the É in the labels, and the fonts are not embedded.
            cbb = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            cb = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

            ' Every SetTextMatrix and ShowText call must fall between BeginText and EndText.
            canvas.BeginText()
            For i = 1 To NumeroFichas

                ' Block 1 is top-left (30, 800), 2 is top-right (310, 800), 3 is bottom-left (30,
                ' 570) and 4 is bottom-right (310, 570).
                Select Case i
                    Case 1
                        x = 30 : y = 800
                    Case 2
                        x = 310 : y = 800
                    Case 3
                        x = 30 : y = 570
                    Case 4
                        x = 310 : y = 570
                End Select

                ' Each value is printed 10 points below its label. For block 1, "OBRA" is at y 785
                ' and the work text at 775. The book number sits 200 points right of the heading
                ' line, and the expediente and contract date share the bottom line at y − 140, so
                ' each block spans 140 points vertically.
                canvas.SetFontAndSize(cb, 9)
                canvas.SetTextMatrix(x, y)
                canvas.ShowText("LIBRO DE ORDENES Y ASISTENCIAS Nº")
                canvas.SetTextMatrix(x, y - 15)
                canvas.ShowText("OBRA")
                canvas.SetTextMatrix(x, y - 40)
                canvas.ShowText("DIRECTOR OBRA")
                canvas.SetTextMatrix(x, y - 65)
                canvas.ShowText("ARQUITECTO TÉCNICO O APAREJADOR")
                canvas.SetTextMatrix(x, y - 90)
                canvas.ShowText("PROPIETARIOS")
                canvas.SetTextMatrix(x, y - 115)
                canvas.ShowText("EMPLAZAMIENTO")

                canvas.SetFontAndSize(cbb, 9)
                canvas.SetTextMatrix(x + 200, y)
                canvas.ShowText(campos(0))
                canvas.SetTextMatrix(x, y - 25)
                canvas.ShowText(campos(1))
                canvas.SetTextMatrix(x, y - 50)
                canvas.ShowText(campos(2))
                canvas.SetTextMatrix(x, y - 75)
                canvas.ShowText(campos(3))
                canvas.SetTextMatrix(x, y - 100)
                canvas.ShowText(campos(4))
                canvas.SetTextMatrix(x, y - 125)
                canvas.ShowText(campos(5))
                canvas.SetTextMatrix(x, y - 140)
                canvas.ShowText(campos(6))
                canvas.SetTextMatrix(x + 200, y - 140)
                canvas.ShowText(campos(7))
            Next

            canvas.EndText()

            ' The writer is flushed, then the document is closed, then the writer is closed, in
            ' that order.
            MiContenidoPDF.Flush()
            Plantilla.Close()
            MiContenidoPDF.Close()

            MiContenidoPDF = Nothing
            Plantilla = Nothing
            canvas = Nothing

            ' Opens the PDF with its associated application. If none is registered, the call
            ' throws and the catch block reports it.
            Process.Start(FicheroDestino)

        Catch ex As Exception
            MsgBox("No puede abrirse el fichero")
            AlmacenarERROR("Incidencia-142", ex.Message, "fContratos - LibroOrdenesBU", False)
            ' The stream is disposed only on failure. On success it is released when the document
            ' and writer are closed.
            If fsDestino IsNot Nothing Then fsDestino.Dispose()
        End Try
    End Sub
End Class

' Builds the cover page of an incidents book as an A4 PDF from the row selected in
' GridLibroIncidencias, then opens it. LibroIncidenciasPDF copies that row's cells into local
' strings. It picks header and label text by G_ProvinciaColegio_Prefijo, draws two fixed
' horizontal rules straight onto the page canvas, and adds label and value paragraphs in reading
' order. The output goes to a new temporary path, except for prefix "AS", where it goes into the
' expediente's "otros\" folder. Any exception releases the file stream and is logged through
' AlmacenarERROR without being rethrown.
Imports System.IO

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw

Partial Public Class C_LibroIncidencias
    Inherits System.Windows.Forms.Form


    'impresosLibroIncidencias GENERALES
    Private Sub LibroIncidenciasPDF()

        ' Every cell-backed string starts as "", so a DBNull cell prints as an empty value
        ' paragraph under its label rather than failing the conversion.
        Dim lidireccion As String = ""
        Dim lipromotor As String = ""
        Dim liobra As String = ""
        Dim liproyectista As String = ""
        Dim licoordinadorproyecto As String = ""
        Dim liautor As String = ""
        Dim lidirectorobra As String = ""
        Dim lidirectorejecucionmaterial As String = ""
        Dim licoordinador As String = ""
        Dim licontratista As String = ""
        Dim lifechastring As String = ""

        ' With an empty grid the method does nothing: no file is created and no viewer is opened.
        If GridLibroIncidencias.RowCount > 0 Then
            ' Declared outside the Try so the Catch can dispose a stream that was opened before
            ' the failure.
            Dim FsPdf As FileStream = Nothing
            Try

                Dim Fila As Long 'Fila seleccionada del GRID
                Dim RutaFichero As String


                ' The row of the first selected cell is used; with no selected cell,
                ' SelectedCells(0) raises and the Catch handles it. Fila is a Long, so every Rows
                ' lookup below converts it with CInt.
                Fila = GridLibroIncidencias.SelectedCells(0).RowIndex
                ' This default path is used for every prefix except "AS", which replaces it just
                ' below.
                RutaFichero = NuevoFicheroTemporal("pdf")


                ' For "AS" the PDF is kept with the expediente instead of in the temporary
                ' location.
                If G_ProvinciaColegio_Prefijo = "AS" Then

                    Dim RutaStorage As String

                    ' EsDigital chooses between the cloud and desktop bases; both append the same
                    ' "otros\" subfolder.
                    If formcontratos.EsDigital = True Then
                        RutaStorage = formcontratos.L_RutaExpediente_Cloud_Base & formcontratos.L_RutaExpediente_Cloud & "otros\"
                    Else
                        RutaStorage = formcontratos.L_RutaExpediente_Desktop_Base & formcontratos.L_RutaExpediente_Desktop & "otros\"
                    End If

                    ' The folder is created on demand because the FileStream below cannot create
                    ' missing directories.
                    If Not System.IO.Directory.Exists(RutaStorage) Then
                        System.IO.Directory.CreateDirectory(RutaStorage)
                    End If

                    ' The name depends only on linumero, so printing the same book again
                    ' overwrites the earlier file, because FileMode.Create truncates it.
                    RutaFichero = RutaStorage & "Libro_Incidencias_" & GridLibroIncidencias.Rows(CInt(Fila)).Cells("linumero").Value & ".pdf"

                End If


                'documento PDF.
                Dim Doc As New Document(iTextSharp.text.PageSize.A4, 36, 36, 36, 36)
                ' FileShare.None makes this fail if the target is still open elsewhere, for
                ' example in a PDF viewer from an earlier print; the Catch then logs it.
                FsPdf = New FileStream(RutaFichero, FileMode.Create, FileAccess.Write, FileShare.None)
                ' The writer binds the document to FsPdf; it must exist before Doc.Open, and
                ' Doc.Open must come before any content is added or drawn.
                Dim Writer As PdfWriter = PdfWriter.GetInstance(Doc, FsPdf)


                'ABRIR DOCUMENTO
                Doc.Open()

                '----- Primera fila:  LIBRO Nº + C.O.A.A.T. + EXPEDIENTE
                Dim pCAb1 As String = "LIBRO Nº " & GridLibroIncidencias.Rows(CInt(Fila)).Cells("linumero").Value & "          C.O.A.A.T. " & UCase(G_ProvinciaColegio) & "   EXPEDIENTE: " & TxtContrato.Text
                ' For "IB" the college part of the header is fixed text instead of the uppercased
                ' G_ProvinciaColegio; the book number and TxtContrato stay the same.
                If G_ProvinciaColegio_Prefijo = "IB" Then
                    pCAb1 = "LIBRO Nº " & GridLibroIncidencias.Rows(CInt(Fila)).Cells("linumero").Value & "          C.O.A.A.T.E.E.E.F.        EXPEDIENTE: " & TxtContrato.Text
                End If

                Dim pCAb2 As String = "LIBRO DE INCIDENCIAS"
                Dim pCAb31sub As String = "en el control y seguimiento del plan de seguridad"
                Dim pCAb41sub As String = "y salud en obras de construcción"

                Dim pDireccionLibro As String = "DIRECCIÓN EXACTA DE LAS OBRAS:"
                ' Each field is read the same way: a non-DBNull cell value is converted implicitly
                ' to String; otherwise the "" default stays.
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("lidireccion").Value) Then
                    lidireccion = GridLibroIncidencias.Rows(CInt(Fila)).Cells("lidireccion").Value
                End If

                Dim ppromotor As String = "PROMOTOR:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("lipromotor").Value) Then
                    lipromotor = GridLibroIncidencias.Rows(CInt(Fila)).Cells("lipromotor").Value
                End If

                Dim ptipoobra As String = "TIPO DE OBRA:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("liobra").Value) Then
                    liobra = GridLibroIncidencias.Rows(CInt(Fila)).Cells("liobra").Value
                End If

                Dim pProyectista As String = "PROYECTISTA/S:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("liproyectista").Value) Then
                    liproyectista = GridLibroIncidencias.Rows(CInt(Fila)).Cells("liproyectista").Value
                End If

                Dim pproyectoseguridadysalud As String = "COORDINADORES DE SEGURIDAD Y SALUD EN LA ELABORACIÓN DEL PROYECTO:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("licoordinadorproyecto").Value) Then
                    licoordinadorproyecto = GridLibroIncidencias.Rows(CInt(Fila)).Cells("licoordinadorproyecto").Value
                End If

                Dim pAutor As String = "AUTORES DEL ESTUDIO O ESTUDIO BÁSICO DE SEGURIDAD Y SALUD:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("liautor").Value) Then
                    liautor = GridLibroIncidencias.Rows(CInt(Fila)).Cells("liautor").Value
                End If

                Dim pDireccionFacultativa As String = "DIRECCIÓN FACULTATIVA:"
                Dim pDirectoresobra As String = "Director/es de obra:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("lidirectorobra").Value) Then
                    lidirectorobra = GridLibroIncidencias.Rows(CInt(Fila)).Cells("lidirectorobra").Value
                End If

                Dim pDirectoresobraejecucion As String = "Director/es de ejecución material:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("lidirectorejecucionmaterial").Value) Then
                    lidirectorejecucionmaterial = GridLibroIncidencias.Rows(CInt(Fila)).Cells("lidirectorejecucionmaterial").Value
                End If

                Dim pcoordinadorejecucion As String = "Coordinador/es de seguridad y salud durante la ejecución:"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("licoordinador").Value) Then
                    licoordinador = GridLibroIncidencias.Rows(CInt(Fila)).Cells("licoordinador").Value
                End If

                Dim pContratista As String = "CONTRATISTA TITULAR DEL PLAN DE SEGURIDAD Y SALUD(nombre/s y dirección/es):"
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("licontratista").Value) Then
                    licontratista = GridLibroIncidencias.Rows(CInt(Fila)).Cells("licontratista").Value
                End If

                Dim pFecha As String = "FECHA: "
                If Not IsDBNull(GridLibroIncidencias.Rows(CInt(Fila)).Cells("lifecha").Value) Then
                    ' A Date value here is turned into text by Visual Basic's implicit conversion,
                    ' so its format follows that conversion rather than a fixed pattern.
                    lifechastring = GridLibroIncidencias.Rows(CInt(Fila)).Cells("lifecha").Value
                End If

                Dim pColegio As String = "COLEGIO PROFESIONAL:"
                Dim pColegio2 As String = G_NombreColegio

                Dim pOficinasupervisoraProyectos As String = "OFICINA DE SUPERVISIÓN DE PROYECTOS:"
                Dim pu_orgaño As String = "(u Órgano equivalente)"

                Dim pRecibi As String = "Recibí"
                Dim psellofirma As String = "Sello y Firma"

                ' "AS" shortens two labels, blanks the "Recibí" text and rebuilds the first header
                ' line; the other labels keep their defaults.
                If G_ProvinciaColegio_Prefijo = "AS" Then
                    pDireccionLibro = "DIRECCIÓN DE LAS OBRAS:"
                    pContratista = "CONTRATISTA TITULAR DEL PLAN DE SEGURIDAD Y SALUD:"

                    'RECIBI
                    pRecibi = ""

                    Dim anyo As String
                    ' The year is taken only when LIFECHA holds something IsDate accepts.
                    If IsDate(GridLibroIncidencias.Rows(CInt(Fila)).Cells("LIFECHA").Value) Then
                        anyo = Year(GridLibroIncidencias.Rows(CInt(Fila)).Cells("LIFECHA").Value)
                    End If

                    ' The book number becomes year, slash, linumero, and the spacing before
                    ' "C.O.A.A.T." is shorter than in the default header.
                    pCAb1 = "LIBRO Nº " + anyo + "/" & GridLibroIncidencias.Rows(CInt(Fila)).Cells("linumero").Value & " C.O.A.A.T. " & UCase(G_ProvinciaColegio) & "   EXPEDIENTE: " & TxtContrato.Text


                End If


                'PRIMERA------HOJA ------- LIBRO-------- CON TEXTO PRE-ESCRITO.

                Dim canvas As PdfContentByte = Writer.DirectContent

                '  Linea horizontal superior
                canvas.MoveTo(30, 770)
                ' Canvas coordinates are points from the page's bottom-left corner, independent of
                ' the paragraph flow. These two rules stay at y=770 and y=690, between x=30 and
                ' x=570, wherever the text below ends up, so changing the header paragraphs does
                ' not move them.
                canvas.LineTo(570, 770)
                canvas.Stroke()
                '  Linea horizontal inferior
                canvas.MoveTo(30, 690)
                canvas.LineTo(570, 690)
                canvas.Stroke()


                '---------------------TEXTO COMPLETO DEL PDF--------------------------
                '--------------------
                'Linea + Vacia
                Dim p001 As New Paragraph(15, "")
                ' An empty paragraph with leading 15 pushes the first header line down from the
                ' top margin.
                p001.Alignment = Element.ALIGN_LEFT
                Doc.Add(p001)

                'Primera linea-Libro
                Doc.Add(Chunk.NEWLINE)
                ' All paragraphs use leading 15. Labels get the bold Arial fonts; value paragraphs
                ' are given no font, so iTextSharp's default font applies.
                Dim p002 As New Paragraph(15, pCAb1, Arial_15b)
                p002.Alignment = Element.ALIGN_LEFT
                Doc.Add(p002)


                'Dos Lineas  LIBROS DE INCIDENCIAS
                Doc.Add(Chunk.NEWLINE)
                Dim p003 As New Paragraph(15, pCAb2, Arial_18b)
                p003.Alignment = Element.ALIGN_LEFT
                ' SpacingAfter of 5 on the first two title lines separates the three-line title
                ' slightly more than plain leading would.
                p003.SpacingAfter = 5
                Doc.Add(p003)

                'Dos Lineas  en el control y seguimiento del plan de seguridad
                Dim p004 As New Paragraph(15, pCAb31sub, Arial_18b)
                p004.Alignment = Element.ALIGN_LEFT
                p004.SpacingAfter = 5
                Doc.Add(p004)

                'Dos Lineas - y salud en obras de construccion
                Dim p005 As New Paragraph(15, pCAb41sub, Arial_18b)
                p005.Alignment = Element.ALIGN_LEFT
                Doc.Add(p005)

                'Linea vacia
                Doc.Add(Chunk.NEWLINE)


                'DIRECCION EXACTA DE LAS OBRAS
                Dim p006 As New Paragraph(15, pDireccionLibro, Arial_12b)
                p006.Alignment = Element.ALIGN_LEFT
                Doc.Add(p006)
                'direccion variable
                Dim p006b As New Paragraph(15, lidireccion)
                p006b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p006b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)

                'promotor
                Dim p007 As New Paragraph(15, ppromotor, Arial_12b)
                p007.Alignment = Element.ALIGN_LEFT
                Doc.Add(p007)
                'promotor valor
                Dim p007b As New Paragraph(15, lipromotor)
                p007b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p007b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)
                'TIPO OBRA
                Dim p008 As New Paragraph(15, ptipoobra, Arial_12b)
                p008.Alignment = Element.ALIGN_LEFT
                Doc.Add(p008)
                'TIPO OBRA TEXT
                Dim p008b As New Paragraph(15, liobra)
                p008b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p008b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)
                'proyectista
                Dim p009 As New Paragraph(15, pProyectista, Arial_12b)
                p009.Alignment = Element.ALIGN_LEFT
                Doc.Add(p009)
                'proyectista texto
                Dim p009b As New Paragraph(15, liproyectista)
                p009b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p009b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)
                'proyecto seguridad y salud
                Dim p010 As New Paragraph(15, pproyectoseguridadysalud, Arial_12b)
                p010.Alignment = Element.ALIGN_LEFT
                Doc.Add(p010)
                'coordinadores proyecto texto
                Dim p010b As New Paragraph(15, licoordinadorproyecto)
                p010b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p010b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)
                'autore/s
                Dim p011 As New Paragraph(15, pAutor, Arial_12b)
                p011.Alignment = Element.ALIGN_LEFT
                Doc.Add(p011)
                'autore texto
                Dim p011b As New Paragraph(15, liautor)
                p011b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p011b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)
                'pDireccionFacultativa
                Dim p012 As New Paragraph(15, pDireccionFacultativa, Arial_12b)
                ' DIRECCIÓN FACULTATIVA is only a heading: it has no value of its own, and the two
                ' director labels under it carry the values.
                p012.Alignment = Element.ALIGN_LEFT
                Doc.Add(p012)
                'directores de obra
                Dim p013 As New Paragraph(15, pDirectoresobra, Arial_12b)
                p013.Alignment = Element.ALIGN_LEFT
                Doc.Add(p013)
                'valor directores de obra
                Dim p013b As New Paragraph(15, lidirectorobra)
                p013b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p013b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)
                'director de ejucucion material
                Dim p014 As New Paragraph(15, pDirectoresobraejecucion, Arial_12b)
                p014.Alignment = Element.ALIGN_LEFT
                Doc.Add(p014)
                'valor directores de ejecucion material
                Dim p014b As New Paragraph(15, lidirectorejecucionmaterial)
                p014b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p014b)

                'Linea VACIA
                Doc.Add(Chunk.NEWLINE)
                'coordinador ejecucion material
                Dim p015 As New Paragraph(15, pcoordinadorejecucion, Arial_12b)
                p015.Alignment = Element.ALIGN_LEFT
                Doc.Add(p015)
                'valor coordinador
                Dim p015b As New Paragraph(15, licoordinador)
                p015b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p015b)

                'linea vacia
                Doc.Add(Chunk.NEWLINE)
                'contratista 
                Dim p016 As New Paragraph(15, pContratista, Arial_12b)
                p016.Alignment = Element.ALIGN_LEFT
                Doc.Add(p016)
                'valor contratista
                Dim p016b As New Paragraph(15, licontratista)
                p016b.Alignment = Element.ALIGN_LEFT
                Doc.Add(p016b)

                'dos lineas vacias
                Doc.Add(Chunk.NEWLINE)
                ' Two blank lines set the signature block apart from the list of participants.
                Doc.Add(Chunk.NEWLINE)

                'FECHA
                Dim f001 As New Paragraph(15, pFecha, Arial_12b)
                f001.Alignment = Element.ALIGN_LEFT
                f001.SpacingAfter = 5
                ' Label leading 15 plus SpacingAfter 5 gives 20 points, which the date paragraph's
                ' SpacingBefore of -20 cancels.
                Doc.Add(f001)

                Dim f002 As New Paragraph(15, lifechastring)
                f002.Alignment = Element.ALIGN_LEFT
                ' The negative spacing lifts the date back onto the label's line, and
                ' IndentationLeft 50 places it just right of "FECHA: ". Changing either spacing
                ' value separates the pair.
                f002.SpacingBefore = -20
                f002.IndentationLeft = 50
                Doc.Add(f002)

                'COLEGIO PROFESIONAL--------
                Dim f0031 As New Paragraph(15, pColegio, Arial_12b)
                f0031.Alignment = Element.ALIGN_LEFT
                Doc.Add(f0031)

                Dim f0032 As New Paragraph(15, pColegio2, Arial_12)
                f0032.Alignment = Element.ALIGN_LEFT
                f0032.SpacingBefore = -15
                ' SpacingBefore -15 cancels the label's leading of 15, so the college name sits on
                ' the label's line, starting 150 points in, clear of "COLEGIO PROFESIONAL:".
                f0032.FirstLineIndent = 150
                Doc.Add(f0032)

                'linea vacia
                Doc.Add(Chunk.NEWLINE)

                'LINEA de separación
                Dim line = New LineSeparator(0.5F, 100.0F, ColorNegro, Element.ALIGN_CENTER, -2)
                ' A full-width (100 percent) 0.5-point rule in ColorNegro, offset 2 points below
                ' the baseline, divides the college data from the supervision office block.
                Doc.Add(line)


                '----------------- OFICINA SUPERVISORA DE PROYECTOS---------------------------
                Dim f004 As New Paragraph(15, pOficinasupervisoraProyectos, Arial_12b)
                f004.Alignment = Element.ALIGN_LEFT
                Doc.Add(f004)


                Dim f005 As New Paragraph(15, pu_orgaño)
                f005.Alignment = Element.ALIGN_LEFT
                ' Increasing indents (70, 110 and then 400) step these lines to the right. Under
                ' "AS" the "Recibí" line is empty but still takes its 15-point line.
                f005.IndentationLeft = 70
                Doc.Add(f005)

                Dim f005a As New Paragraph(15, pRecibi)
                f005a.Alignment = Element.ALIGN_LEFT
                f005a.IndentationLeft = 110
                Doc.Add(f005a)

                Dim f005b As New Paragraph(15, psellofirma)
                f005b.Alignment = Element.ALIGN_LEFT
                f005b.IndentationLeft = 400
                ' SpacingBefore -15 puts "Sello y Firma" on the same line as the "Recibí"
                ' paragraph, at the right side of the page.
                f005b.SpacingBefore = -15
                Doc.Add(f005b)



                'CERRAR DOCUMENTO
                Writer.Flush()
                ' Closing the document writes the finished PDF and, with the writer's default
                ' settings, also closes FsPdf. This must happen before the file is opened below.
                Doc.Close()

                ' Clearing the references has no effect on the output; the file is already
                ' complete at this point.
                Writer = Nothing
                Doc = Nothing
                ' The path is handed to the shell, which opens the PDF with whatever program is
                ' associated with the .pdf extension.
                System.Diagnostics.Process.Start(RutaFichero)

            Catch ex As Exception
                ' Disposing releases the FileShare.None lock, so a later attempt can open or
                ' rewrite the same path.
                If FsPdf IsNot Nothing Then FsPdf.Dispose()

                ' Every failure in the Try, from the selection lookup to the file handling or PDF
                ' writing, is reported here with this fixed code and label, and is not rethrown to
                ' the caller.
                AlmacenarERROR("Incidencia-397", ex.Message, "fContratos - OficioAytoPDF", False)
            End Try

        End If
    End Sub



End Class

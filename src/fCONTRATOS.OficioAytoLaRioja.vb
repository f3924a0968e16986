' Builds two documents for the contract being edited on this form and opens help pages from its
' icons and menu. One routine copies a Word template into a target folder and fills its bookmarks
' through late-bound COM automation, using text from the colegiado and owner grids and the address
' fields. It then saves the copy, quits Word and reports success as a Boolean. The other draws an
' A4 PDF notice addressed to the municipality with iTextSharp, looks up each grid colegiado in the
' database so that companies expand into their member colegiados, and then opens the file. Both
' read the form's controls and shared globals such as the reports path and the server date.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when every bookmark was filled and the copy saved; a failure inside the Try
    ''' closes Word, shows a message, logs the error and returns False.
    ''' </summary>
    Private Function ImprimirResolucionOtorgamientoVisado(ByVal vRutaFichero As String, Fichero_procesar As String) As Boolean
        Dim resultado As Boolean = True

        ' The folder argument is joined directly to the file name, so it must end with a path
        ' separator; only this copy is edited, never the template in the reports folder.
        vRutaFichero = vRutaFichero & Fichero_procesar

        ' The copy runs before the Try, so a missing template or an unwritable destination raises
        ' to the caller instead of returning False.
        FileCopy(G_PathReportsNET & Fichero_procesar, vRutaFichero)

        ' Declared without a type, so both are Object and every Word call below is late bound
        ' through COM.
        Dim appWord, docWord

        Try ' -- abrimos el fichero

            appWord = CreateObject("Word.Application")

            docWord = appWord.Documents.open(vRutaFichero)

            Dim vNombres As String = ""
            Dim vSeparadord As String = ""

            Dim vProp As String = ""

            Dim vtitulacion As String = ""
            '001      /*-- CALIDAD DEL COLEGIO --*/
            If GridColegiados.Rows.Count > 0 Then
                Dim ncontador As Integer
                ncontador = 0
                ' Rows are walked 1-based and read at index ncontador - 1. Cell 1 holds the
                ' official number and cell 2 the name, so two rows give "(101) D/Dª NAME1 y (202)
                ' D/Dª NAME2"; the separator is empty only before the first entry.
                For ncontador = 1 To GridColegiados.Rows.Count

                    vtitulacion = f_TitulacionColegiado(GridColegiados.Rows(ncontador - 1).Cells(0).Value, False)

                    vNombres = vNombres & vSeparadord & "(" & GridColegiados.Rows(ncontador - 1).Cells(1).Value & ") D/Dª " & GridColegiados.Rows(ncontador - 1).Cells(2).Value 'Habitualmente solo uno
                    vSeparadord = " y "

                Next
            End If
            ' Reset so the owner list also starts without a leading " y "; owner names come from
            ' cell 2 and are trimmed.
            vSeparadord = ""
            For i As Integer = 0 To GridPropietarios.RowCount - 1 Step 1
                vProp = vProp & vSeparadord & "D/Dª " & Trim(GridPropietarios.Rows(i).Cells(2).Value)
                vSeparadord = " y "
            Next

            ' Empty parts still add their spaces, and Trim only strips the ends: "C/", "Mayor",
            ' "5" with the rest empty gives "C/ Mayor 5".
            Dim vObra As String = CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text
            vObra = Trim(vObra)

            ' Locality and municipality suffixes are appended only when their boxes are not empty.
            If Municipio.Text <> "" Then vObra = vObra & " en la localidad de " & Municipio.Text
            If cmbAyuntamiento.Text <> "" Then vObra = vObra & " municipio de " & cmbAyuntamiento.Text


            'insertamos el texto
            docWord.Bookmarks.Item("fecha").Range.Text = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga
            ' Each bookmark name must exist in the template; a missing one makes Item throw and
            ' sends the whole call to the handler.
            docWord.Bookmarks.Item("contrato").Range.Text = CodExpediente.Text
            docWord.Bookmarks.Item("nombre").Range.Text = vNombres
            docWord.Bookmarks.Item("propietario").Range.Text = vProp
            docWord.Bookmarks.Item("fechacontrato").Range.Text = FechaContrato.Text
            docWord.Bookmarks.Item("obra1").Range.Text = ClaseTrabajo.Text
            docWord.Bookmarks.Item("direccionobra").Range.Text = vObra

            ' SaveAs with no arguments writes back to the copied path, and Word is closed and quit
            ' so no instance stays running on success.
            docWord.SaveAs()
            docWord.close()
            appWord.quit

        Catch ex As Exception
            ' Word is shut down before the message so a failed run does not leave the process
            ' open.
            CerrarWord(appWord)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "ResolucionOtorgamientoVisado.docx")
            AlmacenarERROR("Incidencia-198", ex.Message, "fContratos - ImprimirResolucionOtorgamientoVisado", False)
            resultado = False
        End Try

        Return resultado

    End Function
    ''' <summary>
    ''' Each of these click handlers hands a fixed help address to the shell, which opens it with
    ''' the default handler; each icon maps to its own section page.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox2.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-01-bloque-1/")
    End Sub

    Private Sub AyudaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyudaToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-00-contrato/")

    End Sub

    Private Sub PictureBox3_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox3.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-02-bloque-2/")
    End Sub

    Private Sub PictureBox4_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox4.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-03-bloque-3/")
    End Sub

    Private Sub PictureBox5_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox5.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-04-bloque-4/")
    End Sub

    Private Sub PictureBox6_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox6.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-05-bloque-5/")
    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-06-bloque-6/")
    End Sub

    Private Sub PictureBox7_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox7.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-07-bloque-7/")
    End Sub

#Region "Impresión"

#End Region

#Region "Documentación"

    ''' <summary>
    ''' Writes the notice to nombrearchivo + "oficioayto" + indice + ".pdf", so indice keeps several
    ''' notices in one folder apart; vProp arrives as ready-made client text. The function value
    ''' becomes True only when the layout reaches the assignment near the end; an exception before
    ''' that leaves the default False, closes the stream, restores the cursor and logs the error.
    ''' </summary>
    Private Function oficio_ayto_LA_RIOJA_PDF(nombrearchivo As String, ByVal vProp As String, indice As Integer) As Boolean
        Dim resultado As Boolean
        Dim fsPdf As IO.FileStream = Nothing
        Try
            'variables
            Dim fecha As String
            Dim tituloP As iTextSharp.text.Font
            Dim tituloI As iTextSharp.text.Font
            Dim titulo4 As iTextSharp.text.Font
            Dim titulo5 As iTextSharp.text.Font
            Dim texton As iTextSharp.text.Font
            Dim textonip As iTextSharp.text.Font
            Dim textons As iTextSharp.text.Font

            Dim textop1 As iTextSharp.text.Phrase

            Dim comandoSQL As SqlCommand
            Dim vconcolegiado As Long
            Dim ccolegiadooficial As String
            Dim color As iTextSharp.text.BaseColor
            Dim salto As String

            Dim image As iTextSharp.text.Image
            Dim pdfDoc As iTextSharp.text.Document


            Dim lista As DataTable
            Dim vv As String

            'fuente 
            Dim bf As iTextSharp.text.pdf.BaseFont
            Dim bf_regular As iTextSharp.text.pdf.BaseFont

            Dim mgrande As Integer
            Dim parrafo_n As iTextSharp.text.Paragraph

            Dim writter As iTextSharp.text.pdf.PdfWriter


            Dim Fecha_larga As String
            Dim textoDOCUMENTO, textoDOCUMENTO1, textop As String

            '********************************** contenido
            resultado = True
            Fecha_larga = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")
            textoDOCUMENTO = "COMUNICACIÓN DE VISADO DE ENCARGO PROFESIONAL"
            textoDOCUMENTO1 = "Con esta fecha, se ha producido al preceptivo visado colegial para la intervención profesional que se indica:"
            textop = "Descripción del encargo:"
            Dim vDescripObra As String  'no se ha preguntado. para el oficio solicito esta variable. En el ayto de tarragona, pondré la clasedetrabajo
            If ClaseTrabajo.Text <> "" Then vDescripObra = Trim(ClaseTrabajo.Text)
            Dim vSituacion As String = "Situación:"
            ' Street parts are not trimmed, so empty fields leave runs of spaces before the
            ' municipality and the province in parentheses, e.g. "C/ Mayor 5     X (Y)".
            Dim vDireccion As String = (CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & _
                                      CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text & " " & Trim(Municipio.Text) & " (" & Trim(Provincia.Text) & ")")
            Dim vCliente As String = "Cliente: "
            Dim vNombres As String = vProp
            Dim puesto As String = "Técnico/s designado/s:"
            Dim vLugarFecha As String = "LOGROÑO, " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")
            Dim vCodContrato As String = "Nº de Registro: "
            Dim vCodigo As String = CodExpediente.Text
            Dim destinatario As String = "ILMO. SR. ALCALDE PRESIDENTE DEL AYUNTAMIENTO DE "
            ' With no municipality the addressee line ends in "DE " with nothing after it.
            If Municipio.Text <> "" Then destinatario = destinatario & Municipio.Text

            salto = ""

            '*************************************************************************

            'nombre del archivo
            pdfDoc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 36.0F, 36.0F, 36.0F, 36.0F)
            ' Left indentation in points used only for the closing place-and-date and addressee
            ' blocks.
            mgrande = 40 ' Determina lo que queremos mover el texto
            Cursor = Cursors.WaitCursor

            ' A prefix "out\" and indice 2 give "out\oficioayto2.pdf"; FileMode.Create overwrites
            ' any earlier file with that name.
            nombrearchivo = nombrearchivo + "oficioayto" & indice & ".pdf"

            'Creamos un Writter que escucha al documento
            fsPdf = New IO.FileStream(nombrearchivo, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            ' The writer binds the document to the stream and must exist before Open, or nothing
            ' is written to the file.
            writter = iTextSharp.text.pdf.PdfWriter.GetInstance(pdfDoc, fsPdf)
            'Abrimos el documento para trabajar con él
            pdfDoc.Open()

            'activamos marca de agua
            image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            ' The header is placed absolutely at x 0, y 715 from the bottom of the A4 page and
            ' scaled to 24%; absolute images take no space in the text flow, which is why blank
            ' lines are added below.
            image.SetAbsolutePosition(00, 715)
            image.ScalePercent(24.0F)
            pdfDoc.Add(image)

            ' Both base fonts load the same Arial file with CP1252 encoding and embedding, so the
            ' accented Spanish texts render and the PDF does not depend on installed fonts.
            bf = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.EMBEDDED)
            'Establecemos la fuente que vamos a utilizar 
            bf_regular = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.EMBEDDED)

            'Establecemos el color
            color = iTextSharp.text.BaseColor.BLACK

            'Establecemos el tipo y tamaño de la letra
            texton = New iTextSharp.text.Font(bf, 10, Font.Italic, color)
            titulo5 = New iTextSharp.text.Font(bf, 16, Font.Bold, color)

            'Creamos los textos
            tituloI = New iTextSharp.text.Font(bf_regular, 14, 1, color)
            ' In iTextSharp style 0 is normal and 1 bold; each label uses textons (12 normal) and
            ' each value tituloP (12 bold).
            textonip = New iTextSharp.text.Font(bf_regular, 11, 0, color)
            textons = New iTextSharp.text.Font(bf_regular, 12, 0, color)
            'Creamos los textos

            tituloP = New iTextSharp.text.Font(bf_regular, 12, 1, color)
            titulo4 = New iTextSharp.text.Font(bf_regular, 9, 1, color)

            ' An empty paragraph with leading 15 plus seven newline chunks pushes the title below
            ' the absolutely placed header.
            parrafo_n = New iTextSharp.text.Paragraph(15, "")
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            pdfDoc.Add(parrafo_n)

            For i As Integer = 0 To 6 Step 1
                pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            Next

            parrafo_n = New iTextSharp.text.Paragraph(15, textoDOCUMENTO, tituloP)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_CENTER
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)

            parrafo_n = New iTextSharp.text.Paragraph(15, textoDOCUMENTO1, textonip)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            'Aquí escribimos el nº de visado
            parrafo_n = New iTextSharp.text.Paragraph(14, "", textons)
            ' Each data line is one paragraph holding a normal label phrase followed by a bold
            ' value phrase, so the pair stays on the same line.
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            textop1 = New iTextSharp.text.Phrase(vCodContrato, textons)
            parrafo_n.Add(textop1)
            textop1 = New iTextSharp.text.Phrase(vCodigo, tituloP)
            parrafo_n.Add(textop1)
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            'Aquí escribimos la descripción obra
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            parrafo_n = New iTextSharp.text.Paragraph(14, "", textons)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            textop1 = New iTextSharp.text.Phrase(textop, textons)
            parrafo_n.Add(textop1)
            textop1 = New iTextSharp.text.Phrase(vDescripObra, tituloP)
            parrafo_n.Add(textop1)
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)

            'Aquí escribimos la SITUACIÓN de la obra
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            parrafo_n = New iTextSharp.text.Paragraph(14, "", textons)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            textop1 = New iTextSharp.text.Phrase(vSituacion, textons)
            parrafo_n.Add(textop1)
            textop1 = New iTextSharp.text.Phrase(vDireccion, tituloP)
            parrafo_n.Add(textop1)
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)

            'Aquí escribimos el cliente
            parrafo_n = New iTextSharp.text.Paragraph(14, "", textons)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            textop1 = New iTextSharp.text.Phrase(vCliente, textons)
            parrafo_n.Add(textop1)
            textop1 = New iTextSharp.text.Phrase(vNombres, tituloP)
            parrafo_n.Add(textop1)
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)

            'Aquí escribimos al colegiado firmante
            vv = ""
            Dim v_nombrecolegiado As String
            comandoSQL = New SqlCommand
            lista = New DataTable
            ' Builds vv, the list of designated technicians, one per line; salto starts empty so
            ' the first entry has no leading break.
            If GridColegiados.Rows.Count > 0 Then
                Dim ncontador As Integer
                ncontador = 0
                Dim EsSoc As String

                For ncontador = 1 To GridColegiados.Rows.Count

                    ' The flag is read by official number from cell 1 with single quotes doubled,
                    ' so a number containing a quote cannot end the SQL string early.
                    EsSoc = LanzarSQL_String("SELECT Sociedad FROM COLEGIADOS WHERE ccolegiadooficial='" & Replace(Convert.ToString(GridColegiados.Rows(ncontador - 1).Cells(1).Value), "'", "''") & "'", "cn")
                    ' The company branch runs only when the lookup returns something other than
                    ' "NULL" that converts to True; otherwise the row is treated as a single
                    ' colegiado.
                    If EsSoc <> "NULL" AndAlso EsSoc = True Then ' ES SOCIEDAD
                        Try
                            'cogeré los SOCIOS de la sociedad
                            Dim ccol_so As String
                            ' Lists the member colegiados of the company whose code is in cell 0,
                            ' joining the link table to COLEGIADOS for each member's official
                            ' number; it runs on the shared connection cn, which must already be
                            ' open.
                            ccol_so = "Select codcolegiado,ccolegiadooficial from SOCIEDADCOLEGIADOS,COLEGIADOS " & _
                                      "WHERE CODCOLEGIADO=CCOLEGIADO AND CODSOCIEDAD=@codsociedad"
                            comandoSQL = New SqlCommand(ccol_so, cn)
                            comandoSQL.Parameters.AddWithValue("@codsociedad", GridColegiados.Rows(ncontador - 1).Cells(0).Value)
                            lista = New DataTable
                            lista.Load(comandoSQL.ExecuteReader)

                            For Each myRow As DataRow In lista.Rows
                                vconcolegiado = myRow.Item("codcolegiado") ' Recogemos el código del Agente
                                ccolegiadooficial = myRow.Item("ccolegiadooficial") ' Recogemos el Número de Colegiado
                                v_nombrecolegiado = funcionesAgentes.Don_Colegiado(" where ccolegiado=" & vconcolegiado, True)
                                ' Two members give "NAME1 - Colegiado Nº 101" and "NAME2 -
                                ' Colegiado Nº 202" on separate lines.
                                vv = vv & salto & v_nombrecolegiado & " - Colegiado Nº " & ccolegiadooficial 'Habitualmente solo uno
                                salto = vbCrLf
                            Next
                            lista = Nothing
                            comandoSQL = Nothing

                        Catch ex As Exception
                            ' A failed member lookup is logged and the loop moves on, so the
                            ' notice is still produced with the technicians found so far.
                            AlmacenarERROR("Incidencia-253-2", ex.Message, "OFICIO AYTO - Sociedades", False)
                        End Try

                    Else
                        'buscamos al otro colegiado 
                        Dim v_nombre As String = funcionesAgentes.Don_Colegiado(" where ccolegiadooficial='" & Replace(Convert.ToString(GridColegiados.Rows(ncontador - 1).Cells(1).Value), "'", "''") & "'", True)
                        ' When the database returns no name for the official number, the name
                        ' shown in the grid is used instead.
                        If v_nombre <> "" Then
                            v_nombrecolegiado = v_nombre
                        Else
                            v_nombrecolegiado = GridColegiados.Rows(ncontador - 1).Cells(2).Value
                        End If

                        vv = vv & salto & v_nombrecolegiado & " - Colegiado Nº " & GridColegiados.Rows(ncontador - 1).Cells(1).Value 'Habitualmente solo uno
                        salto = vbCrLf

                    End If

                Next
            End If



            parrafo_n = New iTextSharp.text.Paragraph(14, "", textons)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            textop1 = New iTextSharp.text.Phrase(puesto, textons)
            parrafo_n.Add(textop1)
            ' The CRLF breaks in vv put each technician on its own bold line after the label.
            textop1 = New iTextSharp.text.Phrase(vv, tituloP)
            parrafo_n.Add(textop1)
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)

            'LOGROÑO, 
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            ' Place and date, then the addressee, are left-aligned and indented by mgrande points.
            parrafo_n = New iTextSharp.text.Paragraph(15, vLugarFecha, tituloP)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            parrafo_n.IndentationLeft = mgrande
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)

            parrafo_n = New iTextSharp.text.Paragraph(15, destinatario, tituloP)
            parrafo_n.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            parrafo_n.IndentationLeft = mgrande
            pdfDoc.Add(parrafo_n)
            pdfDoc.Add(iTextSharp.text.Chunk.NEWLINE)

            Cursor = Cursors.Default
            ' Assigning the function name sets the return value; this is the only place it becomes
            ' True.
            oficio_ayto_LA_RIOJA_PDF = resultado

            'Close the writer instance
            writter.Flush()

            'Always close open handles to the PDF after flushing the vWriter
            pdfDoc.Close()

            'Release the handles to the PDF objects
            writter = Nothing

            pdfDoc = Nothing
            ' Runs after pdfDoc.Close so the file is complete before the default PDF viewer opens
            ' it.
            System.Diagnostics.Process.Start(nombrearchivo)

        Catch ex As Exception
            ' On this path the document is never closed, so the stream is closed directly to
            ' release the file.
            If fsPdf IsNot Nothing Then fsPdf.Close()
            Cursor = Cursors.Default
            AlmacenarERROR("Incidencia-314", ex.Message, "oficio ayuntamiento PDF", False)
        End Try
    End Function


#End Region


End Class

' Builds PDF files with iTextSharp and opens each one in the program associated with PDF files: a
' fixed-text letter, two variants of address labels laid out in three columns from the rows of a
' SQL query, and a generic listing where each result row becomes one paragraph. Every method
' follows the same sequence: get a temporary path from NuevoFicheroTemporal, create a FileStream
' on it, bind a PdfWriter to a Document, call Open, add content, call Close, then Process.Start
' the path. The methods share module-level state: the connections cn and cnExtranet, the reports
' folder G_PathReportsNET (for images and the label font), the fonts Arial_8/10/12 and the
' Alineacion alignment values. A failure inside the Try blocks closes the stream and either shows
' the message or records it through AlmacenarERROR.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML
Imports ClosedXML.Excel

Partial Module listadosgenerales

    Public Sub ModeloCarta_v1()

        Dim rpt As String
        Dim cabecera As String
        Dim dirdestinatario As String
        Dim pathPDF As String
        Dim asunto As String
        Dim destinatario As String
        Dim cargoSecretario As String
        Dim calle As String
        Dim localidad As String
        Dim uni As String
        Dim ref As String
        Dim paRef As String

        ' FileMode.Create overwrites any existing file at this path. FileShare.None keeps the file
        ' locked until the stream is closed, so no viewer can open it before document.Close runs.
        pathPDF = NuevoFicheroTemporal("pdf")

        cabecera = variables.G_ProvinciaColegio & ", " & G_FechaServidor_S
        uni = "Rto. Salida: 96"
        ref = "Referencia: ABC/xyz"
        paRef = "Referencia:"
        asunto = "Asunto: Traslado Expediente"

        destinatario = "D. Pedro Ruiz Gómez"
        cargoSecretario = "Secretario del Colegio Oficial de Aparejadores, Arquitectos Técnicos e Ingenieros de Edificación"
        calle = "Av. Ejemplo, 1"
        localidad = "00000 - Villaejemplo"

        dirdestinatario = destinatario & vbNewLine & cargoSecretario & vbNewLine & calle & vbNewLine & localidad
        cabecera = cabecera & vbNewLine & uni & vbNewLine & ref & vbNewLine & paRef & vbNewLine & asunto
        rpt = "Querido compañero:"

        Dim cuerpo As String
        Dim despedida As String
        Dim firma As String
        cuerpo = "Te acompaño a la presente la documentación preceptiva para que pueda causar alta en esa demarcación, el Arquitecto Técnico D. LUIS PÉREZ GARCÍA, que deberá hacerlo en calidad de RESIDENTE, causó baja en el Colegio de Pueblonuevo."
        despedida = "Sin otro particular, aprovecho la ocasión para enviarte un cordial saludo,"
        firma = "Fdo.: Juan López Díaz." & vbNewLine & "- SECRETARIO -"

        Dim fs As System.IO.FileStream = Nothing
        Try

            ' A4 with 36-point margins, which is half an inch on every side.
            Dim document As New Document(PageSize.A4, 36, 36, 36, 36)

            fs = New System.IO.FileStream(pathPDF, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
            Dim pdfWrite As PdfWriter = PdfWriter.GetInstance(document, fs)
            ' Open must come after PdfWriter.GetInstance so the writer receives every later Add.
            ' iTextSharp rejects Add on a document that has not been opened.
            document.Open()

            Dim image As Image = Image.GetInstance(G_PathReportsNET & "ModeloCarta_v1.png")
            ' The position is measured in points from the bottom-left corner. A4 is 842 points
            ' high, so the image starts 127 points below the top edge. An absolutely positioned
            ' image does not move the text cursor, which is why the blank lines below are needed.
            image.SetAbsolutePosition(0, 715)
            image.ScalePercent(24.0F)
            document.Add(image)

            Dim textoPDF As New Paragraph(15, "", Arial_12)
            textoPDF.Alignment = Alineacion.Justificado
            document.Add(textoPDF)


            ' The range 0 To 5 runs six times, so six blank lines push the header table below the
            ' image area.
            For a As Integer = 0 To 5
                document.Add(Chunk.NEWLINE)
            Next
            Dim cPDF As New PdfPCell()
            Dim tablaPDF As PdfPTable
            tablaPDF = New PdfPTable(2)
            ' A value of 1 centres the table. With WidthPercentage 100 it spans the full width
            ' between the margins, and the two columns get equal widths.
            tablaPDF.HorizontalAlignment = 1
            tablaPDF.WidthPercentage = 100

            cPDF = New PdfPCell(New Phrase(cabecera, Arial_10))
            ' Border 0 removes the cell outline so the two blocks print as plain text side by
            ' side.
            cPDF.Border = 0
            tablaPDF.AddCell(cPDF)
            cPDF = New PdfPCell(New Phrase(dirdestinatario, Arial_10))
            cPDF.Border = 0
            tablaPDF.AddCell(cPDF)

            document.Add(tablaPDF)
            For a As Integer = 0 To 2
                document.Add(Chunk.NEWLINE)
            Next

            textoPDF = New Paragraph(15, rpt, Arial_12)
            textoPDF.Alignment = Alineacion.Justificado
            ' 50 points of left indentation. The body paragraph also gets 50 on the right, which
            ' narrows its justified block.
            textoPDF.IndentationLeft = 50
            document.Add(textoPDF)
            document.Add(Chunk.NEWLINE)

            textoPDF = New Paragraph(15, cuerpo, Arial_12)
            textoPDF.Alignment = Alineacion.Justificado
            textoPDF.IndentationLeft = 50
            textoPDF.IndentationRight = 50
            document.Add(textoPDF)
            document.Add(Chunk.NEWLINE)

            textoPDF = New Paragraph(15, despedida, Arial_12)
            textoPDF.Alignment = Alineacion.Justificado
            textoPDF.IndentationLeft = 50
            document.Add(textoPDF)

            ' The range 0 To 10 adds eleven blank lines, which leave room between the closing line
            ' and the centred signature.
            For a As Integer = 0 To 10
                document.Add(Chunk.NEWLINE)
            Next

            textoPDF = New Paragraph(15, firma, Arial_12)
            textoPDF.Alignment = Alineacion.Centrado
            document.Add(textoPDF)

            pdfWrite.Flush()
            document.Close()
            pdfWrite = Nothing
            document = Nothing

            System.Diagnostics.Process.Start(pathPDF)

        Catch ex As Exception

            ' Only the stream is closed here. The document is left unclosed, so the temporary file
            ' may be incomplete, and the error text is shown to the user.
            If fs IsNot Nothing Then fs.Close()
            MsgBox(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' The query must return the columns NCOL, NOMBRE_COL, Direccion, LOCALIDAD, CP and Provincia.
    ''' A missing column makes dr(...) throw, and the error is logged in the Catch. Saltar sets how
    ''' many blank placeholders come before the first label. All paragraphs are queued first in a
    ''' ColumnText and then flowed into three fixed columns per page.
    ''' </summary>
    Sub ImprimirEtiquetasPDF(query As String, Optional Saltar As Integer = 0)

        Dim columnas() As stColumna

        Dim PathName As String
        PathName = NuevoFicheroTemporal("pdf")


        ReDim columnas(2)
        Dim status As Integer = 0
        Dim col As Integer = 0
        Dim document As Document
        Dim pdfWrite As PdfWriter
        Dim fs As System.IO.FileStream = Nothing
        Dim cb As PdfContentByte
        Try

            ''//***   Empezamos con la definición del Document y del PageSize  ***\\''
            document = New Document(PageSize.A4, 0.0F, 0.0F, 10.0F, 10.0F)
            fs = New System.IO.FileStream(PathName, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
            pdfWrite = PdfWriter.GetInstance(document, fs)

            document.Open()
            cb = pdfWrite.DirectContent
            ' The ColumnText draws on DirectContent, outside the normal document flow. Nothing is
            ' placed until Go runs in the loop.
            Dim ct As New ColumnText(cb)
            ''//***   Columnas   ***\\
            columnas(0).MargenIzquierdo = 15 :    columnas(0).MargenDerecho = 180
            columnas(1).MargenIzquierdo = 200 :    columnas(1).MargenDerecho = 390
            columnas(2).MargenIzquierdo = 410 :    columnas(2).MargenDerecho = 580
            ''//***   Creación de fuentes   ***'''
            Dim baseArial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/LTYPE.TTF", BaseFont.CP1252, True)
            Dim BaseClr As BaseColor = BaseColor.BLACK
            Dim Arial2 As Font = New Font(baseArial, 7, Font.NORMAL, BaseClr)
            ''//***   Carga de Parrafos   ***

            Dim mensajeCapas As String

            Dim mensaje As String = ""

            Dim ParPDF As Paragraph
            Dim dt As New DataTable
            Dim sqlcomm As New SqlCommand(query, cn)

            ' ExecuteReader requires cn to be open already, because this method never opens it.
            dt.Load(sqlcomm.ExecuteReader())

            Dim Numerocol As String = ""
            Dim Nombre As String = ""
            Dim Direccion As String = ""
            Dim Localidad As String = ""
            Dim CP As String = ""
            Dim Provincia As String = ""

            ' With the default Saltar of 0, the range 0 To -1 runs no iterations. Each placeholder
            ' is five lines holding a single space, in 8-point Helvetica with 42 points after.
            ' This moves the column flow down before the first real label.
            For i = 0 To Saltar - 1
                mensajeCapas = " " + vbNewLine + " " + vbNewLine + " " + vbNewLine + " " + vbNewLine + " " + vbNewLine
                ParPDF = New Paragraph(mensajeCapas, New Font(Font.HELVETICA, 8))

                ParPDF.SpacingAfter = 42
                ParPDF.Alignment = Alineacion.Justificado
                ct.AddElement(ParPDF)
            Next
            For Each dr As DataRow In dt.Rows

                ' These defaults apply only when a field is null or empty. An empty NCOL or
                ' NOMBRE_COL still produces line breaks, which keeps the label's line count.
                Numerocol = vbNewLine
                Nombre = vbNewLine + vbNewLine
                Direccion = vbNewLine + vbNewLine
                Localidad = " "
                CP = " "
                Provincia = vbNewLine
                If Not IsDBNull(dr("NCOL")) Then
                    ' NCOL is compared through ToString, so a numeric column value also passes the
                    ' emptiness test.
                    If dr("NCOL").ToString <> "" Then
                        Numerocol = dr("NCOL")
                    End If
                End If
                If Not IsDBNull(dr("NOMBRE_COL")) Then
                    If dr("NOMBRE_COL") <> "" Then
                        Nombre = Trim(dr("NOMBRE_COL"))
                        ' Names longer than 37 characters are cut. For example, a 45-character
                        ' name keeps only its first 37.
                        If Len(Nombre) > 37 Then
                            Nombre = Microsoft.VisualBasic.Left(Nombre, 37)
                        End If
                    End If
                End If
                Direccion = Space(80)
                ' A null address leaves 80 spaces. Otherwise the trimmed address plus one space is
                ' passed to PonerrellenocadDer with 70 and a space.
                If Not IsDBNull(dr("Direccion")) Then
                    Direccion = Trim(dr("Direccion"))
                    Direccion = PonerrellenocadDer(Direccion & " ", 70, " ")
                End If
                Dim CaracterEspacio As Char = ChrW(&HA0)
                ' Every address ends with U+00A0, a no-break space, whichever branch ran above.
                Direccion = Direccion & CaracterEspacio
                Localidad = Space(10)
                If Not IsDBNull(dr("LOCALIDAD")) Then
                    If dr("LOCALIDAD") <> "" Then
                        Localidad = Trim(dr("LOCALIDAD"))
                    End If
                End If
                CP = Space(5)
                If Not IsDBNull(dr("CP")) Then
                    If dr("CP") <> "" Then
                        CP = Trim(dr("CP"))
                    End If
                End If
                Provincia = Space(10)
                If Not IsDBNull(dr("Provincia")) Then
                    If dr("Provincia") <> "" Then
                        Provincia = Trim(dr("Provincia"))
                        Provincia = Left(Provincia, 38)
                    End If
                End If
                Localidad = Left(Localidad, 38)
                ' The label has four lines: name, address, locality, and the postal code in
                ' parentheses followed by the province. For example, CP 12345 gives "(12345) " and
                ' then the province.
                mensaje = Nombre & vbNewLine & Direccion & vbNewLine & Mid(Localidad, 1, 38) & vbNewLine & "(" & CP & ") " & Provincia

                ' The collegiate number is placed as a separate right-aligned paragraph above the
                ' address block.
                ParPDF = New Paragraph(Numerocol, Arial2)
                ParPDF.Alignment = Alineacion.Derecha
                ct.AddElement(ParPDF)

                ParPDF = New Paragraph(UCase(mensaje), Arial2)
                ' 40 points after each address block separate one label from the next in the
                ' column.
                ParPDF.SpacingAfter = 40
                ParPDF.Alignment = Alineacion.Izquierda
                ct.AddElement(ParPDF)
            Next
            ' status starts at 0 so the loop runs at least once. Go fills the current column and
            ' returns NO_MORE_COLUMN when it is full; after the third column a new page starts at
            ' column 0, and the loop ends only when all paragraphs have been placed.
            While Not status = ColumnText.NO_MORE_TEXT

                ' Each column runs from y = 20 up to the page height minus 18, which is 824 on A4.
                ' Go continues from where the previous call stopped, so the same queued text moves
                ' on through the columns.
                ct.SetSimpleColumn(columnas(col).MargenDerecho, 20, columnas(col).MargenIzquierdo, document.PageSize.Height - 18, 20, Element.ALIGN_JUSTIFIED)

                status = ct.Go()

                If status = ColumnText.NO_MORE_COLUMN Then
                    col = col + 1

                    If col > columnas.Length - 1 Then
                        document.NewPage()
                        col = 0
                    End If
                End If
            End While
            document.Close()
        Catch exp As Exception
            ' The error is recorded under a fixed code. The stream is closed, and Exit Sub skips
            ' the Process.Start below, so a failed file is never opened.
            AlmacenarERROR("Incidencia-96", exp.Message, "Imprimir Etiquetas", True)
            If fs IsNot Nothing Then fs.Close()
            Exit Sub

        End Try

        cb = Nothing
        pdfWrite = Nothing
        document = Nothing

        ' This runs only when the catch above has not recorded an error.
        System.Diagnostics.Process.Start(PathName)

    End Sub
    ''' <summary>
    ''' Does the same as ImprimirEtiquetasPDF with the same required columns. The differences are an
    ''' 8-point label font, placeholders of six lines in that same font with 20 points after, and 20
    ''' points instead of 40 between labels. The result is a denser vertical layout.
    ''' </summary>
    Sub ImprimirEtiquetasPDF_1270(query As String, Optional Saltar As Integer = 0)

        Dim columnas() As stColumna

        Dim PathName As String
        PathName = NuevoFicheroTemporal("pdf")


        ReDim columnas(2)
        Dim status As Integer = 0
        Dim col As Integer = 0
        Dim document As Document
        Dim pdfWrite As PdfWriter
        Dim fs As System.IO.FileStream = Nothing
        Dim cb As PdfContentByte
        Try

            ''//***   Empezamos con la definición del Document y del PageSize  ***\\''
            document = New Document(PageSize.A4, 0.0F, 0.0F, 10.0F, 10.0F)
            fs = New System.IO.FileStream(PathName, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
            pdfWrite = PdfWriter.GetInstance(document, fs)

            document.Open()
            cb = pdfWrite.DirectContent
            Dim ct As New ColumnText(cb)
            ''//***   Columnas   ***\\
            columnas(0).MargenIzquierdo = 15 :    columnas(0).MargenDerecho = 180
            columnas(1).MargenIzquierdo = 200 :    columnas(1).MargenDerecho = 390
            columnas(2).MargenIzquierdo = 410 :    columnas(2).MargenDerecho = 580
            ''//***   Creación de fuentes   ***'''
            Dim baseArial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/LTYPE.TTF", BaseFont.CP1252, True)
            Dim BaseClr As BaseColor = BaseColor.BLACK
            Dim Arial2 As Font = New Font(baseArial, 8, Font.NORMAL, BaseClr)
            ''//***   Carga de Parrafos   ***

            Dim mensajeCapas As String

            Dim mensaje As String = ""

            Dim ParPDF As Paragraph
            Dim dt As New DataTable
            Dim sqlcomm As New SqlCommand(query, cn)

            dt.Load(sqlcomm.ExecuteReader())

            Dim Numerocol As String = ""
            Dim Nombre As String = ""
            Dim Direccion As String = ""
            Dim Localidad As String = ""
            Dim CP As String = ""
            Dim Provincia As String = ""
            ' Each placeholder here uses the label font instead of Helvetica. Its height therefore
            ' changes with Arial2, unlike the fixed 8-point placeholder in the other variant.
            For i = 0 To Saltar - 1
                mensajeCapas = " " + vbNewLine + " " + vbNewLine + " " + vbNewLine + " " + vbNewLine + " " + vbNewLine + " " + vbNewLine
                ParPDF = New Paragraph(mensajeCapas, Arial2)

                ParPDF.SpacingAfter = 20
                ParPDF.Alignment = Alineacion.Justificado
                ct.AddElement(ParPDF)
            Next
            For Each dr As DataRow In dt.Rows

                Numerocol = vbNewLine
                Nombre = vbNewLine + vbNewLine
                Direccion = vbNewLine + vbNewLine
                Localidad = " "
                CP = " "
                Provincia = vbNewLine
                If Not IsDBNull(dr("NCOL")) Then
                    If dr("NCOL").ToString <> "" Then
                        Numerocol = dr("NCOL")
                    End If
                End If
                If Not IsDBNull(dr("NOMBRE_COL")) Then
                    If dr("NOMBRE_COL") <> "" Then
                        Nombre = Trim(dr("NOMBRE_COL"))
                        If Len(Nombre) > 37 Then
                            Nombre = Microsoft.VisualBasic.Left(Nombre, 37)
                        End If
                    End If
                End If
                Direccion = Space(80)
                If Not IsDBNull(dr("Direccion")) Then
                    Direccion = Trim(dr("Direccion"))
                    Direccion = PonerrellenocadDer(Direccion & " ", 70, " ")
                End If
                Dim CaracterEspacio As Char = ChrW(&HA0)
                Direccion = Direccion & CaracterEspacio
                Localidad = Space(10)
                If Not IsDBNull(dr("LOCALIDAD")) Then
                    If dr("LOCALIDAD") <> "" Then
                        Localidad = Trim(dr("LOCALIDAD"))
                    End If
                End If
                CP = Space(5)
                If Not IsDBNull(dr("CP")) Then
                    If dr("CP") <> "" Then
                        CP = Trim(dr("CP"))
                    End If
                End If
                Provincia = Space(10)
                If Not IsDBNull(dr("Provincia")) Then
                    If dr("Provincia") <> "" Then
                        Provincia = Trim(dr("Provincia"))
                        Provincia = Left(Provincia, 38)
                    End If
                End If
                Localidad = Left(Localidad, 38)
                mensaje = Nombre & vbNewLine & Direccion & vbNewLine & Mid(Localidad, 1, 38) & vbNewLine & "(" & CP & ") " & Provincia

                ParPDF = New Paragraph(Numerocol, Arial2)
                ParPDF.Alignment = Alineacion.Derecha
                ct.AddElement(ParPDF)

                ParPDF = New Paragraph(UCase(mensaje), Arial2)
                ParPDF.SpacingAfter = 20
                ParPDF.Alignment = Alineacion.Izquierda
                ct.AddElement(ParPDF)
            Next
            ' This loop uses the same three-column and new-page flow as the other label method,
            ' but with the 8-point paragraphs and tighter spacing.
            While Not status = ColumnText.NO_MORE_TEXT

                ct.SetSimpleColumn(columnas(col).MargenDerecho, 20, columnas(col).MargenIzquierdo, document.PageSize.Height - 18, 20, Element.ALIGN_JUSTIFIED)

                status = ct.Go()

                If status = ColumnText.NO_MORE_COLUMN Then
                    col = col + 1

                    If col > columnas.Length - 1 Then
                        document.NewPage()
                        col = 0
                    End If
                End If
            End While
            document.Close()
        Catch exp As Exception
            ' The same incident code and title as the other label method are used, so the log does
            ' not show which variant failed.
            AlmacenarERROR("Incidencia-96", exp.Message, "Imprimir Etiquetas", True)
            If fs IsNot Nothing Then fs.Close()
            Exit Sub

        End Try

        cb = Nothing
        pdfWrite = Nothing
        document = Nothing

        System.Diagnostics.Process.Start(PathName)

    End Sub
    ''' <summary>
    ''' Builds a listing titled with the text in FrmInformes.TxtTitulo. The conexion key picks the
    ''' SQL connection, and any unrecognized key falls back to cn. Each result row is written as one
    ''' paragraph of column-name and value pairs.
    ''' </summary>
    Sub ImprimirInformePDF(query As String, img As String, Optional ByVal conexion As String = "syveZo")

        Dim fs As System.IO.FileStream = Nothing
        Try
            Dim cnx As SqlConnection

            cnx = cn
            ' cnx was already set to cn above, so an unknown key keeps cn instead of leaving cnx
            ' unset.
            Select Case conexion
                Case "syveZo" : cnx = cn
                Case "galvaTorCloud" : cnx = cnExtranet
            End Select

            Dim pathName As String
            pathName = NuevoFicheroTemporal("pdf")

            Dim document As New Document(PageSize.A4, 36, 36, 36, 36)
            fs = New System.IO.FileStream(pathName, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
            Dim pdfWrite As PdfWriter = PdfWriter.GetInstance(document, fs)
            document.Open()
            document.AddHeader("Colégio Oficial de Aparejadores, Arquitectos Técnicos e Ingenieros de Edificación de " + variables.G_ProvinciaColegio + vbNewLine + " Pág. ", "")


            ' img is a path relative to the reports folder. The image uses the same absolute
            ' position and scale as the letter's image.
            Dim AparejadorIMG As Image = Image.GetInstance(G_PathReportsNET & img)
            AparejadorIMG.SetAbsolutePosition(0, 715)
            AparejadorIMG.ScalePercent(24.0F)
            document.Add(AparejadorIMG)

            Dim pdfContentByte As PdfContentByte = pdfWrite.DirectContent
            Dim font As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

            Dim dt As New DataTable
            Dim sqlcomm As New SqlCommand(query, cnx)
            dt.Load(sqlcomm.ExecuteReader())

            Dim npropiedades, propiedades As Integer
            propiedades = 0
            npropiedades = 1
            Dim propiedad As String = ""

            Dim titulo As String = UCase(FrmInformes.TxtTitulo.Text)



            Dim ParPDF As Paragraph

            ParPDF = New Paragraph(10, " ", Arial_8)
            ParPDF.Alignment = Alineacion.Justificado
            document.Add(ParPDF)

            ' Eleven blank lines push the title below the image area.
            For i As Integer = 0 To 10
                document.Add(Chunk.NEWLINE)
            Next

            ParPDF = New Paragraph(20, titulo, Arial_12)
            ParPDF.Alignment = Alineacion.Centrado
            document.Add(ParPDF)

            ParPDF = New Paragraph(10, " ", Arial_8)
            document.Add(ParPDF)

            For Each dr As DataRow In dt.Rows
                ' propiedades holds the index of the last column, so the inner loop visits every
                ' column once.
                propiedades = dr.Table.Columns.Count - 1
                For colum As Integer = 0 To propiedades
                    If colum = 0 Then
                        propiedad = propiedad & UCase(dr.Table.Columns(colum).ColumnName) & ": " & dr(colum)
                    Else
                        propiedad = propiedad & ", " & UCase(dr.Table.Columns(colum).ColumnName) & ": " & dr(colum)
                    End If
                Next
                ParPDF = New Paragraph(10, "-" & propiedad, Arial_8)
                ParPDF.Alignment = Alineacion.Justificado
                document.Add(ParPDF)

                ParPDF = New Paragraph(10, " ", Arial_8)
                document.Add(ParPDF)
                ' The buffer is cleared after each row. Without this, every paragraph would repeat
                ' all the earlier rows.
                propiedad = ""
            Next

            pdfWrite.Flush()
            document.Close()
            pdfWrite.Close()
            pdfWrite = Nothing
            document = Nothing
            pdfContentByte = Nothing


            System.Diagnostics.Process.Start(pathName)

        Catch ex As Exception

            ' Only a generic message reaches the user. The exception text goes to AlmacenarERROR
            ' with the False flag, unlike the label methods, which pass True.
            If fs IsNot Nothing Then fs.Close()
            AlmacenarERROR("Incidencia-94", ex.Message, "INFORMES - FormarSQLparametros", False)
            MsgBox("No se puede generar el informe", MsgBoxStyle.Exclamation, "Informe PDF")

        End Try

    End Sub

End Module

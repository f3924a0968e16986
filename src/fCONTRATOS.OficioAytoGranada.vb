' Fills a notice to the town council about a work's job order, in two ways: one method writes into
' the bookmarks of a Word template through late-bound COM automation, the other lays out the same
' content as an A4 PDF with iTextSharp. Both pick the main paragraph from tiposalida
' ("Oficio_Ayuntamiento" or "Designacion_Coordinador") and put "VISADO" or "REGISTRADO" into it
' depending on which check box is ticked. Both read technicians from GridColegiados, owners from
' GridPropietarios and the work's address from the form's text boxes, joining list entries with "
' y ". Failures in either are shown in a message box and passed to AlmacenarERROR with the
' exception message.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the Word file at rutafichero, replaces the text of its named bookmarks with values
    ''' from the form, saves it and then shows Word. Any exception, including a bookmark name the
    ''' template lacks, ends in the Catch.
    ''' </summary>
    Private Sub oficio_ayto_GR(ByVal rutafichero As String, ByVal tiposalida As String)

        'Oficio designación Coordinador para el Ayuntamiento
        Dim ColegiadosTraidos As String

        'DESIGNACION COORDINADOR
        Dim parrafo2, parrafo3 As String
        'FIN DESIGNACION COORDINADOR
        Dim Propietarios As String = ""
        Dim ObraaRealizar As String

        Dim oWord, oDoc As Object
        Dim i, j As Integer

        Dim TextoVISADO As String
        Dim TextoDesignacion As String

        Dim pregunta As String = "_"

        Try
            ' Cctp wins when both boxes are ticked; when neither is ticked the placeholder "_"
            ' stays in the sentence.
            If Cctp.Checked = True Then
                pregunta = "VISADO"
            ElseIf cchkRedap.Checked = True Then
                pregunta = "REGISTRADO"
            End If

            TextoVISADO = "Dando cumplimiento a lo dispuesto en el Decreto de 16 de Julio de 1935 y Órdenes del Excmo. Gobierno Civil publicados en el B.O. de la provincia del 27 de Octubre de 1970 y 15 de Mayo de 1976, y Real Decreto de 13 de Mayo de 1977, con esta fecha queda " & pregunta & " en este Colegio el nombramiento del técnico/s para la obra que a continuación se detalla."

            TextoDesignacion = "Dando cumplimiento a lo dispuesto en el artículo 3 del R.D. 1627/1997, el promotor ha designado COORDINADOR EN MATERIA DE SEGURIDAD Y SALUD DURANTE LA EJECUCIÓN DE OBRA y ha quedado " & pregunta & " en este Colegio el correspondiente encargo profesional relativo a la obra que a continuación se detalla."

            ' The same two tiposalida strings select the paragraph in oficio_ayto_GR_PDF.
            Select Case tiposalida
                Case "Oficio_Ayuntamiento"
                    parrafo3 = TextoVISADO

                Case "Designacion_Coordinador"
                    parrafo3 = TextoDesignacion

            End Select


            'Variables para donde va la obra
            ObraaRealizar = Municipio.Text

            'Abre el documento en Word
            oWord = CreateObject("Word.Application")

            ' oWord and oDoc are declared As Object, so these Word calls are bound at run time and
            ' a misspelled member only fails when it runs, into the Catch.
            oDoc = oWord.Documents.open(rutafichero)

            oDoc.Bookmarks.Item("textoprincipal").Range.Text = parrafo3

            If GridColegiados.Rows.Count > 0 Then

                ' Grid rows are indexed from 0, so the 1-based counter reads Rows(i - 1).
                ' Propietarios is the separator: empty before the first entry and " y " after, so
                ' rows whose cells 1 and 2 hold 101/A and 202/B give "101 - A y 202 - B".
                ' ColegiadosTraidos starts as Nothing, which & treats as an empty string.
                For i = 1 To GridColegiados.Rows.Count


                    ColegiadosTraidos = ColegiadosTraidos & Propietarios & GridColegiados.Rows(i - 1).Cells(1).Value & " - " & GridColegiados.Rows(i - 1).Cells(2).Value

                    Propietarios = " y "

                Next

                ' Written only when the grid has rows; with an empty grid the bookmark keeps
                ' whatever the template holds there.
                oDoc.Bookmarks.Item("arquitecto").Range.Text = ColegiadosTraidos


            End If
            ' Reset so the first owner is not prefixed with the " y " left over from the
            ' technician loop.
            Propietarios = ""

            If GridPropietarios.Rows.Count > 0 Then

                For j = 1 To GridPropietarios.Rows.Count

                    ' Only cell 2 of each owner row is used, trimmed, so owners A and B give "A y
                    ' B".
                    parrafo2 = parrafo2 & Propietarios & Trim(GridPropietarios.Rows(j - 1).Cells(2).Value)

                    Propietarios = " y "

                Next

                oDoc.Bookmarks.Item("propietario").Range.Text = parrafo2


            End If

            oDoc.Bookmarks.Item("obra").Range.Text = ClaseTrabajo.Text
            ' Address parts are joined with single spaces even when a part is empty, so blank
            ' fields leave runs of spaces.
            oDoc.Bookmarks.Item("direccion").Range.Text = CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text
            oDoc.Bookmarks.Item("localidad").Range.Text = CodPos.Text & " " & Municipio.Text & " " & Provincia.Text

            oDoc.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text

            oDoc.Bookmarks.Item("provincia").Range.Text = G_ProvinciaColegio

            ' The backslash keeps the d of "de" literal instead of reading it as the day number;
            ' weekday and month names follow the current culture.
            oDoc.Bookmarks.Item("fecha").Range.Text = Format(G_FechaServidor_S, "dddd, d \de MMMM \de yyyy")
            ' The municipio bookmark gets the municipality upper-cased, while localidad above gets
            ' it as typed.
            oDoc.Bookmarks.Item("municipio").Range.Text = UCase(ObraaRealizar)
            oDoc.SaveAs()
            ' Word is shown only after every bookmark is filled and the document saved.
            oWord.Visible = True

        Catch ex As Exception

            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "OficioAyto.doc")
            Call AlmacenarERROR("Incidencia-139", ex.Message, "fContratos - modelo_oficio_ayto", False)

        End Try


    End Sub

    ''' <summary>
    ''' Writes an A4 PDF to nombrearchivo. The images are placed at fixed coordinates, while the
    ''' text flows from the top and is pushed down by blank lines. The signing block and the
    ''' recipient title are fixed strings; only the recipient's municipality comes from the form.
    ''' </summary>
    Private Sub oficio_ayto_GR_PDF(ByVal nombrearchivo As String, tiposalida As String)

        'Oficio designación Coordinador para el Ayuntamiento
        Dim ColegiadosTraidos As String

        ' Starts empty, so an unrecognised tiposalida gives an empty main paragraph.
        Dim parrafo3 As String = ""
        Dim separacion As String


        Dim doc As iTextSharp.text.Document
        Dim wri As PdfWriter
        Dim p As Paragraph

        Dim Cabecera, FirmaImagen As iTextSharp.text.Image


        Dim J, i As Integer

        Dim Propiedad, Obra, Situacion, Localidad, Expediente As String
        Dim Titulo_Designacion As String
        Dim Despedida As String
        Dim Presidente As String

        Dim Firma As String
        Dim Firma1 As String

        Dim fechaPoblacion As String

        Dim PropiedadTraido As String

        Dim pregunta As String

        Titulo_Designacion = "DATOS DE LA OBRA"
        Propiedad = "Propiedad: "
        Obra = "Obra a realizar: "
        Situacion = "Situación: "
        Localidad = "Localidad: "
        Expediente = "Hoja de Encargo: "
        Despedida = "Lo que nos es grato poner en su conocimiento a los efectos oportunos."

        Presidente = "EL PRESIDENTE"
        Firma = "Fdo: Javier Ruiz Navarro"
        Firma1 = "SR. ALCALDE-PRESIDENTE DEL EXCMO. AYUNTAMIENTO DE "

        PropiedadTraido = ""

        ' Province of the colegio, a comma, then the date without weekday, unlike the Word
        ' version's format.
        fechaPoblacion = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")

        separacion = ""

        'Tecnico
        pregunta = "_"

        If Cctp.Checked = True Then
            pregunta = "VISADO"
        ElseIf cchkRedap.Checked = True Then
            pregunta = "REGISTRADO"
        End If

        Select Case tiposalida
            Case "Oficio_Ayuntamiento"
                parrafo3 = "Dando cumplimiento a lo dispuesto en el Decreto de 16 de Julio de 1935 y Órdenes del Excmo. Gobierno Civil publicados en el B.O. de la provincia del 27 de Octubre de 1970 y 15 de Mayo de 1976, y Real Decreto de 13 de Mayo de 1977, con esta fecha queda " & pregunta & " en este Colegio el nombramiento del técnico/s para la obra que a continuación se detalla."

            Case "Designacion_Coordinador"
                parrafo3 = "Dando cumplimiento a lo dispuesto en el artículo 3 del R.D. 1627/1997, el promotor ha designado COORDINADOR EN MATERIA DE SEGURIDAD Y SALUD DURANTE LA EJECUCIÓN DE OBRA y ha quedado " & pregunta & " en este Colegio el correspondiente encargo profesional relativo a la obra que a continuación se detalla."


        End Select

        ' A4 with 36-point margins on every side; the absolutely positioned images below ignore
        ' these margins.
        doc = New iTextSharp.text.Document(PageSize.A4, 36, 36, 36, 36)

        Try

            ' FileMode.Create overwrites an existing file. FileShare.None makes this fail if the
            ' file is open elsewhere, and the Catch reports and logs it.
            wri = PdfWriter.GetInstance(doc, New FileStream(nombrearchivo, FileMode.Create, FileAccess.Write, FileShare.None))
            doc.Open()


            'Imagenes de la cabecera y de la firma
            Cabecera = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            ' Both images load from G_PathReportsNET; a missing file throws inside the Try.
            FirmaImagen = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "FirmaSinSello.png")

            ' PDF coordinates start at the bottom-left corner and A4 is 842 points tall, so y =
            ' 715 puts the header's lower edge near the top of the page; it is drawn at 24% of its
            ' size.
            Cabecera.SetAbsolutePosition(0, 715)
            'posicion de la cabecera
            Cabecera.ScalePercent(24.0F)
            doc.Add(Cabecera)

            ' Absolute images do not advance the text flow, so the signature sits at a fixed point
            ' low on the page however long the text above runs.
            FirmaImagen.SetAbsolutePosition(220, 160)
            'posicion de la firma
            FirmaImagen.ScalePercent(24.0F)
            doc.Add(FirmaImagen)


            p = New Paragraph(15, "")
            p.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(p)

            ' The empty paragraph and these seven newlines (J from 0 to 6) push the first text
            ' below the header image, which takes no room in the flow.
            For J = 0 To 6
                doc.Add(Chunk.NEWLINE)
            Next

            ' Every paragraph here uses a leading of 15 points; the main text is indented 40 left
            ' and 10 right.
            p = New Paragraph(15, parrafo3)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 40
            p.IndentationRight = 10
            doc.Add(p)


            doc.Add(Chunk.NEWLINE)

            ColegiadosTraidos = ""

            If GridColegiados.Rows.Count > 0 Then

                For i = 1 To GridColegiados.Rows.Count


                    ColegiadosTraidos = ColegiadosTraidos & separacion & GridColegiados.Rows(i - 1).Cells(1).Value & " - " & GridColegiados.Rows(i - 1).Cells(2).Value

                    separacion = " y "

                Next

            End If

            ' vbCrLf puts the names on their own line under the label in the same paragraph; with
            ' an empty grid the label stands alone.
            p = New Paragraph(15, "Aparejador/Arquitecto Técnico" & vbCrLf & ColegiadosTraidos)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 40
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(15, Titulo_Designacion)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 40
            doc.Add(p)

            ' Starting the separator at " - " prefixes the first owner with it: owners A and B
            ' give "Propiedad:  - A y B", with two spaces because the label ends in one.
            separacion = " - "

            ' Counts rows from 0, unlike the 1-based technician loop; both visit every row. With
            ' no rows the line reads "Propiedad: " alone.
            For i = 0 To GridPropietarios.RowCount - 1

                PropiedadTraido = PropiedadTraido & separacion & Trim(GridPropietarios.Rows(i).Cells(2).Value)

                separacion = " y "

            Next

            p = New Paragraph(15, Propiedad & PropiedadTraido)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 40
            doc.Add(p)

            For J = 0 To 1
                doc.Add(Chunk.NEWLINE)
            Next

            p = New Paragraph(15, Obra & ClaseTrabajo.Text)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 50
            doc.Add(p)

            p = New Paragraph(15, Situacion & CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 50
            doc.Add(p)

            ' Gives "Localidad: postcode - municipality (province)".
            p = New Paragraph(15, Localidad & CodPos.Text & " - " & Municipio.Text & " (" & Provincia.Text & ")")
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 50
            doc.Add(p)

            p = New Paragraph(15, Expediente & CodExpediente.Text)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 50
            doc.Add(p)

            ' The blank-line counts here and below (3, 3, 5, 5) set where the closing, date,
            ' signer and recipient lines fall relative to the signature image fixed at y = 160.
            For J = 0 To 2
                doc.Add(Chunk.NEWLINE)
            Next

            p = New Paragraph(15, Despedida)
            p.Alignment = Element.ALIGN_CENTER
            doc.Add(p)

            p = New Paragraph(15, fechaPoblacion)
            p.Alignment = Element.ALIGN_CENTER
            doc.Add(p)
            For J = 0 To 2
                doc.Add(Chunk.NEWLINE)
            Next

            p = New Paragraph(15, Presidente)
            p.Alignment = Element.ALIGN_CENTER
            doc.Add(p)


            For J = 0 To 4
                doc.Add(Chunk.NEWLINE)
            Next

            p = New Paragraph(15, Firma)
            p.Alignment = Element.ALIGN_CENTER
            doc.Add(p)

            For J = 0 To 4
                doc.Add(Chunk.NEWLINE)
            Next

            ' The recipient line ends with the municipality as typed.
            p = New Paragraph(15, Firma1 & Municipio.Text)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.IndentationLeft = 40
            doc.Add(p)

            ' Reached only when every step above succeeded; any exception skips to the Catch.
            MsgBox("Documento generado correctamente", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("No se ha podido generar el documento: " & nombrearchivo, MsgBoxStyle.Critical)
            'registra el error
            Call AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - OficioAytoPDF", False)

        End Try

        ' Runs after the Try whether it failed or not; wri is Nothing when GetInstance never
        ' returned.
        If wri IsNot Nothing Then wri.Flush()
        ' A page counted as used lets Close finish even when nothing was added.
        If wri IsNot Nothing Then wri.PageEmpty = False
        doc.Close()

        'libera recursos

        wri = Nothing
        doc = Nothing

    End Sub

End Class

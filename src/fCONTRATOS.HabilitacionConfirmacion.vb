' Builds a PDF letter that confirms the professional and collegiate standing of the technicians on
' the loaded contract, then opens it. HABILITACION_CONFIRMACION_CC first collects text: the
' contract row from contratos, owner names from GridPropietarios, and each technician's details
' from GridColegiados plus the colegiados table. It then lays those texts out in order with
' iTextSharp. It relies on state set elsewhere: the connection cn, L_ncontrato, the EsDigital flag
' and its cloud or desktop expediente paths, G_PathReportsNET for the font and header image, and
' G_FechaServidor_S_larga. Any failure is passed to AlmacenarERROR instead of escaping to the
' caller.
Imports System.Data.SqlClient
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web.UI
Imports ClosedXML
Imports System.Net.Mail
Imports System.Deployment.Application
Imports ClosedXML.Excel
Imports ClosedXML.Excel.XLWorkbook
Imports Newtonsoft.Json

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FECHAC is the date of the request being answered, and it appears only in the reference
    ''' sentence. The PDF is written to disk and opened with the system's default viewer. The sub
    ''' returns nothing, and it restores the cursor on both the success path and the error path.
    ''' </summary>
    Private Sub HABILITACION_CONFIRMACION_CC(ByVal FECHAC As Date)

        Try
            'Comprobación de identidad
            Dim L_Municipio As String
            Dim L_Provincia As String
            Dim L_Expediente As String
            Dim L_LaObra As String
            Dim L_Promotor As String
            Dim L_Colegiado As String
            Dim L_Datos_Colegiado As String

            Dim FechaPeticion As String
            ' The backslash keeps the "d" of "de" literal, so the result reads day, "de", the
            ' month name in the current culture, "de", and the year.
            FechaPeticion = Format(FECHAC, "dd \de MMMM \de yyyy")
            ' The wait cursor is reset at the end of the Try and again in the Catch, so an error
            ' does not leave it stuck.
            Me.Cursor = Cursors.WaitCursor

            ' The temporary name from NuevoFicheroTemporal is the fallback target. It is kept when
            ' the expediente route for the active mode is an empty string.
            Dim T_NombreFichero As String
            ''Generamos el fichero del expediente
            T_NombreFichero = NuevoFicheroTemporal("pdf")

            ' EsDigital selects the cloud or the desktop pair of base and route. Only the route of
            ' the chosen pair is checked for emptiness.
            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then

                    ' With base B and route R, the PDF ends up at B & R &
                    ' "\otros\habilitacion_confirmacion.pdf". Each run overwrites the same file
                    ' for that expediente.
                    T_NombreFichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    'Comprobamos que exista el directorio otros
                    If Not Directory.Exists(T_NombreFichero & "\otros") Then
                        ' The folder must exist before the FileStream opens the PDF inside it,
                        ' because FileMode.Create makes the file but not its folders.
                        Directory.CreateDirectory(T_NombreFichero & "\otros")
                    End If

                    T_NombreFichero = T_NombreFichero & "\otros" & "\habilitacion_confirmacion.pdf"

                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then

                    T_NombreFichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    'Comprobamos que exista el directorio otros
                    If Not Directory.Exists(T_NombreFichero & "\otros") Then
                        Directory.CreateDirectory(T_NombreFichero & "\otros")
                    End If

                    T_NombreFichero = T_NombreFichero & "\otros" & "\habilitacion_confirmacion.pdf"

                End If
            End If

            ''''1º Comprobación de identidad.

            'Creamos los fonts
            Dim bf As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
            ' The font is embedded with CP1252 encoding, so the accented Spanish letters in the
            ' fixed texts can be drawn. Every font below shares this base and differs only in size
            ' and weight.
            Dim cb As BaseColor = BaseColor.BLACK
            ' f_tamaño is passed as the first Paragraph argument, which is the leading (line
            ' spacing), not the font size.
            Dim f_tamaño As Integer = 12

            Dim oFont = New iTextSharp.text.Font(bf, 12, iTextSharp.text.Font.BOLD, cb)

            Dim oFontN = New iTextSharp.text.Font(bf, 10, iTextSharp.text.Font.NORMAL, cb)
            Dim oFontNB = New iTextSharp.text.Font(bf, 10, iTextSharp.text.Font.BOLD, cb)
            Dim oFontNB9 = New iTextSharp.text.Font(bf, 9, iTextSharp.text.Font.BOLD, cb)

            Dim oFont14 = New iTextSharp.text.Font(bf, 14, iTextSharp.text.Font.BOLD, cb)
            Dim oFont12N = New iTextSharp.text.Font(bf, 12, iTextSharp.text.Font.NORMAL, cb)
            Dim oFont12B = New iTextSharp.text.Font(bf, 12, iTextSharp.text.Font.BOLD, cb)
            Dim oFont10N = New iTextSharp.text.Font(bf, 10, iTextSharp.text.Font.NORMAL, cb)
            Dim oFont10B = New iTextSharp.text.Font(bf, 10, iTextSharp.text.Font.BOLD, cb)

            Dim C_DatosFinales As DataTable = New DataTable()
            Dim cmd As SqlCommand
            Dim C_Datos As DataTable = New DataTable()

            'Datos básicos del Contrato: Trabajo, Expediente
            Dim Trabajo As String
            Dim T_Consulta As String
            ' The contract number is sent as a parameter. ExecuteReader needs cn to be open
            ' already.
            T_Consulta = "select * from contratos where ncontrato = @ncontrato"
            ''
            cmd = New SqlCommand(T_Consulta, cn)
            cmd.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            C_Datos = New DataTable()
            C_Datos.Load(cmd.ExecuteReader())

            ' Each returned row overwrites the earlier values. When cnewvia is null, L_LaObra is
            ' not reset and the later fields are appended to whatever it already held.
            For Each row As DataRow In C_Datos.Rows

                If Not IsDBNull(row("claseTrabajo")) Then
                    Trabajo = row("claseTrabajo")
                End If
                If Not IsDBNull(row("cnewvia")) Then
                    ' The trailing space separates the street type from the address. The portal is
                    ' added after a comma, giving "Type Address, Portal".
                    L_LaObra = row("cnewvia") & " "    'Tipo Via
                End If
                If Not IsDBNull(row("cnewdireccion")) Then
                    L_LaObra = L_LaObra & row("cnewdireccion") 'Direccion
                End If
                If Not IsDBNull(row("cnewportal")) Then
                    L_LaObra = L_LaObra & ", " & row("cnewportal") 'Portal
                End If

                If Not IsDBNull(row("municipio")) Then
                    L_Municipio = row("municipio")
                End If
                If Not IsDBNull(row("provincia")) Then
                    L_Provincia = row("provincia")
                End If
                ' When the formatted text cannot be parsed back as a date, five spaces take its
                ' place, so the sentence keeps a blank instead of the text.
                If IsDate(FechaPeticion) = False Then
                    FechaPeticion = "     "
                End If

                If Not IsDBNull(row("codexpediente")) Then
                    L_Expediente = row("codexpediente")
                End If

            Next

            ' Both references are dropped here, and the technician loop below creates fresh
            ' objects.
            C_Datos = Nothing
            cmd = Nothing

            'Tomar los datos del Promotor
            For I = 0 To Me.GridPropietarios.RowCount - 1
                ' Names come from column 2 of each owner row and are trimmed. For rows "A" and "B"
                ' the result is "A, B". With no rows the PROMOTOR value stays empty.
                If L_Promotor = "" Then
                    L_Promotor = Trim(Me.GridPropietarios.Rows(I).Cells(2).Value)
                Else
                    L_Promotor = L_Promotor & ", " & Trim(Me.GridPropietarios.Rows(I).Cells(2).Value)
                End If
            Next

            'Tomar los datos de los Colegiados: Nombre, DNI, Domicilio, Poblacion Provincia
            For I = 0 To Me.GridColegiados.RowCount - 1
                ' Each technician contributes the trimmed output of f_TitulacionColegiado followed
                ' by Don_Colegiado, both keyed on the code in column 0. Entries for separate
                ' technicians are joined with ", ".
                If L_Colegiado = "" Then
                    L_Colegiado = Trim(f_TitulacionColegiado(Me.GridColegiados.Rows(I).Cells(0).Value, False))
                    L_Colegiado = L_Colegiado & " " & funcionesAgentes.Don_Colegiado("where ccolegiado = " & Me.GridColegiados.Rows(I).Cells(0).Value, True)
                Else
                    L_Colegiado = L_Colegiado & ", " & Trim(f_TitulacionColegiado(Me.GridColegiados.Rows(I).Cells(0).Value, False))
                    L_Colegiado = L_Colegiado & " " & funcionesAgentes.Don_Colegiado("where ccolegiado = " & Me.GridColegiados.Rows(I).Cells(0).Value, True)
                End If
            Next

            'Tomar los Datos del Colegiado
            For I = 0 To Me.GridColegiados.RowCount - 1
                ' Runs one query per technician row, again keyed on the code in column 0. The
                ' results build the detail block shown under the final heading.
                T_Consulta = "select nombre, dni, direccion, cp, poblacion, provincia, ccolegiadooficial from colegiados where ccolegiado = @ccolegiado"
                ''
                cmd = New SqlCommand(T_Consulta, cn)
                cmd.Parameters.AddWithValue("@ccolegiado", Me.GridColegiados.Rows(I).Cells(0).Value)
                C_Datos = New DataTable()
                C_Datos.Load(cmd.ExecuteReader())

                For Each row As DataRow In C_Datos.Rows

                    If Not IsDBNull(row("nombre")) Then
                        ' Fields are added only when non-null, mostly separated by three spaces.
                        ' For example, a row with only dni X and cp Y adds "   D.N.I. X   C.P.Y.",
                        ' and the two line breaks then follow it.
                        L_Datos_Colegiado = L_Datos_Colegiado & "      " & Trim(SacarNombre(row("nombre"))) & " " & Trim(SacarApellidos(row("nombre")))
                    End If
                    If Not IsDBNull(row("dni")) Then
                        L_Datos_Colegiado = L_Datos_Colegiado & "   " & "D.N.I. " & row("dni")
                    End If
                    If Not IsDBNull(row("direccion")) Then
                        L_Datos_Colegiado = L_Datos_Colegiado & "   " & "Domicilio " & row("direccion")
                    End If
                    If Not IsDBNull(row("poblacion")) Then
                        L_Datos_Colegiado = L_Datos_Colegiado & " " & row("poblacion")
                    End If
                    If Not IsDBNull(row("provincia")) Then
                        L_Datos_Colegiado = L_Datos_Colegiado & " (" & row("provincia") & ")"
                    End If
                    If Not IsDBNull(row("cp")) Then
                        L_Datos_Colegiado = L_Datos_Colegiado & "   " & "C.P." & row("cp") & "."
                    End If
                    ' DataRow column names are case-insensitive, so this matches ccolegiadooficial
                    ' from the select. The two line breaks that separate technicians are added
                    ' after each one, with or without an official number.
                    If Not IsDBNull(row("CColegiadoOficial")) Then
                        L_Datos_Colegiado = L_Datos_Colegiado & "   " & "Se encuentra Colegiado en este Colegio, con el nº " & row("CColegiadoOficial") & " y plenamente habilitado para el ejercicio profesional."
                    End If
                    L_Datos_Colegiado = L_Datos_Colegiado & vbCrLf & vbCrLf

                Next

            Next

            'Asignamos las variables a los textos fijos del escrito
            Dim textoCabecera As String
            Dim textoReferencia As String
            Dim textoDestinatario As String
            Dim txtReferente As String
            Dim txtQuesito1 As String
            Dim txtTrabajo As String
            Dim txtTrabajoDato As String
            Dim txtRegistro As String
            Dim txtRegistroDato As String
            Dim txtDireccion As String
            Dim txtDireccionDato As String
            Dim txtPoblacion As String
            Dim txtPoblacionDato As String
            Dim txtProvincia As String
            Dim txtProvinciaDato As String
            Dim txtPromotor As String
            Dim txtPromotorDato As String
            Dim textoResolucion As String
            Dim textoFinal As String
            Dim txtDiligencia As String
            Dim txtFecha As String
            Dim txtFirma As String

            ' The fixed texts are prepared first and placed in the PDF later in the same order.
            ' The data-bearing ones are shown in normal weight beside a bold label.
            textoCabecera = "CONFIRMACIÓN DE HABILITACIÓN AL COLEGIO DE ADSCRIPCIÓN"
            textoDestinatario = "COLEGIO OFICIAL DE ARQUITECTOS DE EXTREMADURA" & vbCrLf & "C/. Gral. Ezponda, 9" & vbCrLf & "CACERES"
            ' This sentence ends mid-phrase. The technician list is appended to it in bold, and
            ' then the closing clause follows in normal weight.
            textoReferencia = "En contestación a su escrito de fecha " & FechaPeticion & " solicitando la comprobación de identidad y habilitación profesional y colegial de "
            txtReferente = L_Colegiado & ","
            txtQuesito1 = " se procede a remitirles la siguiente Acreditación"
            txtTrabajo = "TÍTULO OBRA: "
            txtTrabajoDato = Trabajo
            txtRegistro = "REGISTRO: "
            txtRegistroDato = L_Expediente
            txtDireccion = "CALLE: "
            txtDireccionDato = L_LaObra
            txtPoblacion = "LOCALIDAD: "
            txtPoblacionDato = L_Municipio
            txtProvincia = "    PROVINCIA: "
            txtProvinciaDato = L_Provincia
            txtPromotor = "PROMOTOR: "
            txtPromotorDato = L_Promotor
            textoResolucion = "DILIGENCIA DE ACREDITACIÓN POR PARTE DEL COLEGIO DE ADSCRIPCIÓN"
            ' The two line breaks and those inside L_Datos_Colegiado are kept by the Paragraph, so
            ' each technician starts on its own block.
            textoFinal = "El técnico antes indicado tiene los siguientes datos:" & vbCrLf & vbCrLf & L_Datos_Colegiado
            txtDiligencia = "En Cáceres a " & G_FechaServidor_S_larga
            ' Left empty, so its paragraph below only adds vertical space before the closing note.
            txtFecha = ""
            txtFirma = "Una vez cumplimentada en la diligencia, se ruega reenvío al fax 000-000000 o al e-mail: secretaria1@colegio.example ó secretaria2@colegio.example"

            '--------------------------------------------------------------------
            Dim pdfDoc1 As iTextSharp.text.Document
            Dim pdfWrite1 As iTextSharp.text.pdf.PdfWriter
            ' A4 page with margins given in points: 65 left and right, 36 top and bottom.
            pdfDoc1 = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 65, 65, 36, 36)

            ' FileShare.None plus Create truncates any earlier copy. If another process still
            ' holds the file open, this constructor throws and the outer Catch logs the error.
            Dim fsPdf As FileStream = New FileStream(T_NombreFichero, FileMode.Create, FileAccess.Write, FileShare.None)
            ' The writer links the document to the stream. Nothing reaches the file until the
            ' document is opened and content is added.
            pdfWrite1 = PdfWriter.GetInstance(pdfDoc1, fsPdf)

            Try
            ' Open must come before any Add. Content added to an unopened document raises an
            ' exception.
            pdfDoc1.Open()

            Dim cb1 As PdfContentByte
            cb1 = pdfWrite1.DirectContent

            Dim logo As iTextSharp.text.Image
            logo = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "habilitacion.png")
            ' UNDERLYING puts the image behind the text instead of pushing the text down. This is
            ' why the blank paragraph and four line breaks are used to move the heading below the
            ' header image.
            logo.Alignment = iTextSharp.text.Image.UNDERLYING
            logo.ScalePercent(23.5F)
            pdfDoc1.Add(logo)

            Dim oPhrase3 As iTextSharp.text.Phrase

            ' An empty paragraph with leading 30 acts only as extra top spacing.
            Dim oParagraph2 = New Paragraph(30, "")
            pdfDoc1.Add(oParagraph2)

            For Num_renglon = 0 To 3
                pdfDoc1.Add(Chunk.NEWLINE)
            Next

            oParagraph2 = New Paragraph(f_tamaño, textoCabecera, oFont)
            oParagraph2.Alignment = Element.ALIGN_CENTER
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)
            pdfDoc1.Add(Chunk.NEWLINE)

            oParagraph2 = New Paragraph(f_tamaño, textoDestinatario, oFontN)
            oParagraph2.Alignment = Element.ALIGN_LEFT
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)

            ' The justified paragraph is built from three runs, so the technician names can be
            ' bold inside the running sentence.
            oParagraph2 = New Paragraph(f_tamaño, textoReferencia, oFontN)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            'Parte del texto
            oPhrase3 = New Phrase(txtReferente, oFontNB)
            oParagraph2.Add(oPhrase3)
            oPhrase3 = New Phrase(txtQuesito1, oFontN)
            oParagraph2.Add(oPhrase3)

            pdfDoc1.Add(oParagraph2)

            pdfDoc1.Add(Chunk.NEWLINE)
            pdfDoc1.Add(Chunk.NEWLINE)

            ' Each label and value pair is one paragraph with leading 14. The label is bold at 10
            ' points and the value is normal at 10 points.
            oParagraph2 = New Paragraph(14, "", oFont10N)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            'Parte del texto
            oPhrase3 = New Phrase(txtTrabajo, oFont10B)
            oParagraph2.Add(oPhrase3)
            oPhrase3 = New Phrase(txtTrabajoDato, oFont10N)
            oParagraph2.Add(oPhrase3)
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)

            oParagraph2 = New Paragraph(14, "", oFont10N)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            'Parte del texto
            oPhrase3 = New Phrase(txtRegistro, oFont10B)
            oParagraph2.Add(oPhrase3)
            oPhrase3 = New Phrase(txtRegistroDato, oFont10N)
            oParagraph2.Add(oPhrase3)
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)

            oParagraph2 = New Paragraph(14, "", oFont10N)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            'Parte del texto
            oPhrase3 = New Phrase(txtDireccion, oFont10B)
            oParagraph2.Add(oPhrase3)
            oPhrase3 = New Phrase(txtDireccionDato, oFont10N)
            oParagraph2.Add(oPhrase3)
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)

            oParagraph2 = New Paragraph(14, "", oFont10N)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            'Parte del texto
            oPhrase3 = New Phrase(txtPoblacion, oFont10B)
            oParagraph2.Add(oPhrase3)
            oPhrase3 = New Phrase(txtPoblacionDato, oFont10N)
            oParagraph2.Add(oPhrase3)
            ' The province label starts with spaces and shares the locality's paragraph, so both
            ' appear on one line.
            oPhrase3 = New Phrase(txtProvincia, oFont10B)
            oParagraph2.Add(oPhrase3)
            oPhrase3 = New Phrase(txtProvinciaDato, oFont10N)
            oParagraph2.Add(oPhrase3)
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)

            oParagraph2 = New Paragraph(14, "", oFont10N)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            'Parte del texto
            oPhrase3 = New Phrase(txtPromotor, oFont10B)
            oParagraph2.Add(oPhrase3)
            oPhrase3 = New Phrase(txtPromotorDato, oFont10N)
            oParagraph2.Add(oPhrase3)
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)

            oParagraph2 = New Paragraph(f_tamaño, textoResolucion, oFont)
            oParagraph2.Alignment = Element.ALIGN_CENTER
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)

            ' The detail block uses the normal 10-point font, and its line breaks set the spacing
            ' between technicians.
            oParagraph2 = New Paragraph(f_tamaño, textoFinal, oFontN)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)
            pdfDoc1.Add(Chunk.NEWLINE)

            oParagraph2 = New Paragraph(f_tamaño, txtDiligencia, oFontNB)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            pdfDoc1.Add(oParagraph2)

            oParagraph2 = New Paragraph(f_tamaño, "")
            pdfDoc1.Add(oParagraph2)
            ' Three blank lines separate the signing-place line from the empty date paragraph.
            For Num_renglon = 0 To 2
                pdfDoc1.Add(Chunk.NEWLINE)
            Next

            oParagraph2 = New Paragraph(f_tamaño, txtFecha, oFontN)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            pdfDoc1.Add(oParagraph2)
            pdfDoc1.Add(Chunk.NEWLINE)
            pdfDoc1.Add(Chunk.NEWLINE)
            pdfDoc1.Add(Chunk.NEWLINE)
            pdfDoc1.Add(Chunk.NEWLINE)
            pdfDoc1.Add(Chunk.NEWLINE)

            ' The closing note uses the smallest font, 9-point bold, and ends the document.
            oParagraph2 = New Paragraph(f_tamaño, txtFirma, oFontNB9)
            oParagraph2.Alignment = Element.ALIGN_JUSTIFIED
            pdfDoc1.Add(oParagraph2)


            ' The writer is flushed and the document closed before the file is opened below. An
            ' unclosed PDF would lack its final structure and could not be read.
            pdfWrite1.Flush()
            pdfDoc1.Close()
            pdfWrite1.Close()
            Catch
                ' On any layout error, the stream is released so the file is not left locked, and
                ' the exception is rethrown to the outer handler.
                fsPdf.Dispose()
                Throw
            End Try
            pdfWrite1 = Nothing
            pdfDoc1 = Nothing

            ' Opens the finished file with whatever application the system associates with .pdf.
            System.Diagnostics.Process.Start(T_NombreFichero)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Logs the message under a fixed incident code and origin. The final False argument is
            ' passed through unchanged, and the error does not reach the caller.
            AlmacenarERROR("Incidencia-151", ex.Message, "FContratos_Confirmación", False)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub CodVisado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodVisado.Click
    End Sub

End Class

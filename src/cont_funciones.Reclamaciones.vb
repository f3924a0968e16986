' Builds a one-page PDF payment-claim letter for a single AvisosCartas record and returns the path
' of the written file, or an empty string when anything fails inside the Try. The record's owner,
' member and contract keys drive three lookups on the shared connection cn, and their results are
' flattened into multi-line address and description strings. The ACModelo value then picks one of
' four letter texts. Only after the data loop finishes is the document laid out with iTextSharp,
' so the PDF reflects the values left by the last row read. Fonts and the header image are loaded
' from G_PathReportsNET.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Module cont_funciones

    ''' <summary>
    ''' vID is the AvisosCartas key, used both for the lookup and in the file name, and vRuta is the
    ''' output folder. cn must already be open, because each ExecuteReader here needs an open
    ''' connection. Any exception raised inside the Try becomes a message box and an empty return
    ''' value.
    ''' </summary>
    Public Function GenerarReclamaciones(ByVal vID As Long, vRuta As String) As String
        Dim titulo2font, titulo2fontBold, titulo1font As iTextSharp.text.Font
        Dim colorNegro As BaseColor
        ' The Arial TTF is embedded with the CP1252 encoding so characters such as ñ, á and € in
        ' the letter texts render. This call sits before the Try, so if the font file is missing
        ' the exception reaches the caller instead of being caught.
        Dim fuenteArial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        colorNegro = BaseColor.BLACK
        ' titulo2font is applied to the recipient block below; paragraphs built without a font
        ' argument use iTextSharp's default font instead of this embedded Arial.
        titulo2font = New iTextSharp.text.Font(fuenteArial, 10, iTextSharp.text.Font.NORMAL, colorNegro)
        titulo2fontBold = New iTextSharp.text.Font(fuenteArial, 10, iTextSharp.text.Font.BOLD, colorNegro)
        titulo1font = New iTextSharp.text.Font(fuenteArial, 12, iTextSharp.text.Font.NORMAL, colorNegro)

        Dim Destinatario As String
        Dim Colegiado As String
        Dim Cabecera As String
        Dim Explicacion As String
        Dim RefExpediente As String
        Dim Encargo As String
        Dim Importe As String
        Dim Fecha As String

        Dim Solicitante As String
        Dim Atencion As String
        Dim Plazo As String
        Dim DatosPago As String
        Dim Despedida As String
        Dim DestinatarioCarta As String
        Dim Saludo As String
        Dim DetalleExpediente As String
        Dim Despedida2 As String
        ' Ficherosalida stays empty until a letter row is read, and an empty path makes the
        ' FileStream constructor throw, so an id with no record ends in the Catch and returns an
        ' empty string.
        Dim TipoDocumento As String = "REC"
        Dim Ficherosalida As String = ""
        Dim TablaLectura As New DataTable
        Dim TablaLecturaAux As New DataTable
        Dim Comando As SqlClient.SqlCommand
        Dim ComandoAux As SqlClient.SqlCommand

        Dim Texto As String
        Dim flujo As FileStream = Nothing

        Try
            Texto = "SELECT * FROM AvisosCartas WHERE id=@id"
            Comando = New SqlClient.SqlCommand(Texto, cn)
            Comando.Parameters.AddWithValue("@id", vID)
            TablaLectura = New DataTable
            ' The id is a key, so normally one row comes back; if several do, each loop pass
            ' overwrites the same variables and only one PDF, for the last row, is written after
            ' the loop.
            TablaLectura.Load(Comando.ExecuteReader)
            TablaLectura.TableName = "TABLALECTURA"

            For Each row2 As DataRow In TablaLectura.Rows
                Texto = "SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario"

                ComandoAux = New SqlClient.SqlCommand(Texto, cn)
                ' Owner lookup: name Ana, street Calle Mayor 1, postcode 50001, town Villa and
                ' province P give four lines in Destinatario: Ana, Calle Mayor 1, 50001 - Villa,
                ' P. A null column is skipped together with its separator.
                ComandoAux.Parameters.AddWithValue("@codpropietario", row2("ACCodPropietario"))
                TablaLecturaAux = New DataTable
                TablaLecturaAux.Load(ComandoAux.ExecuteReader)
                TablaLecturaAux.TableName = "TABLALECTURAAUX"
                For Each row3 As DataRow In TablaLecturaAux.Rows
                    If Not IsDBNull(row3("nombre")) Then
                        Destinatario = row3("nombre")
                        ' Atencion keeps the bare owner name, which the model 3 letter shows as
                        ' the client.
                        Atencion = row3("nombre")
                    End If
                    If Not IsDBNull(row3("direccion")) Then
                        Destinatario = Destinatario & vbCrLf & Trim(row3("direccion"))
                    End If
                    If Not IsDBNull(row3("cp")) Then
                        Destinatario = Destinatario & vbCrLf & Trim(row3("cp"))
                    End If
                    If Not IsDBNull(row3("municipio")) Then
                        Destinatario = Destinatario & " - " & Trim(row3("municipio"))
                    End If
                    If Not IsDBNull(row3("provincia")) Then
                        Destinatario = Destinatario & vbCrLf & Trim(row3("provincia"))
                    End If
                Next
                TablaLecturaAux = Nothing
                ComandoAux = Nothing

                Texto = "SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia FROM colegiados WHERE ccolegiado=@ccolegiado"
                ComandoAux = New SqlClient.SqlCommand(Texto, cn)
                ' Member lookup: the name fills Colegiado and the official member number is stored
                ' in Plazo, which is used below only to build the file name.
                ComandoAux.Parameters.AddWithValue("@ccolegiado", row2("ACCColegiado"))
                TablaLecturaAux = New DataTable
                TablaLecturaAux.Load(ComandoAux.ExecuteReader)
                TablaLecturaAux.TableName = "TABLALECTURAAUX"
                Solicitante = ""
                For Each row3 As DataRow In TablaLecturaAux.Rows
                    If Not IsDBNull(row3("nombre")) Then
                        ' Colegiado joins the results of SacarNombre and SacarApellidos, in that
                        ' order, with a space between them.
                        Colegiado = SacarNombre(row3("nombre"))
                        Colegiado = Colegiado & " " & SacarApellidos(row3("nombre"))
                    End If
                    If Not IsDBNull(row3("ccolegiadooficial")) Then
                        Plazo = row3("ccolegiadooficial")
                    End If
                    ' Solicitante is the member's postal block, in the same layout as the owner's
                    ' and starting from Colegiado; it becomes the letter's address only in model
                    ' 3.
                    Solicitante = Colegiado
                    If Not IsDBNull(row3("direccion")) Then
                        Solicitante = Solicitante & vbCrLf & Trim(row3("direccion"))
                    End If
                    If Not IsDBNull(row3("CP")) Then
                        Solicitante = Solicitante & vbCrLf & Trim(row3("CP"))
                    End If
                    If Not IsDBNull(row3("poblacion")) Then
                        ' As in the client address above, the town goes on the postcode line and
                        ' the province on the next line.
                        Solicitante = Solicitante & " - " & Trim(row3("poblacion"))
                    End If
                    If Not IsDBNull(row3("provincia")) Then
                        Solicitante = Solicitante & vbCrLf & Trim(row3("provincia"))
                    End If
                Next
                TablaLecturaAux = Nothing
                ComandoAux = Nothing

                Plazo = funcionesGenerales.PonerrellenocadIzq(Plazo, 8, "0")

                ' PonerrellenocadIzq is called with width 8 and fill character 0; with a result of
                ' 00001234, vRuta C:\out and vID 57, the file becomes C:\out\C00001234REC57.pdf.
                Ficherosalida = vRuta & "\C" & Plazo & TipoDocumento & vID & ".pdf"
                ' Contract lookup: codexpediente and clasetrabajo give the file reference and work
                ' description, and the remaining columns build Cabecera, the work-site address on
                ' one line, e.g. Calle Mayor, 5 2 B - Villa (50001): number after a comma, floor,
                ' door, portal and stair after spaces, town after a dash and postcode in brackets.
                Texto = "SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera ,codpos, Municipio  FROM contratos WHERE ncontrato=@ncontrato"
                ComandoAux = New SqlClient.SqlCommand(Texto, cn)
                ComandoAux.Parameters.AddWithValue("@ncontrato", row2("ACNContrato"))
                TablaLecturaAux = New DataTable
                TablaLecturaAux.Load(ComandoAux.ExecuteReader)
                TablaLecturaAux.TableName = "TABLALECTURAAUX"
                For Each row3 As DataRow In TablaLecturaAux.Rows
                    If Not IsDBNull(row3("codexpediente")) Then
                        RefExpediente = row3("codexpediente")
                    End If
                    If Not IsDBNull(row3("clasetrabajo")) Then
                        Encargo = Trim(row3("clasetrabajo"))
                    End If
                    If Not IsDBNull(row3("cnewvia")) Then
                        Cabecera = row3("cnewvia")
                    End If
                    If Not IsDBNull(row3("cnewdireccion")) Then
                        Cabecera = Cabecera & " " & row3("cnewdireccion")
                    End If
                    If Not IsDBNull(row3("cnewnumero")) Then
                        Cabecera = Cabecera & ", " & row3("cnewnumero")
                    End If
                    If Not IsDBNull(row3("cnewpiso")) Then
                        Cabecera = Cabecera & " " & row3("cnewpiso")
                    End If
                    If Not IsDBNull(row3("cnewpuerta")) Then
                        Cabecera = Cabecera & " " & row3("cnewpuerta")
                    End If
                    If Not IsDBNull(row3("cnewportal")) Then
                        Cabecera = Cabecera & " " & row3("cnewportal")
                    End If
                    If Not IsDBNull(row3("cnewescalera")) Then
                        Cabecera = Cabecera & " " & row3("cnewescalera")
                    End If
                    If Not IsDBNull(row3("Municipio")) Then
                        Cabecera = Cabecera & " - " & row3("Municipio")
                    End If
                    If Not IsDBNull(row3("codpos")) Then
                        Cabecera = Cabecera & " (" & row3("codpos") & ")"
                    End If
                Next
                TablaLecturaAux = Nothing
                ComandoAux = Nothing

                ' Format with a custom pattern uses the current culture's separators, so 1234.5
                ' shows as 1.234,50 € on a Spanish system and 1,234.50 € on an English one. Fecha
                ' is used only by the model 1 text.
                If Not IsDBNull(row2("ACImporte")) Then
                    Importe = Format(row2("ACImporte"), "##,##0.00 €")
                End If
                If Not IsDBNull(row2("ACFechaAnterior")) Then
                    Fecha = Format(row2("ACFechaAnterior"), "dd/MM/yyyy")
                End If

                ' ACModelo picks the letter: 0 sends invoices with a thirty-day term, 1 is a
                ' reminder citing the earlier request date with fifteen days, 2 warns of referral
                ' to the legal adviser after fifteen days, and 3 is addressed to the member
                ' instead of the client. A null value, or one outside 0 to 3, sets none of the
                ' letter texts in this pass.
                If Not IsDBNull(row2("ACModelo")) Then
                    Select Case row2("ACModelo")
                        Case 0
                            DestinatarioCarta = Destinatario
                            Saludo = "Muy Sr(es) nuestro(s):"
                            Explicacion = "Nos complace comunicarle que, según notificación del (los) colegiado(s) Sr(s).: " & Colegiado & " adjuntamos factura(s) por un importe de " & Importe & " correspondientes al encargo profesional: "
                            DetalleExpediente = "EXPEDIENTE Nº: " & RefExpediente & vbCrLf & Encargo & vbCrLf & Cabecera
                            Despedida = "Por el referido importe, dispone de un plazo de TREINTA DIAS, para hacer efectivo dicho importe en metálico o cheque conformado, o mediante una transferencia bancaria a la Entidad: "
                            DatosPago = "IBERCAJA Cta.IBAN: ES00 0000 0000 0000 0000 0001" & vbCrLf _
                                & "BANTIERRA Cta.IBAN: ES00 0000 0000 0000 0000 0002" & vbCrLf _
                                & "BANCO SABADELL Cta.IBAN: ES00 0000 0000 0000 0000 0003"
                            ' Despedida2 closes with the globals G_ProvinciaColegio and
                            ' G_FechaServidor_S_larga, so the place and date come from shared
                            ' state rather than from the record.
                            Despedida2 = "Atentamente le saludamos." & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        Case 1
                            DestinatarioCarta = Destinatario
                            Saludo = "Muy Sr(es) nuestro(s):"
                            Explicacion = "De acuerdo con las disposiciones de las normas oficiales vigentes, con fecha " + Fecha + " le solicitamos el abono de la cantidad de " + Importe & " correspondiente a la(s) minuta(s) del expediente número " & RefExpediente & " de nuestro(s) colegiado(s): "
                            DetalleExpediente = Colegiado + vbCrLf & "por el trabajo de: " & vbCrLf & Encargo & vbCrLf & Cabecera
                            Despedida = "No habiendo recibido hasta el momento el mencionado importe, le rogamos se ponga en contacto con este Colegio en un plazo de QUINCE DIAS, para hacer efectivo dicho importe en metálico o cheque conformado, o bien mediante transferencia bancaria a la Entidad: "
                            DatosPago = "IBERCAJA Cta.IBAN: ES00 0000 0000 0000 0000 0001" & vbCrLf _
                            & "BANTIERRA Cta.IBAN: ES00 0000 0000 0000 0000 0002" & vbCrLf _
                            & "BANCO SABADELL Cta.IBAN: ES00 0000 0000 0000 0000 0003"
                            Despedida2 = "Atentamente le saludamos." & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        Case 2
                            DestinatarioCarta = Destinatario
                            Saludo = "Muy Sr(es) nuestro(s):"

                            Explicacion = "Este Consejo Profesional Ficticio, le ha requerido en dos ocasiones el pago de la cantidad de " & Importe & " correspondiente a la minuta(s) del expediente número " & RefExpediente & " de nuestro(s) colegiado(s): "
                            DetalleExpediente = Colegiado & vbCrLf & "por el trabajo de: " & vbCrLf & Encargo & vbCrLf & Cabecera
                            Despedida = "A la vista de la demora que se ha producido, sin que hayamos recibido ningún tipo de respuesta a nuestros anteriores requerimientos, nos vemos en la necesidad de informarle que si transcurrido un plazo improrrogable de 15 DIAS, a partir de la fecha de la presente comunicación, no ha satisfecho la referida cantidad, por orden del colegiado procederemos al traslado de su expediente a la Asesoría Jurídica de este Colegio, para que actue en consecuencia."
                            DatosPago = "IBERCAJA Cta.IBAN: ES00 0000 0000 0000 0000 0001" & vbCrLf _
                            & "BANTIERRA Cta.IBAN: ES00 0000 0000 0000 0000 0002" & vbCrLf _
                            & "BANCO SABADELL Cta.IBAN: ES00 0000 0000 0000 0000 0003"
                            Despedida2 = "Atentamente le saludamos." & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        Case 3
                            ' Model 3 goes to the member: the address is Solicitante, Atencion
                            ' appears as the client, the amount moves into the detail block, and
                            ' the closing text addresses the member informally.
                            DestinatarioCarta = Solicitante
                            Saludo = "Estimado Colegiado/a:"
                            Explicacion = "Hasta la fecha se han cursado tres requerimientos para el pago del expediente que detallamos: "
                            DetalleExpediente = "Número: " & RefExpediente & vbCrLf & "Cliente: " & Atencion & vbCrLf & "Importe: " & Importe & vbCrLf & vbCrLf & "por el trabajo: " & vbCrLf & Encargo & vbCrLf & Cabecera

                            Despedida = "Siguiendo tus instrucciones en la gestión de Cobro, en el tercer escrito le informamos, " &
                                "que si transcurridos 15 DIAS a partir de esta fecha, no ha satisfecho el pago de la cantidad, " &
                                "daremos traslado del expediente a nuestro Asesor Jurídico para que proceda en consecuencia." & vbCrLf & "Para que dicho " &
                                    "procedimiento siga adelante, será necesario que recibamos por escrito una order tuya que así lo disponga."
                            ' This model has no payment accounts, so the indented payment
                            ' paragraph below is empty.
                            DatosPago = ""
                            Despedida2 = "Un cordial saludo" & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"
                    End Select
                End If
            Next
            TablaLectura = Nothing
            Comando = Nothing

            ' A4 is 595 by 842 points; the margins are 60 left, 35 right and 36 top and bottom.
            ' FileMode.Create overwrites an earlier file with the same name, and FileShare.None
            ' keeps others from opening it while it is written.
            Dim Documento As New Document(PageSize.A4, 60, 35, 36, 36)
            flujo = New FileStream(Ficherosalida, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim escritor As PdfWriter = PdfWriter.GetInstance(Documento, flujo)
            Documento.Open()
            Dim img As iTextSharp.text.Image
            ' The header image is placed absolutely, with its bottom-left corner 710 points up the
            ' page and scaled to 24.8 percent, so it takes no room in the text flow. The empty
            ' paragraph and the seven blank lines that follow push the first text below it.
            img = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            img.SetAbsolutePosition(0, 710) ' podemos ajustar la ubicación de la imagen
            img.ScalePercent(24.8)
            Documento.Add(img)
            Dim phrase As Paragraph = New Paragraph(15, "")
            phrase.Alignment = Element.ALIGN_JUSTIFIED
            Documento.Add(phrase)
            Dim x As Integer = 0
            For x = 0 To 6
                Documento.Add(Chunk.NEWLINE)
            Next
            'Destinatario
            phrase = New Paragraph(15, DestinatarioCarta, titulo2font)
            phrase.Alignment = Element.ALIGN_LEFT
            phrase.SpacingBefore = 10
            ' A 305-point indent on top of the 60-point margin starts the address block 365 points
            ' from the left edge, in the right half of the page. Each vbCrLf in DestinatarioCarta
            ' starts a new line at that indent.
            phrase.IndentationLeft = 305
            Documento.Add(phrase)

            Documento.Add(Chunk.NEWLINE)
            Documento.Add(Chunk.NEWLINE)
            'atencion a
            phrase = New Paragraph(15, Saludo)
            phrase.Alignment = Element.ALIGN_LEFT
            Documento.Add(phrase)
            Documento.Add(Chunk.NEWLINE)
            'Explicacion
            phrase = New Paragraph(15, Explicacion)
            phrase.Alignment = Element.ALIGN_JUSTIFIED
            ' The explanation and closing text are justified with a 30-point first-line indent.
            ' The detail block stays left-aligned so its line breaks keep the reference, work and
            ' address lines apart.
            phrase.FirstLineIndent = 30
            Documento.Add(phrase)
            Documento.Add(Chunk.NEWLINE)
            'Detalle de los expedientes que afectan contenido
            phrase = New Paragraph(15, DetalleExpediente)
            phrase.Alignment = Element.ALIGN_LEFT
            Documento.Add(phrase)
            Documento.Add(Chunk.NEWLINE)
            'Despedida
            phrase = New Paragraph(15, Despedida)
            phrase.Alignment = Element.ALIGN_JUSTIFIED
            phrase.FirstLineIndent = 30
            Documento.Add(phrase)
            Documento.Add(Chunk.NEWLINE)
            phrase = New Paragraph(15, DatosPago)
            phrase.Alignment = Element.ALIGN_LEFT
            ' The payment accounts are indented 80 points so they stand apart from the body text.
            phrase.IndentationLeft = 80
            Documento.Add(phrase)

            Documento.Add(Chunk.NEWLINE)
            Documento.Add(Chunk.NEWLINE)
            ' Despedida2
            phrase = New Paragraph(15, Despedida2)
            phrase.Alignment = Element.ALIGN_CENTER
            ' Centred text with a 220-point left indent places the sign-off within the right part
            ' of the page, between 280 points from the left edge and the right margin.
            phrase.IndentationLeft = 220
            Documento.Add(phrase)

            escritor.Flush()

            ' Close must come after every Add, since it writes the final page and ends the PDF;
            ' only then is the file complete.
            Documento.Close()
            escritor.Close()

            escritor = Nothing
            Documento = Nothing
        Catch ex As Exception
            ' On failure the stream is disposed so the file handle is released, the error is shown
            ' to the user, and the empty return value tells the caller that no letter was
            ' produced.
            If flujo IsNot Nothing Then flujo.Dispose()
            MsgBox(ex.Message)
            Ficherosalida = ""
        End Try
        ' On success this is the full path of the PDF just written.
        Return Ficherosalida
    End Function

End Module

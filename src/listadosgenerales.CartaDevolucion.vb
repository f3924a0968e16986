' Builds a PDF letter telling one recipient about returned bank receipts and returns the path of
' the written file. Default letter texts are set first. G_ProvinciaColegio then overrides the
' account, paragraphs, signature and sometimes the font, and vEmpresa picks the account variant
' and the header image. The first TablaDestino row chooses between a colegiado lookup and a client
' lookup. That query yields the address block and the file name. Every TablaDestino row is then
' printed as one receipt line and summed into the total, followed by closing text, place and date,
' and a signature.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf.draw
Imports System.IO
Imports ClosedXML.Excel

Partial Module listadosgenerales
    ''' <summary>
    ''' dataset1 must hold a table "TablaDestino" with columns NumIntger1, NumIntger2, NumIntger3,
    ''' Texto2, fecha1 and numerico1. vRuta is concatenated directly in front of the file name, so
    ''' it must already end with a path separator. The return value is the full PDF path, or the
    ''' initial value of NOMBREARCHIVO when TablaDestino has no rows.
    ''' </summary>
    Public Function imprimir_CartaDevolucion(ByVal dataset1 As DataSet, vRuta As String, vEmpresa As String) As String
        Dim mishay As Boolean = False
        Dim NOMBREARCHIVO As String = ""
        Dim micomando As SqlCommand

        Dim Rango As String
        Dim micoddestino As String = ""
        Dim mrellenos As String
        ' Fixed part of the file name, placed between the padded recipient code and the NumIntger1
        ' value.
        Dim nombrearchivo2 As String = "DEV"
        Dim midataTablas As New DataTable
        Dim wnumreg As Integer = 0
        Dim cliente As String = ""
        Dim texto1 As String
        ' Default account text for provinces that match no case below. Any text that quotes it is
        ' built once, at its declaration, from this default.
        Dim miTextoCuentas As String = "ES00 0000 0000 0000 0000 0001 de BANCO SABADELL"
        Dim vImagenFondo As String = G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg"
        Dim vimagenfirma As String = ""
        Dim miTextoCabTablaListadoCI As String = "Estimado compañero: "
        ' This string captures the default miTextoCuentas when it is declared, so each province
        ' that changes the account must reassign this text too, or the letter would quote the old
        ' account.
        Dim miTextocabTablaListado As String = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & miTextoCuentas & ", o por el medio que estimes mas oportuno."
        Dim miTextoCabecera As String = "Concepto                                                                        Fecha                         Importe"
        Dim Texto2Tabla As String = ""
        Dim Texto0Tabla As String = ""
        Dim texto1tabla As String = ""
        ' Printed only in the HUESCA branch, right before the bold grand total that completes the
        ' sentence.
        Dim miTextocabTablaTotal As String = "Según consta en nuestros listados de contabilidad, aparece la devolución de uno o varios recibos arriba detallados, cuya suma total ascienda a la cantidad de "
        Dim miTextocabTablaTotales As String = "No obstante, estamos a tu disposición para aclarar cualquier duda sobre este concepto." & vbCrLf & vbCrLf & "Recibe un cordial saludo."
        ' Place and long server date shown centred under the closing paragraph.
        Dim miTextoFechaProvincia As String = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga
        Dim Texto3Tabla As String

        Dim miTextocabTablaListadoBA As String
        Dim miTextocabTablaBaseImpo As String
        Dim miTextocabTablaImpuesto As String
        Dim miTextocabTablaRecargo As String
        Dim miTextocabTablaTotalDoc As String

        Dim miTextocabTablaConcepto As String
        Dim miTextocabTablaAnoMes As String
        Dim miTextoFirmas As String
        Dim miTextoCabCuota As String

        Dim VCodConcepto As String
        Dim miTextoCabListadoGen As String
        Dim miTextoCabConcepto As String
        Dim miTextoCabCalculo As String
        Dim miTextoCabTotalDoc As String

        Dim MTextoCuentas2 As String
        Dim miTextocabTablaAnoPrevision As String
        Dim miTextoFirma As String
        ' Running sum of the non-null numerico1 amounts, which is printed as the letter total.
        Dim vSuma As Double = 0

        Dim contenido As String
        Dim CodigoColegiado As String
        '--------------------------------constantes-----------------------------
        Dim LineaSeparadora As New LineSeparator(0.5F, 90.0F, ColorNegro, Element.ALIGN_CENTER, -5)
        ' Declared outside the Try so that Finally can release the file handle even when building
        ' the PDF throws.
        Dim fs As FileStream = Nothing

        Try

            ' Default embedded font with CP1252 encoding, needed for accented letters and the euro
            ' sign. It is created before the province Select so that a case can replace it.
            Dim bf As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)

            'obtenemos los parametros que corresponde a cada entidad bancaria
            Select Case UCase(G_ProvinciaColegio)
                    ' Each case assigns miTextoCuentas first and then rebuilds the paragraphs that
                    ' embed it. Provinces with no case keep every default text.
                    Case "ALAVA"
                        miTextoCuentas = "ES00 0000 0000 0000 0000 0002 de BANCO SABADELL"
                        miTextocabTablaListado = "Hemos recibido devuelto el recibo que se indica, una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & miTextoCuentas & ", o por el medio que estimes mas oportuno."
                    Case "ALBACETE"
                        ' Only "COLEGIO1" and "COLEGIO2" change the account; any other vEmpresa
                        ' keeps the default account text.
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0003 de BANCO SABADELL"
                            Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0004 de BANCO SABADELL"
                        End Select
                        miTextocabTablaListado = "Te informo mediante el presente escrito que la entidad bancaria nos ha comunicado que se ha producido la  devolución del siguiente recibo:"
                        ' In this province the account is quoted in the closing paragraph, not in
                        ' the opening one, so miTextocabTablaTotales is rebuilt here.
                        miTextocabTablaTotales = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & miTextoCuentas & ", o por el medio que estimes más oportuno. " & vbCrLf & vbCrLf & "Así mismo te recuerdo que según acuerdo de Junta de Gobierno de 28 de enero de 2016 en caso de devolución de recibos correctamente emitidos por razones imputables al colegiado y que generen gastos al Colegio, éstos deberán ser sufragados por el Colegiado. Dichos gastos serán facturados junto con la emisión de la siguiente factura/recibo." & vbCrLf & vbCrLf & "No obstante, estamos a tu disposición para aclarar cualquier duda sobre este concepto." & vbCrLf & vbCrLf & "Recibe un cordial saludo." & vbCrLf & vbCrLf
                    miTextoFirmas = "Fdo.: Pedro Ejemplo Ruiz" & vbCrLf & "TESORERO"
                    Case "ALICANTE"
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0005 de SABADELL ATLÁNTICO"
                            Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0006 de SABADELL ATLÁNTICO"
                        End Select
                        miTextoCabTablaListadoCI = "Querido colegiado: "
                    miTextocabTablaListado = "Le dirigimos el presente escrito con objeto de comunicarle que han sido impagados los recibos que a continuación se indican, con sus correspondientes importes."
                    miTextocabTablaTotales = "Le rogamos que lo antes posible, abone este importe, de la manera que crea más conveniente." & vbCrLf & vbCrLf & "P.D. Si existiera algún error administrativo, en cuanto a la deuda que tiene pendiente de pago en estas oficianas, le rogamos nos lo comunique, obviando el contenido de este escrito."
                    miTextoFirmas = "Atentamente" & vbCrLf & vbCrLf & "Dpto. Administración ENTIDAD MODELO"
                    Case "CIUDAD REAL"
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0007 de UNICAJA."
                            Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0008 de Banco Sabadell"
                        End Select
                        miTextocabTablaListado = "Hemos recibido impagados el/los recibo/s abajo detallados." & vbCrLf & vbCrLf & "Como quiera que desconocemos los motivos de dicha devolución, rogamos nos indiques si procedemos a pasarte el cargo de nuevo o mediante el pago del mismo en la cuenta bancaria " & miTextoCuentas & ", lo que de cualquier forma debes hacerse con la mayor brevedad posible."
                    miTextocabTablaTotales = "No obstante, estamos a tu disposición para aclarar cualquier duda sobre este concepto." + vbCrLf + vbCrLf + "Sin otro particular, te saluda atentamente."
                    miTextoFirmas = "Fdo.: El Contador"
                    Case "BADAJOZ"
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0009 de BANCO CAIXA GERAL"
                            Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0010 de BANCO CAIXA GERAL"
                        End Select
                        miTextoCabTablaListadoCI = "Querido colegiado: "
                    miTextocabTablaListado = "Le dirigimos el presente escrito con objeto de comunicarle que han sido impagados los recibos que a continuación se indican, con sus correspondientes importes."
                    miTextocabTablaTotales = "Le rogamos que lo antes posible, abone este importe, de la manera que crea más conveniente." & vbCrLf & vbCrLf & "P.D. Si existiera algún error administrativo, en cuanto a la deuda que tiene pendiente de pago en estas oficianas, le rogamos nos lo comunique, obviando el contenido de este escrito."
                    miTextoFirmas = "Atentamente" & vbCrLf & vbCrLf & "Dpto. Administración"
                    Case "BURGOS"
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0011 de IBERCAJA"
                            Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0012 de IBERCAJA"
                        End Select
                        miTextoCabTablaListadoCI = "Querido colegiado: "
                    miTextocabTablaListado = "Le dirigimos el presente escrito con objeto de comunicarle que han sido impagados los recibos que a continuación se indican, con sus correspondientes importes."
                    miTextocabTablaTotales = "Le rogamos que lo antes posible, abone este importe, de la manera que crea más conveniente." & vbCrLf & vbCrLf & "P.D. Si existiera algún error administrativo, en cuanto a la deuda que tiene pendiente de pago en estas oficianas, le rogamos nos lo comunique, obviando el contenido de este escrito."
                    miTextoFirmas = "Atentamente" & vbCrLf & vbCrLf & "Dpto. Administración"
                    Case "LEON"
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0013 de BANCO SANTANDER"
                            Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0014 de BANCO SANTANDER"
                        End Select
                        miTextoCabTablaListadoCI = "Querido colegiado: "
                    miTextocabTablaListado = "Le dirigimos el presente escrito con objeto de comunicarle que han sido impagados los recibos que a continuación se indican, con sus correspondientes importes."
                    miTextocabTablaTotales = "Le rogamos que lo antes posible, abone este importe, de la manera que crea más conveniente." & vbCrLf & vbCrLf & "P.D. Si existiera algún error administrativo, en cuanto a la deuda que tiene pendiente de pago en estas oficianas, le rogamos nos lo comunique, obviando el contenido de este escrito."
                    miTextoFirmas = "Atentamente" & vbCrLf & vbCrLf & "Dpto. Administración"
                    Case "GRANADA"
                        ' Replaces bf. The fonts built after this Select read bf, so the whole
                        ' letter uses this typeface.
                        bf = BaseFont.CreateFont(G_PathReportsNET & "fuentes" + "/TitilliumWeb-Regular.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0015 de SABADELL ATLÁNTICO"
                                miTextoFirmas = ""
                            ' The signature is drawn from an image, so the text signature is left
                            ' blank for these companies.
                            vimagenfirma = G_PathReportsNET + "FirmaColegio1.png"
                        Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0016 de SABADELL ATLÁNTICO"
                                miTextoFirmas = ""
                            vimagenfirma = G_PathReportsNET + "FirmaColegio2.png"
                    End Select
                        miTextoCabTablaListadoCI = "Estimado colegiado: "
                    miTextocabTablaListado = "El motivo de esta carta, es comunicarle, que ha sido devuelto por su banco el/los recibo(s) abajo detellados." & vbCrLf & "Rogamos se ponga en contacto con el departamento contable a la mayor brevedad posible para regularizar su situación, mediante el pago en la cuenta bancaria " & miTextoCuentas & " o por el medio que estime más oportuno. Le informamos, que las entidades bancarias nos están repercutiendo los gastos y comisiones que estos procesos conllevan, por tanto, se le cobrará recibo por gasto de devolución, por importe de 3€"
                    ' Wider spacing in the header string for this province, so that its column
                    ' titles sit over the date and amount columns.
                    miTextoCabecera = "Concepto                                                                                              Fecha                         Importe"
                    miTextocabTablaTotales = "Si al recibir la presente notificación se encontrase al corriente de pago, se ruega no tenerla en cuenta. " + vbCrLf & vbCrLf & "Sin otro particular, aprovecho la ocasión para enviarle un cordial saludo."
                    Case "HUESCA"
                        ' Set before the vEmpresa Select, so HUESCA uses this signature image
                        ' whatever the company value.
                        vimagenfirma = G_PathReportsNET + "FirmaColegio1.png"
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0017 de IBERCAJA"
                            Case "COLEGIO2"
                                miTextoCuentas = "ES00 0000 0000 0000 0000 0018 de IBERCAJA"
                        End Select
                    miTextocabTablaListado = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & miTextoCuentas & ", o por el medio que estimes mas oportuno."
                    miTextoFirmas = "Fdo.: Marta Ejemplo Sanz" & vbCrLf & "SECRETARIO"
                    Case "NAVARRA"
                        Select Case UCase(vEmpresa)
                            Case "COLEGIO1"
                            miTextoCuentas = "ES00 0000 0000 0000 0000 0019 de CAJA RURAL DE NAVARRA"
                        Case "COLEGIO2"
                            miTextoCuentas = "ES00 0000 0000 0000 0000 0020 de CAJA RURAL DE NAVARRA"
                    End Select
                    miTextocabTablaListado = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & miTextoCuentas & ", o por el medio que estimes mas oportuno."
                    miTextoFirmas = "Dpto. Administración"
                Case "LA RIOJA"
                    Select Case UCase(vEmpresa)
                        Case "COLEGIO1"
                            miTextoCuentas = "ES00 0000 0000 0000 0000 0021 de BANKIA"
                        Case "COLEGIO2"
                            miTextoCuentas = "ES00 0000 0000 0000 0000 0022 de BANCO SABADELL"
                    End Select
                    miTextocabTablaListado = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & miTextoCuentas & ", o por el medio que estimes mas oportuno."
                    miTextoFirmas = ""
                Case "CORDOBA"
                    Select Case UCase(vEmpresa)
                        Case "COLEGIO1"
                            miTextoCuentas = "ES00 0000 0000 0000 0000 0023 de BANCO POPULAR ESPAÑOL, S.A."
                        Case "COLEGIO2"
                            miTextoCuentas = "ES00 0000 0000 0000 0000 0024 de BANCO POPULAR ESPAÑOL, S.A."
                    End Select
                    miTextoCabTablaListadoCI = "Estimado colegiado: "
                    miTextocabTablaListado = "Por el presente correo electrónico le informamos que nos ha sido comunicado por nuestra Entidad Bancaria la devolución de los recibos que a continuación se indican, con sus correspondientes importes."
                    ' The closing paragraph quotes the account, so it is built after
                    ' miTextoCuentas has been chosen.
                    miTextocabTablaTotales = "Le rogamos por tanto, que para no cancelar el servicio correspondiente al facturado en dicho recibo, nos abone dicha cantidad mediante transferencia bancaria a la cuenta " & miTextoCuentas
                    Select Case UCase(vEmpresa)
                        Case "COLEGIO1"
                            miTextoFirmas = "Atentamente" + vbCrLf + "ENTIDAD MODELO"
                        Case "COLEGIO2"
                            miTextoFirmas = "Atentamente" + vbCrLf + "EMPRESA MODELO"
                        Case Else
                            miTextoFirmas = "Atentamente" + vbCrLf + "ENTIDAD MODELO"
                    End Select
            End Select


            ' The fonts are built only after the province Select, because GRANADA may have swapped
            ' bf. All three fonts use bf whatever their names say.
            Dim colorNegro As BaseColor = BaseColor.BLACK
            Dim Times10 As New iTextSharp.text.Font(bf, 10, 0, colorNegro)
            Dim Times12B As New iTextSharp.text.Font(bf, 12, iTextSharp.text.Font.BOLD, colorNegro)
            Dim Times12 As New iTextSharp.text.Font(bf, 12, 0, colorNegro)

            '----------------------FONDO PLantilla 
            Select Case UCase(vEmpresa)
                Case "COLEGIO1"
                    vImagenFondo = G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg"
                Case "COLEGIO2"
                    vImagenFondo = G_PathReportsNET & "EncabezadoGeneralAgencia_v1.jpg"
            End Select
            '-------------------------------------------------------------------------

            '--------------------------FASE 2 : indicamos codigo destinatario de la carta-------------
            If dataset1.Tables("TablaDestino").Rows.Count > 0 Then
                Dim micodireccion As DataRow
                micodireccion = dataset1.Tables("TablaDestino").Rows(0)
                Dim codigocird As String
                Dim pCursorCird As SqlDataReader
                Dim x As Integer
                Dim codauxcird As String
                Dim stringconsultaCird As String
                Dim codigoBusqueda As Object
                ' The recipient comes only from the first row. A non-zero NumIntger2 means a
                ' colegiado looked up by ccolegiado, whose COD is the official number. Otherwise
                ' NumIntger3 is used as a client code.
                If micodireccion("NumIntger2") <> 0 Then
                    stringconsultaCird = "SELECT CColegiadoOficial as COD, nombre, direccion, cp, poblacion as MUNICIPIO,provincia FROM Colegiados WHERE ccolegiado=@codigo"
                    codigoBusqueda = micodireccion("NumIntger2")
                Else
                    stringconsultaCird = "SELECT ccliente as COD, nombre, direccion, cp, localidad as MUNICIPIO,provincia FROM Clientes WHERE ccliente=@codigo"
                    codigoBusqueda = micodireccion("NumIntger3")
                End If


                ' Runs on the shared connection cn, which must already be open for ExecuteReader
                ' to succeed.
                micomando = New SqlCommand(stringconsultaCird, cn)
                ' The code is sent as a parameter, not spliced into the SQL, and it keeps the type
                ' read from the DataRow.
                micomando.Parameters.AddWithValue("@codigo", codigoBusqueda)
                midataTablas = New DataTable
                midataTablas.Load(micomando.ExecuteReader)
                midataTablas.TableName = "TABLALECTURA"

                Dim fila As DataRow

                ' If the lookup returns several rows, the last one sets cliente and the file name.
                ' The NumIntger2 test is repeated so the text format matches the query that ran.
                For Each fila In midataTablas.Rows
                    If micodireccion("NumIntger2") <> 0 Then
                        ' Colegiado letters get a "Nº Colegiado" line above the name. Client
                        ' letters start directly with the name.
                        cliente = "Nº Colegiado: " & fila("COD") & vbCrLf &
                        fila("nombre") & vbCrLf &
                        fila("direccion") & vbCrLf &
                        fila("cp") & " " & fila("MUNICIPIO") & vbCrLf &
                        fila("provincia")
                        codigocird = PonerrellenocadIzq(fila("COD"), 8, "0")
                        ' For example, with vRuta "D:\out\", a padded code of 00000123 and
                        ' NumIntger1 = 5, this gives "D:\out\C00000123DEV5.pdf". Client letters
                        ' use "L" instead of "C".
                        NOMBREARCHIVO = vRuta & "C" & codigocird & nombrearchivo2 & micodireccion("NumIntger1") & ".pdf"
                    Else
                        cliente = fila("nombre") & vbCrLf &
                        fila("direccion") & vbCrLf &
                        fila("cp") & " " & fila("MUNICIPIO") & vbCrLf &
                        fila("provincia")
                        codigocird = PonerrellenocadIzq(fila("COD"), 8, "0")
                        NOMBREARCHIVO = vRuta & "L" & codigocird & nombrearchivo2 & micodireccion("NumIntger1") & ".pdf"
                    End If
                Next

                'Final Cliente--------------------------------------------------------------
                midataTablas = Nothing
                micomando = Nothing
                ''---------------FINAL FASE2

                '--------------------------creamos documento en pdf-------FASE 3
                fs = New FileStream(NOMBREARCHIVO, FileMode.Create, FileAccess.Write, FileShare.None)
                ' A4 page with 36 pt (half-inch) margins on every side.
                Dim docu As New Document(PageSize.A4, 36, 36, 36, 36)
                Dim wri As PdfWriter = PdfWriter.GetInstance(docu, fs)

                ' Inicio del documento  
                docu.Open()

                Dim Image2 As iTextSharp.text.Image
                ' Drawn at an absolute position, 710 units from the bottom of an A4 page (842 pt
                ' tall), scaled to 24.8%, so it sits at the top of the page and does not advance
                ' the text flow.
                Image2 = iTextSharp.text.Image.GetInstance(vImagenFondo)
                Image2.SetAbsolutePosition(0, 710)
                Image2.ScalePercent(24.8F)
                docu.Add(Image2)

                'firma imagen 
                Select Case UCase(G_ProvinciaColegio)
                    Case "GRANADA", "HUESCA"
                        ' Image2 is reused to preload the signature image for the two provinces
                        ' that sign with one. It is added near the end of the letter.
                        Image2 = iTextSharp.text.Image.GetInstance(vimagenfirma)
                End Select

                ''-------------------------fase 4 -----data del fichero 
                Dim para As Paragraph = New Paragraph(15, "")
                para.Alignment = Element.ALIGN_JUSTIFIED
                docu.Add(para)

                ' Seven blank lines push the body below the header image, which was placed
                ' absolutely and takes no room in the flow.
                For i As Integer = 0 To 6
                    docu.Add(Chunk.NEWLINE)
                Next
                ' Recipient address block, bold and right aligned, as built from the lookup above.
                para = New Paragraph(15, cliente, Times12B)
                para.Alignment = Element.ALIGN_RIGHT
                docu.Add(para)
                docu.Add(Chunk.NEWLINE)
                para = New Paragraph(15, miTextoCabTablaListadoCI, Times12)
                para.Alignment = Element.ALIGN_JUSTIFIED
                para.FirstLineIndent = 20
                docu.Add(para)
                docu.Add(Chunk.NEWLINE)
                para = New Paragraph(15, miTextocabTablaListado, Times12)
                para.Alignment = Element.ALIGN_JUSTIFIED
                para.IndentationLeft = 20
                docu.Add(para)
                docu.Add(Chunk.NEWLINE)

                para = New Paragraph(15, miTextoCabecera, Times12B)
                para.Alignment = Element.ALIGN_JUSTIFIED
                para.IndentationLeft = 40
                docu.Add(para)
                ' The rule and blank line separate the column titles from the receipt lines.
                docu.Add(LineaSeparadora)
                docu.Add(Chunk.NEWLINE)

                ' wnumreg counts every TablaDestino row, including rows whose amount is null, and
                ' HUESCA uses this count for its fee.
                wnumreg = 0
                ' Reuses the fila variable from the address loop, and this time walks the full
                ' TablaDestino table.
                For Each fila In dataset1.Tables("TablaDestino").Rows

                    ' A null column prints as a single space, so each of the three paragraphs
                    ' still holds one line.
                    If Not IsDBNull(fila("Texto2")) Then
                        Texto2Tabla = fila("texto2")
                    Else
                        Texto2Tabla = " "
                    End If

                    If Not IsDBNull(fila("fecha1")) Then
                        ' The backslashes make "de" literal, so the date reads as day "de" month
                        ' name "de" year. The month name comes from the current culture.
                        Texto0Tabla = Format(fila("fecha1"), "dd \de MMMM \de yyyy")
                    Else
                        Texto0Tabla = " "
                    End If

                    If Not IsDBNull(fila("numerico1")) Then
                        ' Two decimals with thousands grouping and a euro sign. Separators follow
                        ' the current culture, for example 1234.5 prints as 1.234,50 € under a
                        ' Spanish culture. Null amounts add nothing to vSuma.
                        texto1tabla = Format(fila("numerico1"), "##,##0.00 €")
                        vSuma += fila("numerico1")
                    Else
                        texto1tabla = " "
                    End If


                    ' The concept is cut to 38 characters so that it ends before the date column
                    ' at indent 300.
                    Texto2Tabla = Left(Texto2Tabla, 38)
                    para = New Paragraph(15, Texto2Tabla, Times12)
                    para.Alignment = Element.ALIGN_LEFT
                    para.IndentationLeft = 40
                    docu.Add(para)

                    para = New Paragraph(15, Texto0Tabla, Times12)
                    para.Alignment = Element.ALIGN_LEFT
                    para.IndentationLeft = 300
                    ' A negative spacing equal to the 15-unit leading pulls this paragraph back
                    ' onto the concept's line. This is how the three paragraphs form one table
                    ' row.
                    para.SpacingBefore = -15
                    docu.Add(para)

                    para = New Paragraph(15, texto1tabla, Times12)
                    para.Alignment = Element.ALIGN_RIGHT
                    para.IndentationRight = 35
                    para.SpacingBefore = -15
                    docu.Add(para)
                    wnumreg = wnumreg + 1
                Next
                docu.Add(Chunk.NEWLINE)
                ' HUESCA adds a returned-receipt fee line and a grand total that includes the fee.
                ' All other provinces print only the sum of the amounts.
                Select Case UCase(G_ProvinciaColegio)
                    Case "HUESCA"
                        para = New Paragraph(15, "GASTOS DEVOLUCIÓN")
                        para.Alignment = Element.ALIGN_LEFT
                        para.IndentationLeft = 40
                        para.SpacingBefore = -15
                        docu.Add(para)
                        ' The fee is G_GastosDevolucion per counted row. This paragraph and the
                        ' "GASTOS DEVOLUCIÓN" label have no font argument, so they do not use bf.
                        para = New Paragraph(15, Format((G_GastosDevolucion * wnumreg), "##,##0.00 €"))
                        para.Alignment = Element.ALIGN_RIGHT
                        para.IndentationRight = 35
                        para.SpacingBefore = -15
                        docu.Add(para)

                        docu.Add(Chunk.NEWLINE)
                        docu.Add(Chunk.NEWLINE)
                        para = New Paragraph(15, miTextocabTablaTotal)
                        para.Alignment = Element.ALIGN_JUSTIFIED
                        para.FirstLineIndent = 20
                        docu.Add(para)

                        ' For example, amounts of 50 and 30 with G_GastosDevolucion = 3 give 2 × 3
                        ' + 80 = 86,00 €. The negative spacing places this figure on the same line
                        ' as the end of miTextocabTablaTotal.
                        para = New Paragraph(15, Format((G_GastosDevolucion * wnumreg) + vSuma, "##,##0.00 €"), Times12B)
                        para.Alignment = Element.ALIGN_JUSTIFIED
                        para.IndentationLeft = 370
                        para.SpacingBefore = -15
                        docu.Add(para)

                    Case Else

                        docu.Add(Chunk.NEWLINE)
                        ' Right aligned with the same 35-unit right indent as the amount column,
                        ' so the total lines up under the amounts.
                        para = New Paragraph(15, "TOTAL:  " & Format(vSuma, "##,##0.00 €"), Times12B)
                        para.Alignment = Element.ALIGN_RIGHT
                        para.IndentationRight = 35
                        para.SpacingBefore = -15
                        docu.Add(para)

                End Select

                docu.Add(Chunk.NEWLINE)

                ' Closing text chosen by the province Select, or the default when no case matched.
                para = New Paragraph(15, miTextocabTablaTotales, Times12)
                para.Alignment = Element.ALIGN_JUSTIFIED
                para.IndentationLeft = 20
                docu.Add(para)

                docu.Add(Chunk.NEWLINE)
                docu.Add(Chunk.NEWLINE)
                para = New Paragraph(15, miTextoFechaProvincia, Times12)
                para.Alignment = Element.ALIGN_CENTER
                docu.Add(para)

                'firmas
                Select Case UCase(G_ProvinciaColegio) 'DECISION TOMADA DE USAR LOS NOMBRES DE MIEMBROS EN LA IMAGEN 
                    ' This Select uses the same province test as the preload, so Image2 holds the
                    ' signature image here and not the header image.
                    Case "GRANADA", "HUESCA"
                        Image2.Alignment = Element.ALIGN_CENTER
                        Image2.ScalePercent(20)
                        para.SpacingBefore = -60
                        docu.Add(Image2)

                        para = New Paragraph(15, miTextoFirmas, Times12)
                        para.Alignment = Element.ALIGN_CENTER
                        para.SpacingBefore = -60
                        docu.Add(para)
                    Case Else
                        ' Other provinces leave five blank lines as space for a handwritten
                        ' signature above the signature text.
                        For i As Integer = 0 To 4
                            docu.Add(Chunk.NEWLINE)
                        Next

                        ' No font is passed here, so the signature text does not use bf.
                        para = New Paragraph(15, miTextoFirmas)
                        para.Alignment = Element.ALIGN_CENTER
                        docu.Add(para)

                End Select
                docu.Add(Chunk.NEWLINE)

                ' Flushes the writer's pending output before the document is closed.
                wri.Flush()

                ''-------------------------Fase final cerramos documento 
                docu.Close()
                wri.Close()
                wri = Nothing
                docu = Nothing
            End If
        Catch ex As Exception
            ' Any failure is logged and swallowed. The caller then gets an empty NOMBREARCHIVO,
            ' so a non-empty result means the file was finished.
            NOMBREARCHIVO = ""
            AlmacenarERROR("Incidencia-421", ex.Message, "Imprimir CartaDevolucion", True)
        Finally
            ' Runs on success and on failure alike, so the output file is never left locked by
            ' this process.
            If fs IsNot Nothing Then fs.Dispose()
        End Try
        ' Returns the path built from the lookup. The Catch above resets it when anything fails.
        Return NOMBREARCHIVO
    End Function

End Module

' Builds one payment-claim letter as an A4 PDF from a single AvisosCartas record, using the shared
' connection cn. The letter row is read first, and for each row returned the owner, the member and
' the contract are then looked up with parameterised queries. Their address blocks, amounts and
' dates are gathered into local strings. ACModelo (0 to 3) decides the recipient and which texts
' fill the letter. If a row was read, iTextSharp writes the images and paragraphs to a file named
' from the member number and vID and the path is returned; on an exception the message is shown,
' an opened file is deleted and "" is returned.
Imports System.Data.SqlClient
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Globalization


Partial Module cont_funciones
    ''' <summary>
    ''' vRuta is the output folder without a trailing separator, since "\C" is appended to it; vID
    ''' selects the AvisosCartas row and also ends the file name.
    ''' </summary>
    Public Function GenerarReclamacionesBZ(vID As Long, vRuta As String) As String
        Dim sNombreColegiado As String
        Dim vNumColegiado As String
        Dim vNumExpediente As String
        Dim vFechaReclamacion As String
        Dim vFechaReclamacionAux As String
        Dim vUbicacion As String
        Dim vImporteMinuta As String
        Dim vIva As String
        Dim vIRPF As String
        Dim vHonorarios As String
        Dim vSujeto As String
        Dim vFraseAdic1 As String
        Dim vFraseAdic2 As String
        Dim vNotificacion As String
        Dim vDestinatarioM As String
        Dim vFinal As String
        Dim vFormasPago As String
        Dim vTratamiento As String
        Dim vNombrecliente As String
        Dim vNombreFacturado As String
        Dim vFechaFacturaAux As String
        Dim vFraseRetencion As String
        Dim vAuxiliar As Double
        Dim LIB_Arial_REG As iTextSharp.text.Font
        Dim LIB_Arial_NEG As iTextSharp.text.Font
        Dim LIB_Arial_TIT As iTextSharp.text.Font
        Dim LIB_Color As BaseColor
        Dim LIB_Base As iTextSharp.text.pdf.BaseFont
        ' The font is embedded so the PDF shows the same glyphs on machines without Arial, and
        ' CP1252 covers Spanish accented letters and the euro sign.
        LIB_Base = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        LIB_Color = BaseColor.BLACK
        LIB_Arial_REG = New iTextSharp.text.Font(LIB_Base, 10, iTextSharp.text.Font.NORMAL, LIB_Color)
        LIB_Arial_NEG = New iTextSharp.text.Font(LIB_Base, 10, iTextSharp.text.Font.BOLD, LIB_Color)
        LIB_Arial_TIT = New iTextSharp.text.Font(LIB_Base, 12, iTextSharp.text.Font.NORMAL, LIB_Color)


        Dim sSQL As String
        Dim TABLA1 As DataTable
        Dim TABLA2 As DataTable
        Dim cm1 As SqlCommand
        Dim cm2 As SqlCommand
        Dim dr1 As DataRow
        Dim dr2 As DataRow
        Dim colausu As String
        Dim cadena As String

        Dim sIdentificadorFichero As String

        Dim oDoc As Document
        Dim ogev As iTextSharp.text.pdf.PdfWriter
        Dim fsPdf As FileStream = Nothing
        Dim a As Paragraph
        Dim imagencapitulo As iTextSharp.text.Image
        Dim vContador As Integer

        Dim vFecha As Date
        Dim vFechaAnterior As Date

        ' Starting empty means the function returns "" when the query finds no row, because the
        ' path is only built inside the loop.
        cadena = ""
        sIdentificadorFichero = "REC"


        Dim Ivadistinto As Boolean

        Dim vModo As Integer
        TABLA1 = New DataTable
        TABLA2 = New DataTable

        ' Set to True for each letter row processed, whatever the VAT values, so it really tells
        ' whether the first query returned anything and gates PDF creation.
        Ivadistinto = False

        Try

            sSQL = "SELECT * FROM AvisosCartas WHERE id=" & vID
            cm1 = New SqlCommand(sSQL, cn)
            TABLA1 = New DataTable
            TABLA1.Load(cm1.ExecuteReader)
            TABLA1.TableName = "TABLALECTURA"
            ' Every local string below is overwritten on each iteration, so if several rows came
            ' back only the last one's values and file path reach the PDF.
            For Each dr1 In TABLA1.Rows
                '--DATOS PROPIETARIO
                sSQL = "SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario"
                cm2 = New SqlCommand(sSQL, cn)
                cm2.Parameters.AddWithValue("@codpropietario", dr1.Item("ACCodPropietario"))
                TABLA2 = New DataTable
                TABLA2.Load(cm2.ExecuteReader)
                TABLA2.TableName = "TABLALECTURAAUX"
                ' Builds a multi-line recipient block: name, address, "cp - municipio", province,
                ' each on its own line. If nombre is null, the remaining parts are appended to
                ' whatever vNombreFacturado already held.
                For Each dr2 In TABLA2.Rows
                    If Not IsDBNull(dr2("nombre")) Then
                        vNombreFacturado = dr2("nombre")
                        vNombrecliente = dr2("nombre")
                    End If
                    If Not IsDBNull(dr2("direccion")) Then vNombreFacturado &= vbCrLf & Trim(dr2("direccion"))
                    If Not IsDBNull(dr2("cp")) Then vNombreFacturado &= vbCrLf & Trim(dr2("cp"))
                    If Not IsDBNull(dr2("municipio")) Then vNombreFacturado &= " - " & Trim(dr2("municipio"))
                    If Not IsDBNull(dr2("provincia")) Then vNombreFacturado &= vbCrLf & Trim(dr2("provincia"))

                Next
                TABLA2 = Nothing
                cm2 = Nothing

                '--DATOS COLEGIADO
                sSQL = "SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia,SEXO FROM colegiados WHERE ccolegiado=@ccolegiado"
                cm2 = New SqlCommand(sSQL, cn)
                cm2.Parameters.AddWithValue("@ccolegiado", dr1.Item("ACCColegiado"))
                TABLA2 = New DataTable
                TABLA2.Load(cm2.ExecuteReader)
                TABLA2.TableName = "TABLALECTURAAUX"
                colausu = ""
                For Each dr2 In TABLA2.Rows
                    If Not IsDBNull(dr2("nombre")) Then
                        ' The displayed name is the SacarNombre result, then a space, then the
                        ' SacarApellidos result.
                        sNombreColegiado = SacarNombre(dr2("nombre"))
                        sNombreColegiado = sNombreColegiado & " " & SacarApellidos(dr2("nombre"))
                    End If

                    ' Only an upper-cased "MUJER" selects the feminine forms, and any other
                    ' non-null value gets the masculine ones. A null SEXO adds no prefix and
                    ' leaves vTratamiento as it was. The "de la"/"del" prefix lets the letter
                    ' texts place sNombreColegiado straight after words such as "notificación" or
                    ' "honorarios".
                    If Not IsDBNull(dr2("SEXO")) Then
                        If UCase(dr2("SEXO")) = "MUJER" Then
                            sNombreColegiado = "de la Colegiada " & sNombreColegiado
                            vTratamiento = "Estimada Colegiada"
                        Else
                            sNombreColegiado = "del Colegiado " & sNombreColegiado
                            vTratamiento = "Estimado Colegiado"
                        End If
                    End If

                    If Not IsDBNull(dr2("ccolegiadooficial")) Then vNumColegiado = dr2("ccolegiadooficial")

                    ' colausu is reset to "" for each letter row and is used only as the recipient
                    ' when ACModelo is 3.
                    colausu = sNombreColegiado
                    If Not IsDBNull(dr2("direccion")) Then colausu = colausu & vbCrLf & Trim(dr2("direccion"))
                    If Not IsDBNull(dr2("CP")) Then colausu = colausu & vbCrLf & Trim(dr2("CP"))
                    If Not IsDBNull(dr2("poblacion")) Then colausu = colausu & " - " & Trim(dr2("poblacion"))
                    If Not IsDBNull(dr2("provincia")) Then colausu = colausu & vbCrLf & Trim(dr2("provincia"))
                Next
                TABLA2 = Nothing
                cm2 = Nothing


                ' Runs after the member lookup, so when no member row matched, vNumColegiado keeps
                ' its earlier value.
                vNumColegiado = PonerrellenocadIzq(vNumColegiado, 8, "0")
                ' For example, vRuta "D:\cartas" and vID 57 give "D:\cartas\C" + padded number +
                ' "REC57.pdf".
                cadena = vRuta & "\C" & vNumColegiado & sIdentificadorFichero & vID & ".pdf"

                '--DATOS CONTRATO (EXPEDIENTE/CLIENTE/ETC)
                sSQL = "SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera ,codpos, Municipio  FROM contratos WHERE ncontrato=@ncontrato"
                cm2 = New SqlCommand(sSQL, cn)
                cm2.Parameters.AddWithValue("@ncontrato", dr1.Item("ACNContrato"))
                TABLA2 = New DataTable
                TABLA2.Load(cm2.ExecuteReader)
                TABLA2.TableName = "TABLALECTURAAUX"
                For Each dr2 In TABLA2.Rows

                    If Not IsDBNull(dr2("codexpediente")) Then vNumExpediente = dr2("codexpediente")
                    If Not IsDBNull(dr2("clasetrabajo")) Then vUbicacion = Trim(dr2("clasetrabajo"))

                    ' Produces "via direccion, numero piso puerta portal escalera - Municipio
                    ' (codpos)". A null cnewvia leaves vSujeto as it was and appends the rest to
                    ' it.
                    If Not IsDBNull(dr2("cnewvia")) Then vSujeto = dr2("cnewvia")
                    If Not IsDBNull(dr2("cnewdireccion")) Then vSujeto = vSujeto & " " & dr2("cnewdireccion")
                    If Not IsDBNull(dr2("cnewnumero")) Then vSujeto = vSujeto & ", " & dr2("cnewnumero")
                    If Not IsDBNull(dr2("cnewpiso")) Then vSujeto = vSujeto & " " & dr2("cnewpiso")
                    If Not IsDBNull(dr2("cnewpuerta")) Then vSujeto = vSujeto & " " & dr2("cnewpuerta")
                    If Not IsDBNull(dr2("cnewportal")) Then vSujeto = vSujeto & " " & dr2("cnewportal")
                    If Not IsDBNull(dr2("cnewescalera")) Then vSujeto = vSujeto & " " & dr2("cnewescalera")

                    If Not IsDBNull(dr2("Municipio")) Then vSujeto = vSujeto & " - " & dr2("Municipio")
                    If Not IsDBNull(dr2("codpos")) Then vSujeto = vSujeto & " (" & dr2("codpos") & ")"

                Next
                TABLA2 = Nothing
                cm2 = Nothing


                ' VB Format applies the current culture's separators, so 1234.5 becomes "1.234,50
                ' €" under es-ES and "1,234.50 €" under en-US. The total comes from ACImporte as
                ' stored and is not recomputed from fees, VAT and IRPF.
                If Not IsDBNull(dr1.Item("ACImporte")) Then vImporteMinuta = Format(dr1.Item("ACImporte"), "##,##0.00 €")
                If Not IsDBNull(dr1.Item("ACFechaAnterior")) Then
                    vFecha = dr1.Item("ACFechaAnterior")
                    ' The date twenty days earlier is used only by model 3 as the second claim
                    ' date. A date on day 25 of a month gives day 5 of the same month.
                    vFechaAnterior = vFecha.AddDays(-20)

                    ' With the es-ES culture the month is written as a Spanish name, and the
                    ' escaped d and the literal e produce "05 de marzo de" followed by the year.
                    vFechaReclamacion = vFecha.ToString("dd \de MMMM \de yyyy", CultureInfo.CreateSpecificCulture("es-ES"))

                End If
                If Not IsDBNull(dr1.Item("ACIVA")) Then
                    ' VAT is fees × rate / 100, rounded to 2 decimals with Math.Round's default
                    ' banker's rounding. For example, 1000 at 21 gives 210.00.
                    vAuxiliar = Math.Round((dr1.Item("ACCantidadHonorarios1") * dr1.Item("ACIVA")) / 100, 2)
                    vIva = "IVA (" & dr1.Item("ACIVA") & " %): " & Format(vAuxiliar, "##,##0.00 €")

                End If

                If Not IsDBNull(dr1.Item("ACIrpf")) Then
                    vAuxiliar = Math.Round((dr1.Item("ACCantidadHonorarios1") * dr1.Item("ACIrpf")) / 100, 2)
                    ' The leading line break puts the IRPF line under the VAT line in vFraseAdic2.
                    ' When ACIrpf is null, vIRPF keeps its earlier value, which is Nothing on the
                    ' first row. For example, 1000 at 15 gives "IRPF (15 %): 150.00 €".
                    vIRPF = vbCrLf & "IRPF (" & dr1.Item("ACIrpf") & " %): " & Format(vAuxiliar, "##,##0.00 €")

                End If
                If Not IsDBNull(dr1.Item("ACCantidadHonorarios1")) Then vHonorarios = Format(dr1.Item("ACCantidadHonorarios1"), "##,##0.00 €")
                Ivadistinto = True

                If Not IsDBNull(dr1.Item("ACModelo")) Then
                    ' Values outside 0 to 3 match no case, so the letter texts keep earlier or
                    ' empty values, yet the PDF is still written because Ivadistinto is already
                    ' True.
                    Select Case dr1.Item("ACModelo")
                        ' The first request goes to the owner's address block with a blank
                        ' salutation and offers a 20-day payment term.
                        Case 0 ' Primer requerimiento
                            vModo = 0
                            vDestinatarioM = vNombreFacturado
                            vTratamiento = ""
                            vNotificacion = "Nos complace comunicarle que, según notificación " & sNombreColegiado & " adjuntamos factura por un importe de " & vImporteMinuta & " IVA incluido, correspondientes al encargo profesional: "
                            vFraseAdic1 = "EXPEDIENTE Nº: " & vNumExpediente & vbCrLf & vUbicacion & vbCrLf & vSujeto
                            vFraseAdic2 = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & vHonorarios & vbCrLf & vIva & vIRPF & vbCrLf & "TOTAL MINUTA A PAGAR: " & vImporteMinuta
                            vFinal = "Los honorarios cuyo pago solicitamos, son totales, y su abono deberá hacerlo en el plazo de 20 días, para lo que recomendamos utilice cualquiera de los procedimientos siguientes:"
                            ' This is the payment-methods paragraph, and the expediente number is
                            ' the reference to quote with the transfer.
                            vFormasPago = "a).- En nuestras oficinas, de lunes a viernes de 9:30 a 13:30 horas, mediante la entrega de un cheque debidamente conformado y la presentación de este escrito." & vbCrLf & vbCrLf & "b).- Ingresando la cantidad indicada en la cuenta Nº ES00-0000-0000-00-0000000000 del Banco Caixa Geral de Depositos, haciendo constar la referencia: " & vNumExpediente
                            vFraseRetencion = "Le recordamos que si está obligado a practicar la retención del I.R.P.F, deberá hacerla tomando como base el importe del concepto de HONORARIOS, acompañando al efectuar el pago el certificado o justificante de dicha retención."

                            ' The closing block is centred later; G_ProvinciaColegio and
                            ' G_FechaServidor_S_larga provide the place and the long date of the
                            ' letter.
                            vFechaFacturaAux = "Atentamente le saludamos." & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"


                        ' The second request cites vFechaReclamacion, formatted above from
                        ' ACFechaAnterior, as the date of the first request. The salutation is a
                        ' single space.
                        Case 1 ' Segundo requerimiento
                            vModo = 1
                            vDestinatarioM = vNombreFacturado
                            vTratamiento = " "
                            vNotificacion = "Con fecha " & vFechaReclamacion & ", fue remitido por esta Entidad Profesional de Ejemplo, un requerimiento de pago de honorarios " & sNombreColegiado & ", correspondiente al encargo profesional: "
                            vFraseAdic1 = "EXPEDIENTE Nº: " & vNumExpediente & vbCrLf & vUbicacion & vbCrLf & vSujeto
                            vFraseAdic2 = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & vHonorarios & vbCrLf & vIva & vIRPF & vbCrLf & "TOTAL MINUTA A PAGAR: " & vImporteMinuta
                            vFinal = "No habiendo recibido hasta el momento la mencionada cantidad, le rogamos tenga a bien hacerla efectiva, en cualquiera de las formas siguientes:"
                            vFormasPago = "a).- En nuestras oficinas, de lunes a viernes de 9:30 a 13:30 horas, mediante la entrega de un cheque debidamente conformado y la presentación de este escrito." & vbCrLf & vbCrLf & "b).- Ingresando la cantidad indicada en la cuenta Nº ES00-0000-0000-00-0000000000 del Banco Caixa Geral de Depositos, haciendo constar la referencia: " & vNumExpediente
                            vFraseRetencion = "Le recordamos que si está obligado a practicar la retención del I.R.P.F, deberá hacerla tomando como base el importe del concepto de HONORARIOS, acompañando al efectuar el pago el certificado o justificante de dicha retención."

                            vFechaFacturaAux = "Atentamente le saludamos." & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        ' The third request drops the payment methods: vFormasPago is "", so that
                        ' paragraph prints nothing. A reminder to quote the expediente reference
                        ' replaces the IRPF text.
                        Case 2 ' Tercer requerimiento
                            vModo = 2
                            vDestinatarioM = vNombreFacturado
                            vTratamiento = ""
                            vNotificacion = "Esta Entidad Profesional de Ejemplo, le ha requerido en dos ocasiones el pago de la cantidad de " & vImporteMinuta & ", correspondiente a los honorarios devengados por " & sNombreColegiado & " por su intervención profesional en el encargo:"
                            vFraseAdic1 = "EXPEDIENTE Nº: " & vNumExpediente & vbCrLf & vUbicacion & vbCrLf & vSujeto
                            vFraseAdic2 = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & vHonorarios & vbCrLf & vIva & vIRPF & vbCrLf & "TOTAL MINUTA A PAGAR: " & vImporteMinuta
                            vFinal = "A la vista de la demora que se ha producido, sin que hayamos recibido ningún tipo de respuesta a nuestros anteriores requerimientos, nos vemos en la necesidad de informarle, que damos traslado de su expediente a la Asesoría Jurídica de este Colegio para que actue en consecuencia."
                            vFormasPago = ""
                            vFraseRetencion = "Insistimos en que a la hora de efectuar el pago solicitado, haga constar la referencia: " & vbCrLf & vNumExpediente

                            vFechaFacturaAux = "Atentamente le saludamos." & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        ' The notice goes to the member, written in the informal "tu" form, at the
                        ' colausu address block. vFraseAdic2 and vFraseRetencion are not assigned
                        ' here, so those paragraphs print whatever they already hold.
                        Case 3 ' DOS reclamaciones previas
                            vModo = 3
                            vDestinatarioM = colausu
                            ' Keeps the salutation chosen from the member's SEXO, whereas the
                            ' other models overwrite it.
                            vTratamiento = vTratamiento
                            If Not IsDBNull(dr1.Item("ACFechaAnterior")) Then
                                ' Joins the two claim dates, for example "25 de ... y 05 de ...".
                                ' If ACFechaAnterior is null, vFechaReclamacionAux is not
                                ' assigned.
                                vFechaReclamacionAux = vFechaReclamacion & " y " & vFechaAnterior.ToString("dd \de MMMM \de yyyy", CultureInfo.CreateSpecificCulture("es-ES"))
                            End If


                            vNotificacion = "Con fecha " & vFechaReclamacionAux & " hemos remitido a tu cliente " & vNombrecliente & " detalle de las facturas por importe " & vImporteMinuta & ", correspondientes al encargo profesional siguiente sin que hasta el día de hoy se haya recibido en el Colegio importe citado."
                            vFraseAdic1 = "EXPEDIENTE Nº: " & vNumExpediente & vbCrLf & vUbicacion & vbCrLf & vSujeto
                            vFinal = "Hoy mismo, damos trasladado del expediente a la Asesoría Jurídica del Colegio, la cual enviará un último escrito a tu cliente, reclamandole por via extrajudicial el abono de la mencionada minuta y al mismo tiempo te comunicará las actuaciones realizadas o a realizar en caso de impago."
                            vFormasPago = ""
                            vFechaFacturaAux = "Un cordial saludo" & vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                    End Select
                End If
            Next

            TABLA1 = Nothing
            cm1 = Nothing

            If Ivadistinto Then

                ' The A4 page has margins of 60 points on the left, 35 on the right and 36 at top
                ' and bottom.
                oDoc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 60, 35, 36, 36)

                ' FileMode.Create overwrites an existing letter for the same member and vID, and
                ' FileShare.None keeps other processes out while it is written.
                fsPdf = New FileStream(cadena, FileMode.Create, FileAccess.Write, FileShare.None)
                ogev = PdfWriter.GetInstance(oDoc, fsPdf)
                ' The writer must be attached before Open so that everything added afterwards is
                ' written to fsPdf.
                oDoc.Open()

                imagencapitulo = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
                ' Absolute coordinates are in points from the bottom-left corner. On an
                ' 842-point-high A4 page, y = 710 puts the header in the top band, outside the
                ' text flow.
                imagencapitulo.SetAbsolutePosition(0, 710)
                imagencapitulo.ScalePercent(24.8)
                oDoc.Add(imagencapitulo)


                ' INCLUIMOS SELLO DE FIRMA DEL COLEGIO
                imagencapitulo = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "sellocartas.jpg")
                ' The seal is placed at a fixed spot near the bottom right. Absolutely positioned
                ' images do not push text, so the text has to be kept clear of it by spacing.
                imagencapitulo.SetAbsolutePosition(420, 50)
                imagencapitulo.ScalePercent(60.0)
                oDoc.Add(imagencapitulo)


                a = New Paragraph(15, "")
                a.Alignment = Element.ALIGN_JUSTIFIED
                oDoc.Add(a)

                ' Seven blank lines (0 to 6) move the first text below the header image.
                For vContador = 0 To 6 Step 1
                    oDoc.Add(Chunk.NEWLINE)
                Next


                ' Only this paragraph passes a font. The indent of 305 points puts the address
                ' block in the right half of the page.
                a = New Paragraph(15, vDestinatarioM, LIB_Arial_REG)
                a.Alignment = Element.ALIGN_LEFT
                a.SpacingBefore = 10.0!
                a.IndentationLeft = 305
                oDoc.Add(a)

                ' Salto de linea
                oDoc.Add(Chunk.NEWLINE)
                oDoc.Add(Chunk.NEWLINE)


                a = New Paragraph(15, vTratamiento)
                a.Alignment = Element.ALIGN_LEFT
                oDoc.Add(a)


                a = New Paragraph(15, vNotificacion)
                a.Alignment = Element.ALIGN_JUSTIFIED
                a.FirstLineIndent = 30
                oDoc.Add(a)


                oDoc.Add(Chunk.NEWLINE)


                a = New Paragraph(15, vFraseAdic1)
                a.Alignment = Element.ALIGN_LEFT
                oDoc.Add(a)

                ' Salto de linea
                oDoc.Add(Chunk.NEWLINE)


                a = New Paragraph(15, vFraseAdic2)
                a.Alignment = Element.ALIGN_LEFT
                ' A negative first-line indent with a left indent of 30 makes a hanging indent:
                ' "DETALLE DE LA MINUTA" starts at the margin and the amount lines sit 30 points
                ' in.
                a.FirstLineIndent = -30
                a.IndentationLeft = 30
                oDoc.Add(a)
                ' Salto de linea
                oDoc.Add(Chunk.NEWLINE)

                a = New Paragraph(15, vFinal)
                a.Alignment = Element.ALIGN_JUSTIFIED
                a.FirstLineIndent = 30
                oDoc.Add(a)


                ' ESPACIO
                oDoc.Add(Chunk.NEWLINE)


                a = New Paragraph(15, vFormasPago)
                a.Alignment = Element.ALIGN_JUSTIFIED
                a.IndentationLeft = 30
                oDoc.Add(a)

                '---- ESPACIO----------
                oDoc.Add(Chunk.NEWLINE)
                a = New Paragraph(15, vFraseRetencion)
                a.Alignment = Element.ALIGN_JUSTIFIED
                a.FirstLineIndent = 30
                oDoc.Add(a)

                '---- ESPACIO----------
                oDoc.Add(Chunk.NEWLINE)
                oDoc.Add(Chunk.NEWLINE)
                a = New Paragraph(15, vFechaFacturaAux)
                a.Alignment = Element.ALIGN_CENTER
                ' Centring applies within the area that starts 220 points from the left margin, so
                ' the closing and "POR EL COLEGIO" sit towards the right, above the seal.
                a.IndentationLeft = 220
                oDoc.Add(a)


                ' The document must be closed to write the complete PDF, and by iTextSharp's
                ' default closing it also closes fsPdf.
                ogev.Flush()
                oDoc.Close()
                ogev.Close()
                ogev = Nothing
                oDoc = Nothing
            End If

        Catch ex As Exception

            ' MsgBox needs an interactive session. The error is not rethrown, so callers only see
            ' the empty return.
            MsgBox(ex.Message)
            ' The stream is closed before deleting because a handle opened with FileShare.None
            ' would block File.Delete. If the failure happened before the file was created, there
            ' is nothing to remove.
            If fsPdf IsNot Nothing Then
                fsPdf.Close()
                File.Delete(cadena)
            End If
            cadena = ""

        End Try

        ' Returns the full PDF path on success, or "" when no row was found or an error occurred.
        Return cadena  ' DEVOLVEMOS LA RUTA COMPLETA DONDE HEMOS GENERADO EL PDF

    End Function

End Module

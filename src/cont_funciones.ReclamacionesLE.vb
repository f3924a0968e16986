' Builds one PDF letter claiming unpaid fees for a notice record and returns the path of the file
' it wrote. It reads the notice rows by id, and for each row it queries the owner, the collegiate
' member and the contract through parameterized commands on the shared connection cn. From their
' columns it builds address blocks, amounts and a file name. The ACModelo value picks one of four
' letter texts, and the texts of the last row processed are the ones printed. After the loop it
' lays out an A4 page with a header image under G_PathReportsNET, or returns "" after showing the
' error if any step inside the Try throws.
Imports System.IO
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module cont_funciones


    ''' <summary>
    ''' The result doubles as the output path, so callers tell success from failure by checking for
    ''' an empty string, and cn must already be open because every query runs ExecuteReader on it.
    ''' </summary>
    Public Function GenerarReclamacionesLE(ByVal vID As Long, ByVal vRuta As String) As String
        'Vamos a generar una carta con el logo del colegio
        Dim consulta As String
        Dim pdfCommand As SqlCommand
        Dim pdfCommandAUX As SqlCommand

        Dim RsPDFFacturacion As New DataTable
        Dim RsPDFFacturacionAUX As New DataTable
        Dim TipoCarta As String
        ' Goes into the file name between the padded member number and the id.
        TipoCarta = "REC"

        Dim Fecha As String
        Dim Texto1 As String
        Dim Direccion As String


        Dim Expediente As String
        Dim IVA As String
        Dim Irpf As String
        Dim Honorarios As String
        Dim TotalMinuta As String

        Dim FechaBien As Date
        Dim FechaBienMenos20Dias As Date
        Dim FechaMenos20Dias As String



        Dim Cantidad As Double
        Dim ClaseTrabajo As String
        Dim DatosLetra As String

        Dim Cliente As String
        Dim Cuerpo As String
        Dim CuerpoAux As String
        Dim CabezaAux As String
        Dim Colegiado As String
        Dim Titulo As String

        Dim TextoFinal As String
        Dim texto As String
        Dim ColegiadoAux As String
        Dim NumeroColegiado As String

        Dim CuerpoFinal As String
        Dim ModelosImpresos As Integer
        Dim ClienteNombre As String

        ' The path starts empty and is only filled inside the row loop, so a notice id with no
        ' rows reaches FileStream with "" and ends in the Catch, returning "".
        GenerarReclamacionesLE = ""
        Dim document As iTextSharp.text.Document
        Dim writer As iTextSharp.text.pdf.PdfWriter
        Dim flujo As FileStream = Nothing
        Dim parrafo As iTextSharp.text.Paragraph

        ' Cp1252 with embedding set to True lets accented Spanish letters and the euro sign print;
        ' this runs before the Try, so a missing font file is thrown to the caller rather than
        ' turned into "".
        Dim BF As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", "Cp1252", True)
        Dim Color As iTextSharp.text.BaseColor
        Color = iTextSharp.text.BaseColor.BLACK
        Dim FontNormal As iTextSharp.text.Font
        Dim FontNegrita As iTextSharp.text.Font
        Dim FuenteGrande As iTextSharp.text.Font
        ' Only the recipient block passes FontNormal; the other paragraphs are built without a
        ' font argument and use iTextSharp's default font.
        FontNormal = New iTextSharp.text.Font(BF, 10, iTextSharp.text.Font.NORMAL, Color)
        FontNegrita = New iTextSharp.text.Font(BF, 10, iTextSharp.text.Font.BOLD, Color)
        FuenteGrande = New iTextSharp.text.Font(BF, 12, iTextSharp.text.Font.NORMAL, Color)


        Try
            'Recupero los datos del aviso para rellenar los distintos campos
            consulta = "SELECT * FROM AvisosCartas WHERE id=" & vID
            pdfCommand = New SqlClient.SqlCommand(consulta, cn)
            RsPDFFacturacion = New DataTable
            RsPDFFacturacion.Load(pdfCommand.ExecuteReader)
            RsPDFFacturacion.TableName = "TABLALECTURA"

            'rellenamos el cliente y la direccion
            For Each Rg As DataRow In RsPDFFacturacion.Rows
                ' Builds the owner block as name, address, "postcode - municipality" and province,
                ' joined by CR LF, e.g. "Ana Ruiz", "C/ Real 1", "00000", "Pueblo", "Provincia"
                ' gives four lines with "00000 - Pueblo" as the third.
                consulta = "SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario"
                pdfCommandAUX = New SqlClient.SqlCommand(consulta, cn)
                pdfCommandAUX.Parameters.AddWithValue("@codpropietario", Rg("ACCodPropietario"))
                RsPDFFacturacionAUX = New DataTable
                RsPDFFacturacionAUX.Load(pdfCommandAUX.ExecuteReader)
                RsPDFFacturacionAUX.TableName = "TABLALECTURAAUX"

                For Each RgAux As DataRow In RsPDFFacturacionAUX.Rows

                    If IsDBNull(RgAux.Item("nombre")) = False Then
                        Cliente = RgAux.Item("nombre")
                        ' The bare name is kept apart because model 3 names the owner inside its
                        ' body text, not as an address block.
                        ClienteNombre = RgAux.Item("nombre")
                    End If
                    If IsDBNull(RgAux.Item("direccion")) = False Then
                        Cliente = Cliente + Chr(13) + Chr(10) + Trim(RgAux.Item("direccion"))
                    End If
                    If IsDBNull(RgAux.Item("cp")) = False Then
                        Cliente = Cliente + Chr(13) + Chr(10) + Trim(RgAux.Item("cp"))
                    End If
                    If IsDBNull(RgAux.Item("municipio")) = False Then
                        Cliente = Cliente + " - " + Trim(RgAux.Item("municipio"))
                    End If
                    If IsDBNull(RgAux.Item("provincia")) = False Then
                        Cliente = Cliente + Chr(13) + Chr(10) + Trim(RgAux.Item("provincia"))
                    End If


                Next
                RsPDFFacturacionAUX = Nothing
                pdfCommandAUX = Nothing

                ' The member lookup supplies the name used as Titulo in every model, the gendered
                ' salutation, the official number for the file name and the address block that
                ' model 3 is sent to.
                consulta = "SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia,SEXO FROM colegiados WHERE ccolegiado=@ccolegiado"
                pdfCommandAUX = New SqlClient.SqlCommand(consulta, cn)
                pdfCommandAUX.Parameters.AddWithValue("@ccolegiado", Rg("ACCColegiado"))
                RsPDFFacturacionAUX = New DataTable
                RsPDFFacturacionAUX.Load(pdfCommandAUX.ExecuteReader)
                RsPDFFacturacionAUX.TableName = "TABLALECTURAAUX"
                Colegiado = ""
                For Each RgAux As DataRow In RsPDFFacturacionAUX.Rows
                    If IsDBNull(RgAux.Item("nombre")) = False Then
                        ' The name column is split by the two helper calls and rejoined as first
                        ' part, a space, then the rest.
                        Titulo = funcionesAgentes.SacarNombre(RgAux.Item("nombre"))

                        Titulo = Titulo + " " + funcionesAgentes.SacarApellidos(RgAux.Item("nombre"))
                    End If
                    If IsDBNull(RgAux.Item("SEXO")) = False Then
                        'Femenino o privado (Hombre o Mujer)
                        If UCase(RgAux.Item("SEXO")) = "MUJER" Then
                            Texto1 = "Estimada Colegiada"
                        Else
                            Texto1 = "Estimado Colegiado"

                        End If
                    End If
                    If IsDBNull(RgAux.Item("ccolegiadooficial")) = False Then
                        NumeroColegiado = RgAux.Item("ccolegiadooficial")
                    End If
                    ' Colegiado restarts from Titulo on each row, so the address lines always
                    ' follow the name.
                    Colegiado = Titulo
                    If IsDBNull(RgAux.Item("direccion")) = False Then
                        Colegiado = Colegiado + Chr(13) + Chr(10) + Trim(RgAux.Item("direccion"))
                    End If

                    If IsDBNull(RgAux.Item("CP")) = False Then
                        Colegiado = Colegiado + Chr(13) + Chr(10) + Trim(RgAux.Item("CP"))
                    End If

                    If IsDBNull(RgAux.Item("poblacion")) = False Then
                        Colegiado = Colegiado + " - " + Trim(RgAux.Item("poblacion"))
                    End If
                    If IsDBNull(RgAux.Item("provincia")) = False Then

                        Colegiado = Colegiado + Chr(13) + Chr(10) + Trim(RgAux.Item("provincia"))
                    End If

                Next
                RsPDFFacturacionAUX = Nothing
                pdfCommandAUX = Nothing


                ' Called with length 8 and "0"; the result is the part of the file name after "C",
                ' so with vID 57 the name ends in "REC57.pdf".
                NumeroColegiado = PonerrellenocadIzq(NumeroColegiado, 8, "0")
                'Ponemos el directorio
                GenerarReclamacionesLE = vRuta & "\" & "C" & NumeroColegiado & TipoCarta & vID & ".pdf"
                ' The contract supplies the file number, the work type and the work site address
                ' printed in the file block of every model.
                consulta = "SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera ,codpos, Municipio  FROM contratos WHERE ncontrato=@ncontrato"
                pdfCommandAUX = New SqlClient.SqlCommand(consulta, cn)
                pdfCommandAUX.Parameters.AddWithValue("@ncontrato", Rg("ACNContrato"))
                RsPDFFacturacionAUX = New DataTable
                RsPDFFacturacionAUX.Load(pdfCommandAUX.ExecuteReader)
                RsPDFFacturacionAUX.TableName = "TABLALECTURAAUX"
                For Each RgAux As DataRow In RsPDFFacturacionAUX.Rows
                    If IsDBNull(RgAux.Item("codexpediente")) = False Then
                        Expediente = RgAux.Item("codexpediente")
                    End If
                    If IsDBNull(RgAux.Item("clasetrabajo")) = False Then
                        ClaseTrabajo = Trim(RgAux.Item("clasetrabajo"))
                    End If
                    If IsDBNull(RgAux.Item("cnewvia")) = False Then
                        Direccion = RgAux.Item("cnewvia")
                    End If
                    If IsDBNull(RgAux.Item("cnewdireccion")) = False Then
                        ' Site parts are joined with " " except ", " before the number, " - "
                        ' before the municipality and the postcode in brackets, e.g. "C/", "Real",
                        ' "3", "2º", "A", "Pueblo", "00000" gives "C/ Real, 3 2º A - Pueblo
                        ' (00000)".
                        Direccion = Direccion + " " & RgAux.Item("cnewdireccion")
                    End If
                    If IsDBNull(RgAux.Item("cnewnumero")) = False Then
                        Direccion = Direccion + ", " & RgAux.Item("cnewnumero")
                    End If
                    If IsDBNull(RgAux.Item("cnewpiso")) = False Then
                        Direccion = Direccion + " " & RgAux.Item("cnewpiso")
                    End If
                    If IsDBNull(RgAux.Item("cnewpuerta")) = False Then
                        Direccion = Direccion + " " & RgAux.Item("cnewpuerta")
                    End If
                    If IsDBNull(RgAux.Item("cnewportal")) = False Then
                        Direccion = Direccion + " " & RgAux.Item("cnewportal")
                    End If
                    If IsDBNull(RgAux.Item("cnewescalera")) = False Then
                        Direccion = Direccion + " " & RgAux.Item("cnewescalera")
                    End If
                    If IsDBNull(RgAux.Item("Municipio")) = False Then
                        Direccion = Direccion + " - " & RgAux.Item("Municipio")
                    End If
                    If IsDBNull(RgAux.Item("codpos")) = False Then
                        Direccion = Direccion + " (" & RgAux.Item("codpos") & ")"
                    End If
                Next
                RsPDFFacturacionAUX = Nothing
                pdfCommandAUX = Nothing

                'importe iva minuta
                If IsDBNull(Rg.Item("ACImporte")) = False Then
                    ' The pattern adds a literal euro sign, while group and decimal separators
                    ' follow the current culture, so 1234.5 prints "1.234,50 €" under es-ES and
                    ' "1,234.50 €" under en-US.
                    TotalMinuta = Format(Rg.Item("ACImporte"), "##,##0.00 €")
                End If

                If IsDBNull(Rg.Item("ACFechaAnterior")) = False Then
                    'le restamos 20 días a la fecha Real
                    FechaBien = Rg.Item("ACFechaAnterior")
                    ' A date on day 25 of a month gives day 5 of the same month; this earlier date
                    ' only feeds the model 3 text.
                    FechaBienMenos20Dias = FechaBien.AddDays(-20)
                    ' The backslashes keep the "d" of "de" literal, and es-ES gives the month in
                    ' Spanish, e.g. "05 de marzo de" followed by the year.
                    Fecha = FechaBien.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                End If

                If IsDBNull(Rg.Item("ACIVA")) = False Then
                    ' The tax is taken on the fee base, not on the total, and rounded to 2
                    ' decimals: fees of 1000 at 21 give 210.00 and the line "IVA (21 %): 210,00
                    ' €"; a null fee with a non-null rate throws here and the Catch returns "".
                    Cantidad = Math.Round((Rg.Item("ACCantidadHonorarios1") * Rg.Item("ACIVA")) / 100, 2)
                    IVA = "IVA (" & Rg.Item("ACIVA") & " %): " & Format(Cantidad, "##,##0.00 €")
                End If
                If IsDBNull(Rg.Item("ACIrpf")) = False Then
                    Cantidad = Math.Round((Rg.Item("ACCantidadHonorarios1") * Rg.Item("ACIrpf")) / 100, 2)
                    ' The leading new line stacks this under the IVA line when the two are joined
                    ' as IVA + Irpf; fees of 1000 at 15 give 150.00, and a null rate leaves Irpf
                    ' empty, so the line is left out.
                    Irpf = vbNewLine + "IRPF (" & Rg.Item("ACIrpf") & " %): " & Format(Cantidad, "##,##0.00 €")
                End If

                If IsDBNull(Rg.Item("ACCantidadHonorarios1")) = False Then
                    Honorarios = Format(Rg.Item("ACCantidadHonorarios1"), "##,##0.00 €")
                End If

                'montamos la carta
                'tenemos 4 modelos
                If IsDBNull(Rg.Item("ACModelo")) = False Then
                    ' Values 0 to 3 each fill the recipient, salutation and text variables printed
                    ' below; any other value leaves them as earlier rows or lookups set them.
                    Select Case Rg.Item("ACModelo")
                        Case 0
                            'REQUERIMIENTO DE PAGO DE HONORARIOS
                            ModelosImpresos = 0
                            ' First demand, addressed to the owner with no salutation, and
                            ' including the fee breakdown and both ways to pay.
                            DatosLetra = Cliente
                            Texto1 = ""
                            Cuerpo = "Nos complace comunicarle que, según notificación de " & Titulo & " debe proceder al pago de " & TotalMinuta & " IVA incluido, correspondientes al encargo profesional y concepto que se relacionan a continuación: "
                            CabezaAux = "EXPEDIENTE Nº: " & Expediente + vbNewLine + ClaseTrabajo + vbNewLine + Direccion
                            ' Prints as the heading, then fees, the IVA line, the optional IRPF
                            ' line and the total to pay.
                            CuerpoAux = "DETALLE DE LA MINUTA" + vbNewLine + "HONORARIOS: " + Honorarios + vbNewLine + IVA + Irpf + vbNewLine + "TOTAL MINUTA A PAGAR: " + TotalMinuta
                            texto = "El pago de la cantidad indicada, deberá efectuarlo por cualquiera de los procedimientos siguientes:"

                            CuerpoFinal = "a). En nuestras oficinas, de Lunes a Viernes, de 9:00 a 14:00 horas, mediante la entrega de cheque debidamente conformado a favor de este Colegio."
                            CuerpoFinal = CuerpoFinal + vbNewLine + vbNewLine + "b). Ingresando la cantidad indicada en la cuenta nº: ES00-0000-0000-0000-0000-0000 de Caja España en c/ Mayor en Villaejemplo, o en la cuenta nº: ES00-0000-0000-0000-0000-0001 del Banco de Santander en c/ Mayor en Villaejemplo."
                            ' The file number plus ACFacturaOrigen is the reference the payer must
                            ' quote so the payment can be matched.
                            CuerpoFinal = CuerpoFinal + vbNewLine + "Haciendo constar la referencia: " + Expediente + " y nº minuta: " & Rg("ACFacturaOrigen")

                            ColegiadoAux = ""
                            ' The place and long date come from module-level values, not from the
                            ' notice row.
                            TextoFinal = "Atentamente le saludamos." + vbNewLine + G_ProvinciaColegio + ", " + G_FechaServidor_S_larga + vbNewLine + "POR EL COLEGIO"
                        Case 1
                            'HA PASADO UN MES NO ME HAN PAGADO LA CANTIDAD, SOLICITO QUE HAGAN EL INGRESO
                            ModelosImpresos = 1
                            DatosLetra = Cliente
                            ' Second demand: it cites the earlier request using Fecha, which stays
                            ' unset when ACFechaAnterior is null.
                            Texto1 = " "

                            Cuerpo = "Con fecha " + Fecha + ", fue remitido por esta Asociación Profesional Ejemplo, un requerimiento de pago de honorarios " + Titulo + ", correspondiente al encargo profesional: "
                            CabezaAux = "EXPEDIENTE Nº: " & Expediente + vbNewLine + ClaseTrabajo + vbNewLine + Direccion
                            CuerpoAux = "DETALLE DE LA MINUTA" + vbNewLine + "HONORARIOS: " + Honorarios + vbNewLine + IVA + Irpf + vbNewLine + "TOTAL MINUTA A PAGAR: " + TotalMinuta
                            texto = "No habiendo recibido hasta el momento la mencionada cantidad, le rogamos tenga a bien hacerla efectiva, en cualquiera de las formas siguientes:"

                            CuerpoFinal = "a). En nuestras oficinas, de Lunes a Viernes, de 9:00 a 14:00 horas, mediante la entrega de cheque debidamente conformado a favor de este Colegio."
                            CuerpoFinal = CuerpoFinal + vbNewLine + vbNewLine + "b). Ingresando la cantidad indicada en la cuenta nº: ES00-0000-0000-0000-0000-0000 de Caja España en c/ Mayor en Villaejemplo, o en la cuenta nº: ES00-0000-0000-0000-0000-0001 del Banco de Santander en c/ Mayor en Villaejemplo."
                            CuerpoFinal = CuerpoFinal + vbNewLine + "Haciendo constar la referencia: " + Expediente + " y nº minuta: " & Rg("ACFacturaOrigen")

                            ' Printed in the indented closing paragraph just above the farewell.
                            ColegiadoAux = "Esperamos realice su abono a la máxima brevedad."
                            TextoFinal = "Atentamente le saludamos." + vbNewLine + G_ProvinciaColegio + ", " + G_FechaServidor_S_larga + vbNewLine + "POR EL COLEGIO"
                        Case 2

                            'SE LA TENGO QUE ENVIAR POR SEGUNDA VEZ Y LE INFORMO QUE PASADOS 30 DÍAS SIN PAGO,  LE ENVIO A ASESORIA JURIDICA
                            ModelosImpresos = 2
                            DatosLetra = Cliente
                            Texto1 = ""
                            Cuerpo = "Esta Asociación Profesional Ejemplo, le ha requerido en dos ocasiones el pago de la cantidad de " + TotalMinuta + ", correspondiente a los honorarios devengados por " + Titulo + " por su intervención profesional en el encargo:"
                            CabezaAux = "EXPEDIENTE Nº: " & Expediente + vbNewLine + ClaseTrabajo + vbNewLine + Direccion
                            ' No breakdown or payment options this time; emptying these keeps
                            ' their paragraphs blank, and the reference moves into ColegiadoAux.
                            CuerpoAux = ""
                            texto = "A la vista de la demora que se ha producido, sin que hayamos recibido ningún tipo de respuesta a nuestros anteriores requerimientos, nos vemos en la necesidad de informarle que si transcurrido un plazo improrrogable de 30 días a partir de la fecha de la presente comunicación, no ha satisfecho la referida contidad, procederemos al traslado de su expediente a la Asesoría Jurídica de este Colegio para que actúe en consecuencia."
                            CuerpoFinal = ""
                            ColegiadoAux = "Insistimos en que a la hora de efectuar el pago solicitado, haga constar la referencia: " + vbNewLine + Expediente
                            TextoFinal = "Atentamente le saludamos." + vbNewLine + G_ProvinciaColegio + ", " + G_FechaServidor_S_larga + vbNewLine + "POR EL COLEGIO"
                        Case 3
                            'PRESCRIPCIÓN DE LOS HONORARIOS
                            ModelosImpresos = 3
                            ' The only model sent to the member rather than the owner, and it
                            ' keeps the gendered salutation set from SEXO.
                            DatosLetra = Colegiado
                            Texto1 = Texto1
                            If IsDate(FechaBien) Then
                                ' Joins the formatted notice date and the date 20 days earlier
                                ' with " y ".
                                FechaMenos20Dias = Fecha & " y " & FechaBienMenos20Dias.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                            End If
                            Cuerpo = "Hasta la fecha se han cursado tres requerimientos a " + ClienteNombre + " por que efectue el abono de la cantidad de " + TotalMinuta + ", correspondientes a los honorarios por tu intervención profesional en los trabajos:"

                            CabezaAux = "EXPEDIENTE Nº: " & Expediente + vbNewLine + ClaseTrabajo + vbNewLine + Direccion

                            texto = "En el requerimiento que hoy enviamos, le informamos que si transcurridos 30 días a partir de esta fecha, no ha satisfecho el pago de la indicada cantidad, aremos traslado del expediente a nuestro Asesor Jurídico para que proceda en consecuencia, no obstante para dar cumplimiento a la gestión de cobro emprendida, deberás enviar por escrito una orden tuya que así lo disponga."
                            CuerpoFinal = "Te recordamos que, para reclamar por vía judicial los honorarios PRESCRIBE A LOS TRES AÑOS contados a partir de la finalización real de la obra, con independencia de cual sea la fecha de expedición del Certificado Final de Obra."

                            TextoFinal = "Un cordial saludo" + vbNewLine + G_ProvinciaColegio + ", " + G_FechaServidor_S_larga + vbNewLine + "POR EL COLEGIO"
                    End Select

                End If

            Next

            RsPDFFacturacion = Nothing
            pdfCommand = Nothing

            'creamos el documento
            document = New Document(PageSize.A4, 60, 35, 36, 36)
            ' FileMode.Create replaces any file already at that path, and FileShare.None makes the
            ' open fail if another process holds it, which ends in the Catch.
            flujo = New FileStream(GenerarReclamacionesLE, FileMode.Create, FileAccess.Write, FileShare.None)
            ' The writer binds the document to the stream and has to exist before document.Open()
            ' for content to reach the file.
            writer = PdfWriter.GetInstance(document, flujo)

            document.Open()
            ' On an A4 page 842 points tall, y 710 puts the header's lower edge about 132 points
            ' below the top edge, and it is scaled to 24.8 % of its pixel size.
            Dim jpg As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET + "EncabezadoGeneralColegio_v1.jpg")
            'Fixed positioning
            jpg.SetAbsolutePosition(0, 710)
            ' Scale to percent of original size
            jpg.ScalePercent(24.8F)
            document.Add(jpg)
            parrafo = New Paragraph(15, "")
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)

            ' The header is placed at a fixed position and does not push the text flow, so these
            ' seven blank lines reserve the space under it.
            For i As Integer = 0 To 6
                document.Add(Chunk.NEWLINE)
            Next

            'datos del destinatario
            parrafo = New Paragraph(15, DatosLetra, FontNormal)
            parrafo.Alignment = Element.ALIGN_LEFT
            parrafo.SpacingBefore() = 10
            ' A4 is 595 points wide; minus margins of 60 and 35 the text area is 500, and a 305
            ' indent leaves a 195 point column on the right for the address.
            parrafo.IndentationLeft = 305
            document.Add(parrafo)

            document.Add(Chunk.NEWLINE)
            document.Add(Chunk.NEWLINE)
            ' Empty for models 0 and 2, a single space for model 1, and "Estimado/Estimada ..."
            ' for model 3.
            parrafo = New Paragraph(15, Texto1)
            parrafo.Alignment = Element.ALIGN_LEFT
            document.Add(parrafo)
            parrafo = New Paragraph(15, Cuerpo)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            parrafo.FirstLineIndent = 30
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            'datos del expediente
            parrafo = New Paragraph(15, CabezaAux)
            parrafo.Alignment = Element.ALIGN_LEFT
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            'Importe de la factura
            parrafo = New Paragraph(15, CuerpoAux)
            parrafo.Alignment = Element.ALIGN_LEFT
            ' A hanging indent: with -30 and 30 the heading line starts at the margin and the
            ' amount lines sit 30 points in.
            parrafo.FirstLineIndent = -30
            parrafo.IndentationLeft = 30
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            'texto
            parrafo = New Paragraph(15, texto)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            parrafo = New Paragraph(15, CuerpoFinal)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            parrafo = New Paragraph(15, ColegiadoAux)
            parrafo.Alignment = Element.ALIGN_JUSTIFIED
            parrafo.FirstLineIndent = 30
            document.Add(parrafo)
            document.Add(Chunk.NEWLINE)
            document.Add(Chunk.NEWLINE)
            'texto de despedida
            parrafo = New Paragraph(15, TextoFinal)
            parrafo.Alignment = Element.ALIGN_CENTER
            ' Centred within a block indented 220 points, so the farewell and signature sit to the
            ' right of the page centre.
            parrafo.IndentationLeft = 220
            document.Add(parrafo)

            writer.Flush()
            ' Closing the document writes the remaining PDF structure; a file not closed this way
            ' is left incomplete.
            document.Close()
            writer.Close()
            writer = Nothing
            document = Nothing
        Catch ex As Exception
            ' Releases the file handle so the same path can be opened again; the error text is
            ' then shown to the user in a message box.
            If flujo IsNot Nothing Then flujo.Close()
            MsgBox(ex.Message)
            GenerarReclamacionesLE = ""
        End Try
    End Function

End Module

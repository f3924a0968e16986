' Builds a one-page PDF claim letter for a single AvisosCartas record and returns the path of the
' written file, or an empty string on failure. The record's owner (propietarios), colegiado
' (colegiados) and contract (contratos) are read through the module-level connection cn and
' composed into text blocks. ACModelo then decides who the letter addresses and which texts
' appear. Those text blocks are laid out with iTextSharp under a header image. Everything happens
' in one pass: all queries first, then the PDF is written from whatever the last processed record
' left in the local variables.
Imports System.Reflection
Imports System.IO

Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Globalization
Imports System.Math

Partial Module cont_funciones

    ''' <summary>
    ''' vID selects the AvisosCartas row and also becomes part of the file name. vRuta is the folder
    ''' the PDF is written into. cn must already be open, because each query calls ExecuteReader on
    ''' it directly.
    ''' </summary>
    Public Function GenerarReclamacionesLO(ByVal vID As Long, ByVal vRuta As String) As String
        Dim f10, f10N, f12, f8 As iTextSharp.text.Font
        Dim colorNegro As BaseColor
        ' Arial is embedded with the Cp1252 encoding so Spanish letters and the euro sign render.
        ' Only paragraphs given one of these fonts use Arial; the others fall back to iTextSharp's
        ' default font.
        Dim bfArial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", "Cp1252", True)
        colorNegro = BaseColor.BLACK
        f8 = New iTextSharp.text.Font(bfArial, 8.0F, iTextSharp.text.Font.NORMAL, colorNegro)
        f10 = New iTextSharp.text.Font(bfArial, 10.0F, iTextSharp.text.Font.NORMAL, colorNegro)
        f10N = New iTextSharp.text.Font(bfArial, 10.0F, iTextSharp.text.Font.BOLD, colorNegro)
        f12 = New iTextSharp.text.Font(bfArial, 12.0F, iTextSharp.text.Font.NORMAL, colorNegro)

        Dim cmd As SqlClient.SqlCommand
        Dim SQL As String
        Dim dt As DataTable
        Dim dt2 As DataTable
        Dim dr, dr2 As DataRow


        Dim ACModelo As Integer
        Dim ACCColegiado As String
        Dim ACCExpediente As String

        Dim ACCantidadHonorarios1 As Double
        Dim ACCantidadHonorarios1_S As String
        Dim ACFechaAnterior_S As String
        Dim ACFechaAnterior As Date

        ' Fixed tag placed between the padded colegiado number and vID in the output file name.
        Dim vPrefijo As String = "REC"
        Dim vDireccion As String
        Dim ACIVA As Double
        Dim ACImporteIVA As Double
        Dim ACImporteIRPF As Double
        Dim ACImporteDetalle As String
        Dim ACImporteIRPFDetalle As String
        Dim ACImporteTotal As Double
        Dim ACImporteTotalDetalle As String
        Dim CCDomicilio As String
        Dim ACNombre As String
        Dim ACNucleo As String
        Dim CCDomicilioPart As String
        Dim ACServDetallados As String

        Dim ACFechaCarta As Date

        Dim NombreArchivoLEgal As String

        Dim TextoFechaAnterior As String

        Dim P_Cabecera As String
        Dim P_Asunto As String
        Dim P_Encabezamiento As String
        Dim P_Texto As String
        Dim P_Detalle As String
        Dim P_Totales As String
        Dim P_Texto2 As String
        Dim p_Texto3 As String
        Dim P_TextoFinal As String
        Dim P_Saludo As String

        ' The file name starts empty, so a record id that matches no row leaves nothing to open.
        ' The FileStream constructor then throws, and the Catch turns that into an empty return
        ' value.
        NombreArchivoLEgal = ""
        P_Encabezamiento = ""

        dt = New DataTable
        dt2 = New DataTable
        Dim fsLegal As FileStream = Nothing
        'comprobamos los datos que van en el encabezado
        Try

            ' The id is sent as a parameter rather than concatenated into the SQL text. The same
            ' pattern is used for the owner, colegiado and contract lookups below.
            SQL = "SELECT * FROM AvisosCartas WHERE id=@id"
            cmd = New SqlClient.SqlCommand(SQL, cn)
            cmd.Parameters.AddWithValue("@id", vID)
            dt = New DataTable
            dt.Load(cmd.ExecuteReader)


            dt.TableName = "TABLALECTURA"

            'obtenemos datos de la agrupacion
            For Each dr In dt.Rows

                ' Nothing is reset before each row, so if several rows came back, values from a
                ' later row overwrite earlier ones. Any field that is null keeps the previous
                ' row's value.
                SQL = "SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario"
                cmd = New SqlClient.SqlCommand(SQL, cn)
                cmd.Parameters.AddWithValue("@codpropietario", dr.Item("ACCodPropietario"))
                dt2 = New DataTable
                dt2.Load(cmd.ExecuteReader)
                dt2.TableName = "TABLALECTURAAUX"

                'propietario
                For Each dr2 In dt2.Rows

                    ' Owner name, then address, then "cp - municipio", then provincia, each on its
                    ' own line. The name is also kept alone in CCDomicilioPart for the PROPIEDAD
                    ' line of models 4 and 5. If nombre is null, CCDomicilio is not restarted and
                    ' the address lines are appended to what it already held.
                    If Not IsDBNull(dr2.Item("nombre")) Then
                        CCDomicilio = CStr(dr2.Item("nombre"))
                        CCDomicilioPart = CStr(dr2.Item("nombre"))
                    End If
                    ' Each part is trimmed and added only when not null. Municipio goes on the
                    ' same line as cp, after " - ", instead of on a new line.
                    If Not IsDBNull(dr2.Item("direccion")) Then CCDomicilio += vbCrLf & Trim(CStr(dr2.Item("direccion")))
                    If Not IsDBNull(dr2.Item("cp")) Then CCDomicilio += vbCrLf & Trim(CStr(dr2.Item("cp")))
                    If Not IsDBNull(dr2.Item("municipio")) Then CCDomicilio += " - " & Trim(CStr(dr2.Item("municipio")))
                    If Not IsDBNull(dr2.Item("provincia")) Then CCDomicilio += vbCrLf & Trim(CStr(dr2.Item("provincia")))

                Next
                dt2 = Nothing
                cmd = Nothing


                ' The colegiado lookup supplies three things: the addressee block for models 4 and
                ' 5 (vDireccion), the gendered greeting, and the official number used in the file
                ' name.
                SQL = "SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia,SEXO FROM colegiados WHERE ccolegiado=@ccolegiado"
                cmd = New SqlClient.SqlCommand(SQL, cn)
                cmd.Parameters.AddWithValue("@ccolegiado", dr.Item("ACCColegiado"))
                dt2 = New DataTable
                dt2.Load(cmd.ExecuteReader)
                dt2.TableName = "TABLALECTURAAUX"

                ' Cleared before the loop, so a colegiado code that matches no row leaves models 4
                ' and 5 with an empty address block.
                vDireccion = ""

                'colegiado
                For Each dr2 In dt2.Rows

                    If Not IsDBNull(dr2.Item("nombre")) Then
                        ' The display name is the result of funcionesAgentes.SacarNombre, a space,
                        ' then the result of funcionesAgentes.SacarApellidos, both applied to the
                        ' same stored nombre value.
                        ACNombre = funcionesAgentes.SacarNombre(CStr(dr2.Item("nombre")))
                        ACNombre = ACNombre & " " & funcionesAgentes.SacarApellidos(CStr(dr2.Item("nombre")))
                    End If

                    If Not IsDBNull(dr2.Item("SEXO")) Then
                        ' The comparison is case-insensitive through UCase, so only the value
                        ' MUJER gives the feminine salutation, and any other non-null value gives
                        ' the masculine one. A null SEXO leaves P_Asunto unchanged. Models 1 to 3
                        ' overwrite P_Asunto anyway, while models 4 and 5 keep this greeting.
                        If UCase(dr2.Item("SEXO")) = "MUJER" Then
                            P_Asunto = "Estimada Colegiada"
                        Else
                            P_Asunto = "Estimado Colegiado"
                        End If
                    End If

                    ' The official colegiado number replaces the incoming code only when it is
                    ' present. Otherwise ACCColegiado keeps its earlier value.
                    If Not IsDBNull(dr2.Item("ccolegiadooficial")) Then ACCColegiado = CStr(dr2.Item("ccolegiadooficial"))

                    ' The block starts from the name just built. The address lines then follow the
                    ' same layout as the owner block, with poblacion in place of municipio.
                    vDireccion = ACNombre
                    If Not IsDBNull(dr2.Item("direccion")) Then vDireccion += vbCrLf & Trim(CStr(dr2.Item("direccion")))
                    If Not IsDBNull(dr2.Item("CP")) Then vDireccion += vbCrLf & Trim(CStr(dr2.Item("CP")))
                    If Not IsDBNull(dr2.Item("poblacion")) Then vDireccion += " - " & Trim(CStr(dr2.Item("poblacion")))
                    If Not IsDBNull(dr2.Item("provincia")) Then vDireccion += vbCrLf & Trim(CStr(dr2.Item("provincia")))

                Next

                dt2 = Nothing
                cmd = Nothing


                ' PonerrellenocadIzq is applied with width 8 and fill "0" before the number goes
                ' into the file name. With vID 57 the name becomes vRuta\C + that 8-character
                ' value + REC57.pdf.
                ACCColegiado = PonerrellenocadIzq(ACCColegiado, 8, "0")

                NombreArchivoLEgal = vRuta & "\C" & ACCColegiado & vPrefijo & vID & ".pdf"



                ' The contract row supplies the expediente number, the work description and the
                ' site address. All three appear in the P_Detalle block of every model.
                SQL = "SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera" & _
                       " ,codpos, Municipio  FROM contratos WHERE ncontrato=@ncontrato"
                cmd = New SqlClient.SqlCommand(SQL, cn)
                cmd.Parameters.AddWithValue("@ncontrato", dr.Item("ACNContrato"))
                dt2 = New DataTable
                dt2.Load(cmd.ExecuteReader)
                dt2.TableName = "TABLALECTURAAUX"
                'contrato
                For Each dr2 In dt2.Rows

                    If Not IsDBNull(dr2.Item("codexpediente")) Then
                        ACCExpediente = dr2.Item("codexpediente")

                    End If


                    If Not IsDBNull(dr2.Item("clasetrabajo")) Then
                        ACServDetallados = Trim(dr2.Item("clasetrabajo"))
                    End If

                    ' The site line is assembled as: via, direccion, ", numero", then piso,
                    ' puerta, portal and escalera separated by spaces, then " - municipio" and "
                    ' (codpos)". A contract lacking piso and portal yields for example "via
                    ' direccion, 3 B escalera - municipio (cp)". When cnewvia is null, the line
                    ' starts from the previous value instead of restarting.
                    If Not IsDBNull(dr2.Item("cnewvia")) Then ACNucleo = dr2.Item("cnewvia")
                    If Not IsDBNull(dr2.Item("cnewdireccion")) Then ACNucleo = ACNucleo & " " & dr2.Item("cnewdireccion")
                    If Not IsDBNull(dr2.Item("cnewnumero")) Then ACNucleo = ACNucleo & ", " & dr2.Item("cnewnumero")

                    If Not IsDBNull(dr2.Item("cnewpiso")) Then ACNucleo = ACNucleo & " " & dr2.Item("cnewpiso")
                    If Not IsDBNull(dr2.Item("cnewpuerta")) Then ACNucleo = ACNucleo & " " & dr2.Item("cnewpuerta")
                    If Not IsDBNull(dr2.Item("cnewportal")) Then ACNucleo = ACNucleo & " " & dr2.Item("cnewportal")
                    If Not IsDBNull(dr2.Item("cnewescalera")) Then ACNucleo = ACNucleo & " " & dr2.Item("cnewescalera")

                    If Not IsDBNull(dr2.Item("Municipio")) Then ACNucleo = ACNucleo & " - " & dr2.Item("Municipio")
                    If Not IsDBNull(dr2.Item("codpos")) Then ACNucleo = ACNucleo & " (" & dr2.Item("codpos") & ")"


                Next
                dt2 = Nothing
                cmd = Nothing


                ' Both dates are used only by model 5. The Spanish culture is passed explicitly,
                ' so month names are in Spanish whatever the machine's culture is.
                If Not IsDBNull(dr.Item("ACFechaAnterior")) Then
                    ACFechaAnterior = CDate(dr.Item("ACFechaAnterior"))
                    ' The second date is a fixed 20 days before ACFechaAnterior. For example, day
                    ' 25 of a month gives day 5 of the same month.
                    ACFechaCarta = ACFechaAnterior.AddDays(-20)
                    ACFechaAnterior_S = ACFechaAnterior.ToString("dd \de MMMM \de yyyy", CultureInfo.CreateSpecificCulture("es-ES"))
                End If

                If Not IsDBNull(dr.Item("ACIVA")) Then
                    ' Tax is a percentage of the fees, rounded to 2 decimals with Math.Round's
                    ' default midpoint rule (to even). For example, 1000 in fees at 21 % gives
                    ' 210.00. The detail line shows the rate as stored and the amount in the
                    ' currency format.
                    ACImporteIVA = Round((dr.Item("ACCantidadHonorarios1") * dr.Item("ACIVA")) / 100, 2)
                    ACImporteDetalle = "IVA (" & dr.Item("ACIVA") & " %): " & Format(ACImporteIVA, "##,##0.00 €")
                End If

                If Not IsDBNull(dr.Item("ACIrpf")) Then
                    ACImporteIRPF = Round((dr.Item("ACCantidadHonorarios1") * dr.Item("ACIrpf_vi")) / 100, 2)
                    ACImporteIRPFDetalle = vbCrLf & "IRPF (" & dr.Item("ACIrpf_vi") & " %): " & Format(ACImporteIRPF, "##,##0.00 €")

                End If

                If Not IsDBNull(dr.Item("ACCantidadHonorarios1")) Then
                    ' The rounded value feeds the total. The displayed string is formatted from
                    ' the raw field, and Format does its own rounding to two places.
                    ACCantidadHonorarios1 = Round(dr.Item("ACCantidadHonorarios1"), 2)
                    ACCantidadHonorarios1_S = Format(dr.Item("ACCantidadHonorarios1"), "##,##0.00 €")
                End If

                ' Total = fees + IVA − IRPF. For example, 1000.00 in fees with IVA 21 % (210.00)
                ' and IRPF 15 % (150.00) gives 1060.00. A tax whose field was null keeps its
                ' previous value, which is 0 on the first row.
                ACImporteTotal = ACCantidadHonorarios1 + ACImporteIVA - ACImporteIRPF

                ' "##,##0.00 €" uses the current culture's group and decimal separators, so the
                ' output depends on the machine's regional settings.
                ACImporteTotalDetalle = Format(ACImporteTotal, "##,##0.00 €")


                'grabamos la carta
                If Not IsDBNull(dr.Item("ACModelo")) Then

                    ' Models 1 to 3 are letters to the owner: formal greeting, owner address
                    ' block, full fee breakdown. They differ only in the body text, which reads as
                    ' a first notice, a reminder and an overdue notice respectively. Models 4 and
                    ' 5 go to the colegiado, use vDireccion and the gendered greeting, and replace
                    ' the breakdown with the owner's name. Any other value, or a null ACModelo,
                    ' leaves every text block as it was.
                    Select Case dr.Item("ACModelo")
                        Case 1

                            ACModelo = 1
                            ' Models 1 to 3 assign only the header, greeting, body, detail and
                            ' totals blocks. The texts used later only by models 4 and 5
                            ' (p_Texto3, P_Texto2, P_TextoFinal, P_Saludo) stay unassigned here.
                            P_Cabecera = CCDomicilio
                            P_Asunto = "Muy Sr. Nuestro:"
                            P_Texto = "Por la presente, le comunicamos que tiene a su disposición en las oficinas de este Gremio Profesional Valleverde, documentación relacionada con el expediente detallado al pie del presente escrito, que podrá retirar y abonar mediante talón bancario conformado, o ingreso en nuestra c/c ES0000000000000000000000. No se aceptarán cantidades en metálico."
                            P_Texto += vbCrLf & vbCrLf & "Rogamos haga constar la referencia: " & ACCExpediente & vbCrLf & vbCrLf & "Por el colegio,"
                            P_Detalle = "EXPEDIENTE Nº: " & ACCExpediente & vbCrLf & ACServDetallados & vbCrLf & ACNucleo
                            P_Totales = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & ACCantidadHonorarios1_S & vbCrLf & ACImporteDetalle & ACImporteIRPFDetalle & vbCrLf & "TOTAL MINUTA A PAGAR: " & ACImporteTotalDetalle
                        Case 2
                            ACModelo = 2
                            P_Cabecera = CCDomicilio
                            P_Asunto = "Muy Sr. Nuestro:"
                            P_Texto = "Por la presente, le recordamos que tiene a su disposición en las oficinas de este Gremio Profesional Valleverde, documentación relacionada con el expediente detallado al pie del presente escrito, que podrá retirar y abonar mediante talón bancario conformado, o ingreso en nuestra c/c ES0000000000000000000000. No se aceptarán cantidades en metálico."
                            P_Texto += vbCrLf & vbCrLf & "Rogamos haga constar la referencia: " & ACCExpediente & vbCrLf & vbCrLf & "Por el colegio,"
                            P_Detalle = "EXPEDIENTE Nº: " & ACCExpediente & vbCrLf & ACServDetallados & vbCrLf & ACNucleo
                            P_Totales = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & ACCantidadHonorarios1_S & vbCrLf & ACImporteDetalle & ACImporteIRPFDetalle & vbCrLf & "TOTAL MINUTA A PAGAR: " & ACImporteTotalDetalle
                        Case 3

                            ACModelo = 3
                            P_Cabecera = CCDomicilio
                            P_Asunto = "Muy Sr. Nuestro:"
                            P_Texto = "Se encuentra pendiente de retirar por Vd. de este Colegio, documentación relacionada con el expediente detallado al pie del presente escrito, que podrá retirar y abonar mediante talón bancario conformado, o ingreso en nuestra c/c ES0000000000000000000000. No se aceptarán cantidades en metálico."
                            P_Texto += vbCrLf & "Dado el plazo transcurrido sin que la mencionada documentación haya sido recogida, le rogamos, que a la mayor brevedad posible se persone en las oficinas de este Colegio, a fin de abonar el ilmporte correspondiente y retirar la documentación registrada, que es imprescindible para cualquier gestión administrativa que tenga que realizar con respecto a las obras indicadas."
                            P_Texto += vbCrLf & vbCrLf & "Rogamos haga constar la referencia: " & ACCExpediente & vbCrLf & vbCrLf & "Por el colegio,"
                            P_Detalle = "EXPEDIENTE Nº: " & ACCExpediente & vbCrLf & ACServDetallados & vbCrLf & ACNucleo
                            P_Totales = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & ACCantidadHonorarios1_S & vbCrLf & ACImporteDetalle & ACImporteIRPFDetalle & vbCrLf & "TOTAL MINUTA A PAGAR: " & ACImporteTotalDetalle


                        Case 4
                            ACModelo = 4
                            P_Cabecera = vDireccion
                            ' Self-assignment keeps "Estimada Colegiada" or "Estimado Colegiado"
                            ' chosen earlier from SEXO.
                            P_Asunto = P_Asunto
                            P_Texto = "Te comunicamos que con esta fecha hemos procedido a reclamar por segunda vez, (tercer aviso a la propiedad), el abono de los honorarios referenciados mas abajo."
                            P_Detalle = "PROPIEDAD: " & CCDomicilioPart & vbCrLf & "EXPEDIENTE Nº: " & ACCExpediente & vbCrLf & ACServDetallados & vbCrLf & ACNucleo
                            ' An empty string is passed so the totals paragraph still prints but
                            ' carries no fee figures in this model.
                            P_Totales = ""
                            p_Texto3 = "Si en los plazos señalados en el citado escrito no recibimos noticias de la propiedad, o el abono de los mismo, nuevamente nos pondremos en contacto contigo para nos indiques el procedimiento a seguir."
                            P_Texto2 = ""
                            P_TextoFinal = "A la hora de efectuar el pago solicitado, haga constar la referencia: " & ACCExpediente
                            P_Saludo = "Recibe un cordial saludo."


                        Case 5

                            ACModelo = 5
                            P_Cabecera = vDireccion
                            P_Asunto = P_Asunto
                            If IsDate(ACFechaAnterior) Then
                                TextoFechaAnterior = ACFechaAnterior_S & " y " & ACFechaCarta.ToString("dd \de MMMM \de yyyy", CultureInfo.CreateSpecificCulture("es-ES"))
                            End If
                            P_Texto = "En reiteradas ocasiones hemos solicitado de la propiedad el abono de los honorarios referenciados más abajo."
                            P_Texto += vbCrLf & "Como hasta la fecha no ha procedido al abono de estos, rogámos informe al Colegio, sobre la situación que se encuentran las obras actualmente, indicando que actuación debe el Colegio ejercitar, para lo cual, deberás rellenar el formulario adjuntado y remitirlo al Colegio a la mayor brevedad posible."
                            P_Detalle = "PROPIEDAD: " & CCDomicilioPart & vbCrLf & "EXPEDIENTE Nº: " & ACCExpediente & vbCrLf & ACServDetallados & vbCrLf & ACNucleo
                            p_Texto3 = "Te recordamos que la 'Gestión de Cobro' que nos tienes encomendada, finalizará a los 180 días desde su inicio."
                            P_Texto2 = "En espera de tu contestación, recibe un cordial saludo."

                            ' The closing block is a tick-box form, one option per line, that the
                            ' colegiado fills in and returns. It prints in the 8-point font
                            ' together with the first-line indent of the final paragraph.
                            P_TextoFinal = "-----  SITUACIÓN DE LA OBRA (Para rellenar y remitir al Colegio)  -----"
                            P_TextoFinal &= vbCrLf & " ( )  Honorarios cobrados directamente a la propiedad por el colegiado.(Proceder a su liquidación)"
                            P_TextoFinal &= vbCrLf & " ( )  Obra Paralizada. no enviar de momento más reclamaciones"
                            P_TextoFinal &= vbCrLf & " ( )  Obra no realizada. (Anular Minutas en su caso)."
                            P_TextoFinal &= vbCrLf & " ( )  Enviar nuevas Reclamaciones antes de proceder a reclamación judicial."
                            P_TextoFinal &= vbCrLf & " ( )  Enviar expedientes al abogado para reclamación vía judicial."
                            P_TextoFinal &= vbCrLf & " ( )  Otros. (detallar)"

                    End Select

                End If


            Next
            dt = Nothing
            cmd = Nothing


            'Inicializamos el PDF, este es el archivo donde volcaremos los datos
            Dim doc As New Document(PageSize.A4, 60.0F, 35.0F, 36.0F, 36.0F)
            ' FileMode.Create overwrites an existing letter with the same name. FileShare.None
            ' makes the open fail if the file is already in use, for example open in a viewer, and
            ' that failure goes to the Catch.
            fsLegal = New FileStream(NombreArchivoLEgal, FileMode.Create, FileAccess.Write, FileShare.None)
            ' The A4 margins are 60 left, 35 right and 36 top and bottom, in points. The writer
            ' must be attached before doc.Open so that content goes to fsLegal.
            Dim PdfWriter As PdfWriter = PdfWriter.GetInstance(doc, fsLegal)

            'se abre el documento
            doc.Open()

            'creamos la imagen y le ajustamos el tamaño
            Dim imagenLeg As Image = Image.GetInstance(G_PathReportsNET + "EncabezadoGeneralColegio_v1.jpg")
            ' The header image is placed absolutely near the top of the page (y = 710 from the
            ' bottom) at 24.8 % of its size. Absolute placement takes no space in the text flow,
            ' which is why the blank lines follow.
            imagenLeg.SetAbsolutePosition(0, 710)
            imagenLeg.ScalePercent(24.8F)
            'añadimos la imagen
            doc.Add(imagenLeg)
            ' Alignment values are the iTextSharp element constants: 0 left, 1 center, 3
            ' justified. Each paragraph here uses a leading of 15 points.
            Dim paragraph As New Paragraph(15, "")
            paragraph.Alignment = 3
            doc.Add(paragraph)
            ' Eight blank lines in all (this empty paragraph plus i = 0 to 6) push the text below
            ' the absolutely placed header image. Changing the image position or scale requires
            ' adjusting this count.
            For i = 0 To 6
                doc.Add(Chunk.NEWLINE)
            Next
            paragraph = New Paragraph(15, P_Cabecera, f10)
            paragraph.Alignment = 0
            paragraph.SpacingBefore = 10
            ' The 305-point left indent puts the addressee block in the right half of the page, in
            ' 10-point Arial.
            paragraph.IndentationLeft = 305
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, P_Asunto)
            paragraph.Alignment = 0
            doc.Add(paragraph)
            paragraph = New Paragraph(15, P_Texto)
            paragraph.Alignment = 3
            paragraph.FirstLineIndent = 30
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)
            paragraph = New Paragraph(15, P_Detalle, f8)
            paragraph.Alignment = 0
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, P_Totales)
            paragraph.Alignment = 0
            ' The negative first-line indent combined with the equal left indent produces a
            ' hanging indent. The heading line starts at the margin, and the wrapped tax and total
            ' lines are shifted 30 points right.
            paragraph.FirstLineIndent = -30.0
            paragraph.IndentationLeft = 30.0
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, p_Texto3)
            paragraph.Alignment = 3
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, P_Texto2)
            paragraph.Alignment = 3
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, P_TextoFinal, f8)
            paragraph.Alignment = 3
            paragraph.FirstLineIndent = 30
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, P_Saludo)
            paragraph.Alignment = 1
            ' The greeting is centered within the space left after a 220-point indent, so it sits
            ' toward the right-hand side.
            paragraph.IndentationLeft = 220
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            ' The place and date line is added last, centered, as the closing of the letter.
            P_Encabezamiento = "En Valleverde a " & G_FechaServidor_S.ToString("dd \de MMMM \de yyyy")

            paragraph = New Paragraph(15, P_Encabezamiento)
            paragraph.Alignment = 1

            doc.Add(paragraph)


            'liberamos recursos
            PdfWriter.Flush()
            ' Closing the document writes the end of the PDF. Until this runs, the file on disk is
            ' incomplete.
            doc.Close()
            PdfWriter.Close()
            PdfWriter = Nothing
            doc = Nothing

        Catch ex As Exception

            ' On any error, the stream is closed if it was opened, so the partial file is not left
            ' locked. The message is shown in a message box and the empty name is returned instead
            ' of being thrown, so callers must test for an empty string to detect failure.
            If fsLegal IsNot Nothing Then fsLegal.Close()
            MsgBox(ex.Message)
            NombreArchivoLEgal = ""

        End Try

        ' On success this is the full path vRuta\C…REC<vID>.pdf built from the last processed
        ' record.
        Return NombreArchivoLEgal

    End Function

End Module

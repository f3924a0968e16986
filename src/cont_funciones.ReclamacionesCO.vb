' Builds one PDF letter about a professional's fee for a row of AvisosCartas and returns the path
' of the file written. It reads the notice row through the shared connection cn. For each row it
' looks up the owner's postal block, the professional's name and code, and the contract's address,
' then formats the amounts and picks the letter text from ACModelo. After the loop, iTextSharp
' lays out a background image, a stamp and the paragraphs on one A4 page. The chosen model also
' sets the font size, line spacing and stamp position.
Imports System.Data.SqlClient
Imports System.IO
Imports iTextSharp
Imports System.Web.UI
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Imports ClosedXML.Excel
Imports System.Globalization


Partial Module cont_funciones

    ''' <summary>
    ''' vID selects the AvisosCartas row and vRuta is the folder for the output. The result is the
    ''' full PDF path, or an empty string when any step throws, so callers can test for "" to detect
    ''' failure.
    ''' </summary>
    Function GenerarReclamacionesCO(vID As Long, vRuta As String) As String
        Dim vDes1 As String = "REC"
        Dim vPeLinea As String = ""
        Dim vTablaPeriodos As New DataTable
        Dim vTabla As New DataTable
        Dim SQL As String
        Dim ComandoT As SqlCommand
        Dim ComandoA As SqlCommand
        Dim vDr As DataRow
        Dim vCCC As String
        Dim vCCO As String
        Dim vImporte As Double
        Dim vDr2 As DataRow
        Dim IDInforme As Long
        Dim vcodigousu As String
        Dim vNombre As String
        Dim vconcepto As String
        Dim vconcepto1 As String
        Dim vconcepto2 As String
        Dim vconcepto3 As String
        Dim vconcepto4 As String
        Dim vconcepto5 As String
        Dim vconcepto6 As String
        Dim vcabecera1 As String
        Dim vcabecera2 As String
        Dim vcabecera3 As String
        Dim vcabecera4 As String
        Dim vtexto As String
        Dim vtexto1 As String
        Dim vtexto2 As String
        Dim vtexto3 As String
        Dim vCNContrato As String
        Dim vtexto4 As String
        Dim vtexto5 As String
        Dim vtexto6 As String
        Dim vtexto7 As String
        Dim vsello As String
        Dim vcaja As String
        Dim vcaja1 As String
        Dim vcaja2 As String
        Dim br As System.Drawing.Color = Drawing.Color.White
        Dim py, py1 As Image
        Dim doc As Document
        Dim bfa As BaseFont
        Dim wI As PdfWriter
        Dim fs As FileStream = Nothing
        Dim color As BaseColor
        Dim texto As Font
        Dim texto_N As Font
        Dim salto As Integer
        Dim p As Paragraph
        Dim insert As PdfPCell
        Dim textoele As Font
        Dim textoele_n As Font
        Dim i As Integer
        Dim vfecha As Date
        Dim vfecha_a As Date
        Dim vempresa As String
        Dim vDr3 As DataRow
        Dim varias As Integer
        Dim vEmpresas As String
        Dim vCCdigo As String
        Dim err As Exception
        Dim dRow As DataRow

        vNombre = ""
        Dim vDireccion As String = ""
        Dim vcodpos As String = ""
        Dim vmunicipio As String = ""
        Dim vprovincia As String = ""
        Dim vnombreresp As String = ""

        Dim vccomunidad As String = ""

        Dim vInsertado As Boolean
        Dim vpiso As String
        Dim vPuerta As String
        Dim vEscalera As String
        Dim vApellidos As String
        Dim vImporteI As Double
        Dim vtotal As Double
        Dim vCCONTRATO As String
        Dim vusuario As String
        Dim sNombreCompleto As String = ""
        Dim sNumero As String
        Dim sTelefono As String
        Dim sFax As String
        Dim sEmail As String
        Dim sNDoc As String
        Dim sTrab As String = ""
        Dim sColegiado As String = ""
        Dim sObra As String = ""
        Dim sPeriodoAnt As String = ""
        Dim sPeriodoTri As String = ""
        Dim sImporte As String = ""
        Dim sPeriodoAct As String = ""
        Dim sImporte1 As String = ""
        Dim sImporte2 As String = ""
        Dim sImporte3 As String = ""
        Dim sTotal As String = ""
        Dim dtFactura As Date
        Dim dtFacturaAut As Date
        Dim dtAux As Date
        Dim dtFechaFactura As Date
        Dim sDia As String
        Dim sMes As String
        Dim sAnyo As String
        Dim sFin As String = ""
        Dim dr As DataRow

        Dim sAPcontratistas As String = ""
        Dim sAplicPrinelec As String = ""
        Dim sObraCONTRATO As String = ""
        Dim vCNContrato1 As String = ""
        Dim sExped As String = ""
        Dim sProvinciaCO As String = ""
        Dim sCrearDocto As String = ""
        Dim rutaDocto As String = ""
        Dim sNumeroCompleto As String = ""
        Dim NumExpte As Integer
        Dim NumCertif As Integer
        Dim CCodInterno As String
        Dim vTexto_TOtal As String = ""

        Dim dRowAC As DataRow
        Dim dRowCtos As DataRow

        Dim TIPObastidor As String

        Dim sExpedientes As String = ""
        Dim sExpeProyectos As String = ""
        Dim sOtrosVisados As String = ""
        Dim sInscripcion As String = ""
        Dim sVarios As String = ""
        Dim sRetenciones As String = ""
        Dim sRetenIVA As String = ""
        Dim sRetenIRPF As String = ""
        Dim tBases As Double = 0
        Dim tIVA As Double = 0
        Dim tIRPF As Double = 0
        Dim dImpAux As Double = 0
        Dim Tabla As DataTable
        Dim wAux As String = ""
        Dim Tabla1 As DataTable

        Dim vID_Cab As Integer

        Dim resultado As String = ""

        Dim tXDivID As String = ""
        Dim vNombreFichero As String = ""
        Dim vRutaFichero As String = ""


        Dim i_Obra As Integer = 0


        Dim wSAL_CUOTA As String = ""

        Dim CCodPosExpte As String = ""
        Dim tAperf As String = ""
        Dim tPrinelc As String = ""
        Dim pTipoObra As String
        Dim sTipoObra As String = ""
        Dim iDiasA As Integer = 0

        Dim sSitu As String = ""

        Dim sCodPropi As String = ""

        Dim sCodCol As String = ""
        Dim sRefPago As String = ""

        Dim sidioma As String = "ES"

        Dim vProvCOExpte As String = ""

        Dim vImporteComaRetenciones As String
        Dim vImporteTotalComaRet As String
        Dim vImporteComaHonorario1 As String
        Dim sanyo1 As String = ""
        Dim nConta As Integer



        vImporteComaRetenciones = ""
        vImporteTotalComaRet = ""
        vImporteComaHonorario1 = ""

        vcodigousu = ""


        sRefPago = ""

        Dim sDorsey As String = ""
        Dim sDorsey2 As String = ""
        Dim sDestinatario As String = ""
        Dim sCadena As String = ""
        Dim sRegistroEntrada As String = ""
        Dim sNombreDoctor As String = ""

        Dim sNExpte As String = ""
        Dim sROluntad As String = ""

        Dim iError As Integer = 0


        '*****************************AÑADIDO 001********************************************
        Dim iAPI As Integer = 0
        '****************************FIN AÑADIDO 001*****************************************

        Try

            ' vID is a Long, so only a number can reach this concatenated filter. The row's
            ' ACCodPropietario, ACCColegiado and ACNContrato keys drive the three lookups below.
            SQL = "SELECT * FROM AvisosCartas WHERE id=" & vID
            ComandoA = New SqlClient.SqlCommand(SQL, cn)

            vTabla = New DataTable
            vTabla.Load(ComandoA.ExecuteReader)
            vTabla.TableName = "TABLALECTURA"

            ' Each lookup only fills local strings. The PDF is built once, after this loop, from
            ' whatever the last pass left in them. The output path is also set only in here, so no
            ' matching row means an empty path.
            For Each dRowAC In vTabla.Rows

                SQL = "SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario"

                vDr2 = Nothing
                ComandoT = New SqlClient.SqlCommand(SQL, cn)
                ComandoT.Parameters.AddWithValue("@codpropietario", dRowAC("ACCodPropietario"))
                vTablaPeriodos = New DataTable
                vTablaPeriodos.Load(ComandoT.ExecuteReader)
                vTablaPeriodos.TableName = "TABLALECTURAAUX"

                ' Builds the addressee block as name, street, then "cp - municipio", then
                ' province, each on its own line. A NULL column is skipped with its separator, so
                ' a missing cp still leaves " - municipio" on the street's line.
                For Each dRow In vTablaPeriodos.Rows
                    If Not (IsDBNull(dRow.Item("nombre"))) Then
                        sNombreCompleto = CStr(dRow.Item("nombre"))
                        vNombre = CStr(dRow.Item("nombre"))
                    End If
                    If Not (IsDBNull(dRow.Item("direccion"))) Then
                        sNombreCompleto = sNombreCompleto & vbNewLine & Trim(dRow.Item("direccion"))
                    End If
                    If Not (IsDBNull(dRow.Item("cp"))) Then
                        sNombreCompleto = sNombreCompleto & vbNewLine & Trim(dRow.Item("cp"))
                    End If
                    If Not (IsDBNull(dRow.Item("municipio"))) Then
                        sNombreCompleto = sNombreCompleto & " - " & Trim(dRow.Item("municipio"))
                    End If
                    If Not (IsDBNull(dRow.Item("provincia"))) Then
                        sNombreCompleto = sNombreCompleto & vbNewLine & Trim(dRow.Item("provincia"))
                    End If
                Next
                vTablaPeriodos = Nothing
                ComandoT = Nothing


                ' The professional's data gives the display name (SacarNombre then SacarApellidos,
                ' joined by a space), the greeting, the official code and a second address block.
                SQL = "SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia,SEXO FROM colegiados WHERE ccolegiado=@ccolegiado"

                ComandoT = New SqlClient.SqlCommand(SQL, cn)
                ComandoT.Parameters.AddWithValue("@ccolegiado", dRowAC("ACCColegiado"))
                vTablaPeriodos = New DataTable
                vTablaPeriodos.Load(ComandoT.ExecuteReader)
                vTablaPeriodos.TableName = "TABLALECTURAAUX"

                sCodPropi = ""

                For Each dRow In vTablaPeriodos.Rows
                    If Not (IsDBNull(dRow.Item("nombre"))) Then
                        sColegiado = funcionesAgentes.SacarNombre(dRow.Item("nombre"))
                        sColegiado = sColegiado & " " & funcionesAgentes.SacarApellidos(CStr(dRow.Item("nombre")))
                    End If
                    If Not (IsDBNull(dRow.Item("SEXO"))) Then
                        ' Only the exact value MUJER, in any letter case, gives the feminine
                        ' greeting, and any other non-null value gives the masculine one. Models 0
                        ' to 2 clear this greeting later anyway.
                        If UCase(dRow.Item("SEXO")) = "MUJER" Then
                            sDorsey = "Estimada Colegiada"
                        Else
                            sDorsey = "Estimado Colegiado"
                        End If
                    End If
                    If Not (IsDBNull(dRow.Item("ccolegiadooficial"))) Then
                        sCodCol = CStr(dRow.Item("ccolegiadooficial"))
                    End If
                    sCodPropi = sColegiado
                    If Not (IsDBNull(dRow.Item("direccion"))) Then
                        sCodPropi = sCodPropi & vbNewLine & Trim(dRow.Item("direccion"))
                    End If
                    If Not (IsDBNull(dRow.Item("CP"))) Then
                        sCodPropi = sCodPropi & vbNewLine & Trim(dRow.Item("CP"))
                    End If
                    If Not (IsDBNull(dRow.Item("poblacion"))) Then
                        sCodPropi = sCodPropi & " - " & Trim(dRow.Item("poblacion"))
                    End If
                    If Not (IsDBNull(dRow.Item("provincia"))) Then
                        sCodPropi = sCodPropi & vbNewLine & Trim(dRow.Item("provincia"))

                    End If
                Next
                vTablaPeriodos = Nothing
                ComandoT = Nothing


                ' The official code goes through PonerrellenocadIzq with width 8 and "0" before it
                ' becomes part of the file name.
                sCodCol = funcionesGenerales.PonerrellenocadIzq(sCodCol, 8, "0")

                ' Example: vRuta "D:\out", code "00001234", vID 42 gives
                ' "D:\out\C00001234REC42.pdf". The same notice and professional always map to the
                ' same file.
                vRutaFichero = vRuta & "\C" & sCodCol & vDes1 & vID & ".pdf"


                SQL = "SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera ,codpos, Municipio  FROM contratos WHERE ncontrato=@ncontrato"
                ComandoT = New SqlClient.SqlCommand(SQL, cn)
                ComandoT.Parameters.AddWithValue("@ncontrato", dRowAC("ACNContrato"))
                vTablaPeriodos = New DataTable
                vTablaPeriodos.Load(ComandoT.ExecuteReader)
                vTablaPeriodos.TableName = "TABLALECTURAAUX"


                ' Joins the work address as via, street, ", number", then floor, door, portal and
                ' stair separated by spaces, then " - municipio (cp)". A NULL part is dropped, but
                ' its neighbours keep their separators.
                For Each dRow In vTablaPeriodos.Rows

                    If Not (IsDBNull(dRow.Item("codexpediente"))) Then
                        sNExpte = CStr(dRow.Item("codexpediente"))
                    End If

                    If Not (IsDBNull(dRow.Item("clasetrabajo"))) Then
                        sObra = Trim(dRow.Item("clasetrabajo"))
                    End If

                    If Not (IsDBNull(dRow.Item("cnewvia"))) Then
                        sNumeroCompleto = CStr(dRow.Item("cnewvia"))
                    End If

                    If Not (IsDBNull(dRow.Item("cnewdireccion"))) Then
                        sNumeroCompleto = sNumeroCompleto & " " & dRow.Item("cnewdireccion")
                    End If

                    If Not (IsDBNull(dRow.Item("cnewnumero"))) Then
                        sNumeroCompleto = sNumeroCompleto & ", " & dRow.Item("cnewnumero")
                    End If

                    If Not (IsDBNull(dRow.Item("cnewpiso"))) Then
                        sNumeroCompleto = sNumeroCompleto & " " & dRow.Item("cnewpiso")
                    End If

                    If Not (IsDBNull(dRow.Item("cnewpuerta"))) Then
                        sNumeroCompleto = sNumeroCompleto & " " & dRow.Item("cnewpuerta")
                    End If

                    If Not (IsDBNull(dRow.Item("cnewportal"))) Then
                        sNumeroCompleto = sNumeroCompleto & " " & dRow.Item("cnewportal")
                    End If

                    If Not (IsDBNull(dRow.Item("cnewescalera"))) Then
                        sNumeroCompleto = sNumeroCompleto & " " & dRow.Item("cnewescalera")
                    End If

                    If Not (IsDBNull(dRow.Item("Municipio"))) Then
                        sNumeroCompleto = sNumeroCompleto & " - " & dRow.Item("Municipio")
                    End If

                    If Not (IsDBNull(dRow.Item("codpos"))) Then
                        sNumeroCompleto = sNumeroCompleto & " (" & dRow.Item("codpos") & ")"
                    End If

                Next
                vTablaPeriodos = Nothing
                ComandoT = Nothing


                ' ACImporte is the amount printed as "TOTAL MINUTA A PAGAR". The format's group
                ' and decimal marks follow the current thread culture, not es-ES.
                If Not (IsDBNull(dRowAC("ACImporte"))) Then
                    sRetenciones = Format(dRowAC("ACImporte"), "##,##0.00 €")
                End If

                If Not (IsDBNull(dRowAC("ACFechaAnterior"))) Then
                    ' dtFacturaAut is set 20 days before the previous notice date.
                    dtFactura = dRowAC("ACFechaAnterior")
                    dtFacturaAut = dtFactura.AddDays(-20)


                    ' The backslashes make each "d" of "de" literal, so only dd, MMMM and yyyy are
                    ' date fields, with the month name in Spanish.
                    CCodPosExpte = dtFactura.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                End If


                ' Tax lines are computed from ACCantidadHonorarios1, not from ACImporte. Example:
                ' fees 1000 with ACIVA 21 gives 210.00, rounded to 2 decimals. A NULL fee column
                ' would fail here and send control to the Catch.
                If Not (IsDBNull(dRowAC("ACIVA"))) Then
                    dImpAux = Math.Round(dRowAC("ACCantidadHonorarios1") * dRowAC("ACIVA") / 100, 2)
                    sRetenIVA = "IVA (" & dRowAC("ACIVA") & " %): " & Format(dImpAux, "##,##0.00 €")
                End If

                If Not (IsDBNull(dRowAC("ACIrpf"))) Then
                    dImpAux = Math.Round(dRowAC("ACCantidadHonorarios1") * dRowAC("ACIrpf") / 100, 2)
                    ' The leading newline puts the IRPF line under the IVA line inside the minuta
                    ' block. Example: fees 1000 and 15 % gives 150.00.
                    sRetenIRPF = vbNewLine & "IRPF (" & dRowAC("ACIrpf") & " %): " & Format(dImpAux, "##,##0.00 €")
                End If

                If Not (IsDBNull(dRowAC("ACCantidadHonorarios1"))) Then
                    sTotal = Format(dRowAC("ACCantidadHonorarios1"), "##,##0.00 €")
                End If

                ' ACModelo selects the letter. Model 0 notifies that the documentation was
                ' processed, model 1 is a payment request, and model 2 is a second request with a
                ' 30-day warning. iAPI keeps the choice for the layout below. If ACModelo is NULL,
                ' no letter text, payment reference or bank lines are set.
                If Not (IsDBNull(dRowAC("ACModelo"))) Then
                    Select Case dRowAC("ACModelo")
                        Case 0

                            iAPI = 0

                            ' All models address the owner block from propietarios, not the
                            ' professional.
                            sDestinatario = sNombreCompleto
                            sDorsey = ""


                            sDorsey2 = "Nos complace comunicarle que se ha tramitado en este Colegio Oficial la documentación presentada por " & sColegiado & " correspondientes al encargo profesional: "

                            sObraCONTRATO = "EXPEDIENTE Nº: " & sNExpte & vbNewLine & sObra & vbNewLine & sNumeroCompleto
                            ' The breakdown reads as a heading, the fees, the IVA and IRPF lines,
                            ' and the total taken from ACImporte.
                            sImporte = "DETALLE DE LA MINUTA" & vbNewLine & "HONORARIOS: " & sTotal & vbNewLine & sRetenIVA & sRetenIRPF & vbNewLine & "TOTAL MINUTA A PAGAR: " & sRetenciones

                            sNombreDoctor = ""
                            ' The closing line combines the global province name with the long
                            ' server date, with the signing body on the next line.
                            sCadena = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbNewLine & "POR EL COLEGIO"


                        Case 1
                            iAPI = 1

                            sDestinatario = sNombreCompleto
                            sDorsey = ""


                            sDorsey2 = "Este CENTRO PROFESIONAL VILLAEJEMPLO, le ha requerido el pago de la cantidad de " & sRetenciones & "  con el fin de formalizar el expediente suscrito con: " & sColegiado & ", correspondientes al encargo profesional: "

                            sObraCONTRATO = "EXPEDIENTE Nº: " & sNExpte & vbNewLine & sObra & vbNewLine & sNumeroCompleto
                            sImporte = "DETALLE DE LA MINUTA" & vbNewLine & "HONORARIOS: " & sTotal & vbNewLine & sRetenIVA & sRetenIRPF & vbNewLine & "TOTAL MINUTA A PAGAR: " & sRetenciones

                            sNombreDoctor = ""
                            sCadena = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbNewLine & "POR EL COLEGIO"

                        Case 2
                            iAPI = 2

                            sDestinatario = sNombreCompleto
                            sDorsey = ""

                            sDorsey2 = "Este CENTRO PROFESIONAL VILLAEJEMPLO, le ha requerido en dos ocasiones el pago de la cantidad de " & sRetenciones & "  con el fin de formalizar el expediente suscrito con: " & sColegiado & ", correspondientes al encargo profesional: "

                            sObraCONTRATO = "EXPEDIENTE Nº: " & sNExpte & vbNewLine & sObra & vbNewLine & sNumeroCompleto
                            sImporte = "DETALLE DE LA MINUTA" & vbNewLine & "HONORARIOS: " & sTotal & vbNewLine & sRetenIVA & sRetenIRPF & vbNewLine & "TOTAL MINUTA A PAGAR: " & sRetenciones


                            ' Only model 2 fills sROluntad. A non-empty value makes the layout
                            ' print it as a bold justified paragraph.
                            sROluntad = "A la vista de la demora que se ha producido, sin que hayamos recibido ningún tipo de respuesta a nuestros " &
                        "ANTERIORES REQUERIMIENTOS, nos vemos en la necesidad de informarle,  que si TRANSCURRIDO UN PLAZO DE 30 DÍAS a partir de la fecha de la presente " &
                        "comunicación, no ha satisfecho la referida cantidad, PROCEDEREMOS AL TRASLADO de su expediente a la ASESORÍA JURÍDICA  de este colegio, para que actúe en conscuencia."


                            sNombreDoctor = ""
                            sCadena = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbNewLine & "POR EL COLEGIO"
                        Case 3

                    End Select


                    ' The payment reference the payer must quote is the expediente number from the
                    ' contract.
                    sRefPago = "El ingreso de dicha cantidad, haciendo constar la referencia " & sNExpte & ", deberá realizarlo en alguna de las cuentas especificadas a continuación,"

                    sFin = "         ES00-0000-0000-0000-0000-0001 de Banco Ejemplo Uno, S.A. de Villaejemplo"
                    sFin = sFin & vbNewLine & "         ES00-0000-0000-0000-0000-0002 de Banco Ejemplo Dos, S.A. de Villaejemplo"
                    sFin = sFin & vbNewLine & vbNewLine & " Le recordamos que si está obligado a practicar la retención del IRPF, deberá acompañar al efectuar el pago, el certificado de dicha retención."

                End If

            Next
            vTabla = Nothing
            ComandoA = Nothing


            ' A4 page with 60 pt left margin, 35 pt right, and 36 pt top and bottom.
            doc = New Document(PageSize.A4, 60, 35, 36, 36)

            ' FileMode.Create overwrites an earlier letter with the same name. FileShare.None
            ' keeps the file locked until the writer closes it.
            fs = New FileStream(vRutaFichero, FileMode.Create, FileAccess.Write, FileShare.None)
            wI = PdfWriter.GetInstance(doc, fs)

            doc.Open()
            ' The letter template image is placed at the page origin and scaled to 24 %. Both
            ' images come from the global reports path.
            py = Image.GetInstance(G_PathReportsNET & "ModeloCarta_v1.png")
            py.SetAbsolutePosition(0, 0)


            py.ScalePercent(24)
            doc.Add(py)
            py1 = Image.GetInstance(G_PathReportsNET & "sello.jpg")
            ' iAPI is only ever 0, 1 or 2, so one of these positions is always applied. Model 2
            ' sets the stamp 20 pt lower, where its extra warning paragraph pushes the signature.
            Select Case iAPI
                Case 0, 1
                    py1.SetAbsolutePosition(275, 100)
                Case 2
                    py1.SetAbsolutePosition(275, 80)
            End Select

            py1.ScalePercent(20)

            doc.Add(py1)

            ' Arial is loaded from the reports folder with the CP1252 encoding and embedded
            ' (True). This lets the Spanish accents and the € sign in the texts render.
            bfa = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, True)
            color = BaseColor.BLACK
            textoele = New Font(bfa, 10, Font.NORMAL, color)
            texto = New Font(bfa, 10, Font.BOLD, color)
            salto = 15

            ' Model 2 shrinks the text from 10 pt to 9 pt and the leading from 15 to 14. This
            ' keeps its additional paragraph on the same page as the others.
            Select Case iAPI
                Case 2
                    textoele = New Font(bfa, 9, Font.NORMAL, color)
                    texto = New Font(bfa, 9, Font.BOLD, color)
                    salto = 14
            End Select


            ' The spacer paragraph and four blank lines move the first text down the page before
            ' the addressee block.
            p = New Paragraph(15, " ")
            p.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(p)

            For i = 0 To 3
                doc.Add(Chunk.NEWLINE)
            Next

            ' A left indent of 300 pt places the addressee block in the right-hand half of the
            ' page.
            p = New Paragraph(salto, (sDestinatario), textoele)
            p.Alignment = Element.ALIGN_LEFT
            p.SpacingBefore = 10
            p.IndentationLeft = 300

            doc.Add(p)

            doc.Add(Chunk.NEWLINE)
            doc.Add(Chunk.NEWLINE)


            ' The greeting is empty for every handled model, so this usually adds only one line of
            ' leading.
            p = New Paragraph(salto, (sDorsey), textoele)
            p.Alignment = Element.ALIGN_LEFT
            doc.Add(p)

            ' The body opens with a 30 pt first-line indent. Models 1 and 2 already embed the
            ' amount to pay in this sentence.
            p = New Paragraph(salto, (sDorsey2), textoele)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.FirstLineIndent = 30
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(salto, (sObraCONTRATO), textoele)
            p.Alignment = Element.ALIGN_LEFT
            p.FirstLineIndent = 0
            p.IndentationLeft = 30
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            ' FirstLineIndent -30 combined with IndentationLeft 30 leaves the "DETALLE DE LA
            ' MINUTA" heading at the margin and indents the following lines by 30 pt.
            p = New Paragraph(salto, (sImporte), textoele)
            p.Alignment = Element.ALIGN_LEFT
            p.FirstLineIndent = 0 - 30
            p.IndentationLeft = 30
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)


            ' The warning uses the bold font, so it stands out from the rest of the body.
            If sROluntad <> "" Then
                p = New Paragraph(salto, (sROluntad), texto)
                p.Alignment = Element.ALIGN_JUSTIFIED
                p.FirstLineIndent = 30
                doc.Add(p)
                doc.Add(Chunk.NEWLINE)
            End If


            p = New Paragraph(salto, (sRefPago), textoele)
            p.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(salto, (sFin), textoele)
            p.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            ' sNombreDoctor is empty for every handled model, so this paragraph adds only vertical
            ' space.
            p = New Paragraph(salto, (sNombreDoctor), textoele)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.FirstLineIndent = 30
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            ' Models 0 and 1 get an extra blank line before the closing, so their signature sits
            ' nearer the stamp placed at 100 pt.
            Select Case iAPI
                Case 0, 1
                    doc.Add(Chunk.NEWLINE)
            End Select


            ' The centred closing shows the place and date, with the signing body on the next
            ' line.
            p = New Paragraph(salto, (sCadena), textoele)
            p.Alignment = Element.ALIGN_CENTER
            doc.Add(p)

            ' Closing the document writes the finished PDF. The writer is closed right after, so
            ' the file is complete when the path is returned.
            wI.Flush()
            doc.Close()
            wI.Close()

            wI = Nothing
            doc = Nothing

        Catch ex As Exception
            ' Any failure, whether in SQL, a missing image or font, or a NULL fee, shows the
            ' message box and closes the stream if it was opened. It then blanks the path so the
            ' caller receives "".
            MsgBox(ex.Message)
            If fs IsNot Nothing Then fs.Close()
            vRutaFichero = ""
        End Try

        ' This holds the path built inside the loop, or "" after an error.
        Return vRutaFichero
    End Function

End Module

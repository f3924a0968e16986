' Builds a one-page PDF settlement document from the invoice rows returned by the caller's query,
' then opens it. The query vSQL runs on the shared connection cn. The routine stamps a template
' image and fixed labels, then, for each invoice row, looks up the addressee (a client or a
' member), the contract and its owners and draws them at fixed page coordinates. Fee amounts feed
' a credit total and the FLConcepto1–5 lines feed a charge total; both accumulate across all rows
' and are printed once, with their difference, after the loop. Observations and an optional
' data-protection text are laid out with ColumnText, the document is closed, and the file is
' opened with Process.Start if Imprimir is still True.
Imports System.IO
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Imports syveZo.funcionesGenerales
Imports syveZo.variables

Partial Module listadosgenerales

    ''' <summary>
    ''' The query's rows must carry the FL* invoice columns plus ccliente, FLCodColegiado and
    ''' FLNumContrato. The PDF is written to FicheroDestino, overwriting any existing file, and the
    ''' background image is read from G_PathReportsNET plus ArchivoPlantilla. Imprimir is ByVal, so
    ''' setting it to False below only cancels the final Process.Start; the caller never sees the
    ''' change.
    ''' </summary>
    Sub imprimir_factliquidacion_v2(ByVal vSQL As String,
                                    ByVal FicheroDestino As String,
                                    Optional ByVal ArchivoPlantilla As String = "Factura_NORRAVIA_v1.png",
                                    Optional ByVal Imprimir As Boolean = True)

        ' 2018-02-05     - RGPD              - Añado texto al final de la factura, para mostrar el texto del RGPD

        Dim Titulo As String = "DOCUMENTO DE LIQUIDACIÓN"
        Dim Subtitulo As String = ""

        Dim Texto1, texto2, LineasObservacionesFactura As String
        Dim Observaciones As String = ""

        LineasObservacionesFactura = ""

        Dim ObservacionesPie As String = ""
        Texto1 = ""
        texto2 = ""

        Dim TotalRegistros As Long

        Dim NombreColegio, CIFColegio, DomicilioColegio, ProvinciaColegio, CPColegio As String

        ' DTLectura holds the invoice rows. DTLectura2 is recreated before each lookup (addressee,
        ' contract, owners), so each read starts from an empty table.
        Dim DTLectura, DTLectura2 As DataTable
        Dim cmd, cmd1 As SqlCommand

        Dim npaginacion As Integer
        Dim numfact As Integer

        Dim BaseIRPF As Double
        ' Despite their names these are scratch amounts: Concepto1 is the tax on the fee,
        ' Concepto2 the tax on the current line, Concepto3 the unrounded withholding, Concepto4
        ' the withholding on a breakdown line and Concepto5 the rounded withholding on the fee.
        Dim SumaIVA_Concepto1, SumaIVA_Concepto2, SumaIVA_Concepto3, SumaIVA_Concepto4, SumaIVA_Concepto5 As Double
        ' SumaTotalSuplidos is the credit total, SumaTotalIVA the charge total and SumaTotalIRPF
        ' their difference; none of them is reset inside the row loop.
        Dim SumaTotalSuplidos, SumaTotalIVA, SumaTotalIRPF As Double
        ' linea1 is the y of the next owner line and drops 10 points per owner; linea2 is the
        ' fixed base y of the amounts table.
        Dim linea1, linea2 As Integer

        Dim importe1 As String
        Dim ConceptoFactura As String
        Dim Emplazamiento As String
        Dim TextoRGPD As String
        Dim Palabras() As String
        Dim Columnas(), Columnas_desglose() As String

        Dim MostrarHonorarios As Boolean
        ' desplazamiento is the downward offset from linea2 for the next amounts line, and
        ' incremento is the step between lines.
        Dim desplazamiento, incremento, npropietario As Integer
        Dim ValorCodigo As Object
        ' Declared before the Try so the Catch can close the stream if building the PDF fails
        ' partway.
        Dim fsDestino As FileStream = Nothing

        Try

            NombreColegio = G_NombreColegio
            CIFColegio = G_CIFColegio
            DomicilioColegio = G_DireccionColegio
            ProvinciaColegio = G_ProvinciaColegio
            CPColegio = "(" & G_CPColegio & ")"

            DTLectura = New DataTable
            DTLectura2 = New DataTable

            DTLectura.TableName = "tablalectura"
            ' Runs the caller's SQL text unchanged on cn, which must already be open; Load reads
            ' the whole result set.
            cmd = New SqlCommand(vSQL, cn)
            DTLectura.Load(cmd.ExecuteReader)

            ' With no rows, no file is created; the user is told and the open step is skipped.
            If DTLectura.Rows.Count <> 0 Then

                ' Letter size is 612 by 792 points with the origin at the bottom left, so every y
                ' below counts up from the bottom edge.
                Dim doc As Document = New Document(PageSize.LETTER, 72, 72, 72, 72)
                ' FileMode.Create truncates an existing file, and FileShare.None keeps it locked
                ' while the writer holds it.
                fsDestino = New FileStream(FicheroDestino, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim escrib1 As PdfWriter = PdfWriter.GetInstance(doc, fsDestino)
                doc.Open()

                ' página 1
                ' página 1
                ' página 1

                ' add page one from template
                Dim imagen0 As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & ArchivoPlantilla)
                ' The template sits at x 40 on the bottom edge, scaled to 24.8% of its pixel size.
                ' Text later drawn on the direct content appears over it.
                imagen0.SetAbsolutePosition(40, 0)
                imagen0.ScalePercent(24.8F)
                doc.Add(imagen0)

                Dim cb As PdfContentByte
                Dim ct As ColumnText

                ' Text is written straight onto the direct content at absolute coordinates, so
                ' nothing flows or paginates and everything lands on the single page.
                cb = escrib1.DirectContent
                ct = New ColumnText(cb)

                ' cargamos las fuentes 

                Dim bf As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                ' Helvetica regular and bold in CP1252, not embedded, so accented characters such
                ' as the Ó in the title are encoded through Windows-1252.
                Dim bf2 As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim Datos(7) As String
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    Columnas = {"CONCEPTOS", "IMPORTE", "%IGIC", "IGIC", "TOTAL"}
                Else
                    Columnas_desglose = {"CONCEPTOS", "IMPORTE", "%IVA", "IVA", "TOTAL"}
                End If

                ' Cabeceras

                cb.BeginText()
                cb.SetFontAndSize(bf2, 8)
                ' Headings sit at y 673 (660 + 13), and the labels below are fixed offsets from
                ' it. The owner label, for example, is at 673 - 168 = 505, which is where linea1
                ' starts.
                cb.SetTextMatrix(60, (660 + 13))
                cb.ShowText(Titulo)
                cb.SetTextMatrix(330, (660 + 13))
                cb.ShowText(Subtitulo)

                ' tabla de datos identificativos
                cb.SetFontAndSize(bf, 8)
                cb.SetTextMatrix(60, (660 + 13) - 125)
                cb.ShowText("DATOS IDENTIFICATIVOS DE LA OBRA")

                cb.SetTextMatrix(60, (660 + 13) - 138)
                cb.ShowText("Tipo de Obra:")

                cb.SetTextMatrix(60, (660 + 13) - 158)
                cb.ShowText("Emplazamiento:")

                cb.SetTextMatrix(60, (660 + 13) - 168)
                cb.ShowText("Propietario:")

                ' tabla de resultados
                cb.SetTextMatrix(60, (660 + 13) - 213)
                cb.ShowText("CONCEPTOS")
                ' The table header row is at y 460, just above linea2 (440). ABONOS at 320, CARGOS
                ' at 370, tax at 450 and IRPF at 530 sit roughly over the right-aligned amount
                ' edges used later (355, 405, 480, 555).
                cb.SetTextMatrix(320, (660 + 13) - 213)
                cb.ShowText("ABONOS")
                cb.SetTextMatrix(370, (660 + 13) - 213)
                cb.ShowText("CARGOS")
                cb.SetTextMatrix(450, (660 + 13) - 213)
                ' The tax heading follows the province prefix: 'TE' prints IGIC, and anything else
                ' prints IVA.
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    cb.ShowText("IGIC")
                Else
                    cb.ShowText("IVA")
                End If
                cb.SetTextMatrix(530, (660 + 13) - 213)
                cb.ShowText("IRPF")

                ' importes
                cb.SetFontAndSize(bf2, 12)
                ' The 12-point bold setting is replaced before any text is shown, so the total
                ' labels print at 8 points.
                cb.SetTextMatrix(410, 205)
                cb.SetFontAndSize(bf2, 8)
                ' The three total labels sit at y 205, 190 and 160; their amounts are
                ' right-aligned at x 555 on the same baselines after the loop.
                cb.ShowText("TOTAL ABONOS:")
                cb.SetTextMatrix(410, 190)
                cb.ShowText("TOTAL CARGOS:")

                cb.SetTextMatrix(410, 160)
                cb.ShowText("DIFERENCIA ABONAR:")

                cb.SetFontAndSize(bf, 8)

                ' Totals are zeroed once, before the row loop, so they add up over every invoice
                ' row in the result.
                SumaIVA_Concepto1 = 0
                SumaIVA_Concepto2 = 0
                SumaIVA_Concepto3 = 0
                SumaIVA_Concepto4 = 0
                SumaIVA_Concepto5 = 0
                SumaTotalSuplidos = 0
                SumaTotalIVA = 0
                SumaTotalIRPF = 0
                ' linea1 is set only here, so owner lines of later invoice rows continue downward
                ' from where earlier rows stopped.
                linea1 = 505
                linea2 = 440
                numfact = 1
                npaginacion = 0

                ' Every invoice row draws on the same page at the same coordinates. With several
                ' rows, the addressee, number, date and contract fields print over one another
                ' while the totals combine.
                For Each filaFactura As DataRow In DTLectura.Rows

                    ' A ccliente of 0 selects the member in FLCodColegiado from COLEGIADOS; any
                    ' other value selects that client from CLIENTES. Both queries alias the key as
                    ' Codigo, and the loop below reads the same column names from either.
                    If filaFactura("ccliente") = 0 Then
                        vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@Codigo"
                        ValorCodigo = filaFactura("FLCodColegiado")
                    Else
                        vSQL = "SELECT *,CCliente as Codigo,Localidad as Poblacion FROM CLIENTES WHERE CCliente =@Codigo"
                        ValorCodigo = filaFactura("ccliente")
                    End If

                    DTLectura2 = New DataTable
                    DTLectura2.TableName = "tablalecturatemp"
                    cmd1 = New SqlCommand(vSQL, cn)
                    ' The key is bound as a parameter rather than concatenated into the SQL text.
                    cmd1.Parameters.AddWithValue("@Codigo", ValorCodigo)
                    DTLectura2.Load(cmd1.ExecuteReader)

                    ' Every returned row draws at the same coordinates, so a second row would
                    ' print over the first.
                    For Each filaDatos As DataRow In DTLectura2.Rows
                        cb.SetFontAndSize(bf, 8)

                        ' DBNull fields become empty strings, so the concatenations below never
                        ' meet a null.
                        If Not IsDBNull(filaDatos("Codigo")) Then Datos(0) = CStr(filaDatos("Codigo")) Else Datos(0) = ""
                        If Not IsDBNull(filaDatos("Nombre")) Then Datos(1) = CStr(filaDatos("Nombre")) Else Datos(1) = ""
                        If Not IsDBNull(filaDatos("Direccion")) Then Datos(2) = CStr(filaDatos("Direccion")) Else Datos(2) = ""
                        If Not IsDBNull(filaDatos("Poblacion")) Then Datos(3) = CStr(filaDatos("Poblacion")) Else Datos(3) = ""
                        If Not IsDBNull(filaDatos("CP")) Then Datos(4) = CStr(filaDatos("CP")) Else Datos(4) = ""
                        If Not IsDBNull(filaDatos("Provincia")) Then Datos(5) = CStr(filaDatos("Provincia")) Else Datos(5) = ""
                        If Not IsDBNull(filaDatos("DNI")) Then Datos(6) = CStr(filaDatos("DNI")) Else Datos(6) = ""

                        importe1 = "(" & Datos(0) & ") " & Datos(1)
                        Texto1 = ""
                        texto2 = ""
                        ' The bracketed code counts as a word, and words 0 to 5 go on the first
                        ' line. For "(7) A B C D E F G", line one gets "(7) A B C D E " and line
                        ' two gets "F G ".
                        Palabras = importe1.Split(" ".ToCharArray)
                        For npalabra As Integer = 0 To Palabras.Length - 1
                            If npalabra <= 5 Then
                                Texto1 = Texto1 & Palabras(npalabra) & " "
                            Else
                                texto2 = texto2 & Palabras(npalabra) & " "
                            End If
                        Next

                        cb.SetFontAndSize(bf2, 8)
                        ' The address block sits at x 330, from y 653 down in 10-point steps: two
                        ' bold name lines, then street, town, CP with province, and tax ID.
                        cb.SetTextMatrix(330, 653)
                        cb.ShowText(Texto1)
                        cb.SetTextMatrix(330, 643)
                        cb.ShowText(texto2)
                        cb.SetFontAndSize(bf, 8)
                        cb.SetTextMatrix(330, 633)
                        cb.ShowText(Datos(2))
                        cb.SetTextMatrix(330, 623)
                        cb.ShowText(Datos(3))
                        cb.SetTextMatrix(330, 613)
                        importe1 = "CP (" & Datos(4) & ") " & Datos(5)
                        cb.ShowText(importe1)
                        cb.SetTextMatrix(330, 603)
                        importe1 = "DNI/CIF: " & Datos(6)
                        cb.ShowText(importe1)
                    Next

                    cb.SetTextMatrix(60, 560)
                    ' Number and date share y 560; FLFecha is concatenated as-is, so its text is
                    ' the value's default string conversion.
                    importe1 = "DOCUMENTO LIQUIDACIÓN Nº " & filaFactura("FLNumFact")
                    cb.ShowText(importe1)
                    cb.SetTextMatrix(220, 560)
                    importe1 = "FECHA: " & filaFactura("FLFecha")
                    cb.ShowText(importe1)

                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@NContrato"
                    DTLectura2 = Nothing
                    DTLectura2 = New DataTable
                    DTLectura2.TableName = "tablalecturatemp"
                    cmd1 = New SqlCommand(vSQL, cn)
                    ' Contract and owner lookups both use this row's FLNumContrato.
                    cmd1.Parameters.AddWithValue("@NContrato", filaFactura("FLNumContrato"))
                    DTLectura2.Load(cmd1.ExecuteReader)

                    ' If no contract is found, expediente, budget and site stay blank, and
                    ' LineasObservacionesFactura keeps the value set by an earlier row.
                    For Each filaContrato As DataRow In DTLectura2.Rows
                        cb.SetTextMatrix(450, 548)
                        importe1 = "Cod Expediente: " & filaContrato("CodExpediente")
                        cb.ShowText(importe1)
                        If Not IsDBNull(filaContrato("ClaseTrabajo")) Then importe1 = CStr(filaContrato("ClaseTrabajo")) Else importe1 = ""
                        ' ClaseTrabajo becomes the observations text laid out after the loop; with
                        ' several rows, the last contract read wins.
                        LineasObservacionesFactura = importe1
                        If Not IsDBNull(filaContrato("Presupuesto")) Then
                            cb.SetTextMatrix(465, 535)
                            importe1 = "Presupuesto: " & Format(filaContrato("Presupuesto"), "##,##0.00 €")
                            cb.ShowText(importe1)
                        End If

                        ' Address parts are appended only when not null. For example, via "C/",
                        ' direccion "X", numero "3", piso "2", Municipio "Y" and codpos "00000"
                        ' give "C/ X, 3 2 - Y (00000)".
                        Emplazamiento = ""
                        If Not IsDBNull(filaContrato("cnewvia")) Then Emplazamiento = CStr(filaContrato("cnewvia"))
                        If Not IsDBNull(filaContrato("cnewdireccion")) Then Emplazamiento = Emplazamiento & " " & filaContrato("cnewdireccion")
                        If Not IsDBNull(filaContrato("cnewnumero")) Then Emplazamiento = Emplazamiento & ", " & filaContrato("cnewnumero")
                        If Not IsDBNull(filaContrato("cnewpiso")) Then Emplazamiento = Emplazamiento & " " & filaContrato("cnewpiso")
                        If Not IsDBNull(filaContrato("cnewpuerta")) Then Emplazamiento = Emplazamiento & " " & filaContrato("cnewpuerta")
                        If Not IsDBNull(filaContrato("cnewportal")) Then Emplazamiento = Emplazamiento & " " & filaContrato("cnewportal")
                        If Not IsDBNull(filaContrato("cnewescalera")) Then Emplazamiento = Emplazamiento & " " & filaContrato("cnewescalera")
                        If Not IsDBNull(filaContrato("Municipio")) Then Emplazamiento = Emplazamiento & " - " & filaContrato("Municipio")
                        If Not IsDBNull(filaContrato("codpos")) Then Emplazamiento = Emplazamiento & " (" & filaContrato("codpos") & ")"

                        If Emplazamiento <> "" Then
                            cb.SetTextMatrix(125, 515)
                            cb.ShowText(Emplazamiento)
                        End If
                    Next

                    ' Owners are linked to the contract through CONTRATADOPOR.
                    vSQL = "SELECT PROPIETARIOS.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CONTRATADOPOR.CPorContrato =@NContrato AND CONTRATADOPOR.CPorPropietario= PROPIETARIOS.CodPropietario"
                    DTLectura2 = Nothing
                    DTLectura2 = New DataTable
                    DTLectura2.TableName = "tablalecturatemp"
                    cmd1 = New SqlCommand(vSQL, cn)
                    cmd1.Parameters.AddWithValue("@NContrato", filaFactura("FLNumContrato"))
                    DTLectura2.Load(cmd1.ExecuteReader)

                    ' The owner counter restarts for each invoice row, but linea1 does not.
                    npropietario = 1
                    importe1 = ""
                    For Each filaPropietario As DataRow In DTLectura2.Rows
                        ' Each of the first three owners gets one line at x 125: "Cif - Nombre -
                        ' Direccion (CP)". From the fourth owner on, "... y otros" is drawn at x
                        ' 465, y 485, the same spot each time, and linea1 still drops 10 per
                        ' owner.
                        If npropietario <= 3 Then
                            If Not IsDBNull(filaPropietario("Cif")) Then importe1 = importe1 & filaPropietario("Cif") & " - "
                            If Not IsDBNull(filaPropietario("Nombre")) Then importe1 = importe1 & Trim(CStr(filaPropietario("Nombre"))) & " - "
                            If Not IsDBNull(filaPropietario("Direccion")) Then importe1 = importe1 & Trim(CStr(filaPropietario("Direccion"))) & " ("
                            If Not IsDBNull(filaPropietario("CP")) Then importe1 = importe1 & filaPropietario("CP") & ")"
                            cb.SetTextMatrix(125, linea1)
                            cb.ShowText(importe1)
                            importe1 = ""
                        Else
                            cb.SetTextMatrix(465, 485)
                            cb.ShowText("... y otros")
                        End If
                        linea1 = linea1 - 10
                        npropietario = npropietario + 1
                    Next

                    ' The withholding values are cleared for each row. SumaIVA_Concepto1 is not,
                    ' but it is printed only when this row has a fee.
                    SumaIVA_Concepto4 = 0
                    SumaIVA_Concepto5 = 0
                    MostrarHonorarios = False
                    ConceptoFactura = ""
                    ' A non-blank FLConcepto other than HONORARIOS (compared trimmed and
                    ' upper-cased) is printed as a heading at y 440. In both branches
                    ' ConceptoFactura ends as HONORARIOS, which labels the fee line; a blank or
                    ' null FLConcepto leaves it empty.
                    If Not IsDBNull(filaFactura("FLConcepto")) Then
                        If Trim(CStr(filaFactura("FLConcepto"))) <> "" Then
                            If "HONORARIOS" <> UCase(Trim(CStr(filaFactura("FLConcepto")))) Then
                                ConceptoFactura = CStr(filaFactura("FLConcepto"))
                                cb.SetTextMatrix(60, linea2)
                                cb.ShowText(ConceptoFactura)
                                ConceptoFactura = "HONORARIOS"
                            Else
                                ConceptoFactura = "HONORARIOS"
                            End If
                        End If
                    End If

                    If Not IsDBNull(filaFactura("FLhonorarios")) Then
                        ' FLiva is a percentage: a fee of 1,000.00 at 21 gives 210.00 of tax.
                        SumaIVA_Concepto1 = Redondear(filaFactura("FLhonorarios") * filaFactura("FLiva") / 100)
                        If Not IsDBNull(filaFactura("FLPorcentajeIRPF")) Then
                            If filaFactura("FLPorcentajeIRPF") <> 0 Then
                                SumaIVA_Concepto5 = Redondear(filaFactura("FLhonorarios") * filaFactura("FLPorcentajeIRPF") / 100)
                                ' SumaIVA_Concepto3 keeps the unrounded withholding;
                                ' SumaIVA_Concepto5 ends as that value passed through Redondear,
                                ' the same result the line above computes.
                                SumaIVA_Concepto3 = filaFactura("FLhonorarios") * filaFactura("FLPorcentajeIRPF") / 100
                                SumaIVA_Concepto5 = Redondear(SumaIVA_Concepto3)
                            End If
                        End If
                        ' The credit total (TOTAL ABONOS) is fee plus VAT/IGIC minus
                        ' withholding. With a fee of 1,000.00 at 21% VAT and 15% IRPF, that is
                        ' 1000 + 210 - 150 = 1060. Like the charge total, it accumulates across
                        ' invoice rows, and only FLhonorarios feeds it; the breakdown amounts
                        ' never do.
                        SumaTotalSuplidos = Redondear(SumaTotalSuplidos + filaFactura("FLhonorarios") + SumaIVA_Concepto1 - SumaIVA_Concepto5)
                        ' Marks the single fee line for printing; any breakdown concept below
                        ' clears the mark again.
                        MostrarHonorarios = True
                    End If

                    incremento = 20
                    desplazamiento = 40
                    SumaIVA_Concepto4 = 0
                    ' Handles up to five fee breakdown lines. A non-null concept name clears
                    ' MostrarHonorarios even when its amount is zero, so the breakdown replaces
                    ' the single fee line. Printed lines start at 440 - 40 = 400 and step down 20:
                    ' 400, 380, 360 and so on.
                    For nconcepto As Integer = 1 To 5
                        If Not IsDBNull(filaFactura("FLConceptosHonorarios" & nconcepto)) Then
                            MostrarHonorarios = False
                            If filaFactura("FLCantidadHonorarios" & nconcepto) <> 0 Then
                                cb.SetTextMatrix(60, linea2 - desplazamiento)
                                cb.ShowText(filaFactura("FLConceptosHonorarios" & nconcepto))
                                importe1 = Format(filaFactura("FLCantidadHonorarios" & nconcepto), "##,#0.00 €")
                                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 355, linea2 - desplazamiento, 0)
                                ' The tax on a breakdown line uses the invoice-wide FLiva. For
                                ' example, 300.00 at 21 gives 63.00, shown as "63.00 € (21 %)"
                                ' right-aligned at x 480.
                                SumaIVA_Concepto2 = Redondear(filaFactura("FLCantidadHonorarios" & nconcepto) * filaFactura("FLiva") / 100)
                                importe1 = Format(SumaIVA_Concepto2, "##,#0.00 €") & " (" & filaFactura("FLiva") & " %)"
                                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 480, linea2 - desplazamiento, 0)
                                If Not IsDBNull(filaFactura("FLPorcentajeIRPF")) Then
                                    If filaFactura("FLPorcentajeIRPF") <> 0 Then
                                        ' Unlike the fee line, a breakdown line shows withholding
                                        ' only when the percentage is non-zero.
                                        SumaIVA_Concepto4 = Redondear(filaFactura("FLCantidadHonorarios" & nconcepto) * filaFactura("FLPorcentajeIRPF") / 100)
                                        importe1 = Format(SumaIVA_Concepto4, "##,#0.00 €") & " (" & filaFactura("FLPorcentajeIRPF") & " %)"
                                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 555, linea2 - desplazamiento, 0)
                                    End If
                                End If
                                desplazamiento = desplazamiento + incremento
                            End If
                        End If
                    Next

                    ' The fee line sits at 440 - 20 = 420, between the concept heading and the
                    ' first breakdown slot.
                    If MostrarHonorarios Then
                        If ConceptoFactura <> "" Then
                            cb.SetTextMatrix(60, linea2 - 20)
                            cb.ShowText(ConceptoFactura)
                        End If
                        importe1 = Format(filaFactura("FLhonorarios"), "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 355, linea2 - 20, 0)
                        importe1 = Format(SumaIVA_Concepto1, "##,#0.00 €") & " (" & filaFactura("FLiva") & " %)"
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 480, linea2 - 20, 0)
                        ' The withholding column is printed with the fee line even when
                        ' FLPorcentajeIRPF is zero or null. In that case SumaIVA_Concepto5 is
                        ' zero for this row.
                        importe1 = Format(SumaIVA_Concepto5, "##,#0.00 €") & " (" & filaFactura("FLPorcentajeIRPF") & " %)"
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 555, linea2 - 20, 0)
                    End If

                    ' Cleared so the charge lines below subtract no withholding; it stays 0 for
                    ' all five of them.
                    SumaIVA_Concepto4 = 0

                    ' Charge lines continue from the offset the breakdown left, so after two
                    ' breakdown lines the first charge prints at 440 - 80 = 360. Amounts are
                    ' right-aligned at x 405, under CARGOS, rather than 355. A null concept or
                    ' zero amount skips the line without using a slot.
                    If Not IsDBNull(filaFactura("FLConcepto1")) Then
                        If filaFactura("FLCantidad1") <> 0 Then
                            cb.SetTextMatrix(60, linea2 - desplazamiento)
                            ' NombreColegio is reused as scratch for the concept text, cut to 60
                            ' characters followed by "...".
                            NombreColegio = CStr(filaFactura("FLConcepto1"))
                            If Len(NombreColegio) > 60 Then NombreColegio = Left(NombreColegio, 60) & "..."
                            cb.ShowText(NombreColegio)
                            importe1 = Format(filaFactura("FLCantidad1"), "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 405, linea2 - desplazamiento, 0)
                            SumaIVA_Concepto2 = Redondear(filaFactura("FLCantidad1") * filaFactura("FLiva") / 100)
                            importe1 = Format(SumaIVA_Concepto2, "##,#0.00 €") & " (" & filaFactura("FLiva") & " %)"
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 480, linea2 - desplazamiento, 0)
                            ' Each charge adds its amount plus tax to the charge total: 200.00 at
                            ' 21% adds 242.00.
                            SumaTotalIVA = Redondear(SumaTotalIVA + filaFactura("FLCantidad1") + SumaIVA_Concepto2 - SumaIVA_Concepto4)
                            desplazamiento = desplazamiento + incremento
                        End If
                    End If

                    If Not IsDBNull(filaFactura("FLConcepto2")) Then
                        If filaFactura("FLCantidad2") <> 0 Then
                            cb.SetTextMatrix(60, linea2 - desplazamiento)
                            NombreColegio = CStr(filaFactura("FLConcepto2"))
                            If Len(NombreColegio) > 60 Then NombreColegio = Left(NombreColegio, 60) & "..."
                            cb.ShowText(NombreColegio)
                            importe1 = Format(filaFactura("FLCantidad2"), "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 405, linea2 - desplazamiento, 0)
                            SumaIVA_Concepto2 = Redondear(filaFactura("FLCantidad2") * filaFactura("FLiva") / 100)
                            importe1 = Format(SumaIVA_Concepto2, "##,#0.00 €") & " (" & filaFactura("FLiva") & " %)"
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 480, linea2 - desplazamiento, 0)
                            SumaTotalIVA = Redondear(SumaTotalIVA + filaFactura("FLCantidad2") + SumaIVA_Concepto2 - SumaIVA_Concepto4)
                            desplazamiento = desplazamiento + incremento
                        End If
                    End If

                    If Not IsDBNull(filaFactura("FLConcepto3")) Then
                        If filaFactura("FLCantidad3") <> 0 Then
                            cb.SetTextMatrix(60, linea2 - desplazamiento)
                            NombreColegio = CStr(filaFactura("FLConcepto3"))
                            If Len(NombreColegio) > 60 Then NombreColegio = Left(NombreColegio, 60) & "..."
                            cb.ShowText(NombreColegio)
                            importe1 = Format(filaFactura("FLCantidad3"), "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 405, linea2 - desplazamiento, 0)
                            SumaIVA_Concepto2 = Redondear(filaFactura("FLCantidad3") * filaFactura("FLiva") / 100)
                            importe1 = Format(SumaIVA_Concepto2, "##,#0.00 €") & " (" & filaFactura("FLiva") & " %)"
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 480, linea2 - desplazamiento, 0)
                            SumaTotalIVA = Redondear(SumaTotalIVA + filaFactura("FLCantidad3") + SumaIVA_Concepto2 - SumaIVA_Concepto4)
                            desplazamiento = desplazamiento + incremento
                        End If
                    End If

                    If Not IsDBNull(filaFactura("FLConcepto4")) Then
                        If filaFactura("FLCantidad4") <> 0 Then
                            cb.SetTextMatrix(60, linea2 - desplazamiento)
                            NombreColegio = CStr(filaFactura("FLConcepto4"))
                            If Len(NombreColegio) > 60 Then NombreColegio = Left(NombreColegio, 60) & "..."
                            cb.ShowText(NombreColegio)
                            importe1 = Format(filaFactura("FLCantidad4"), "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 405, linea2 - desplazamiento, 0)
                            SumaIVA_Concepto2 = Redondear(filaFactura("FLCantidad4") * filaFactura("FLiva") / 100)
                            importe1 = Format(SumaIVA_Concepto2, "##,#0.00 €") & " (" & filaFactura("FLiva") & " %)"
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 480, linea2 - desplazamiento, 0)
                            SumaTotalIVA = Redondear(SumaTotalIVA + filaFactura("FLCantidad4") + SumaIVA_Concepto2 - SumaIVA_Concepto4)
                            desplazamiento = desplazamiento + incremento
                        End If
                    End If

                    ' This is the last slot. With five breakdown lines and five charges the lowest
                    ' baseline is 440 - 220 = 220, just above the totals at 205.
                    If Not IsDBNull(filaFactura("FLConcepto5")) Then
                        If filaFactura("FLCantidad5") <> 0 Then
                            cb.SetTextMatrix(60, linea2 - desplazamiento)
                            NombreColegio = CStr(filaFactura("FLConcepto5"))
                            If Len(NombreColegio) > 60 Then NombreColegio = Left(NombreColegio, 60) & "..."
                            cb.ShowText(NombreColegio)
                            importe1 = Format(filaFactura("FLCantidad5"), "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 405, linea2 - desplazamiento, 0)
                            SumaIVA_Concepto2 = Redondear(filaFactura("FLCantidad5") * filaFactura("FLiva") / 100)
                            importe1 = Format(SumaIVA_Concepto2, "##,#0.00 €") & " (" & filaFactura("FLiva") & " %)"
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 480, linea2 - desplazamiento, 0)
                            SumaTotalIVA = Redondear(SumaTotalIVA + filaFactura("FLCantidad5") + SumaIVA_Concepto2 - SumaIVA_Concepto4)
                            desplazamiento = desplazamiento + incremento
                        End If
                    End If

                Next

                importe1 = Format(SumaTotalSuplidos, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 555, 205, 0)
                importe1 = Format(SumaTotalIVA, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 555, 190, 0)
                ' DIFERENCIA is credits minus charges. With the examples above, 1,060.00 - 242.00
                ' = 818.00; it prints with a minus sign when charges exceed credits.
                SumaTotalIRPF = Redondear(SumaTotalSuplidos - SumaTotalIVA)
                importe1 = Format(SumaTotalIRPF, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, importe1, 555, 160, 0)

                ' ColumnText writes its own text blocks, so the open text block is closed first.
                cb.EndText()

                ' The observations are cut to 130 characters followed by "..." and wrapped in a
                ' column from x 125 to 455, between y 170 and 547, with 10-point leading. Text
                ' that does not fit is not drawn.
                If Trim(LineasObservacionesFactura) <> "" Then
                    If Len(LineasObservacionesFactura) > 130 Then LineasObservacionesFactura = Left(LineasObservacionesFactura, 130) & "..."
                    ct.SetSimpleColumn(New Phrase(New Chunk(LineasObservacionesFactura, FontFactory.GetFont(FontFactory.HELVETICA, 8, iTextSharp.text.Font.NORMAL))), 125, 547, 455, 170, 10, Element.ALIGN_LEFT)
                    ct.Go()
                End If

                TextoRGPD = ""
                ' FBuscarTexto supplies the data-protection text by key; when it is empty nothing
                ' is drawn. Otherwise the text is justified in a strip across the foot of the
                ' page, x 40 to 570 and y 5 to 70, with 8-point leading.
                TextoRGPD = FBuscarTexto("RGPD_Factura_Colegio", "cn")
                If TextoRGPD <> "" Then
                    ct.SetSimpleColumn(New Phrase(New Chunk(TextoRGPD, FontFactory.GetFont(FontFactory.HELVETICA, 8, iTextSharp.text.Font.NORMAL))), 40, 70, 570, 5, 8, Element.ALIGN_JUSTIFIED)
                    ct.Go()
                End If

                escrib1.Flush()
                ' The document is closed before Process.Start so the PDF is complete on disk.
                doc.Close()
                escrib1.Close()
                escrib1 = Nothing
                doc = Nothing
                cb = Nothing
            Else
                MsgBox("No se han encontrado facturas con esa clave", MsgBoxStyle.Critical, "Facturas Liquidación")
                Imprimir = False
            End If

        Catch ex As Exception
            ' Any failure, such as a missing template image or a failed query, cancels the open
            ' step and releases the file handle. The partly written file stays on disk.
            Imprimir = False
            If fsDestino IsNot Nothing Then fsDestino.Close()
            AlmacenarERROR("Incidencia-84-2", ex.Message, "Imprimir_factliquidacion_v1", True)
        End Try

        If Imprimir = True Then

            Try
                ' Process.Start with a file path opens it in the application associated with PDF
                ' files. A failure here is logged and does not reach the caller.
                Process.Start(FicheroDestino)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-85", ex.Message, "Imprimir_factliquidacion_v1", False)
            End Try

        End If

    End Sub

End Module

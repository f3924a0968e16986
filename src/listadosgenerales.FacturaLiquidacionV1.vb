' Builds a settlement invoice PDF from the rows returned by the given query, then opens it with
' whatever the system uses for PDF files. The procedure loads all invoice rows first. It lays a
' template image on a Letter page and writes the issuing body's fixed header. For each row it
' looks up the billed party, the contract and the contract's owners with parameterized queries on
' the shared connection, then draws fee and concept lines at absolute coordinates. Fee totals and
' charge totals add up across all rows and are printed once at the bottom with their difference.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Data.SqlClient

Partial Module listadosgenerales

    ''' <summary>
    ''' vSQL must return every invoice column read below: FLformapago, ccliente, FLCodColegiado,
    ''' FLNumFact, FLFecha, FLNumContrato, FLConcepto, FLhonorarios, FLiva, FLPorcentajeIRPF, and
    ''' FLConcepto1 to 5 with FLCantidad1 to 5. ArchivoPlantilla is appended directly to
    ''' variables.G_PathReportsNET, so that path must already end with a separator. vSQL is reused
    ''' for the lookup queries once the invoice rows are loaded.
    ''' </summary>
    Public Sub imprimir_factliquidacion_v1(ByVal vSQL As String, ByVal ArchivoPlantilla As String)
        Dim lOk As Boolean = False
        Dim Titulo As String = "EMITIDA POR:"
        Dim Titulo2 As String = "LIQUIDADO A:"
        ' The temporary path is obtained outside the Try so it is still in scope for the
        ' Process.Start at the end.
        Dim Fichero As String = funcionesGenerales.NuevoFicheroTemporal("pdf")
        Dim Recolecta_1 As String = ""
        Dim Recolecta_2 As String = ""
        Dim longitud As Long
        Dim tabladatos, tabladatosaux As DataTable
        Dim cm1 As SqlCommand
        Dim AlmContratoDCP() As String
        Dim cContador As Integer
        Dim pdfContByte As PdfContentByte
        Dim Imagen As iTextSharp.text.Image
        Dim doc As Document
        Dim i As Int32
        Dim NumeroContratos As Integer
        Dim bfBold As BaseFont
        Dim bf As BaseFont
        Dim writer As PdfWriter
        Dim fsFactura As FileStream = Nothing
        Dim dTemp As Double
        Dim dDiferenciaaabonar As Double
        Dim AlmColegiados() As String
        Dim cNumeroAux As Double
        Dim nTotalImporte As Double
        Dim PosY As Integer
        Dim PosY3 As Integer
        Dim Direccion As String
        Dim ImporteTotalLiquidacion As Double
        Dim nCantidadTotal As Double
        Dim AlmDatosTItulo() As String
        Dim AlmTitulos() As String
        Dim nActual1 As Integer
        Dim drFactLiq As DataRow
        Dim nActual As Integer
        Dim AlmTitulos1() As String
        Dim drTemp As DataRow
        Dim drContrato As DataRow
        Dim drPropietario As DataRow
        Dim vCodigo As Object

        Try
            Dim Nombre As String = variables.G_NombreColegio
            Dim Cif As String = variables.G_CIFColegio
            Dim DireccionColegio As String = variables.G_DireccionColegio
            Dim Provincia As String = variables.G_ProvinciaColegio
            ' The postal code is wrapped in parentheses for printing, e.g. 12345 becomes
            ' "(12345)".
            Dim CodPostal_ As String = "(" + variables.G_CPColegio + ")"

            'Iniciar Datos Clientes
            tabladatos = New DataTable
            tabladatosaux = New DataTable
            tabladatos.TableName = "tablalectura"
            cm1 = New SqlCommand(vSQL, variables.cn)
            ' All invoice rows are read into memory before any drawing, so the per-row lookups
            ' below can run on the same connection. ExecuteReader needs variables.cn to be open
            ' already.
            tabladatos.Load(cm1.ExecuteReader)

            ' With no rows, no file stream or document is created, the user only sees the error
            ' box, and lOk stays False so nothing is opened.
            If tabladatos.Rows.Count <> 0 Then
                ' Coordinates below are in points from the bottom-left corner; a Letter page is
                ' 612 by 792 points, so y=673 is near the top and y=160 near the bottom. The
                ' 72-point margins do not move text written through DirectContent.
                doc = New Document(PageSize.LETTER, 72, 72, 72, 72)
                fsFactura = New FileStream(Fichero, FileMode.Create, FileAccess.Write, FileShare.None)
                writer = PdfWriter.GetInstance(doc, fsFactura)
                doc.Open()

                ' The template is placed at x=40, y=0 and scaled to 24.8 percent. Every fixed text
                ' position below is laid out to match this image.
                Imagen = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET + ArchivoPlantilla)
                Imagen.SetAbsolutePosition(40, 0)
                Imagen.ScalePercent(24.8)
                doc.Add(Imagen)

                pdfContByte = writer.DirectContent

                ' Both fonts are standard Helvetica faces in Windows-1252 encoding and are not
                ' embedded; that encoding covers Spanish accented letters such as the Ó in the
                ' invoice title.
                bf = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                bfBold = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

                'Factura
                ReDim AlmColegiados(7)

                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    AlmDatosTItulo = {
                                    "CONCEPTOS",
                                    "IMPORTE",
                                    "%IGIC",
                                    "IGIC",
                                    "TOTAL"
                                }
                Else
                    AlmDatosTItulo = {
                                    "CONCEPTOS",
                                    "IMPORTE",
                                    "%IVA",
                                    "IVA",
                                    "TOTAL"
                                }
                End If

                ' One text block stays open from here until EndText after the totals, and every
                ' ShowText call in between depends on it.
                pdfContByte.BeginText()
                pdfContByte.SetFontAndSize(bfBold, 8)
                pdfContByte.SetTextMatrix(60, 673)
                pdfContByte.ShowText(Titulo)
                pdfContByte.SetTextMatrix(330, 673)
                pdfContByte.ShowText(Titulo2)

                'Primera Columna-Emisor
                AlmContratoDCP = Nombre.Split(" ")
                ' Words 0 to 5 go on the first line and the rest on the second, each followed by a
                ' space. For example, an eight-word name prints six words at y=653 and two at
                ' y=643. Splitting on a single space means consecutive spaces produce empty
                ' entries that still count toward the six.
                For i = 0 To AlmContratoDCP.Length - 1
                    If i <= 5 Then
                        Recolecta_1 = Recolecta_1 & AlmContratoDCP(i) & " "
                    Else
                        Recolecta_2 = Recolecta_2 & AlmContratoDCP(i) & " "
                    End If
                Next
                pdfContByte.SetTextMatrix(60, 653)
                pdfContByte.ShowText(Recolecta_1)
                pdfContByte.SetTextMatrix(60, 643)
                pdfContByte.ShowText(Recolecta_2)
                ' Only the name lines are bold; the remaining issuer lines use regular 8-point.
                pdfContByte.SetFontAndSize(bf, 8)

                pdfContByte.SetTextMatrix(60, 633)
                pdfContByte.ShowText(Cif)
                pdfContByte.SetTextMatrix(60, 623)
                pdfContByte.ShowText(DireccionColegio)
                pdfContByte.SetTextMatrix(60, 613)
                pdfContByte.ShowText(Provincia)
                pdfContByte.SetTextMatrix(60, 603)
                pdfContByte.ShowText(CodPostal_)

                pdfContByte.SetFontAndSize(bf, 8)

                'Datos identificativos de la obra
                pdfContByte.SetTextMatrix(60, 548)
                pdfContByte.ShowText("DATOS IDENTIFICATIVOS DE LA OBRA")
                pdfContByte.SetTextMatrix(60, 535)
                pdfContByte.ShowText("Tipo de Obra:")
                pdfContByte.SetTextMatrix(60, 515)
                pdfContByte.ShowText("Emplazamiento:")
                pdfContByte.SetTextMatrix(60, 505)
                pdfContByte.ShowText("Propietario:")

                'Lineas
                pdfContByte.SetTextMatrix(60, 460)
                pdfContByte.ShowText("CONCEPTOS")
                pdfContByte.SetTextMatrix(320, 460)
                pdfContByte.ShowText("ABONOS")
                pdfContByte.SetTextMatrix(370, 460)
                pdfContByte.ShowText("CARGOS")
                pdfContByte.SetTextMatrix(450, 460)
                ' A province prefix of TE only changes the tax column label to IGIC; the rate used
                ' in every calculation still comes from FLiva.
                If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                    pdfContByte.ShowText("IGIC")
                Else
                    pdfContByte.ShowText("IVA")
                End If
                pdfContByte.SetTextMatrix(530, 460)
                pdfContByte.ShowText("IRPF")

                'Forma de Pago
                pdfContByte.SetFontAndSize(bfBold, 12)
                ' The payment heading is 12-point bold and the total labels 8-point bold; the font
                ' then returns to regular 8-point for the values written per row.
                pdfContByte.SetTextMatrix(60, 200)
                pdfContByte.ShowText("FORMA DE PAGO:")

                pdfContByte.SetTextMatrix(410, 205)
                pdfContByte.SetFontAndSize(bfBold, 8)
                pdfContByte.ShowText("TOTAL ABONOS:")
                pdfContByte.SetTextMatrix(410, 190)
                pdfContByte.ShowText("TOTAL CARGOS:")
                pdfContByte.SetTextMatrix(410, 160)
                pdfContByte.ShowText("DIFERENCIA ABONAR:")
                pdfContByte.SetFontAndSize(bf, 8)

                'Vamos a ello
                nTotalImporte = 0
                cNumeroAux = 0
                ImporteTotalLiquidacion = 0
                nCantidadTotal = 0
                dDiferenciaaabonar = 0
                ' PosY starts at the y of the "Propietario:" label so the first owner lines up
                ' with it. It drops for every owner of every row and is never reset, so owners of
                ' later rows go further down. PosY3 is the top of the concept block and never
                ' changes.
                PosY = 505
                PosY3 = 440
                NumeroContratos = 1
                cContador = 0

                ' Header fields such as payment method, client, invoice number, date, contract and
                ' concept use coordinates that do not depend on the row, so a later row's text is
                ' drawn on the same spots. The two running totals keep adding across all rows.
                For Each drFactLiq In tabladatos.Rows

                    'Forma de Pago
                    Direccion = drFactLiq.Item("FLformapago")
                    ' The stored value goes through CalcularFormaPago, and its result is printed
                    ' under the FORMA DE PAGO heading at y=190.
                    Direccion = CalcularFormaPago(Direccion)
                    pdfContByte.SetTextMatrix(60, 190)
                    pdfContByte.ShowText(Direccion)

                    ' --------------------------------------------------------------------------------------------------------
                    'Segunda Columna-Cliente
                    If drFactLiq.Item("ccliente") = 0 Then
                        ' A ccliente of 0 selects COLEGIADOS keyed by FLCodColegiado; any other
                        ' value is a key into CLIENTES. Both queries expose Codigo and Poblacion,
                        ' so the reading code below uses the same names. Because CLIENTES is read
                        ' with SELECT *, it must also have Nombre, Direccion, CP, Provincia and
                        ' DNI columns.
                        vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@Codigo"
                        vCodigo = drFactLiq.Item("FLCodColegiado")
                    Else
                        vSQL = "SELECT *,CCliente as Codigo,Localidad as Poblacion FROM CLIENTES WHERE CCliente =@Codigo"
                        vCodigo = drFactLiq.Item("ccliente")
                    End If

                    tabladatosaux = New DataTable
                    tabladatosaux.TableName = "tablalecturatemp"
                    cm1 = New SqlCommand(vSQL, variables.cn)
                    cm1.Parameters.AddWithValue("@Codigo", vCodigo)
                    tabladatosaux.Load(cm1.ExecuteReader)

                    ' If no row matches, the right-hand column stays blank; if several match, each
                    ' is drawn over the previous one.
                    For Each drTemp In tabladatosaux.Rows
                        pdfContByte.SetFontAndSize(bf, 8)

                        ' Each null column becomes an empty string so the concatenations below
                        ' never meet DBNull. Slots 0 to 6 hold code, name, address, town, postal
                        ' code, province and tax id, in that order.
                        If IsDBNull(drTemp.Item("Codigo")) = False Then
                            AlmColegiados(0) = drTemp.Item("Codigo")
                        Else
                            AlmColegiados(0) = ""
                        End If
                        If IsDBNull(drTemp.Item("Nombre")) = False Then
                            AlmColegiados(1) = drTemp.Item("Nombre")
                        Else
                            AlmColegiados(1) = ""
                        End If

                        If IsDBNull(drTemp.Item("Direccion")) = False Then
                            AlmColegiados(2) = drTemp.Item("Direccion")
                        Else
                            AlmColegiados(2) = ""
                        End If

                        If IsDBNull(drTemp.Item("Poblacion")) = False Then
                            AlmColegiados(3) = drTemp.Item("Poblacion")
                        Else
                            AlmColegiados(3) = ""
                        End If
                        If IsDBNull(drTemp.Item("CP")) = False Then
                            AlmColegiados(4) = drTemp.Item("CP")
                        Else
                            AlmColegiados(4) = ""
                        End If
                        If IsDBNull(drTemp.Item("Provincia")) = False Then
                            AlmColegiados(5) = drTemp.Item("Provincia")
                        Else
                            AlmColegiados(5) = ""
                        End If
                        If IsDBNull(drTemp.Item("DNI")) = False Then
                            AlmColegiados(6) = drTemp.Item("DNI")
                        Else
                            AlmColegiados(6) = ""
                        End If

                        ' Code and name form one string that is then split six words per line as
                        ' for the issuer. For example, code 123 and a seven-word name give "(123)"
                        ' plus five name words at y=653, and the last two words at y=643.
                        Direccion = "(" + AlmColegiados(0) + ") " + AlmColegiados(1)
                        Recolecta_1 = ""
                        Recolecta_2 = ""
                        AlmContratoDCP = Direccion.Split(" ")
                        For i = 0 To AlmContratoDCP.Length - 1
                            If i <= 5 Then
                                Recolecta_1 = Recolecta_1 & AlmContratoDCP(i) & " "
                            Else
                                Recolecta_2 = Recolecta_2 & AlmContratoDCP(i) & " "
                            End If
                        Next
                        pdfContByte.SetFontAndSize(bfBold, 8)
                        pdfContByte.SetTextMatrix(330, 653)
                        pdfContByte.ShowText(Recolecta_1)
                        pdfContByte.SetTextMatrix(330, 643)
                        pdfContByte.ShowText(Recolecta_2)

                        pdfContByte.SetFontAndSize(bf, 8)
                        pdfContByte.SetTextMatrix(330, 633)
                        pdfContByte.ShowText(AlmColegiados(2))
                        pdfContByte.SetTextMatrix(330, 623)
                        pdfContByte.ShowText(AlmColegiados(3))
                        pdfContByte.SetTextMatrix(330, 613)
                        Direccion = "CP (" + AlmColegiados(4) + ") " + AlmColegiados(5)
                        pdfContByte.ShowText(Direccion)
                        pdfContByte.SetTextMatrix(330, 603)
                        Direccion = "DNI/CIF: " + AlmColegiados(6)
                        pdfContByte.ShowText(Direccion)
                    Next


                    'Identificación factura
                    pdfContByte.SetTextMatrix(60, 560)
                    ' Number and date are turned into text by VB string conversion, so the printed
                    ' date format follows the current culture.
                    Direccion = "FACTURA LIQUIDACIÓN Nº " & drFactLiq.Item("FLNumFact")
                    pdfContByte.ShowText(Direccion)
                    pdfContByte.SetTextMatrix(220, 560)

                    Direccion = "FECHA: " & drFactLiq.Item("FLFecha")
                    pdfContByte.ShowText(Direccion)


                    'DATOS IDENTIFICATIVOS DE LA OBRA
                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@Contrato"

                    ' A fresh table is used for each lookup so client rows never mix with contract
                    ' rows.
                    tabladatosaux = Nothing
                    tabladatosaux = New DataTable

                    tabladatosaux.TableName = "tablalecturatemp"
                    cm1 = New SqlCommand(vSQL, variables.cn)
                    cm1.Parameters.AddWithValue("@Contrato", drFactLiq.Item("FLNumContrato"))
                    tabladatosaux.Load(cm1.ExecuteReader)

                    For Each drContrato In tabladatosaux.Rows
                        pdfContByte.SetTextMatrix(450, 548)
                        ' CodVisado is concatenated without a null check, and so is ClaseTrabajo
                        ' just below, unlike Presupuesto and Emplazamiento, which are skipped when
                        ' null.
                        Direccion = "Cod Expediente: " & drContrato.Item("CodVisado")
                        pdfContByte.ShowText(Direccion)

                        'Obra
                        Direccion = drContrato.Item("ClaseTrabajo")
                        Recolecta_1 = ""
                        Recolecta_2 = ""
                        AlmTitulos1 = Direccion.Split(" ")
                        ' The work type wraps after ten words (indices 0 to 9) instead of six. For
                        ' example, a twelve-word description prints ten words at y=535 and two at
                        ' y=525.
                        For i = 0 To AlmTitulos1.Length - 1
                            If i <= 9 Then
                                Recolecta_1 = Recolecta_1 & AlmTitulos1(i) & " "
                            Else
                                Recolecta_2 = Recolecta_2 & AlmTitulos1(i) & " "
                            End If
                        Next
                        pdfContByte.SetTextMatrix(125, 535)
                        pdfContByte.ShowText(Recolecta_1)
                        pdfContByte.SetTextMatrix(125, 525)
                        pdfContByte.ShowText(Recolecta_2)

                        'Presupuesto 
                        If IsDBNull(drContrato.Item("Presupuesto")) = False Then
                            pdfContByte.SetTextMatrix(465, 535)
                            ' The budget is shown with thousands grouping and two decimals, using
                            ' the current culture's separators.
                            Direccion = "Presupuesto: " + Format(drContrato.Item("Presupuesto"), "##,##0.00 €")
                            pdfContByte.ShowText(Direccion)
                        End If

                        If IsDBNull(drContrato.Item("Emplazamiento")) = False Then
                            pdfContByte.SetTextMatrix(125, 515)
                            Direccion = drContrato.Item("Emplazamiento")
                            pdfContByte.ShowText(Direccion)
                        End If

                    Next


                    'Propietarios
                    vSQL = "SELECT PROPIETARIOS.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CONTRATADOPOR.CPorContrato =@Contrato AND CONTRATADOPOR.CPorPropietario= PROPIETARIOS.CodPropietario"

                    ' Owners are found through CONTRATADOPOR, which links the contract number to
                    ' owner codes.
                    tabladatosaux = Nothing
                    tabladatosaux = New DataTable

                    tabladatosaux.TableName = "tablalecturatemp"
                    cm1 = New SqlCommand(vSQL, variables.cn)
                    cm1.Parameters.AddWithValue("@Contrato", drFactLiq.Item("FLNumContrato"))
                    tabladatosaux.Load(cm1.ExecuteReader)

                    nActual = 1
                    Direccion = ""
                    For Each drPropietario In tabladatosaux.Rows
                        ' Only the first three owners are printed, at y=505, 495 and 485 for the
                        ' first row. Each further owner reprints "... y otros" at the same fixed
                        ' spot. PosY still drops by 10 for every owner, printed or not.
                        If nActual <= 3 Then
                            ' Parts are joined as "CIF - Name - Address (CP)". A null part is left
                            ' out together with the separator that follows it, and Trim strips
                            ' padding from name and address.
                            If IsDBNull(drPropietario.Item("Cif")) = False Then
                                Direccion = Direccion & drPropietario.Item("Cif") & " - "
                            End If
                            If IsDBNull(drPropietario.Item("Nombre")) = False Then
                                Direccion = Direccion + Trim(drPropietario.Item("Nombre")) + " - "
                            End If
                            If IsDBNull(drPropietario.Item("Direccion")) = False Then
                                Direccion = Direccion + Trim(drPropietario.Item("Direccion")) + " ("
                            End If
                            If IsDBNull(drPropietario.Item("CP")) = False Then
                                Direccion = Direccion & drPropietario.Item("CP") & ")"
                            End If
                            pdfContByte.SetTextMatrix(125, PosY)
                            pdfContByte.ShowText(Direccion)
                            Direccion = ""
                        Else
                            pdfContByte.SetTextMatrix(465, 485)
                            pdfContByte.ShowText("... y otros")
                        End If

                        PosY = PosY - 10
                        nActual = nActual + 1
                    Next

                    ' -------------------------------------------------------------------------------------------------------------------------------------
                    'CONCEPTO
                    Direccion = drFactLiq.Item("FLConcepto")
                    Recolecta_1 = ""
                    Recolecta_2 = ""
                    AlmTitulos = Direccion.Split(" ")
                    ' A word is added to the first line while that line is at most 80 characters
                    ' before the word is added, so the line can go past 80. For example, 78
                    ' characters plus a 10-letter word and its space give 89, and every later word
                    ' goes to the second line, which has no limit.
                    For i = 0 To AlmTitulos.Length - 1
                        longitud = Len(Recolecta_1)
                        If longitud <= 80 Then
                            Recolecta_1 = Recolecta_1 & AlmTitulos(i) & " "
                        Else
                            Recolecta_2 = Recolecta_2 & AlmTitulos(i) & " "
                        End If
                    Next

                    pdfContByte.SetTextMatrix(60, PosY3)
                    pdfContByte.ShowText(Recolecta_1)

                    ' The second line is printed 10 points lower only when some words overflowed.
                    If Recolecta_2 <> "" Then
                        pdfContByte.SetTextMatrix(60, PosY3 - 10)
                        pdfContByte.ShowText(Recolecta_2)
                    End If

                    '-------------------------------------------------------------------------------------------------------------------------------------
                    '-------------------------------------------------------------------------------------------------------------------------------------
                    cNumeroAux = 0

                    'Honorarios Totales
                    If Not (IsDBNull(drFactLiq.Item("FLhonorarios"))) Then
                        ' The fee row sits 20 points below the concept text. The amount is
                        ' right-aligned at x=355 under ABONOS, the tax at 480 and the withholding
                        ' at 555. The tax is fees × FLiva / 100; for example, 1,000.00 at 21 gives
                        ' 210.00.
                        pdfContByte.SetTextMatrix(60, PosY3 - 20)
                        pdfContByte.ShowText("HONORARIOS")
                        Direccion = Format(drFactLiq.Item("FLhonorarios"), "##,#0.00 €")
                        pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 355, PosY3 - 20, 0)

                        dTemp = (drFactLiq.Item("FLhonorarios") * drFactLiq.Item("FLiva")) / 100
                        Direccion = Format(dTemp, "##,#0.00 €") + " (" & drFactLiq.Item("FLiva") & " %)"
                        pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 480, PosY3 - 20, 0)

                        If Not (IsDBNull(drFactLiq.Item("FLPorcentajeIRPF"))) Then
                            If drFactLiq.Item("FLPorcentajeIRPF") <> 0 Then
                                ' Withholding is computed only when FLPorcentajeIRPF is present
                                ' and non-zero; otherwise cNumeroAux keeps the 0 set before this
                                ' block and nothing is subtracted. For example, 1,000.00 at 15
                                ' gives 150.00, so with 21 percent tax the fees add 1,000 + 210 −
                                ' 150 = 1,060.00.
                                cNumeroAux = (drFactLiq.Item("FLhonorarios") * drFactLiq.Item("FLPorcentajeIRPF")) / 100
                                Direccion = Format(cNumeroAux, "##,#0.00 €") + " (" & drFactLiq.Item("FLPorcentajeIRPF") & " %)"
                                pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 555, PosY3 - 20, 0)
                            End If
                        End If

                        ' The net fees (fees + VAT - withholding), rounded to cents, are added to
                        ' TOTAL ABONOS. They are also the minuend of the final balance.
                        ImporteTotalLiquidacion = Math.Round(ImporteTotalLiquidacion + drFactLiq.Item("FLhonorarios") + dTemp - cNumeroAux, 2)
                    End If

                    ' Concept lines start 40 points below PosY3 (y=400), and each printed concept
                    ' moves the next one down 20 points. Skipped slots leave no gap: if only
                    ' concepts 1 and 3 have amounts, they land at y=400 and y=380. cNumeroAux is
                    ' zeroed here, so the subtraction in each total line below removes nothing.
                    nActual = 20
                    nActual1 = 40
                    cNumeroAux = 0
                    'Conceptos 1,2,3,4 y 5
                    If Not (IsDBNull(drFactLiq.Item("FLConcepto1"))) Then
                        ' A slot is printed and totalled only when its text is not null and its
                        ' amount is non-zero. The amount is right-aligned at x=405 under CARGOS,
                        ' and the tax at 480.
                        If drFactLiq.Item("FLCantidad1") <> 0 Then
                            pdfContByte.SetTextMatrix(60, PosY3 - nActual1)
                            pdfContByte.ShowText(drFactLiq.Item("FLConcepto1"))
                            Direccion = Format(drFactLiq.Item("FLCantidad1"), "##,#0.00 €")
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 405, PosY3 - nActual1, 0)

                            nTotalImporte = (drFactLiq.Item("FLCantidad1") * drFactLiq.Item("FLiva")) / 100
                            Direccion = Format(nTotalImporte, "##,#0.00 €") + " (" & drFactLiq.Item("FLiva") & " %)"
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 480, PosY3 - nActual1, 0)

                            ' The charge plus its tax is added to TOTAL CARGOS without rounding at
                            ' this step. For example, 500.00 at 21 adds 605.00.
                            nCantidadTotal = (nCantidadTotal + drFactLiq.Item("FLCantidad1") + nTotalImporte) - cNumeroAux

                            nActual1 = nActual1 + nActual
                        End If
                    End If

                    ' Slots 2 to 5 repeat the slot 1 steps with their own columns and share
                    ' nActual1, so each printed slot takes the next free line.
                    If Not (IsDBNull(drFactLiq.Item("FLConcepto2"))) Then
                        If drFactLiq.Item("FLCantidad2") <> 0 Then
                            pdfContByte.SetTextMatrix(60, PosY3 - nActual1)
                            pdfContByte.ShowText(drFactLiq.Item("FLConcepto2"))
                            Direccion = Format(drFactLiq.Item("FLCantidad2"), "##,#0.00 €")
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 405, PosY3 - nActual1, 0)

                            nTotalImporte = (drFactLiq.Item("FLCantidad2") * drFactLiq.Item("FLiva")) / 100
                            Direccion = Format(nTotalImporte, "##,#0.00 €") + " (" & drFactLiq.Item("FLiva") & " %)"
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 480, PosY3 - nActual1, 0)

                            nCantidadTotal = (nCantidadTotal + drFactLiq.Item("FLCantidad2") + nTotalImporte) - cNumeroAux

                            nActual1 = nActual1 + nActual
                        End If
                    End If

                    If Not (IsDBNull(drFactLiq.Item("FLConcepto3"))) Then
                        If drFactLiq.Item("FLCantidad3") <> 0 Then
                            pdfContByte.SetTextMatrix(60, PosY3 - nActual1)
                            pdfContByte.ShowText(drFactLiq.Item("FLConcepto3"))
                            Direccion = Format(drFactLiq.Item("FLCantidad3"), "##,#0.00 €")
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 405, PosY3 - nActual1, 0)

                            nTotalImporte = (drFactLiq.Item("FLCantidad3") * drFactLiq.Item("FLiva")) / 100
                            Direccion = Format(nTotalImporte, "##,#0.00 €") + " (" & drFactLiq.Item("FLiva") & " %)"
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 480, PosY3 - nActual1, 0)

                            nCantidadTotal = (nCantidadTotal + drFactLiq.Item("FLCantidad3") + nTotalImporte) - cNumeroAux

                            nActual1 = nActual1 + nActual
                        End If
                    End If

                    If Not (IsDBNull(drFactLiq.Item("FLConcepto4"))) Then
                        If drFactLiq.Item("FLCantidad4") <> 0 Then
                            pdfContByte.SetTextMatrix(60, PosY3 - nActual1)
                            pdfContByte.ShowText(drFactLiq.Item("FLConcepto4"))
                            Direccion = Format(drFactLiq.Item("FLCantidad4"), "##,#0.00 €")
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 405, PosY3 - nActual1, 0)

                            nTotalImporte = (drFactLiq.Item("FLCantidad4") * drFactLiq.Item("FLiva")) / 100
                            Direccion = Format(nTotalImporte, "##,#0.00 €") + " (" & drFactLiq.Item("FLiva") & " %)"
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 480, PosY3 - nActual1, 0)

                            nCantidadTotal = (nCantidadTotal + drFactLiq.Item("FLCantidad4") + nTotalImporte) - cNumeroAux

                            nActual1 = nActual1 + nActual
                        End If
                    End If

                    ' With all five slots printed, the lowest concept line is at y=320, still
                    ' above the totals that start at y=205.
                    If Not (IsDBNull(drFactLiq.Item("FLConcepto5"))) Then
                        If drFactLiq.Item("FLCantidad5") <> 0 Then
                            pdfContByte.SetTextMatrix(60, PosY3 - nActual1)
                            pdfContByte.ShowText(drFactLiq.Item("FLConcepto5"))
                            Direccion = Format(drFactLiq.Item("FLCantidad5"), "##,#0.00 €")
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 405, PosY3 - nActual1, 0)

                            nTotalImporte = (drFactLiq.Item("FLCantidad5") * drFactLiq.Item("FLiva")) / 100
                            Direccion = Format(nTotalImporte, "##,#0.00 €") + " (" & drFactLiq.Item("FLiva") & " %)"
                            pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 480, PosY3 - nActual1, 0)

                            nCantidadTotal = (nCantidadTotal + drFactLiq.Item("FLCantidad5") + nTotalImporte) - cNumeroAux

                            nActual1 = nActual1 + nActual
                        End If
                    End If

                Next


                ' The totals are printed once after all rows, right-aligned at x=555 beside their
                ' labels.
                Direccion = Format(ImporteTotalLiquidacion, "##,#0.00 €")
                pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 555, 205, 0)

                Direccion = Format(nCantidadTotal, "##,#0.00 €")
                pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 555, 190, 0)
                ' Both totals are rounded to cents before subtracting, e.g. 1,060.00 − 605.00 =
                ' 455.00. The result is negative when charges exceed fees.
                dDiferenciaaabonar = Math.Round(ImporteTotalLiquidacion, 2) - Math.Round(nCantidadTotal, 2)
                Direccion = Format(dDiferenciaaabonar, "##,#0.00 €")
                pdfContByte.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Direccion, 555, 160, 0)

                ' The text block opened before the headers must be closed before the document is
                ' closed.
                pdfContByte.EndText()

                ' Closing the document writes the PDF to the file stream, so lOk is set only after
                ' this point, once the file is complete.
                writer.Flush()
                doc.Close()

                writer.Close()
                writer = Nothing
                doc = Nothing
                pdfContByte = Nothing
                lOk = True
            Else
                MsgBox("No se han encontrado facturas con esa clave", vbCritical, "Facturas Liquidación")
            End If
        Catch ex As Exception
            ' On any failure the stream is closed so the file is released, and the error is logged
            ' as Incidencia-84. Because lOk stays False, the partly written file is not opened.
            lOk = False
            If fsFactura IsNot Nothing Then fsFactura.Close()
            funcionesGenerales.AlmacenarERROR("Incidencia-84", ex.Message, "Imprimir_factliquidacion_v1", False)
        End Try

        If lOk = True Then
            Try
                ' The PDF is opened by starting its file path. A failure here does not affect the
                ' file already written and is logged separately as Incidencia-85.
                System.Diagnostics.Process.Start(Fichero)
            Catch ex As Exception
                funcionesGenerales.AlmacenarERROR("Incidencia-85", ex.Message, "Imprimir_factliquidacion_v1", False)
            End Try
        End If
    End Sub

End Module

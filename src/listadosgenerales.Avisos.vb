' Builds a one-page PDF billing notice from the rows of a caller-supplied query, drawing text with
' iTextSharp at fixed coordinates over a scaled template image, and then optionally opens the
' file. The issuer block comes from global settings chosen by EMPRESA. The recipient, works and
' contract blocks are looked up once, from the first row. Every row then adds one concept line
' with its amount, tax and line total. Running sums kept across that loop feed the footer
' subtotal, tax, IRPF withholding and grand total. Free-flowing texts (works type, payment method,
' data-protection notice) are laid out last with a shared ColumnText.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data
Imports System.Data.SqlClient

Partial Module listadosgenerales


    ''' <summary>
    ''' The query in vSQL must return CodColegiado, FVCCliente, NumFactCompleto, NumFact, Fecha,
    ''' NumContrato, Concepto, Importe, iva and IRPF. vSQL is ByVal and is reused below for the
    ''' lookup queries, so the caller's string is unaffected. An empty FicheroDestino_Final writes
    ''' to a new temporary file. LanzarFichero is forced to False on any error, so a failed PDF is
    ''' never opened.
    ''' </summary>
    Public Sub imprimir_AVISOS_v1(ByVal vSQL As String, ByVal ArchivoPlantilla As String, Optional ByVal EMPRESA As String = "COAAT", Optional ByVal FicheroDestino_Final As String = "", Optional ByVal LanzarFichero As Boolean = True)

        ' #####################################################################################
        ' #########################     PARA releases < 5     #################################

        Dim NombreColegio As String
        Dim CifColegio As String
        Dim DireccioncColegio As String
        Dim PoblacionColegio As String
        Dim CPColegio As String
        Dim ProvinciaColegio As String

        Dim Ftemp_Factura As String
        Dim FFDOX As String
        Dim RET As Integer
        Dim IRPF As Single = 0
        Dim CuotaIRPF As Single = 0
        Dim HayTitulo As Boolean = False
        Dim CodExp_Aux As String
        Dim Titulo As String
        Dim Trabajo As String

        Dim EMITIDO_POR As String = "EMITIDO POR:"
        Dim EMITIDO_A As String = "EMITIDO A:"

        Dim TextoIRPF As String

        Dim p1 As Long
        Dim Nombre As String

        ' Output path: the caller's file when given, otherwise a fresh temporary .pdf.
        If FicheroDestino_Final <> "" Then
            Ftemp_Factura = FicheroDestino_Final
        Else
            Ftemp_Factura = NuevoFicheroTemporal("pdf")
        End If

        Dim Subtotal As Double = 0
        Dim Iva As Double = 0
        Dim TotalFactura As Double = 0
        Dim fs As System.IO.FileStream = Nothing

        Try
            ' recojo datos de la empresa.
            If EMPRESA = "COAAT" Then
                NombreColegio = G_NombreColegio
                CifColegio = G_CIFColegio
                DireccioncColegio = G_DireccionColegio
                PoblacionColegio = G_PoblacionColegio
                ' The postal code and province share one printed line, e.g. "(12345) PROVINCE".
                CPColegio = "(" & G_CPColegio & ") " & G_ProvinciaColegio
            Else
                NombreColegio = G_NombreColegio2
                CifColegio = G_CIFColegio2
                DireccioncColegio = G_DireccionColegio2
                PoblacionColegio = G_PoblacionColegio2
                CPColegio = "(" & G_CPColegio2 & ") " & G_ProvinciaColegio2
            End If

            ' All text below is placed by absolute coordinates, so the 72-point margins do not
            ' move any of it. On a LETTER page of 612 x 792 points, y counts up from the bottom
            ' edge.
            Dim document As New Document(PageSize.LETTER, 72, 72, 72, 72)

            Dim writer As iTextSharp.text.pdf.PdfWriter
            ' FileMode.Create overwrites an existing file, and FileShare.None locks it. If the
            ' target is still held open elsewhere, this throws and the Catch logs the error and
            ' skips launching.
            fs = New System.IO.FileStream(Ftemp_Factura, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            writer = iTextSharp.text.pdf.PdfWriter.GetInstance(document, fs)

            Dim imagen As iTextSharp.text.Image

            ' The document must be open before the image is added or anything is drawn through
            ' DirectContent.
            document.Open()

            ' The template path is plain concatenation with no separator added, so
            ' G_PathReportsNET must end in one or ArchivoPlantilla must start with one.
            imagen = iTextSharp.text.Image.GetInstance(G_PathReportsNET & ArchivoPlantilla)
            imagen.SetAbsolutePosition(40%, 0%) ' ponemos la imagen donde cabe entera (hay posiciones arriba y a la derecha que no imprime)
            imagen.ScalePercent(24.8F) ' reducimos la imagen para que se ajuste.

            document.Add(imagen)

            ' DirectContent draws on top of the page at absolute positions. This lets every label
            ' be placed by coordinates over the template image.
            Dim cb As PdfContentByte = writer.DirectContent
            Dim fuente_helvetica As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
            Dim fuente_helvetica_bold As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA_BOLD, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)

            ' Holds the recipient's fields in slots 0 to 6, in the order code, name, address,
            ' town, postcode, province and tax ID; slot 7 is not filled.
            Dim Lineas_Cab_Fin(7) As String

            ' One ColumnText serves three later blocks. Each SetSimpleColumn resets the box before
            ' its Go.
            Dim ct As ColumnText = New ColumnText(cb)

            Dim tabla_lectura As New DataTable
            Dim tabla_lecturatemp As New DataTable
            Dim tabla_lecturatemp1 As New DataTable

            Dim cmd As SqlCommand
            Dim cmdtemp As SqlCommand

            tabla_lectura.TableName = "tablalectura"

            cmd = New SqlCommand(vSQL, cn)
            ' The whole result set is loaded into memory before any drawing. The first row decides
            ' the header blocks.
            tabla_lectura.Load(cmd.ExecuteReader)

            ' This text block stays open until EndText, after all totals are drawn. ColumnText
            ' output must come after EndText.
            cb.BeginText()
            cb.SetFontAndSize(fuente_helvetica_bold, 8)
            cb.SetTextMatrix(60, 673)
            cb.ShowText(EMITIDO_POR)
            cb.SetTextMatrix(330, 673)
            cb.ShowText(EMITIDO_A)

            Dim Parte1 As String = ""
            Dim Parte2 As String = ""
            Dim arReader1 As String()
            Dim j As Integer

            arReader1 = NombreColegio.Split(" ".ToCharArray())
            For j = 0 To arReader1.Length - 1
                If j <= 5 Then
                    Parte1 = Parte1 + arReader1(j) + " "
                Else
                    Parte2 = Parte2 + arReader1(j) + " "
                End If
            Next


            cb.SetTextMatrix(60, 653)
            cb.ShowText(Parte1)
            cb.SetTextMatrix(60, 643)
            cb.ShowText(Parte2)

            cb.SetFontAndSize(fuente_helvetica, 8)
            cb.SetTextMatrix(60, 633)
            cb.ShowText(CifColegio)
            cb.SetTextMatrix(60, 623)
            cb.ShowText(DireccioncColegio)
            cb.SetTextMatrix(60, 613)
            cb.ShowText(PoblacionColegio)
            cb.SetTextMatrix(60, 603)
            cb.ShowText(CPColegio)


            ' Datos de cuerpo
            cb.SetFontAndSize(fuente_helvetica, 8)
            ' Column headings. Their x values line up with the right-aligned figures drawn per row
            ' at 390, 460, 505 and 555.
            cb.SetTextMatrix(60, 460) : cb.ShowText("CONCEPTOS")
            cb.SetTextMatrix(360, 460) : cb.ShowText("IMPORTE")
            ' Prefix "TE" only switches the labels to IGIC. The tax is computed the same way from
            ' the iva column.
            cb.SetTextMatrix(440, 460) : If G_ProvinciaColegio_Prefijo = "TE" Then cb.ShowText("%IGIC") Else cb.ShowText("%IVA")
            cb.SetTextMatrix(485, 460) : If G_ProvinciaColegio_Prefijo = "TE" Then cb.ShowText("IGIC") Else cb.ShowText("IVA")
            cb.SetTextMatrix(530, 460) : cb.ShowText("TOTAL")


            ' Datos del pie
            cb.SetFontAndSize(fuente_helvetica_bold, 12)
            cb.SetTextMatrix(60, 200)
            cb.SetTextMatrix(410, 205)
            cb.SetFontAndSize(fuente_helvetica_bold, 8)
            ' Footer labels sit at x 410 with y 205, 190 and 160. The IRPF label at 175 is drawn
            ' after its rate is known.
            cb.ShowText("SUBTOTAL:")
            cb.SetTextMatrix(410, 190)
            If G_ProvinciaColegio_Prefijo = "TE" Then cb.ShowText("IGIC:") Else cb.ShowText("IVA:")
            cb.SetTextMatrix(410, 160)
            cb.ShowText("TOTAL:")
            cb.SetFontAndSize(fuente_helvetica, 8)


            Dim TotalIVA As Double = 0
            Dim TotalSub As Double = 0
            ' colpos is the baseline for the owners and colegiados lines. It starts at 505 and
            ' drops 10 after each, matching the "Propietario:" and "Colegiados:" labels at 505 and
            ' 495.
            Dim colpos As Integer = 505
            ' colpos1 is the baseline of the current concept line. It drops 25 per row, leaving
            ' room for a wrapped second line at colpos1 - 10. With no page break, the tenth row
            ' sits at y 215, just above SUBTOTAL at 205.
            Dim colpos1 As Integer = 440
            Dim salto As Integer
            Dim DouImporte As Double
            Dim DouIVAImp As Double
            Dim importe As String
            Dim TextoDatosCliente As String
            ' tipo1 is 1 only for the first row and is cleared at the end of each pass, so the
            ' recipient, contract and participant lookups run once.
            Dim tipo1 As Integer = 1

            salto = 0
            For Each row As DataRow In tabla_lectura.Rows

                If tipo1 = 1 Then
                    ' ####################### imprimo datos cliente ############################
                    vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@Codigo"
                    Dim CodigoBuscado As Object = row("CodColegiado")
                    ' A non-null, non-zero FVCCliente switches the recipient to that client. The
                    ' comparison is late-bound on an Object value.
                    If Not IsDBNull(row("FVCCliente")) Then
                        If row("FVCCliente") <> 0 Then
                            vSQL = "SELECT *,CCliente as Codigo,Localidad as Poblacion FROM CLIENTES WHERE CCliente =@Codigo"
                            CodigoBuscado = row("FVCCliente")
                        End If
                    End If

                    tabla_lecturatemp.TableName = "tablalecturatemp"
                    cmdtemp = New SqlCommand(vSQL, cn)
                    cmdtemp.Parameters.AddWithValue("@Codigo", CodigoBuscado)
                    tabla_lecturatemp.Load(cmdtemp.ExecuteReader)

                    ' Every returned row is drawn at the same coordinates, so several matches
                    ' overprint each other. No match leaves the recipient block blank.
                    For Each rowtemp As DataRow In tabla_lecturatemp.Rows

                        cb.SetFontAndSize(fuente_helvetica, 8)

                        If Not IsDBNull(rowtemp("Codigo")) Then
                            Lineas_Cab_Fin(0) = rowtemp("Codigo")
                        Else
                            Lineas_Cab_Fin(0) = ""
                        End If
                        If Not IsDBNull(rowtemp("Nombre")) Then
                            Lineas_Cab_Fin(1) = rowtemp("Nombre")
                        Else
                            Lineas_Cab_Fin(1) = ""
                        End If
                        If Not IsDBNull(rowtemp("Direccion")) Then
                            Lineas_Cab_Fin(2) = rowtemp("Direccion")
                        Else
                            Lineas_Cab_Fin(2) = ""
                        End If
                        If Not IsDBNull(rowtemp("Poblacion")) Then
                            Lineas_Cab_Fin(3) = rowtemp("Poblacion")
                        Else
                            Lineas_Cab_Fin(3) = ""
                        End If
                        If Not IsDBNull(rowtemp("CP")) Then
                            Lineas_Cab_Fin(4) = rowtemp("CP")
                        Else
                            Lineas_Cab_Fin(4) = ""
                        End If
                        If Not IsDBNull(rowtemp("Provincia")) Then
                            Lineas_Cab_Fin(5) = rowtemp("Provincia")
                        Else
                            Lineas_Cab_Fin(5) = ""
                        End If
                        If Not IsDBNull(rowtemp("DNI")) Then
                            Lineas_Cab_Fin(6) = rowtemp("DNI")
                        Else
                            Lineas_Cab_Fin(6) = ""
                        End If


                        ' The code prefixes the name, e.g. "(123) NAME SURNAME". It is then split
                        ' six words to the first line like the issuer name.
                        TextoDatosCliente = "(" & Lineas_Cab_Fin(0) & ") " & Lineas_Cab_Fin(1)

                        Parte1 = ""
                        Parte2 = ""
                        arReader1 = TextoDatosCliente.Split(" ".ToCharArray())
                        For j = 0 To arReader1.Length - 1
                            If j <= 5 Then
                                Parte1 = Parte1 + arReader1(j) + " "
                            Else
                                Parte2 = Parte2 + arReader1(j) + " "
                            End If
                        Next

                        cb.SetFontAndSize(fuente_helvetica_bold, 8)
                        cb.SetTextMatrix(330, 653)
                        cb.ShowText(Parte1)
                        cb.SetTextMatrix(330, 643)
                        cb.ShowText(Parte2)
                        cb.SetFontAndSize(fuente_helvetica, 8)
                        cb.SetTextMatrix(330, 633)
                        cb.ShowText(Lineas_Cab_Fin(2))
                        cb.SetTextMatrix(330, 623)
                        cb.ShowText(Lineas_Cab_Fin(3))
                        cb.SetTextMatrix(330, 613)
                        TextoDatosCliente = "CP (" & Lineas_Cab_Fin(4) & ") " & Lineas_Cab_Fin(5)
                        cb.ShowText(TextoDatosCliente)
                        cb.SetTextMatrix(330, 603)
                        TextoDatosCliente = "DNI/CIF: " & Lineas_Cab_Fin(6)
                        cb.ShowText(TextoDatosCliente)

                    Next rowtemp


                    ' ####################### imprimo datos expediente y obra ############################
                    cb.SetTextMatrix(60, 560)
                    ' NumFactCompleto and NumFact are joined with no separator.
                    TextoDatosCliente = "AVISO Nº " & row("NumFactCompleto") & row("NumFact")
                    cb.ShowText(TextoDatosCliente)
                    cb.SetTextMatrix(220, 560)
                    TextoDatosCliente = "FECHA: " & row("Fecha")
                    cb.ShowText(TextoDatosCliente)

                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@NumContrato"

                    ' A new table is used because DataTable.Load into a table that already has
                    ' rows adds to them rather than replacing them.
                    tabla_lecturatemp = Nothing
                    tabla_lecturatemp = New DataTable

                    tabla_lecturatemp.TableName = "tablalecturatemp"
                    cmdtemp = New SqlCommand(vSQL, cn)
                    cmdtemp.Parameters.AddWithValue("@NumContrato", row("NumContrato"))
                    tabla_lecturatemp.Load(cmdtemp.ExecuteReader)

                    ' CodExp_Aux keeps the expediente code for the payment reference printed
                    ' further down. Titulo is only stored here and drawn later as a wrapped
                    ' column. HayTitulo turns on once any contract row exists.
                    For Each rowtemp As DataRow In tabla_lecturatemp.Rows

                        cb.SetTextMatrix(450, 548)
                        TextoDatosCliente = "Cod Expediente: "
                        If Not IsDBNull(rowtemp("CodExpediente")) Then
                            TextoDatosCliente = TextoDatosCliente & rowtemp("CodExpediente")
                            CodExp_Aux = rowtemp("CodExpediente")
                        End If
                        cb.ShowText(TextoDatosCliente)

                        TextoDatosCliente = ""
                        If Not IsDBNull(rowtemp("ClaseTrabajo")) Then
                            TextoDatosCliente = rowtemp("ClaseTrabajo")
                        End If
                        Titulo = TextoDatosCliente

                        cb.SetTextMatrix(465, 535)
                        TextoDatosCliente = "Presupuesto: "
                        If Not IsDBNull(rowtemp("Presupuesto")) Then
                            ' Formatting uses the current culture's separators, e.g. 12345.5 as
                            ' "12.345,50 €" under a Spanish culture.
                            TextoDatosCliente = TextoDatosCliente & Format(rowtemp("Presupuesto"), "##,##0.00 €")
                        End If
                        cb.ShowText(TextoDatosCliente)

                        cb.SetTextMatrix(125, 515)
                        TextoDatosCliente = ""
                        If Not IsDBNull(rowtemp("Emplazamiento")) Then
                            TextoDatosCliente = rowtemp("Emplazamiento")
                        End If
                        cb.ShowText(TextoDatosCliente)

                        HayTitulo = True
                    Next rowtemp

                    ' The works labels and the owner and colegiado lookups run only when the
                    ' contract was found.
                    If HayTitulo = True Then
                        cb.SetTextMatrix(60, 548)
                        cb.ShowText("DATOS IDENTIFICATIVOS DE LA OBRA")

                        cb.SetTextMatrix(60, 535)
                        cb.ShowText("Tipo de Obra:")
                        cb.SetTextMatrix(60, 515)
                        cb.ShowText("Emplazamiento:")
                        cb.SetTextMatrix(60, 505)
                        cb.ShowText("Propietario:")
                        cb.SetTextMatrix(60, 495)
                        cb.ShowText("Colegiados:")

                        ' Ahora saco los propietarios.
                        vSQL = "SELECT PROPIETARIOS.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CONTRATADOPOR.CPorContrato =@NumContrato AND CONTRATADOPOR.CPorPropietario= PROPIETARIOS.CodPropietario"
                        tabla_lecturatemp = Nothing
                        tabla_lecturatemp = New DataTable

                        tabla_lecturatemp.TableName = "tablalecturatemp"
                        cmdtemp = New SqlCommand(vSQL, cn)
                        cmdtemp.Parameters.AddWithValue("@NumContrato", row("NumContrato"))
                        tabla_lecturatemp.Load(cmdtemp.ExecuteReader)

                        Dim i_aux As Integer
                        i_aux = 1

                        Dim Signo As String = ""

                        Trabajo = ""

                        For Each rowtemp As DataRow In tabla_lecturatemp.Rows

                            ' The first three names are joined with " y ", e.g. "A y B y C". Each
                            ' row after the third appends " y otros ..." instead of a name, so
                            ' four owners print "A y B y C y otros ...".
                            If i_aux <= 3 Then

                                Trabajo = Trabajo + Signo

                                If Not IsDBNull(rowtemp("Cif")) Then
                                    ' Each entry reads as tax ID, dash, name, e.g. "B12345678 -
                                    ' NAME". A null Cif leaves just the name.
                                    Trabajo = Trabajo + Trim(rowtemp("Cif")) + " - "
                                End If

                                If Not IsDBNull(rowtemp("Nombre")) Then
                                    Trabajo = Trabajo + Trim(rowtemp("Nombre"))
                                End If

                            Else
                                Trabajo = Trabajo + " y otros ..."
                            End If

                            Signo = " y "
                            i_aux = i_aux + 1

                        Next rowtemp

                        ' The list is drawn as one unwrapped line at colpos.
                        cb.SetTextMatrix(125, colpos)
                        cb.ShowText(Trabajo)
                        Trabajo = ""
                        colpos = colpos - 10

                        ' The same joining rules apply to the colegiados. They print 10 points
                        ' below the owners.
                        vSQL = "SELECT COLEGIADOS.CCOLEGIADOOFICIAL, COLEGIADOS.NOMBRE FROM COLEGIADOS, CONTRATOSCOLEGIADOS WHERE CONTRATOSCOLEGIADOS.CNCONTRATO =@NumContrato AND CONTRATOSCOLEGIADOS.CCCOLEGIADO= COLEGIADOS.CCOLEGIADO"

                        tabla_lecturatemp = Nothing
                        tabla_lecturatemp = New DataTable

                        tabla_lecturatemp.TableName = "tablalecturatemp"
                        cmdtemp = New SqlCommand(vSQL, cn)
                        cmdtemp.Parameters.AddWithValue("@NumContrato", row("NumContrato"))
                        tabla_lecturatemp.Load(cmdtemp.ExecuteReader)

                        i_aux = 1

                        Signo = ""
                        Trabajo = ""

                        For Each rowtemp As DataRow In tabla_lecturatemp.Rows

                            If i_aux <= 3 Then

                                Trabajo = Trabajo + Signo

                                If Not IsDBNull(rowtemp("CCOLEGIADOOFICIAL")) Then
                                    Trabajo = Trabajo + Trim(rowtemp("CCOLEGIADOOFICIAL")) + " - "
                                End If

                                If Not IsDBNull(rowtemp("Nombre")) Then
                                    Trabajo = Trabajo + Trim(rowtemp("Nombre"))
                                End If

                            Else
                                Trabajo = Trabajo + " y otros ..."
                            End If

                            Signo = " y "
                            i_aux = i_aux + 1

                        Next rowtemp

                        cb.SetTextMatrix(125, colpos)
                        cb.ShowText(Trabajo)
                        Trabajo = ""
                        colpos = colpos - 10
                    End If

                End If


                ' ####################### imprimo las partidas de la factura ############################
                Dim Concepto2 As String
                ' Words are added to the first line while it is at most 50 characters long before
                ' the addition, so it can end one word past 50. For example, at 48 characters a
                ' 10-letter word still goes on and the line reaches 59. After that, every
                ' remaining word goes to the second line, which has no limit.
                Concepto2 = row("Concepto")

                Parte1 = ""
                Parte2 = ""
                arReader1 = Concepto2.Split(" ".ToCharArray())
                For j = 0 To arReader1.Length - 1
                    p1 = Len(Parte1)
                    If p1 <= 50 Then
                        Parte1 = Parte1 + arReader1(j) + " "
                    Else
                        Parte2 = Parte2 + arReader1(j) + " "
                    End If
                Next
                cb.SetTextMatrix(60, colpos1) : cb.ShowText(Parte1)
                If Parte2 <> "" Then
                    cb.SetTextMatrix(60, colpos1 - 10) : cb.ShowText(Parte2)
                End If

                ' Math.Round with two digits rounds midpoints to even by default. The Format calls
                ' below round them away from zero.
                Subtotal = Subtotal + Math.Round(row("Importe"), 2)

                ' Tax is rounded per line, half away from zero as in the total below, so the footer
                ' tax is the sum of the rounded line taxes, not the tax on the subtotal. For example,
                ' three lines of 0.07 at 21% give 0.01 each, 0.03 in all, while 0.21 gives 0.04.
                Iva = Iva + CDbl(Format((row("Importe") * row("iva")) / 100, "0.00"))

                ' The grand total is built per line from the rounded amount plus the rounded tax.
                ' It does not reuse Subtotal or Iva, and IRPF is taken off after the loop.
                TotalFactura = TotalFactura + CDbl(Format(row("Importe"), "0.00")) + CDbl(Format((row("Importe") * row("iva")) / 100, "0.00"))

                ' A zero-amount row prints only its concept. It shows no figures and leaves IRPF
                ' unchanged.
                If row("Importe") = 0 Then
                    importe = ""
                    cb.SetTextMatrix(360, colpos1) : cb.ShowText(importe)
                Else
                    importe = Format(row("Importe"), "##,#0.00 €")
                    ' Alignment 2 is right alignment, so 390, 460, 505 and 555 are the right edges
                    ' of the amount, rate, tax and total columns.
                    cb.ShowTextAligned(2, importe, 390, colpos1, 0)
                    importe = row("iva") & " %"
                    cb.ShowTextAligned(2, importe, 460, colpos1, 0)

                    ' The per-line tax shown here is unrounded; Format only rounds it for display.
                    ' The footer tax instead sums the per-line rounded values.
                    DouIVAImp = (row("Importe") * row("iva")) / 100
                    TotalIVA = TotalIVA + DouIVAImp
                    importe = Format(CDbl(DouIVAImp), "##,#0.00 €")

                    cb.ShowTextAligned(2, importe, 505, colpos1, 0)
                    DouImporte = row("Importe") + DouIVAImp
                    importe = Format(CDbl(DouImporte), "##,#0.00 €")
                    cb.ShowTextAligned(2, importe, 555, colpos1, 0)

                    TotalSub = TotalSub + row("Importe")

                    ' Each non-zero row overwrites the rate, so the footer applies the last such
                    ' row's IRPF to the whole subtotal.
                    IRPF = row("IRPF")

                End If

                colpos1 = colpos1 - 25

                salto = salto + 1
                tipo1 = 0

            Next

            ' ####################### pie de factura ############################
            DouImporte = 0
            importe = Format(CDbl(Subtotal), "##,#0.00 €")
            cb.ShowTextAligned(2, importe, 555, 205, 0)
            importe = Format(CDbl(Iva), "##,#0.00 €")
            cb.ShowTextAligned(2, importe, 555, 190, 0)

            ' Withholding is taken on the subtotal only. For example, 1000.00 at 15% gives 150.00,
            ' and the result is stored as a Single.
            CuotaIRPF = Math.Round(Subtotal * IRPF / 100, 2)
            importe = Format(CuotaIRPF, "##,#0.00 €")
            cb.ShowTextAligned(2, importe, 555, 175, 0)

            ' TOTAL FACTURA.
            TotalFactura = TotalFactura - CuotaIRPF

            ' For example, one line of 100.00 at 21% with IRPF 15 gives 100.00 + 21.00 - 15.00 =
            ' 106.00.
            importe = Format(CDbl(Math.Round(TotalFactura, 2)), "##,#0.00 €")
            cb.ShowTextAligned(2, importe, 555, 160, 0)

            cb.SetFontAndSize(fuente_helvetica_bold, 8)
            ' The label carries the rate, e.g. "IRPF (15%):", left-aligned (alignment 0) at x 410
            ' on the 175 baseline.
            importe = "IRPF (" & IRPF & "%):"
            cb.ShowTextAligned(0, importe, 410, 175, 0)

            ' The text block must be closed here, before the ColumnText calls below write to the
            ' same content.
            cb.EndText()

            ' tipo de obra
            If Trim(Titulo) <> "" Then

                ' The title is cut to 130 characters plus "..." to keep it inside the column box.
                If Len(Titulo) > 130 Then
                    Titulo = Left(Titulo, 130) & "..."
                End If
                ' The works type wraps with 10-point leading between x 125 and 455. Its vertical
                ' limits are 547 and 170.
                ct.SetSimpleColumn(New Phrase(New Chunk(Titulo, FontFactory.GetFont("Helvetica", 8, Font.NORMAL))), 125, 547, 455, 170, 10, Element.ALIGN_LEFT)
                ct.Go()
            End If


            Dim FormaPago As String
            ' 2020-01-29. NUEVA FORMA DE PAGO.
            FormaPago = "Forma de pago a través de Transferencia"


            ' Matching is exact after upper-casing, so a province stored with accents or other
            ' spelling falls through to the default text.
            Select Case UCase(G_ProvinciaColegio)
                Case "ALBACETE"
                    FormaPago = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & vbNewLine &
                        "BANCO SABADELL ES00-0000-0000-0000-0000-0001"
                Case "ASTURIAS"
                    FormaPago = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & vbNewLine &
                        "LIBERBANK: ES00-0000-0000-0000-0000-0002"
                Case "BURGOS"
                    FormaPago = "El pago de este aviso de factura podrá efectuarse de lunes a viernes en este Colegio a través de ingreso o transferencia bancaria en algunas de las siguientes cuentas: LA CAIXA(ES00-0000-0000-00-0000000003) o BANCO SABADELL ATLÁNTICO (ES00-0000-0000-0000-0000-0004) indicando el número de expediente."
                Case "CACERES"
                    FormaPago = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & vbNewLine &
                        "LIBERBANK ES00-0000-0000-00-0000000005"
                Case "CORDOBA"
                    ' The leading newline starts the options below the "FORMA DE PAGO:" prefix.
                    ' CodExp_Aux from the contract lookup is inserted as the payment reference.
                    FormaPago = vbNewLine &
                        "A) En nuestras oficinas mediante cheque debidamente conformado y presentación de este escrito." & vbNewLine &
                        "B) En nuestras cuentas, haciendo constar la referencia " & CodExp_Aux & " y entregándonos copia del resguardo:" & vbNewLine &
                        "     ES00 0000 0000 00 0000000006 de BBK Bank Cajasur S.A.U. de Córdoba" & vbNewLine &
                        "     ES00 0000 0000 00 0000000007 de Banco Popular Español, S.A. de Córdoba"
                Case "CUENCA"
                    FormaPago = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & vbNewLine &
                        "CAJA RURAL DE CASTILLA-LA MANCHA ES00-0000-0000-0000-0000-0008"
                Case "LA RIOJA"
                    FormaPago = "Transferencia a Bankia: ES00-0000-0000-0000-0000-0009" & vbNewLine &
                        "Transferencia a Caja Rural de Navarra: ES00-0000-0000-0000-0000-0010"
            End Select


            If Trim(FormaPago) <> "" Then
                ' This case gets a box 455 points wide and 110 tall for its five lines. Every
                ' other case gets x 45 to 380 and y 170 to 220, left of the footer totals at x
                ' 410. Font style 1 is bold.
                Select Case UCase(G_ProvinciaColegio)
                    Case "CORDOBA"
                        ct.SetSimpleColumn(New Phrase(New Chunk("FORMA DE PAGO: " & FormaPago, FontFactory.GetFont("Helvetica", 8, 1))), 45, 280, 500, 170, 10, Element.ALIGN_LEFT)
                    Case Else
                        ct.SetSimpleColumn(New Phrase(New Chunk("FORMA DE PAGO: " & FormaPago, FontFactory.GetFont("Helvetica", 8, 1))), 45, 220, 380, 170, 10, Element.ALIGN_LEFT)
                End Select
                ct.Go()
            End If

            Dim RGPD_Texto As String = ""

            ' Both an empty result and the literal "NULL" mean no notice is printed.
            RGPD_Texto = FBuscarTexto("RGPD_Factura_Colegio", "cn")

            If RGPD_Texto <> "NULL" And RGPD_Texto <> "" Then
                ' The % suffix makes these Single literals. The notice is justified in a strip
                ' from x 40 to 570 and y 5 to 70 at the foot of the page, with 8-point leading.
                ct.SetSimpleColumn(New Phrase(New Chunk(RGPD_Texto, FontFactory.GetFont("Helvetica", 8, 0))), 40%, 70%, 570%, 5%, 8, Element.ALIGN_JUSTIFIED)
                ct.Go()
            End If

            ' document.Close writes the end of the PDF. fs is not closed explicitly here because
            ' iTextSharp's writer closes its stream with the document by default.
            writer.Flush()
            document.Close()

            'cerramos y liberamos las variables del fichero
            writer.Close()
            writer = Nothing
            document = Nothing
            cb = Nothing

        Catch ex As Exception
            ' On any failure, the error is logged and launching is cancelled. The stream is closed
            ' so the file is not left locked, but a partial file may remain at Ftemp_Factura.
            AlmacenarERROR("Incidencia-242-1", ex.Message, "Imprimir_Aviso_v1", False)
            LanzarFichero = False
            If fs IsNot Nothing Then fs.Close()
        End Try


        Try

            'lanzamos el pdf
            If LanzarFichero = True Then Process.Start(Ftemp_Factura)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-36", ex.Message, "Imprimir_factura_v1", False)
        End Try

    End Sub

End Module

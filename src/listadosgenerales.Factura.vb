' Builds a one-page invoice, receipt or proforma PDF with iTextSharp by drawing text at fixed
' coordinates over a background template image, then opens the file unless told not to. The
' caller's query supplies the invoice lines. The first line of the loop also triggers lookups of
' payment records, the client or colegiado, the contract and its owners, and these fill the header
' fields. Every line adds to running totals that are printed after the loop. Plain text is drawn
' on the direct content between BeginText and EndText. Wrapped blocks (issuer name, work type,
' owners, payment terms, notes, privacy footer) are collected into variables during the loop and
' laid out with ColumnText only after EndText.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math


Partial Module listadosgenerales


    'Funcion que imprime las facturas.
    Public Sub imprimir_factura_v1(ByVal vSQL As String, ByVal ArchivoPlantilla As String, ByVal Empresa As String, ByVal tablafactura As String, ByVal numfact As Integer, Optional FicheroDestino_Final As String = "", Optional Imprimir As Boolean = True)


        ' Becomes True once a contract row is found, and stays True; it gates the work-data labels
        ' and the owner query.
        Dim Impcontrato As Boolean

        ' empres and i_empre are the two column headings, and p_fa is the PDF path that is
        ' written, optionally copied and then opened.
        Dim empres, i_empre, p_fa As String
        ' c_cliente collects the client code (prefixed "c" for CLIENTES) for the Huesca copy name.
        ' concepto_recargo holds a pending surcharge concept and also controls whether the header
        ' block runs. The other four are gathered in the loop and drawn as wrapped columns at the
        ' end.
        Dim c_cliente, concepto_recargo, nombre_emisor, observaciones, p_cliente, m_prove As String

        ' imp_irpf ends up holding the IRPF percentage of the last priced line. imp_iva is later
        ' loaded with the IRPF amount withheld, not with VAT.
        Dim imp_irpf As Single
        Dim imp_iva As Single
        Dim imp_recargo As Double
        imp_irpf = 0
        imp_iva = 0

        Impcontrato = False
        c_cliente = ""
        nombre_emisor = ""
        observaciones = ""
        p_cliente = ""
        m_prove = ""
        concepto_recargo = ""

        Dim Log As String
        ' "NULL" serves as the empty marker; the privacy footer is drawn only when Log holds
        ' something other than "NULL" or "".
        Log = "NULL"

        Dim ClaveRGPD As String
        Dim Nombre_Colegio As String
        Dim CIF_Colegio As String
        Dim Direccion_Colegio As String
        Dim Poblacion_Colegio As String
        Dim CPProv_Colegio As String

        'RGPD --------------------------------------------------------

        If tablafactura.StartsWith("FACTMUSAAT") = True Or tablafactura.StartsWith("MUSAATZ") = True Or tablafactura.StartsWith("MUSAATA") = True Or tablafactura.StartsWith("MUSAATE") = True Or tablafactura.StartsWith("FACTMUSAATABONOS") = True Or tablafactura.StartsWith("MUSAATPP") = True Or tablafactura.StartsWith("MUSAATPR") = True Or tablafactura.StartsWith("RECIBOS") = True Or tablafactura.StartsWith("PROFORMA") = True Then
            ' Tables whose names start with any of these prefixes get the masculine "EMITIDO"
            ' labels; every other table gets the invoice wording.
            empres = "EMITIDO POR:"
        Else
            empres = "EMITIDA POR:"
        End If

        ' Uses the same prefix list as the block above, so the two headings always switch
        ' together.
        If tablafactura.StartsWith("FACTMUSAAT") = True Or tablafactura.StartsWith("MUSAATZ") = True Or tablafactura.StartsWith("MUSAATA") = True Or tablafactura.StartsWith("MUSAATE") = True Or tablafactura.StartsWith("FACTMUSAATABONOS") = True Or tablafactura.StartsWith("MUSAATPP") = True Or tablafactura.StartsWith("MUSAATPR") = True Or tablafactura.StartsWith("RECIBOS") = True Or tablafactura.StartsWith("PROFORMA") = True Then
            i_empre = "EMITIDO A:"
        Else
            i_empre = "FACTURADA A:"
        End If

        ' An empty destination means the PDF goes to a fresh temporary file obtained from
        ' NuevoFicheroTemporal.
        If Not FicheroDestino_Final = "" Then
            p_fa = FicheroDestino_Final
        Else
            p_fa = NuevoFicheroTemporal("pdf")
        End If


        Dim formapago As String
        ' Totals: impbase sums line amounts, impiva sums per-line tax rounded to cents, and
        ' imptotal sums base plus tax (plus any surcharge) before IRPF is subtracted.
        Dim imptotal As Double
        Dim impbase As Double
        Dim impiva As Double


        ' oDt holds the invoice lines and oDt2 the payment records. auxDt is reused for client,
        ' contract and owner lookups and is replaced before each reuse, because DataTable.Load
        ' merges into rows already present.
        Dim oDt As DataTable
        Dim oDt2 As DataTable
        Dim auxDt As DataTable
        Dim oComm As SqlClient.SqlCommand


        impbase = 0
        impiva = 0
        imptotal = 0

        Dim pdfCB As PdfContentByte
        Dim doc As Document
        Dim pdfWrt As PdfWriter
        ' Starts as Nothing so the Catch block closes the stream only if it was actually opened.
        Dim fsPdf As FileStream = Nothing
        Dim colText As ColumnText

        Dim bf As BaseFont
        Dim bfb As BaseFont

        Dim n_parte1 As String
        Dim linea1, linea2 As String
        Dim parrafos() As String
        Dim indice As Integer
        ' envio is the length of linea1 before the next word is added, and linsubcat is the fixed
        ' baseline for the surcharge row.
        Dim envio As Long
        Dim linsubcat As Long

        Try
            ' Empresa is compared in upper case and selects one of three issuer identities plus
            ' the text key for the privacy footer. Any other value leaves these strings
            ' unassigned.
            Select Case UCase(Empresa)
                Case "COAAT"
                    Nombre_Colegio = variables.G_NombreColegio
                    CIF_Colegio = variables.G_CIFColegio
                    Direccion_Colegio = variables.G_DireccionColegio
                    Poblacion_Colegio = variables.G_PoblacionColegio
                    CPProv_Colegio = "(" & variables.G_CPColegio & ") " & variables.G_ProvinciaColegio
                    ClaveRGPD = "RGPD_Factura_Colegio"
                Case "AGENCIA"
                    Nombre_Colegio = variables.G_NombreColegio2
                    CIF_Colegio = variables.G_CIFColegio2
                    Direccion_Colegio = variables.G_DireccionColegio2
                    Poblacion_Colegio = variables.G_PoblacionColegio2
                    CPProv_Colegio = "(" & variables.G_CPColegio2 & ") " & variables.G_ProvinciaColegio2
                    ClaveRGPD = "RGPD_Factura_Agencia"
                Case "FUNDACION"
                    Nombre_Colegio = variables.G_NombreColegio3
                    CIF_Colegio = variables.G_CIFColegio3
                    Direccion_Colegio = variables.G_DireccionColegio3
                    Poblacion_Colegio = variables.G_PoblacionColegio3
                    CPProv_Colegio = "(" & variables.G_CPColegio3 & ") " & variables.G_ProvinciaColegio3
                    ClaveRGPD = "RGPD_Factura_Fundacion"
            End Select

            ' Fetches the privacy text for the chosen key; it is printed at the very end as a
            ' justified footer.
            Log = FBuscarTexto(ClaveRGPD, "cn")
            nombre_emisor = Nombre_Colegio

            ' Letter size with 72-point margins. The margins do not affect the absolute positions
            ' used below.
            doc = New Document(PageSize.LETTER, 36 * 2, 36 * 2, 36 * 2, 36 * 2)

            ' FileMode.Create overwrites an existing file, and FileShare.None keeps other
            ' processes out until the stream is closed after the document.
            fsPdf = New FileStream(p_fa, FileMode.Create, FileAccess.Write, FileShare.None)
            pdfWrt = PdfWriter.GetInstance(doc, fsPdf)
            doc.Open()

            Dim Fondo As iTextSharp.text.Image
            ' The template path is a plain concatenation, so G_PathReportsNET and ArchivoPlantilla
            ' must together form a valid path with a separator between them.
            Fondo = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET & ArchivoPlantilla)
            ' Places the template at x=40, y=0, scaled to 24.8%. Every coordinate below is in
            ' points from the bottom-left corner and assumes this layout.
            Fondo.SetAbsolutePosition(40, 0)
            Fondo.ScalePercent(24.8F)
            ' Added before any text is drawn, so the template lies underneath everything else.
            doc.Add(Fondo)

            pdfCB = pdfWrt.DirectContent

            ' Standard Helvetica, not embedded, with CP1252 encoding, which covers accented
            ' letters, ñ, º and the euro sign used below.
            bf = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

            bfb = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

            ' Indices 0 to 6 receive code, name, address, town, postal code, province and tax id
            ' of the invoiced party.
            Dim dato(7) As String
            Dim Conceptos As String()

            ' The "TE" prefix only changes the labels from IVA to IGIC; the tax arithmetic is the
            ' same.
            If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                Conceptos = {"CONCEPTOS", "IMPORTE", "%IGIC", "IGIC", "TOTAL"}
            Else
                Conceptos = {"CONCEPTOS", "IMPORTE", "%IVA", "IVA", "TOTAL"}
            End If


            colText = New ColumnText(pdfCB)

            formapago = ""
            oDt = New DataTable
            oDt2 = New DataTable
            auxDt = New DataTable

            oDt.TableName = "tablalectura"

            'bloque para orden por fvccuentacontable
            If InStr(UCase(vSQL), "ORDER BY") = 0 Then
                ' Appended only when "ORDER BY" appears nowhere in the query text (checked in
                ' upper case), so lines come out grouped by FVCCuentaContable. An ORDER BY inside
                ' a subquery also suppresses it.
                vSQL = vSQL & " order by FVCCuentaContable"
            End If

            ' The caller's query text is executed as given, without parameters.
            oComm = New SqlClient.SqlCommand(vSQL, cn)
            oDt.Load(oComm.ExecuteReader)

            'Datos empresa

            pdfCB.BeginText()
            ' Starts the text block; all ShowText calls must run before EndText further down, and
            ' ColumnText output only after it.
            pdfCB.SetFontAndSize(bfb, 8)

            ' The issuer column sits at x=60 and the recipient column at x=330, both starting 673
            ' points up.
            pdfCB.SetTextMatrix(60, 673)
            pdfCB.ShowText(empres)
            pdfCB.SetTextMatrix(330, 673)
            pdfCB.ShowText(i_empre)

            If tablafactura.StartsWith("PROFORMA") = True Then
                Dim proformahead As String
                proformahead = "FACTURA PROFORMA"
                pdfCB.SetTextMatrix(375, 560)
                pdfCB.ShowText(proformahead)
            End If

            linea1 = ""
            linea2 = ""

            pdfCB.SetFontAndSize(bf, 8)

            ' Issuer details step down 10 points from 633 to 603; the issuer name is laid out
            ' later as a wrapped block starting at y=670.
            pdfCB.SetTextMatrix(60, 633)
            pdfCB.ShowText(CIF_Colegio)
            pdfCB.SetTextMatrix(60, 623)
            pdfCB.ShowText(Direccion_Colegio)
            pdfCB.SetTextMatrix(60, 613)
            pdfCB.ShowText(Poblacion_Colegio)
            pdfCB.SetTextMatrix(60, 603)
            pdfCB.ShowText(CPProv_Colegio)


            pdfCB.SetFontAndSize(bf, 8)
            'conceptos
            pdfCB.SetTextMatrix(60, 460)
            pdfCB.ShowText("CONCEPTOS")
            pdfCB.SetTextMatrix(360, 460)
            pdfCB.ShowText("IMPORTE")
            pdfCB.SetTextMatrix(440, 460)
            If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                pdfCB.ShowText("%IGIC")
            Else
                pdfCB.ShowText("%IVA")
            End If
            pdfCB.SetTextMatrix(485, 460)
            If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                pdfCB.ShowText("IGIC")
            Else
                pdfCB.ShowText("IVA")
            End If
            pdfCB.SetTextMatrix(530, 460)
            pdfCB.ShowText("TOTAL")

            pdfCB.SetFontAndSize(bfb, 12)
            pdfCB.SetTextMatrix(60, 200)

            ' Totals labels sit at x=410: subtotal at 205, tax at 190 and total at 160. The IRPF
            ' label at 175 is drawn later because it includes the rate.
            pdfCB.SetTextMatrix(410, 205)
            pdfCB.SetFontAndSize(bfb, 8)
            pdfCB.ShowText("SUBTOTAL:")
            pdfCB.SetTextMatrix(410, 190)
            If variables.G_ProvinciaColegio_Prefijo = "TE" Then
                pdfCB.ShowText("IGIC:")
            Else
                pdfCB.ShowText("IVA:")
            End If
            pdfCB.SetTextMatrix(410, 160)
            pdfCB.ShowText("TOTAL:")

            pdfCB.SetFontAndSize(bf, 8)

            Dim importe As Double
            Dim totaliva As Double
            Dim sumaimportes As Double

            Dim lin1 As Integer
            Dim t_autos As Integer

            Dim y_tabla As Integer
            Dim contador As Integer

            'Facturas ----------------------

            sumaimportes = 0
            totaliva = 0

            y_tabla = 505
            ' The first line row sits 20 points under the column headings at 460, and each priced
            ' row moves 25 points down.
            lin1 = 440

            ' Together with concepto_recargo, t_autos makes the header block run only for the
            ' first row. After that row, either t_autos is 0 or a surcharge left concepto_recargo
            ' set, and this repeats until a regular row clears t_autos.
            t_autos = 1
            contador = 0

            'contrato total/parcial
            Dim numfactParcial As Integer
            Dim pagodirecto As Boolean
            pagodirecto = False
            ' numfactParcial comes from fvcrectificada on rows that carry fvcabono; the last such
            ' row wins, and 0 means no rectification line is printed.
            numfactParcial = 0


            For Each row As DataRow In oDt.Rows
                ' Header block: payment terms, recipient, invoice number and date, contract data
                ' and owners, all taken from this first row.
                If t_autos = 1 And concepto_recargo = "" Then
                    'tablas
                    vSQL = "SELECT * FROM REMESAS WHERE rlinea=@rlinea and rclavefactura=@rclavefactura order by rclave"

                    oDt2.TableName = "tablalecturatemp2"

                    Dim oComm2 As SqlClient.SqlCommand

                    oComm2 = New SqlClient.SqlCommand(vSQL, cn)
                    ' Payment records are matched on the table name and invoice number passed in,
                    ' not on fields of the current row.
                    oComm2.Parameters.AddWithValue("@rlinea", tablafactura)
                    oComm2.Parameters.AddWithValue("@rclavefactura", numfact)
                    oDt2.Load(oComm2.ExecuteReader)

                    Dim i_forma_pago As Integer
                    Dim j_forma_pago As Integer

                    i_forma_pago = 60
                    j_forma_pago = 150

                    Dim imp_forma_pago_dir As String

                    ' Each payment record adds " date-method-bank:account" after
                    ' CalcularFormaPago. Direct debits ("Cargo Cuenta Bancaria") use the creation
                    ' date, other methods the payment date. Example: a direct debit with no
                    ' creation date and bank B1 whose lookup returns "NULL" becomes "-Cargo Cuenta
                    ' Bancaria-B1:".
                    For Each row2 As DataRow In oDt2.Rows
                        imp_forma_pago_dir = ""
                        If Not IsDBNull(row2("Rformapago")) Then
                            If row2("Rformapago") = "Cargo Cuenta Bancaria" Then
                                If Not IsDBNull(row2("Rfechacreacion")) Then imp_forma_pago_dir = row2("Rfechacreacion")
                            Else
                                If Not IsDBNull(row2("Rfechapago")) Then imp_forma_pago_dir = row2("Rfechapago")
                            End If
                            imp_forma_pago_dir = imp_forma_pago_dir & "-" & row2("Rformapago")
                        End If

                        If Not IsDBNull(row2("Rbanco")) Then
                            Dim cuentabanco As String

                            ' The bank name is escaped by doubling single quotes before it is
                            ' concatenated into the lookup query.
                            cuentabanco = LanzarSQL_String("select gbcuenta from bancos where gbbanco='" & Replace(row2("Rbanco").ToString, "'", "''") & "'", "cn")
                            ' A "NULL" result from the lookup means no account, and it is printed
                            ' as nothing.
                            If cuentabanco = "NULL" Then cuentabanco = ""
                            imp_forma_pago_dir = imp_forma_pago_dir & "-" & row2("Rbanco") & ":" & cuentabanco
                        End If
                        imp_forma_pago_dir = CalcularFormaPago(imp_forma_pago_dir)
                        j_forma_pago = j_forma_pago - 10
                        formapago &= " " & imp_forma_pago_dir

                    Next
                    ' Falls back to the line's own FVCformapago only when no payment record
                    ' produced any text.
                    If Trim(formapago) = "" Then
                        If Not IsDBNull(row("FVCformapago")) Then formapago = Trim(row("FVCformapago"))
                    End If


                    'Datos cliente

                    Dim codigo_busqueda As Object

                    ' FVCCliente = 0 selects the colegiado record via CodColegiado; any other
                    ' value selects CLIENTES. Both queries alias columns so the reading loop below
                    ' can use Codigo and Poblacion.
                    If row("FVCCliente") = 0 Then
                        vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@codigo"
                        codigo_busqueda = row("CodColegiado")
                    Else
                        vSQL = "SELECT *,CCliente as Codigo,Localidad as Poblacion FROM CLIENTES WHERE CCliente =@codigo"
                        codigo_busqueda = row("FVCCliente")
                        c_cliente = "c"
                    End If
                    auxDt.TableName = "tablalecturatemp"

                    Dim oComm3 As SqlClient.SqlCommand

                    oComm3 = New SqlClient.SqlCommand(vSQL, cn)
                    oComm3.Parameters.AddWithValue("@codigo", codigo_busqueda)
                    auxDt.Load(oComm3.ExecuteReader)

                    ' If the lookup returns several rows, each one redraws the same positions and
                    ' appends its code to c_cliente.
                    For Each row3 As DataRow In auxDt.Rows

                        pdfCB.SetFontAndSize(bf, 8)

                        If Not IsDBNull(row3("Codigo")) Then
                            dato(0) = row3("Codigo")
                            c_cliente = c_cliente & row3("Codigo")
                        Else
                            dato(0) = ""
                        End If
                        If Not IsDBNull(row3("Nombre")) Then
                            dato(1) = row3("Nombre")
                        Else
                            dato(1) = ""
                        End If
                        If Not IsDBNull(row3("Direccion")) Then
                            dato(2) = row3("Direccion")
                        Else
                            dato(2) = ""
                        End If
                        If Not IsDBNull(row3("Poblacion")) Then
                            dato(3) = row3("Poblacion")
                        Else
                            dato(3) = ""
                        End If

                        If Not IsDBNull(row3("CP")) Then
                            dato(4) = row3("CP")
                        Else
                            dato(4) = ""
                        End If
                        If Not IsDBNull(row3("Provincia")) Then
                            dato(5) = row3("Provincia")
                        Else
                            dato(5) = ""
                        End If
                        If Not IsDBNull(row3("DNI")) Then
                            dato(6) = row3("DNI")
                        Else
                            dato(6) = ""
                        End If

                        ' "(code) name" is split on spaces: tokens 0 to 5 go on the first bold
                        ' line at y=653 and the rest on y=643. Example: "(7) A B C D E F" gives
                        ' "(7) A B C D E " and "F ".
                        n_parte1 = "(" & dato(0) & ") " & dato(1)

                        linea1 = ""
                        linea2 = ""

                        Dim parrafos1() As String

                        parrafos1 = n_parte1.Split(" ")

                        For indice = 0 To parrafos1.Length - 1
                            If indice <= 5 Then
                                linea1 = linea1 & parrafos1(indice) & " "
                            Else
                                linea2 = linea2 & parrafos1(indice) & " "
                            End If
                        Next

                        pdfCB.SetFontAndSize(bfb, 8)
                        pdfCB.SetTextMatrix(330, 653)
                        pdfCB.ShowText(linea1)
                        pdfCB.SetTextMatrix(330, 643)
                        pdfCB.ShowText(linea2)

                        pdfCB.SetFontAndSize(bf, 8)
                        pdfCB.SetTextMatrix(330, 633)
                        pdfCB.ShowText(dato(2))
                        pdfCB.SetTextMatrix(330, 623)
                        pdfCB.ShowText(dato(3))
                        pdfCB.SetTextMatrix(330, 613)
                        n_parte1 = "CP (" & dato(4) & ") " & dato(5)
                        pdfCB.ShowText(n_parte1)
                        pdfCB.SetTextMatrix(330, 603)
                        n_parte1 = "DNI/CIF: " & dato(6)
                        pdfCB.ShowText(n_parte1)
                    Next

                    'Datos factura
                    pdfCB.SetTextMatrix(60, 560)

                    ' Only these prefixes print "RECIBO Nº"; the number is NumFactCompleto
                    ' followed directly by NumFact, with no separator.
                    If tablafactura.StartsWith("FACTMUSAAT") = True Or tablafactura.StartsWith("MUSAATZ") = True Or tablafactura.StartsWith("MUSAATA") = True Or tablafactura.StartsWith("MUSAATE") = True Or tablafactura.StartsWith("FACTMUSAATABONOS") = True Or tablafactura.StartsWith("MUSAATPP") = True Or tablafactura.StartsWith("MUSAATPR") = True Or tablafactura.StartsWith("RECIBOS_COLEGIO") = True Or tablafactura.StartsWith("RECIBOS_AGENCIA") = True Then
                        n_parte1 = "RECIBO Nº " & row("NumFactCompleto") & row("NumFact")
                    Else
                        n_parte1 = "FACTURA Nº " & row("NumFactCompleto") & row("NumFact")
                    End If

                    ' Proforma tables override both labels above.
                    If tablafactura.StartsWith("PROFORMA") = True Then n_parte1 = "PROFORMA Nº " & row("NumFactCompleto") & row("NumFact")
                    pdfCB.ShowText(n_parte1)
                    pdfCB.SetTextMatrix(220, 560)
                    n_parte1 = "FECHA: " & row("Fecha")
                    pdfCB.ShowText(n_parte1)

                    'Datos Obra Contrato

                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@ncontrato"

                    ' A new table is needed because loading into the client table would mix
                    ' contract rows with client rows.
                    auxDt = Nothing
                    auxDt = New DataTable

                    auxDt.TableName = "tablalecturatemp"
                    oComm3 = New SqlClient.SqlCommand(vSQL, cn)
                    oComm3.Parameters.AddWithValue("@ncontrato", row("NumContrato"))
                    auxDt.Load(oComm3.ExecuteReader)
                    For Each row3 As DataRow In auxDt.Rows
                        pdfCB.SetTextMatrix(450, 548)
                        ' The label depends on the province (CACERES or others), and the value is
                        ' CodVisado for CIUDAD REAL and CodExpediente elsewhere.
                        If UCase(variables.G_ProvinciaColegio) = "CACERES" Then
                            n_parte1 = "Cod Contrato: "
                        Else
                            n_parte1 = "Cod Expediente: "
                        End If
                        If UCase(variables.G_ProvinciaColegio) = "CIUDAD REAL" Then
                            If Not IsDBNull(row3("CodVisado")) Then n_parte1 = n_parte1 & row3("CodVisado")
                        Else
                            If Not IsDBNull(row3("CodExpediente")) Then n_parte1 = n_parte1 & row3("CodExpediente")
                        End If
                        pdfCB.ShowText(n_parte1)

                        n_parte1 = ""
                        If Not IsDBNull(row3("ClaseTrabajo")) Then n_parte1 = row3("ClaseTrabajo")
                        ' ClaseTrabajo is not drawn here; it is kept for the wrapped "Tipo de
                        ' Obra" block drawn after EndText and cut to 130 characters there.
                        observaciones = n_parte1

                        linea1 = "" : linea2 = ""
                        pdfCB.SetTextMatrix(465, 535)
                        n_parte1 = "Presupuesto: "

                        ' The budget is formatted with the current culture's separators and a euro
                        ' sign; a null budget leaves only the label.
                        If Not IsDBNull(row3("Presupuesto")) Then n_parte1 = n_parte1 & Format(row3("Presupuesto"), "##,##0.00 €")
                        pdfCB.ShowText(n_parte1)

                        ' The site address is built only from non-null parts, so a missing leading
                        ' part leaves the string starting with a separator.
                        Dim direccion_recibo1 As String
                        direccion_recibo1 = ""
                        If Not IsDBNull(row3("cnewvia")) Then direccion_recibo1 = row3("cnewvia")
                        If Not IsDBNull(row3("cnewdireccion")) Then direccion_recibo1 = direccion_recibo1 & " " & row3("cnewdireccion")
                        If Not IsDBNull(row3("cnewnumero")) Then direccion_recibo1 = direccion_recibo1 & ", " & row3("cnewnumero")
                        If Not IsDBNull(row3("cnewpiso")) Then direccion_recibo1 = direccion_recibo1 & " " & row3("cnewpiso")
                        If Not IsDBNull(row3("cnewpuerta")) Then direccion_recibo1 = direccion_recibo1 & " " & row3("cnewpuerta")
                        If Not IsDBNull(row3("cnewportal")) Then direccion_recibo1 = direccion_recibo1 & " " & row3("cnewportal")
                        If Not IsDBNull(row3("cnewescalera")) Then direccion_recibo1 = direccion_recibo1 & " " & row3("cnewescalera")
                        If Not IsDBNull(row3("Municipio")) Then direccion_recibo1 = direccion_recibo1 & " - " & row3("Municipio")
                        If Not IsDBNull(row3("codpos")) Then direccion_recibo1 = direccion_recibo1 & " (" & row3("codpos") & ")"

                        If Not direccion_recibo1 = "" Then
                            pdfCB.SetTextMatrix(125, 515)
                            pdfCB.ShowText(direccion_recibo1)
                        End If
                        Impcontrato = True
                    Next

                    ' The labels for work type, site and owners appear only when at least one
                    ' contract row was found.
                    If Impcontrato = True Then
                        pdfCB.SetTextMatrix(60, 548)
                        pdfCB.ShowText("DATOS IDENTIFICATIVOS DE LA OBRA")
                        pdfCB.SetTextMatrix(60, 535)
                        pdfCB.ShowText("Tipo de Obra:")
                        pdfCB.SetTextMatrix(60, 515)
                        pdfCB.ShowText("Emplazamiento:")
                        pdfCB.SetTextMatrix(60, 505)
                        pdfCB.ShowText("Propietario:")

                        vSQL = "SELECT PROPIETARIOS.* FROM PROPIETARIOS, CONTRATADOPOR WHERE CONTRATADOPOR.CPorContrato =@ncontrato AND CONTRATADOPOR.CPorPropietario= PROPIETARIOS.CodPropietario"

                        auxDt = Nothing
                        auxDt = New DataTable
                        auxDt.TableName = "tablalecturatemp"

                        oComm3 = New SqlClient.SqlCommand(vSQL, cn)
                        oComm3.Parameters.AddWithValue("@ncontrato", row("NumContrato"))
                        auxDt.Load(oComm3.ExecuteReader)

                        Dim contador_prop As Integer
                        Dim separador As String

                        contador_prop = 1
                        n_parte1 = ""
                        separador = ""

                        ' Owners are joined with "  y  ". The first five print "CIF - Name", and
                        ' each later owner adds "... y otros". With six owners, the text ends
                        ' "Name5  y  ... y otros".
                        For Each row3 As DataRow In auxDt.Rows
                            n_parte1 = n_parte1 & separador
                            separador = "  y  "
                            If contador_prop <= 5 Then
                                If Not IsDBNull(row3("Cif")) Then n_parte1 = n_parte1 & row3("Cif") & " - "
                                If Not IsDBNull(row3("Nombre")) Then n_parte1 = n_parte1 & Trim(row3("Nombre"))
                            Else
                                n_parte1 = n_parte1 & "... y otros"
                            End If
                            y_tabla = y_tabla - 10
                            contador_prop += 1
                        Next

                        If Not n_parte1 = "" Then
                            ' p_cliente is drawn after EndText as a wrapped block starting at
                            ' x=125, y=515.
                            p_cliente = n_parte1
                        End If

                    End If

                End If

                ' Every row, including the first, continues here to be drawn and totalled.
                n_parte1 = row("Concepto")
                concepto_recargo = ""

                ' In HU, "RECARGO EQUIVALENCIA" rows are held back and drawn at a fixed y below
                ' the table. In AL, rows with "Nota:" become a free-text block instead of a table
                ' line, but they still go through the totals below.
                If variables.G_ProvinciaColegio_Prefijo = "HU" And InStr(1, n_parte1, "RECARGO EQUIVALENCIA") > 0 Then
                    concepto_recargo = row("Concepto")
                    imp_recargo = row("importe")
                ElseIf variables.G_ProvinciaColegio_Prefijo = "AL" And InStr(1, n_parte1, "Nota:") > 0 Then
                    m_prove = row("Concepto")
                Else
                    linea1 = ""
                    linea2 = ""

                    parrafos = n_parte1.Split(" ")

                    ' A word goes to the first line while that line holds at most 47 characters
                    ' before the word. Once it is longer, every remaining word goes to the second
                    ' line, so there is never a third line.
                    For indice = 0 To parrafos.Length - 1
                        envio = Len(linea1)
                        If envio <= 47 Then
                            linea1 = linea1 & parrafos(indice) & " "
                        Else
                            linea2 = linea2 & parrafos(indice) & " "
                        End If
                    Next
                    ' The concept sits at the row's baseline and any overflow 10 points below,
                    ' inside the 25-point row step.
                    pdfCB.SetTextMatrix(60, lin1)
                    pdfCB.ShowText(linea1)

                    If Not linea2 = "" Then
                        pdfCB.SetTextMatrix(60, lin1 - 10)
                        pdfCB.ShowText(linea2)
                    End If
                End If

                'CONTRATO PARCIAL/TOTAL
                If Not IsDBNull(row("fvcabono")) Then
                    pagodirecto = True
                    If Not IsDBNull(row("fvcrectificada")) Then numfactParcial = row("fvcrectificada")
                End If

                ' Every row's amount, surcharge rows included, is rounded to cents through a
                ' "0.00" string and converted back to a number for the subtotal.
                impbase = impbase + Format(row("Importe"), "0.00")

                ' Surcharge row: it is drawn at y=250 with no tax, does not move lin1, and adds
                ' its amount to imptotal directly.
                If variables.G_ProvinciaColegio_Prefijo = "HU" And concepto_recargo <> "" Then
                    linea1 = ""
                    linea2 = ""

                    linsubcat = 250

                    parrafos = concepto_recargo.Split(" ")

                    For indice = 0 To parrafos.Length - 1
                        envio = Len(linea1)
                        If envio <= 47 Then
                            linea1 = linea1 & parrafos(indice) & " "
                        Else
                            linea2 = linea2 & parrafos(indice) & " "
                        End If
                    Next
                    pdfCB.SetTextMatrix(60, linsubcat)
                    pdfCB.ShowText(linea1)
                    If Not linea2 = "" Then
                        pdfCB.SetTextMatrix(60, linsubcat - 10)
                        pdfCB.ShowText(linea2)
                    End If
                    n_parte1 = Format(imp_recargo, "##,#0.00 €")
                    pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 390, linsubcat, 0)
                    n_parte1 = ""
                    pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 460, linsubcat, 0)
                    importe = Format(imp_recargo, "0.00")
                    n_parte1 = Format(importe, "##,#0.00 €")
                    pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 555, linsubcat, 0)
                    sumaimportes = sumaimportes + importe
                    imptotal = imptotal + imp_recargo
                Else
                    ' Tax per line is Importe × iva / 100, rounded to cents. Example: 100.00 at 21
                    ' gives 21.00 of tax and adds 121.00 to imptotal.
                    impiva = impiva + Format(row("Importe") * row("iva") / 100, "0.00")
                    imptotal = imptotal + Format(row("Importe"), "0.00") + Format(row("Importe") * row("iva") / 100, "0.00")
                    ' Zero-amount lines show only their concept text, but they still take a row
                    ' and leave imp_irpf unchanged.
                    If row("Importe") = 0 Then
                        n_parte1 = ""
                        pdfCB.SetTextMatrix(360, lin1)
                        pdfCB.ShowText(n_parte1)
                    Else
                        'Mostro los datos en columnas con la alineación elegida
                        n_parte1 = Format(row("Importe"), "##,#0.00 €")
                        ' Figures are right-aligned to x=390 (amount), 460 (rate), 505 (tax) and
                        ' 555 (line total).
                        pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 390, lin1, 0)
                        n_parte1 = row("iva") & " %"
                        pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 460, lin1, 0)
                        importe = Format(row("Importe") * row("iva") / 100, "0.00")
                        totaliva = totaliva + importe
                        n_parte1 = Format(importe, "##,#0.00 €")
                        pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 505, lin1, 0)

                        ' The line total adds the rounded tax to the unrounded amount.
                        importe = row("Importe") + importe
                        n_parte1 = Format(importe, "##,#0.00 €")
                        pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 555, lin1, 0)

                        sumaimportes = sumaimportes + row("Importe")
                        ' Overwritten on each priced line, so the last such line's IRPF rate
                        ' applies to the whole base.
                        imp_irpf = row("IRPF")
                    End If
                    lin1 = lin1 - 25
                    contador = contador + 1
                    t_autos = 0
                End If
            Next

            Dim imp_ant As Double

            imp_ant = 0
            ' The rectified invoice's first four digits replace the last four characters of the
            ' table name. That table's credit-note mapping then yields the number prefix, which is
            ' printed at lin1 under the last row. Example: table "ABCD1111" with 2222015 looks up
            ' "ABCD2222".
            If Not numfactParcial = 0 Then
                Dim mensaje_abono As String

                Dim codigo_abono_caja As String
                Dim codigo_abono_codigo As String
                Dim codigo_abono_completo As String

                mensaje_abono = numfactParcial.ToString
                codigo_abono_caja = Mid(mensaje_abono, 1, 4)


                ' Requires the table name to be at least four characters long.
                codigo_abono_completo = Left(tablafactura, Len(tablafactura) - 4) & codigo_abono_caja
                codigo_abono_codigo = Mid(mensaje_abono, 5, Len(mensaje_abono - 4))


                pdfCB.SetTextMatrix(60, lin1)
                ' The inner lookup finds the corresponding table for the built name, and the outer
                ' one fetches that table's number prefix; quotes are doubled in both.
                pdfCB.ShowText("FACTURA RECTIFICADA: " & LanzarSQL_String("select numfactcompleto from _adm_facturaciontablas where tablafacturasreal='" & Replace(LanzarSQL_String("select correspondenciaabono from _adm_facturaciontablas where tablafacturasreal='" & Replace(codigo_abono_completo, "'", "''") & "'", "cn"), "'", "''") & "'", "cn") & codigo_abono_codigo)

            End If


            ' Subtotal, tax, IRPF and total are right-aligned at x=555 on y 205, 190, 175 and 160.
            n_parte1 = Format(impbase, "##,#0.00 €")

            pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 555, 205, 0)
            n_parte1 = Format(impiva, "##,#0.00 €")

            pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 555, 190, 0)
            ' IRPF amount = base × rate / 100, rounded. Example: a base of 1000 at 21% tax and 15%
            ' IRPF gives 150.00, and the total is 1210 − 150 = 1060.00.
            imp_iva = Format(impbase * imp_irpf / 100, "0.00")
            n_parte1 = Format(imp_iva, "##,#0.00 €")

            pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 555, 175, 0)
            imptotal = imptotal - imp_iva
            ' Rounded again because imptotal adds many two-decimal values in floating point.
            n_parte1 = Format(Round(imptotal, 2), "##,#0.00 €")
            pdfCB.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, n_parte1, 555, 160, 0)
            pdfCB.SetFontAndSize(bfb, 8)

            ' The rate is shown even when it is 0, so the IRPF line always appears.
            n_parte1 = "IRPF (" & imp_irpf & "%):"
            pdfCB.ShowTextAligned(PdfContentByte.ALIGN_LEFT, n_parte1, 410, 175, 0)
            ' Only for the LO prefix, receipt tables get a two-line informative note near the
            ' bottom.
            If variables.G_ProvinciaColegio_Prefijo = "LO" Then
                If tablafactura.StartsWith("FACTMUSAAT") = True Or tablafactura.StartsWith("MUSAATZ") = True Or tablafactura.StartsWith("MUSAATA") = True Or tablafactura.StartsWith("MUSAATE") = True Or tablafactura.StartsWith("FACTMUSAATABONOS") = True Or tablafactura.StartsWith("MUSAATPP") = True Or tablafactura.StartsWith("MUSAATPR") = True Or tablafactura.StartsWith("RECIBOS") = True Then
                    pdfCB.SetTextMatrix(40, 120)
                    pdfCB.ShowText("NOTA: Recibo a los efectos meramente informativos. Si necesita el original para cualquier justificación frente a la agencia tributaría u otro")
                    pdfCB.SetTextMatrix(40, 110)
                    pdfCB.ShowText("organismo, contacte con la compañía de seguros directamente.")
                End If
            End If

            ' Closes the text block; everything after this uses ColumnText.
            pdfCB.EndText()


            ' For proformas, any payment text gathered earlier is replaced by fixed transfer
            ' wording. ASTURIAS adds an account line after a CR/LF.
            If tablafactura.StartsWith("PROFORMA") = True Then
                Select Case UCase(variables.G_ProvinciaColegio)
                    Case "ASTURIAS"
                        formapago = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & Chr(13) & Chr(10) & "LIBERBANK: ES00-1234-5678-9012-3456-7890"
                    Case Else
                        formapago = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria."
                End Select
            End If

            If Not Trim(formapago) = "" Then
                ' Payment terms wrap in bold within x 45–380 between y 220 and 170, with 10-point
                ' leading.
                colText.SetSimpleColumn(New Phrase(New Chunk("FORMA DE PAGO: " & formapago, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.BOLD))), 45, 220, 380, 170, 10, Element.ALIGN_LEFT)
                colText.Go()
            End If

            If Not Trim(nombre_emisor) = "" Then
                ' The issuer name wraps within x 60–300 from y 670 downward, below the
                ' "EMITIDO/EMITIDA POR" heading.
                colText.SetSimpleColumn(New Phrase(New Chunk(nombre_emisor, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.BOLD))), 60, 670, 300, 170, 10, Element.ALIGN_LEFT)
                colText.Go()
            End If

            If Not Trim(observaciones) = "" Then
                ' Cut to 130 characters plus "..." to fit the work-type area.
                If Len(observaciones) > 130 Then observaciones = Left(observaciones, 130) & "..."
                colText.SetSimpleColumn(New Phrase(New Chunk(observaciones, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL))), 125, 547, 455, 170, 10, Element.ALIGN_LEFT)
                colText.Go()
            End If

            If Not Trim(p_cliente) = "" Then
                colText.SetSimpleColumn(New Phrase(New Chunk(p_cliente, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL))), 125, 515, 550, 170, 10, Element.ALIGN_LEFT)
                colText.Go()
            End If

            If Not Trim(m_prove) = "" Then
                ' The AL note block fills the band between y 260 and 220 across the page.
                colText.SetSimpleColumn(New Phrase(New Chunk(m_prove, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL))), 60, 260, 560, 220, 10, Element.ALIGN_LEFT)

                colText.Go()

            End If

            If Not Log = "NULL" And Not Log = "" Then
                ' The privacy text is justified across the page bottom between y 70 and 5, with
                ' tighter 8-point leading.
                colText.SetSimpleColumn(New Phrase(New Chunk(Log, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL))), 40, 70, 570, 5, 8, Element.ALIGN_JUSTIFIED)
                colText.Go()
            End If

            ' Closing the document writes the PDF trailer; the file is complete only after the
            ' stream closes below.
            pdfWrt.Flush()
            doc.Close()

            pdfWrt.Close()
            ' The PDF package's writer leaves the file stream open; it is closed here.
            fsPdf.Close()
            pdfWrt = Nothing
            doc = Nothing
            pdfCB = Nothing

            ' For HUESCA, the finished file is also copied to a path built from the client code
            ' and invoice number.
            Select Case UCase(variables.G_ProvinciaColegio)
                Case "HUESCA"

                    Dim rtaFichero As String 'INDICAMOS EL NOMBRE DEL FICHERO FINAL

                    rtaFichero = RUTA_CARPETA_FACTURACION_MASIVA(c_cliente, numfact, "CIP")

                    FileCopy(p_fa, rtaFichero)

            End Select
        Catch excepcion As Exception
            ' Any failure is logged and Imprimir is cleared, so an incomplete file is never
            ' opened; the stream is closed if it was opened.
            AlmacenarERROR("Incidencia-37", excepcion.Message, "Imprimir_factura_v1", False)
            Imprimir = False
            If fsPdf IsNot Nothing Then fsPdf.Close()
        End Try

        Try
            If Imprimir = True Then
                ' Opens the PDF with the system's default program; a failure here is logged
                ' separately and does not affect the file.
                Process.Start(p_fa)
            End If
        Catch excepcion As Exception
            AlmacenarERROR("Incidencia-36", excepcion.Message, "Imprimir_factura_v1", False)
        End Try

    End Sub

End Module

' Handles part of the invoice form: header combos that recompute the total or reload the
' billing-line list, and a check of a semicolon-separated invoice file before import. The
' validation path runs from cmdBuscarFichero1, which picks a path, to cmdValidarExcel, which
' checks that the file exists, to ValidarExcel. ValidarExcel turns each file row into a row of the
' form-level myDataSetGENERICOExcel table, looking up concepts, payment methods and billing lines
' through cn. Every problem is appended to TXTMENSAJES. Only a run with no error enables
' cmdImportarExcel and sets F_TablaFacturas, so importing depends on validation having run first.
' The company and year combos share priv_Empresa and priv_Ejercicio, and each handler reads the
' value the other last stored.
Imports System.Data
Imports System.IO
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web.Mail

Partial Public Class econ_NuevaFactura
    Inherits System.Windows.Forms.Form

#Region "ejercicio,empresa"

    ''' <summary>
    ''' Bound to both Click and SelectedIndexChanged, so the total is recomputed even when the same
    ''' IRPF entry is clicked again without the selection changing.
    ''' </summary>
    Private Sub cmbIRPF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIRPF.Click, cmbIRPF.SelectedIndexChanged

        TotalFactura()
    End Sub

    Private Sub cmbEjercicio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEjercicio.SelectedIndexChanged

        ' The year is stored before the query is built because the query reads priv_Ejercicio;
        ' priv_Empresa keeps whatever the company combo last set.
        priv_Ejercicio = cmbEjercicio.Text
        ' Lists the billing tables for the current company and year, leaving out those whose
        ' template is the settlement or owners image; the company is quoted with doubled single
        ' quotes, while the year is inserted as a bare number.
        Dim sql As String = "Select tablafacturasmostrar from _adm_facturaciontablas where plantilla<>'Factura_Liquidacion.png' and plantilla<>'Factura_Propietarios.png' and empresa='" & Replace(priv_Empresa, "'", "''") & "' and  ejercicio=" & priv_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        ' RellenarCombo receives the query, the target combo and the connection name "cn".
        RellenarCombo(sql, Me.cboLineaFacturacion, "cn")
    End Sub

    Private Sub cmbEmpresa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEmpresa.SelectedIndexChanged

        ' Same query as the year handler, now with the newly chosen company and the year last
        ' stored, so the billing-line list follows whichever of the two combos changed last.
        priv_Empresa = cmbEmpresa.Text
        Dim psql As String = "Select tablafacturasmostrar from _adm_facturaciontablas where plantilla<>'Factura_Liquidacion.png' and plantilla<>'Factura_Propietarios.png' and  empresa='" & Replace(priv_Empresa, "'", "''") & "' and  ejercicio=" & priv_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        RellenarCombo(psql, Me.cboLineaFacturacion, "cn")


    End Sub

#End Region

#Region "IMPORTAR DESDE EXCEL  "

    ''' <summary>
    ''' Has no body, so clicking cell content in the search grid does nothing.
    ''' </summary>
    Private Sub datagrid_busqueda_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagrid_busqueda.CellContentClick

    End Sub
    Private Sub cmdBuscarFichero1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarFichero1.Click
        OpenFileDialog1.Title = "Importar Facturas"
        ' Opens in the folder of the current path when the path names an existing file; otherwise
        ' the text itself is used as the starting folder.
        OpenFileDialog1.InitialDirectory = If(IO.File.Exists(txt_Pathexcel.Text), IO.Path.GetDirectoryName(txt_Pathexcel.Text), txt_Pathexcel.Text)
        OpenFileDialog1.Filter = "Todos los ficheros (*.*)|*.*|Excel (*.xls)|*.xls|CSV Contabilidad (*.csv)|*.csv|Excel 2013(*.xlsx)|*.xlsx"
        ' FilterIndex is 1-based, so 3 preselects the CSV entry, which is the semicolon format
        ' ValidarExcel reads.
        OpenFileDialog1.FilterIndex = 3
        OpenFileDialog1.RestoreDirectory = True
        ' FileName is copied into the box only when the dialog is accepted.
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txt_Pathexcel.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' Calls ValidarExcel only when the box is non-empty and names an existing file; an empty box
    ''' and a missing file both show the same message with the path appended.
    ''' </summary>
    Private Sub cmdValidarExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidarExcel.Click
        Dim pathExcel As String
        Dim ExisteFichero As Boolean
        pathExcel = ""
        If txt_Pathexcel.Text <> "" Then
            ExisteFichero = File.Exists(txt_Pathexcel.Text)
            If ExisteFichero = True Then
                pathExcel = txt_Pathexcel.Text
            End If
        End If
        If pathExcel <> "" Then
            ValidarExcel(txt_Pathexcel.Text)
        Else
            MsgBox("El fichero no existe" & txt_Pathexcel.Text)
        End If
    End Sub
    ''' <summary>
    ''' Checks the file without writing to the database. Each row whose Factura is numeric becomes
    ''' one row in ExcelGENERICO. Consecutive rows with equal Factura values form one invoice, and a
    ''' base subtotal is reported when the number changes. Any failure sets LineaError, which is
    ''' never cleared during a run, so one bad row is enough to keep the import disabled.
    ''' </summary>
    Private Sub ValidarExcel(ByVal pathExcel As String)
        Dim myCom As SqlCommand
        Dim Da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter()
        Dim sql As String
        Dim miFila As DataRow
        Dim i As Integer
        Dim LineaError As Boolean
        Dim D_CONCEPTOS As DataTable = New DataTable()
        Dim D_FORMASPAGO As DataTable = New DataTable()
        Dim D_FACTURACIONTABLAS As DataTable = New DataTable()
        Dim filaDivision As DataRow
        Dim filaConceptos As DataRow
        Dim filaFormaPago As DataRow
        Dim filaFacturacionTablas As DataRow
        Dim LineaFacturacion As String = ""
        Dim LineaAnterior As String
        Dim LineaFacturacionANTERIOR As String
        ' Digito limits the extra ConceptoGeneral row. At 0 one extra row is allowed; it is set to
        ' 1 after adding that row and back to 0 when a new invoice starts.
        Dim Digito As Integer
        Dim Lcolegiado As Long
        Dim LCliente As Long
        Dim LColegiadoanterior As Long
        Dim LClienteAnterior As Long
        Dim LcCentros As String
        Dim lnumfact As Integer = 0
        Dim lnumFactAnterior As Integer = 0
        Dim lTotalFacturas As Integer = 0
        ' Despite its name, lRetencion holds each row's Base amount.
        Dim lRetencion As Double = 0
        ' LBaseTotal sums the base over the whole file; dbBaseTotal sums it only over the current
        ' invoice and is reset when the invoice number changes.
        Dim LBaseTotal As Double = 0
        Dim dbBaseTotal As Double = 0
        Dim LfvcConcepto As String
        Dim LfvcCuentaContable As String
        Dim LCodDepartamento As String
        Dim LCodProyecto As String
        Dim lcliente347 As Boolean
        Dim strNumfactCompleto As Object
        Dim LabonoS As Object
        Dim strFormapago As String
        Dim strCuentaContableBanco As String
        Dim LfVCFormaPago As String
        Dim lRemesaElectronica As Boolean
        Dim Lbanco As String
        Dim lprimerregistro As Integer

        LineaFacturacionANTERIOR = ""
        LineaError = False

        lprimerregistro = 0
        i = 0
        Digito = 0
        TXTMENSAJES.Text = ""
        Me.Cursor = Cursors.WaitCursor

        Try
            myDataSetGENERICOExcel = Nothing
            ' A new DataSet is created on each run, so rows from a previous validation are
            ' discarded.
            myDataSetGENERICOExcel = New DataSet()
            ' The 1=0 condition returns no rows, so Fill only brings in the columns of the current
            ' year's factvarioscuota table joined with remesas. This gives ExcelGENERICO the
            ' schema it needs. The year comes from G_FechaServidor_S, not from the year combo.
            sql = "Select factvarioscuota" & Year(G_FechaServidor_S) & ".*, remesas.* from factvarioscuota" & Year(G_FechaServidor_S) & ",remesas where factvarioscuota" & Year(G_FechaServidor_S) & ".numfact=remesas.rclavefactura and remesas.rlinea='factvarioscuota" & Year(G_FechaServidor_S) & "' and  1=0"
            Da = New SqlClient.SqlDataAdapter(sql, cn)
            Da.Fill(myDataSetGENERICOExcel, "ExcelGENERICO")
            Dim exceltablal As DataTable = New DataTable("Excel")
            ' The empty table created on the line above is replaced by the one
            ' CSV_ConstruirDatatable builds by splitting on semicolons; cells are then read by
            ' column name, such as Factura, Linea and FormaPago.
            exceltablal = CSV_ConstruirDatatable(pathExcel, ";"c)
            For Each filaDivision In exceltablal.Rows
                ' Per-row defaults: no concept or payment method, no electronic remittance,
                ' departamento and proyecto "0", and included in 347.
                strFormapago = ""
                LfvcConcepto = ""
                LfvcCuentaContable = ""
                LfVCFormaPago = ""
                lRemesaElectronica = False
                LCodDepartamento = "0"
                LCodProyecto = "0"
                lcliente347 = True

                ' Rows whose Factura is not numeric add no invoice row but still reach the
                ' ConceptoGeneral check at the end of the loop.
                If IsNumeric(filaDivision("Factura")) Then
                    ' Rows.Add with no values appends a new row at once and returns it, so the
                    ' later assignments fill that row in place.
                    miFila = myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows.Add
                    lnumfact = filaDivision("Factura")
                    miFila("NumFact") = lnumfact
                    ' Both codes are mapped to internal codes, and 0 from either helper is treated
                    ' as no holder of that kind.
                    Lcolegiado = fCodigoColegiadoInterno(filaDivision("Cod.Colegiado"))
                    LCliente = fCodigoClienteInterno(filaDivision("Cod.Cliente"))
                    ' Both branches store the code; only a non-zero code also queries colegiados
                    ' for cCcargos into LcCentros.
                    If Lcolegiado = 0 Then
                        miFila("CodColegiado") = Lcolegiado
                    Else
                        miFila("CodColegiado") = Lcolegiado
                        LcCentros = LanzarSQL_String("Select cCcargos from colegiados where ccolegiado=" & Lcolegiado, "cn")
                    End If
                    If LCliente = 0 Then
                        miFila("FVCCliente") = LCliente
                    Else
                        miFila("FVCCliente") = LCliente
                        LcCentros = LanzarSQL_String("Select cCcargos from clientes where ccolegiado=" & LCliente, "cn")
                    End If
                    ' A row needs at least one of the two holders; having both is not rejected
                    ' here.
                    If Lcolegiado = 0 And LCliente = 0 Then
                        LineaError = True
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " no tiene asociada un titular válido "
                    End If

                    ' Rows of one invoice must carry the same colegiado and cliente codes. If both
                    ' differ, the same message is appended twice.
                    If lnumFactAnterior = lnumfact Then
                        If LColegiadoanterior <> Lcolegiado Then
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Error en la misma factura distintos titulares"
                            LineaError = True
                        End If
                        If LClienteAnterior <> LCliente Then
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Error en la misma factura distintos titulares"
                            LineaError = True
                        End If
                    Else
                        ' A new invoice number first flushes the previous invoice's summary and
                        ' then resets the subtotal, the ConceptoGeneral guard and the payment
                        ' flag. Example: for Factura 10, 10, 11 the summary of 10 is shown when 11
                        ' arrives, and lTotalFacturas goes 1, 1, 2. On the first row LineaAnterior
                        ' is still Nothing, which VB compares equal to "", so nothing is flushed.
                        If LineaAnterior <> "" Then
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & LineaAnterior
                        End If
                        dbBaseTotal = 0
                        Digito = 0
                        lprimerregistro = 0
                        lTotalFacturas = lTotalFacturas + 1
                    End If
                    ' Each numeric row must have the same Linea as the numeric row before it,
                    ' across invoice boundaries too, since only the last row's billing table is
                    ' kept in F_TablaFacturas.
                    If LineaFacturacionANTERIOR <> "" AndAlso LineaFacturacionANTERIOR <> filaDivision("Linea") Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Error todas las facturas han de ir a la misma Linea de Facturación"
                        LineaError = True
                    End If

                    ' Stored after the comparisons so that the next row is checked against this
                    ' one.
                    lnumFactAnterior = lnumfact
                    LColegiadoanterior = Lcolegiado
                    LClienteAnterior = LCliente
                    ' The raw concept code goes into fvcsubcuenta; the concept lookup fills in the
                    ' description and the account.
                    miFila("fvcsubcuenta") = filaDivision("Cod.Concepto")
                    LfvcConcepto = ""
                    LfvcCuentaContable = ""
                    LCodDepartamento = "0"
                    LCodProyecto = "0"
                    lcliente347 = True
                    ' A concept code of 0 skips the lookup, leaving Concepto and FVCCuentaContable
                    ' unset without reporting an error.
                    If filaDivision("Cod.Concepto") <> 0 Then
                        sql = "Select * from CONCEPTOS WHERE CODCONCEPTO=@CodConcepto"
                        myCom = New SqlCommand(sql, cn)
                        myCom.Parameters.AddWithValue("@CodConcepto", filaDivision("Cod.Concepto"))
                        D_CONCEPTOS = New DataTable()
                        ' If several CONCEPTOS rows match, the loop keeps the values of the last
                        ' one; if none match, the description and the account stay empty and both
                        ' errors are reported.
                        D_CONCEPTOS.Load(myCom.ExecuteReader)
                        D_CONCEPTOS.TableName = "CONCEPTOS"
                        For Each filaConceptos In D_CONCEPTOS.Rows
                            LfvcConcepto = filaConceptos("Descripcion")
                            LfvcCuentaContable = filaConceptos("CuentaContable")
                            ' A null departamento, proyecto or incluir347 keeps the default "0",
                            ' "0" or True.
                            If IsDBNull(filaConceptos("departamento")) = False Then
                                LCodDepartamento = filaConceptos("departamento")
                            End If
                            If IsDBNull(filaConceptos("proyecto")) = False Then
                                LCodProyecto = filaConceptos("proyecto")
                            End If
                            If IsDBNull(filaConceptos("incluir347")) = False Then
                                lcliente347 = filaConceptos("incluir347")
                            End If
                        Next
                        D_CONCEPTOS = Nothing
                        myCom = Nothing
                        If LfvcConcepto <> "" Then
                            miFila("Concepto") = LfvcConcepto
                        Else
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Error en CONCEPTO INVÁLIDO"
                            LineaError = True
                        End If
                        If LfvcCuentaContable <> "" Then
                            miFila("FVCCuentaContable") = LfvcCuentaContable
                        Else
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Error en CUENTA CONTABLE INVÁLIDA"
                            LineaError = True
                        End If
                        miFila("departamento") = LCodDepartamento
                        miFila("proyecto") = LCodProyecto
                        miFila("incluir347") = lcliente347
                    End If

                    ' Only rows with a FormaPago value look up the payment method; rows without
                    ' one are accepted only after an earlier row of the same invoice had one.
                    If filaDivision("FormaPago") <> "" Then
                        sql = "Select * from [_adm_formaspago] WHERE clave=@Clave"
                        myCom = New SqlCommand(sql, cn)
                        myCom.Parameters.AddWithValue("@Clave", filaDivision("FormaPago"))
                        D_FORMASPAGO = New DataTable()
                        D_FORMASPAGO.Load(myCom.ExecuteReader)
                        D_FORMASPAGO.TableName = "formaspago"
                        For Each filaFormaPago In D_FORMASPAGO.Rows
                            strFormapago = filaFormaPago("FormaPago")
                            strCuentaContableBanco = filaFormaPago("cuentacontable")
                            ' Mid from position 16 keeps the rest of the method's name as the bank
                            ' text. With several matching rows the last one wins; with none,
                            ' strFormapago stays empty and falls into Case Else.
                            Lbanco = Mid(strFormapago, 16) ' cuenta banco
                        Next
                        D_FORMASPAGO = Nothing
                        myCom = Nothing
                        LfVCFormaPago = strFormapago
                        ' Both direct-debit names become "Cargo Cuenta Bancaria" with electronic
                        ' remittance, bank "-", the text "NULL" as account and remittance number
                        ' 0. Every other method is COBRO2 without electronic remittance.
                        Select Case strFormapago
                            Case "Cargo en cuenta"
                                LfVCFormaPago = "Cargo Cuenta Bancaria"
                                miFila("Rtipoorigen") = "COBRO"
                                miFila("rremesaelectronica") = True
                                miFila("rbanco") = "-"
                                miFila("rnumremesa") = 0
                                miFila("rcuentacontablebanco") = "NULL"
                                lRemesaElectronica = True
                            Case "Cargo Cuenta Bancaria"
                                LfVCFormaPago = "Cargo Cuenta Bancaria"
                                miFila("Rtipoorigen") = "COBRO"
                                miFila("rremesaelectronica") = True
                                miFila("rbanco") = "-"
                                miFila("rcuentacontablebanco") = "NULL"
                                miFila("rnumremesa") = 0

                                lRemesaElectronica = True
                            Case Else
                                lRemesaElectronica = False
                                miFila("Rtipoorigen") = "COBRO2"
                                miFila("rremesaelectronica") = False
                                ' A method whose first 13 characters are "Transferencia" is stored
                                ' as plain "Transferencia", with the method's ledger account and
                                ' bank text. The remittance flag set here is replaced after the
                                ' billing-line lookup, once LabonoS holds this row's Abono.
                                If Mid(strFormapago, 1, 13) = "Transferencia" Then
                                    miFila("rcuentacontablebanco") = strCuentaContableBanco
                                    miFila("rbanco") = Lbanco
                                    LfVCFormaPago = "Transferencia"
                                    If LabonoS Then
                                        lRemesaElectronica = True
                                    End If
                                Else
                                    miFila("rcuentacontablebanco") = "NULL"
                                    miFila("rbanco") = "-"
                                End If
                        End Select
                        miFila("FVCFormaPago") = LfVCFormaPago
                        miFila("Pagado") = False
                        miFila("RemesaElectronica") = lRemesaElectronica
                        ' ImporteCobro is required on every row that has a payment method; an
                        ' empty value and a zero give the same message.
                        If filaDivision("ImporteCobro") <> "" Then
                            miFila("RIMPORTE") = filaDivision("ImporteCobro")
                            If filaDivision("ImporteCobro") = 0 Then
                                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " EL IMPORTE TOTAL DE COBRO NO PUEDE SER 0"
                                LineaError = True
                            End If
                        Else
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " EL IMPORTE TOTAL DE COBRO NO PUEDE SER 0"
                            LineaError = True
                        End If
                        ' Direct debits are always stored as unpaid. Other methods count as paid
                        ' only when Pagado is "S" or "s", and in that case Fechacobro is required.
                        If LfVCFormaPago = "Cargo Cuenta Bancaria" Then
                            miFila("rpagado") = False
                        Else
                            If filaDivision("Pagado") = "S" Or filaDivision("Pagado") = "s" Then
                                miFila("rpagado") = True
                                If filaDivision("Fechacobro") = "" Then
                                    TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " FALTA FECHA DE COBRO"
                                    LineaError = True
                                Else
                                    miFila("rfechapago") = filaDivision("Fechacobro")
                                End If
                            Else
                                miFila("rpagado") = False
                            End If
                        End If
                        lprimerregistro = 1
                    Else '-----------forma de pago erronea
                        ' lprimerregistro is set to 1 by any row that has a payment method and is
                        ' reset when a new invoice starts. So rows of an invoice before its first
                        ' row with FormaPago are reported.
                        If lprimerregistro <> 1 Then 'No se ha informado la forma de pago en la primera línea del pago
                            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Error en forma pago inválida"
                            LineaError = True
                        End If
                    End If
                    'facturación tablas
                    sql = "Select * from [_adm_facturaciontablas] WHERE linea=@Linea"
                    ' This is updated before the lookup, so the next row is
                    ' compared against this row's Linea.
                    LineaFacturacionANTERIOR = filaDivision("Linea")
                    ' Looks up the billing line by Linea; TablaFacturasReal, NumFactCompleto and
                    ' Abono are taken from the last matching row.
                    myCom = New SqlCommand(sql, cn)
                    myCom.Parameters.AddWithValue("@Linea", filaDivision("Linea"))
                    D_FACTURACIONTABLAS = New DataTable()
                    D_FACTURACIONTABLAS.Load(myCom.ExecuteReader)
                    D_FACTURACIONTABLAS.TableName = "facturaciontablas"
                    ' Reset so that a Linea with no match is caught by the empty check after the
                    ' loop.
                    LineaFacturacion = ""
                    ' RELLENAR EL NUMFACTCOMPLETO
                    For Each filaFacturacionTablas In D_FACTURACIONTABLAS.Rows
                        LineaFacturacion = filaFacturacionTablas("TablaFacturasReal")
                        strNumfactCompleto = filaFacturacionTablas("NumFactCompleto")
                        LabonoS = filaFacturacionTablas("Abono")
                        miFila("NumFactCompleto") = strNumfactCompleto
                        miFila("FVCAbono") = LabonoS


                        ' The Abono value is written both to FVCAbono as read and to abono as a
                        ' plain True or False.
                        If filaFacturacionTablas("Abono") Then
                            miFila("abono") = True

                        Else
                            miFila("abono") = False

                        End If
                        ' empresa selects RCUENTASALIDA: "COAAT" gives COLEGIO1, "FUNDACION" gives
                        ' COLEGIO3 and any other value gives COLEGIO2.
                        If filaFacturacionTablas("empresa") = "COAAT" Then
                            miFila("RCUENTASALIDA") = "COLEGIO1"
                        Else
                            If filaFacturacionTablas("empresa") = "FUNDACION" Then
                                miFila("RCUENTASALIDA") = "COLEGIO3"
                            Else
                                miFila("RCUENTASALIDA") = "COLEGIO2"
                            End If
                        End If
                    Next
                    ' For transfers the electronic-remittance flag follows the billing line's
                    ' Abono, replacing the value set in the payment Select.
                    If LfVCFormaPago = "Transferencia" Then
                        lRemesaElectronica = LabonoS
                        miFila("RemesaElectronica") = lRemesaElectronica
                    End If


                    D_FACTURACIONTABLAS = Nothing
                    myCom = Nothing
                    If LineaFacturacion = "" Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Error en Linea de Facturación elegida"
                        LineaError = True
                    End If
                    ' importes
                    If filaDivision("Base") <> "" Then
                        ' The Base column is the row's signed amount, and an empty cell counts as
                        ' 0.
                        lRetencion = filaDivision("Base")
                    Else
                        lRetencion = 0
                    End If
                    ' The sign must suit the billing line: abono lines need amounts that are not
                    ' positive, other lines need amounts that are not negative, and 0 passes both.
                    ' Example: Abono True with Base 50 fails, and with -50 it passes.
                    If LabonoS And lRetencion > 0 Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Una factura de abono debe tener importes negativos"
                        LineaError = True
                    End If
                    If LabonoS = False And lRetencion < 0 Then
                        TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " * factura  " & lnumfact & " Esta línea de facturas no admite importes negativos"
                        LineaError = True
                    End If
                    ' Both totals add the signed base, so credit lines reduce them. Example: bases
                    ' 100 and -30 in one invoice give dbBaseTotal 70.
                    LBaseTotal = LBaseTotal + lRetencion
                    dbBaseTotal = dbBaseTotal + lRetencion

                    ' Rebuilt on every row, so when the invoice changes it holds that invoice's
                    ' full subtotal.
                    LineaAnterior = "Factura Nº " & lnumfact & " Base total de " & dbBaseTotal

                    miFila("Importe") = (lRetencion)
                    If filaDivision("IVA") <> "" Then
                        ' Points in IVA and IRPF are replaced by commas before being stored; an
                        ' empty cell stores 0.
                        miFila("IVA") = Replace(filaDivision("IVA"), ".", ",")
                    Else
                        miFila("IVA") = 0
                    End If
                    If filaDivision("IRPF") <> "" Then
                        miFila("IRPF") = Replace(filaDivision("IRPF"), ".", ",")
                    Else
                        miFila("IRPF") = 0
                    End If
                    ' Fact.Rectificada is copied as given, and an empty cell stores 0.
                    If filaDivision("Fact.Rectificada") <> "" Then
                        miFila("fvcrectificada") = filaDivision("Fact.Rectificada")
                    Else
                        miFila("fvcrectificada") = 0
                    End If
                    ' Fixed defaults: not yet posted and no contract. The concept-derived
                    ' departamento, proyecto and incluir347 are written again so that rows with
                    ' concept 0 also get the defaults.
                    miFila("FVCCONTABILIZADA") = 0
                    miFila("NumContrato") = 0
                    miFila("departamento") = LCodDepartamento
                    miFila("proyecto") = LCodProyecto
                    miFila("incluir347") = lcliente347

                    ' i counts only rows with a numeric Factura and is reported as the number of
                    ' processed lines.
                    i = i + 1
                End If
                '-------------------------------------------------------------------
                'si es la 1º iteracion y esta rellena la columna de conceptoGeneral se cuenta como apunte normal
                '-----------------------------------------------------------------------
                If filaDivision("ConceptoGeneral") <> "" And Digito = 0 Then
                    ' Adds at most one extra zero-amount row per invoice carrying the
                    ' ConceptoGeneral text. Holder, payment, numbering and concept values are
                    ' copied from the variables left by the last numeric row. Digito blocks a
                    ' second such row until the invoice number changes.
                    miFila = myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows.Add
                    miFila("NumFact") = lnumfact
                    miFila("Concepto") = filaDivision("ConceptoGeneral")
                    miFila("importe") = 0
                    If Lcolegiado = 0 Then
                        miFila("CodColegiado") = Lcolegiado
                    Else
                        miFila("CodColegiado") = Lcolegiado
                        LcCentros = LanzarSQL_String("Select cCcargos from colegiados where ccolegiado=" & Lcolegiado, "cn")
                    End If
                    If LCliente = 0 Then
                        miFila("FVCCliente") = LCliente
                    Else
                        miFila("FVCCliente") = LCliente
                        LcCentros = LanzarSQL_String("Select cCcargos from clientes where ccolegiado=" & LCliente, "cn")
                    End If
                    miFila("FVCFormaPago") = LfVCFormaPago
                    miFila("Pagado") = False
                    miFila("RemesaElectronica") = lRemesaElectronica
                    miFila("NumFactCompleto") = strNumfactCompleto
                    miFila("FVCAbono") = LabonoS
                    miFila("IVA") = 0
                    miFila("IRPF") = 0

                    miFila("fvcrectificada") = 0

                    miFila("FVCCONTABILIZADA") = 0

                    miFila("NumContrato") = 0
                    miFila("FVCCuentacontable") = ""


                    miFila("departamento") = LCodDepartamento
                    miFila("proyecto") = LCodProyecto
                    miFila("incluir347") = lcliente347


                    ' Digito stays 1 for the rest of this invoice and is reset to 0 only when a
                    ' row with a different Factura is read.
                    Digito = 1
                End If
            Next
            ' The last invoice's summary was never flushed inside the loop, so it is appended
            ' here. "Total de facturas" shows the number of invoices read.
            If Not LineaError Then


                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & LineaAnterior
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "------------"
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "Total de facturas " & lTotalFacturas & " Importe Base total de " & LBaseTotal
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & "PROCESADAS " & i & " LINEAS"
                ' The import button is enabled only here, after a run with no errors.
                cmdImportarExcel.Enabled = True
                cmdImportarExcel.BackColor = G_colorBotonesNormal

                ' The billing table of the last numeric row becomes the target table. The
                ' same-Linea check means every row resolved to that same line.
                F_TablaFacturas = LineaFacturacion


            Else

                ' On error the summary is left out and cmdImportarExcel is not changed by this
                ' run, so it keeps whatever state it had.
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " ERROR en el fichero de validación. "
                TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & " fin del proceso. "

            End If
        Catch ex As Exception
            ' Any exception raised while reading cells or querying ends the scan at that row. The
            ' message is shown, and the import button is not changed by this run.
            TXTMENSAJES.Text = TXTMENSAJES.Text & vbNewLine & ex.Message
        End Try
        ' Runs after both success and a caught error, restoring the cursor that was set to wait at
        ' the start.
        TXTMENSAJES.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class

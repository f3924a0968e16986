' Turns the rows of a caller-supplied query into invoice rows in a table chosen by year, and adds
' a matching remittance row when a member can be charged to a bank account. The remaining handlers
' export member search results to Excel, pass the form to an agent routine, or add a note line to
' a temporary invoice table. All of them share the form's `cn` connection, the global server date
' and province, and `myDatasetGENERICO`.
Imports System.Data.SqlClient
Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' `vSQL` must return the columns `ccolegiado`, `cccargos`, `codigo` and `NoRemesarSRC`.
    ''' `vCampo1` names the column that holds each invoice amount, and `Concepto` is copied into
    ''' every invoice and remittance.
    ''' </summary>
    Private Sub fCrearfacturacionSRC(vSQL As String, Concepto As String, vCampo1 As String)

        Dim NumFactura As Long = 1L
        Dim xComandoSQL As New SqlClient.SqlCommand
        Dim xTablaControl As New DataTable
        Dim myData As New DataSet
        Dim vCargarCuenta As Boolean
        Dim myDataAdapter As SqlClient.SqlDataAdapter
        Dim myConstructor As SqlClient.SqlCommandBuilder

        Dim myDataAdapterRemesa As SqlClient.SqlDataAdapter
        Dim myConstructorRemesa As SqlClient.SqlCommandBuilder
        Dim rRemesa As DataRow
        Dim myDataRemesa As New DataSet
        Dim vImporteFacturas As Double
        Dim vContadorFacturas As Integer
        Dim Rfactura As DataRow
        Dim tabla As String
        Dim vNumFactCompleto As String
        Dim vSerieContabilidad As String

        Try
            vImporteFacturas = 0
            vContadorFacturas = 0

            ' The server date's year picks the target. For 2024 the table is FACTMUSAAT2024 and
            ' the prefix is "M(2024)-". For Ciudad Real or Cuenca, in any letter case, they become
            ' MUSAATPP2024, "P(2024)-" and accounting series "C".
            tabla = "FACTMUSAAT" & Year(G_FechaServidor_S)
            vNumFactCompleto = "M(" & Year(G_FechaServidor_S) & ")-"
            vSerieContabilidad = "F"
            Select Case UCase(G_ProvinciaColegio)
                Case "CIUDAD REAL", "CUENCA"
                    tabla = "MUSAATPP" & Year(G_FechaServidor_S)
                    vNumFactCompleto = "P(" & Year(G_FechaServidor_S) & ")-"
                    vSerieContabilidad = "C"
            End Select

            ' Numbering continues from the table's highest NUMFACT. If the maximum is 57, the
            ' first new invoice gets 58 and the next gets 59.
            NumFactura = funcionesGenerales.LanzarSQL_Long("Select max(NUMFACT) from " & tabla, "cn") + 1

            xComandoSQL = New SqlCommand(vSQL, cn)
            xTablaControl.Load(xComandoSQL.ExecuteReader())

            ' The condition `1<0` never matches, so `Fill` loads only the schema. The command
            ' builder needs that empty typed table to generate the INSERT used by `Update`.
            myDataAdapter = New SqlDataAdapter("Select * from " & tabla & " where 1<0", cn)
            myDataAdapter.Fill(myData, tabla)
            myConstructor = New SqlCommandBuilder(myDataAdapter)
            myDataAdapter.InsertCommand = myConstructor.GetInsertCommand
            For Each rControl As DataRow In xTablaControl.Rows

                ' `Rows.Add()` with no values creates and attaches a row holding column defaults.
                ' Each field is then filled in place.
                Rfactura = myData.Tables(tabla).Rows.Add()
                Rfactura("NumFact") = NumFactura


                If Not IsDBNull(rControl("ccolegiado")) Then
                    Rfactura("CodColegiado") = rControl("ccolegiado")
                End If
                Rfactura("Concepto") = Concepto
                If Not IsDBNull(rControl(vCampo1)) Then
                    ' The amount is formatted to two decimals and read back, so it is stored
                    ' rounded to cents. For example, 100.456 is stored as 100.46. A null amount
                    ' leaves `Importe` unset.
                    Rfactura("Importe") = CDbl(Format(rControl(vCampo1), "####0.00"))
                End If
                Rfactura("Fecha") = G_FechaServidor_S
                ' This payment text is replaced in every case by the account check below.
                If Not IsDBNull(rControl("cccargos")) Then
                    Rfactura("FVCformapago") = "Cargo en cuenta: " & rControl("cccargos")
                End If
                Rfactura("Pagado") = False
                ' This value is overwritten with 0 a few lines later. It ends up True only when
                ' the charge branch below sets it again.
                Rfactura("RemesaElectronica") = True
                Rfactura("FVCcuentaContable") = G_contaSRC
                Rfactura("NumFactcompleto") = vNumFactCompleto
                Rfactura("iva") = 0
                Rfactura("NumContrato") = 0
                Rfactura("irpf") = 0
                Rfactura("FVCPCclave") = 0
                Rfactura("FVCcontabilizada") = 0
                Rfactura("FVCCliente") = 0
                Rfactura("FVCSubcuenta") = 0
                Rfactura("FVCAbono") = 0
                Rfactura("FVCDirectaconMusaat") = 0
                Rfactura("FVCNorma") = ""
                Rfactura("RefContabilidad") = vSerieContabilidad
                Rfactura("fvcrectificada") = 0
                Rfactura("RemesaElectronica") = 0
                Rfactura("incluir347") = False

                ' A charge to the account happens only when `cccargos` is present, non-empty and
                ' exactly 24 characters long. Any other value marks the invoice "Pendiente" and
                ' creates no remittance.
                If Not IsDBNull(rControl("cccargos")) AndAlso rControl("cccargos") <> "" AndAlso Len(rControl("cccargos")) = 24 Then
                    Rfactura("FVCformapago") = "Cargo en cuenta: " & rControl("cccargos")
                    vCargarCuenta = True
                Else
                    Rfactura("FVCformapago") = "Pendiente"
                    vCargarCuenta = False
                End If
                ' The `NoRemesarSRC` flag overrides a valid account, so the member's invoice stays
                ' pending.
                If Not IsDBNull(rControl("NoRemesarSRC")) AndAlso CBool(rControl("NoRemesarSRC")) Then
                    Rfactura("FVCformapago") = "Pendiente"
                    vCargarCuenta = False
                End If

                ' Each chargeable invoice gets its own remittance row, written through a fresh
                ' schema-only adapter. `RclaveFactura` links the row to the invoice through
                ' `NumFactura`.
                If vCargarCuenta = True Then
                    Rfactura("RemesaElectronica") = True
                    myDataAdapterRemesa = New SqlDataAdapter
                    myDataRemesa = New DataSet
                    myDataAdapterRemesa = New SqlDataAdapter("Select * from remesas where 1<0", cn)
                    myDataAdapterRemesa.Fill(myDataRemesa, "remesas")
                    myConstructorRemesa = New SqlCommandBuilder(myDataAdapterRemesa)
                    myDataAdapterRemesa.InsertCommand = myConstructorRemesa.GetInsertCommand
                    rRemesa = myDataRemesa.Tables("remesas").Rows.Add()
                    rRemesa("RclaveFactura") = NumFactura
                    rRemesa("RtipoOrigen") = "COBRO"
                    If Not IsDBNull(Rfactura("Importe")) Then rRemesa("Rimporte") = Rfactura("Importe")
                    If Not IsDBNull(rControl("ccolegiado")) Then rRemesa("Rorigen") = rControl("ccolegiado")
                    If Not IsDBNull(rControl("codigo")) Then rRemesa("Rorigenoficial") = rControl("codigo")
                    rRemesa("Rfechacreacion") = G_FechaServidor_S
                    rRemesa("rlinea") = tabla
                    rRemesa("rformapago") = "Cargo Cuenta Bancaria"
                    rRemesa("rremesaelectronica") = 1
                    rRemesa("rnumremesa") = 0
                    rRemesa("rnum_vencimiento") = 1
                    rRemesa("abono") = 0
                    rRemesa("rpagado") = 0
                    rRemesa("rPendiente") = 0
                    rRemesa("rconceptos") = 0
                    rRemesa("rdevolucionpendiente") = 0
                    rRemesa("rcliente") = 0
                    rRemesa("rcuentasalida") = "COLEGIO2"
                    ' The text joins the prefix, number, due sequence and concept. With prefix
                    ' "M(2024)-" and invoice 58 it starts "M(2024)-58/1 ".
                    rRemesa("rconcepto1") = vNumFactCompleto & NumFactura & "/1 " & Concepto
                    rRemesa("Rcobrocontabilizado") = 0
                    ' The remittance is inserted before its invoice, which is only written at the
                    ' next `Update` on `myData`.
                    myDataAdapterRemesa.Update(myDataRemesa, "remesas")
                    myDataAdapterRemesa = Nothing
                    myDataRemesa = Nothing
                End If
                ' `Update` runs inside the loop and sends only rows still marked Added. Earlier
                ' invoices were already accepted, so each pass inserts just the current row. Rows
                ' written before an exception stay in the database.
                myDataAdapter.Update(myData, tabla)
                ' The number is advanced after the insert, which keeps invoice numbers consecutive
                ' across the whole run.
                NumFactura += 1
                ' Null amounts are left out of the total, but every row still counts toward
                ' `vContadorFacturas`.
                If IsDBNull(Rfactura("Importe")) = False Then
                    vImporteFacturas += Rfactura("Importe")
                End If
                vContadorFacturas += 1
            Next
            xComandoSQL = Nothing
            xTablaControl = Nothing
            ' The summary reports how many invoices were written and the sum of their non-null
            ' amounts.
            MsgBox("Fin del Proceso de Traspaso. " & vbNewLine _
                   & "Se traspasaron " & vContadorFacturas & " facturas. " & vbNewLine _
                   & "Con un total de " & vImporteFacturas & " €.", MsgBoxStyle.Information, "Remesas")

        Catch myError As Exception
            ' A failure is only logged. No message box is shown, and rows from earlier iterations
            ' are not rolled back.
            funcionesGenerales.AlmacenarERROR("Incidencia-prideza", myError.Message, "fSabanaMusaat - generarDisco", False)
        End Try
    End Sub

    ''' <summary>
    ''' The "Traspaso SRC1" search query is exported to Excel only if `Busqueda_Colegiados_SQL`
    ''' returns a query. A `Nothing` result skips the export.
    ''' </summary>
    Private Sub Button4_Click_2(sender As Object, e As EventArgs) Handles Button4.Click
        Cursor = Cursors.WaitCursor
        Dim SQL As String = Busqueda_Colegiados_SQL("Traspaso SRC1")
        If SQL IsNot Nothing Then funcionesGenerales.LlenarExcel(SQL, "syveZo")
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This handler matches the previous one but uses the "Traspaso SRC2" search.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Cursor = Cursors.WaitCursor
        Dim SQL As String = Busqueda_Colegiados_SQL("Traspaso SRC2")
        If SQL IsNot Nothing Then funcionesGenerales.LlenarExcel(SQL, "syveZo")
        Cursor = Cursors.Default
    End Sub

#Region "        Eventos clic"
    ''' <summary>
    ''' These handlers have empty bodies, so clicks on these controls have no effect.
    ''' </summary>
    Private Sub Label33_Click(sender As Object, e As EventArgs) Handles proyecto.Click

    End Sub

    Private Sub Label32_Click(sender As Object, e As EventArgs) Handles lblproyecto.Click

    End Sub

    Private Sub Label31_Click(sender As Object, e As EventArgs) Handles departamento.Click

    End Sub

    Private Sub Label30_Click(sender As Object, e As EventArgs) Handles lbldepartamento.Click

    End Sub

    Private Sub tabFacturadoa_Click(sender As Object, e As EventArgs) Handles tabFacturadoa.Click

    End Sub

    Private Sub gridvencimientos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridvencimientos.CellContentClick

    End Sub
#End Region

#Region "Detalles de la factura"
    ''' <summary>
    ''' A note line is appended to `TablaTemporal` with zero amount, VAT and total, so it adds
    ''' nothing to the invoice value. `TotalFactura` then recalculates from the table.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Dim rFila As DataRow
        Try

            pnlConcepto.Visible = False
            datagrid_busqueda.Visible = True

            'Funcion para completar la tabla temporal
            rFila = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
            rFila("NumFact") = priv_NumFactura
            rFila("FVCCuentaContable") = "0"
            rFila("Fecha") = G_FechaServidor_S
            rFila("Concepto") = "Nota: " & txtClausulaElmevio.Text
            rFila("Importe") = 0
            rFila("iva") = 0
            rFila("TOTAL") = 0

            'Datos opcionales
            rFila("departamento") = departamento.Text
            rFila("proyecto") = proyecto.Text
            ' `incluir347` receives the control's `Text`, not a Boolean.
            rFila("incluir347") = incluir347.Text

            Call TotalFactura()

        Catch Err As Exception
            ' Errors are logged without notifying the user, and any row already added stays in the
            ' temporary table.
            funcionesGenerales.AlmacenarERROR("Incidencia-43", Err.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
        End Try

    End Sub
#End Region

#Region "Asturias"
    ''' <summary>
    ''' This handler exports the "Traspaso Seguro de Vida" member search to Excel when a query is
    ''' returned.
    ''' </summary>
    Private Sub objasturias2_Click(sender As Object, e As EventArgs) Handles objasturias2.Click

        Cursor = Cursors.WaitCursor
        Dim SQL As String = Busqueda_Colegiados_SQL("Traspaso Seguro de Vida")
        If SQL IsNot Nothing Then funcionesGenerales.LlenarExcel(SQL, "syveZo")
        Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' The form itself is passed to the agent routine that produces the life-insurance invoices.
    ''' The wait cursor is shown while it runs.
    ''' </summary>
    Private Sub objasturias3_Click(sender As Object, e As EventArgs) Handles objasturias3.Click

        Cursor = Cursors.WaitCursor
        funcionesAgentes.Facturas_Seguro_Vida_Brarovan(Me)
        Cursor = Cursors.Default

    End Sub

#End Region


End Class

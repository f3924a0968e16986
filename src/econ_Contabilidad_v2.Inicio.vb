' Lets the user pick a company and fiscal year, choose a billing line from _adm_facturaciontablas,
' and set the output paths for an accounting export. Load fills the company, year and billing-line
' combos. Activated sets the year once and copies the private company and year back into the
' combos. Changing the company or year refills the billing-line combo, and choosing a billing line
' loads that row's empresa, abono, real table and plantilla into private fields. priv_Empresa and
' priv_Ejercicio are shared by every query, so they must hold the intended values before a billing
' line is chosen.
Partial Public Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes the Activated handler assign the server year only once, so refocusing the form does
    ''' not overwrite a year the user has since chosen.
    ''' </summary>
    Private priv_EjercicioIniciado As Boolean = False

    Private Sub econ_Contabilidad_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If G_ProvinciaColegio_Prefijo = "TE" Then
            lbldelegacion.Visible = True
            txtdelegacion.Visible = True
        End If
        If G_ProvinciaColegio_Prefijo = "BZ" Then
            finicio.Visible = True
            ffin.Visible = True
            Label4.Visible = True
            Label5.Visible = True
            Label8.Visible = True
            Label3.Visible = True
            Label7.Visible = True
            lblpendientes.Visible = True
            chkpendientes.Visible = True
        End If
        ' GROUP BY yields each EMPRESA once, so the combo lists distinct companies.
        Dim Sql As String = "Select EMPRESA from _adm_facturaciontablas GROUP BY EMPRESA ORDER BY EMPRESA "
        RellenarCombo(Sql, Me.cmbEmpresa, "cn")

        'PARA PONER EL COMBO CON LOS EJERCICIOS QUE TIENE FACTURACIÓN CON TABLAS
        Sql = "Select ejercicio from _adm_facturaciontablas GROUP BY ejercicio ORDER BY ejercicio desc"
        RellenarCombo(Sql, Me.cmbEjercicio, "cn")

        ' Load fires before the first Activated, so this query uses priv_Ejercicio as it stands
        ' before the server year is assigned.
        Sql = "Select tablafacturasmostrar from _adm_facturaciontablas where  ejercicio=" & priv_Ejercicio & " and empresa='" & Replace(priv_Empresa, "'", "''") & "' ORDER BY tablafacturasmostrar asc"
        RellenarCombo(Sql, Me.cboLineaFacturacion, "cn")

        ' These four fixed entries follow the table rows; choosing one only changes the priv_
        ' fields if the table holds a row with that display name for the current year and company.
        Me.cboLineaFacturacion.Items.Add("Remesas")
        Me.cboLineaFacturacion.Items.Add("Devoluciones")
        Me.cboLineaFacturacion.Items.Add("Cobros")
        Me.cboLineaFacturacion.Items.Add("Transferencias")

        MigraciónSICAToolStripMenuItem.Visible = False
        ' UCase makes the province match case-insensitive; all other provinces keep the menu item
        ' hidden.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALICANTE", "LEON", "CACERES"
                MigraciónSICAToolStripMenuItem.Visible = True
        End Select
    End Sub

    Private Sub econ_Contabilidad_Activate(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated fires every time the form regains focus. The year is set to the server year
        ' only on the first activation, and the fill below runs again each time.
        If Not priv_EjercicioIniciado Then
            priv_EjercicioIniciado = True
            priv_Ejercicio = Year(G_FechaServidor_S)
        End If
        cmbEmpresa.Text = priv_Empresa
        cmbEjercicio.Text = priv_Ejercicio
        txt_PathSubcuentas.Text = G_PathContabilidad_Subcuentas
        Try
            ' Fill adds rows to any existing TablaTemporal table in myDatasetGENERICO, so repeated
            ' activations add to it (or merge into it when it has a primary key) rather than
            ' replacing it.
            Dim da99 As New SqlClient.SqlDataAdapter("Select * from _temp_generica_110", cn)
            da99.Fill(myDatasetGENERICO, "TablaTemporal")
        Catch ex As Exception
            AlmacenarERROR("Incidencia-75", ex.Message, "econ_Contabilidad_Activate", False)
        End Try


    End Sub

    Private Sub cmbEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEmpresa.SelectedIndexChanged
        priv_Empresa = cmbEmpresa.Text
        ' Drops billing lines whose real table name contains LIQUIDACION or PROFORMA. Doubling
        ' quotes keeps a name such as O'NEIL as 'O''NEIL' inside the literal.
        Dim Sql As String = "Select tablafacturasmostrar from _adm_facturaciontablas where tablafacturasreal not like '%LIQUIDACION%' AND tablafacturasreal not like '%PROFORMA%' and ejercicio=" & priv_Ejercicio & " and empresa='" & Replace(priv_Empresa, "'", "''") & "' ORDER BY tablafacturasmostrar asc"
        RellenarCombo(Sql, Me.cboLineaFacturacion, "cn")

        Me.cboLineaFacturacion.Items.Add("Remesas")
        Me.cboLineaFacturacion.Items.Add("Devoluciones")
        Me.cboLineaFacturacion.Items.Add("Cobros")
        Me.cboLineaFacturacion.Items.Add("Transferencias")

        ' The combo always has at least the four fixed entries, so index 0 exists. Setting it
        ' fires the billing-line handler, which reloads the priv_ fields for the first entry.
        Me.cboLineaFacturacion.SelectedIndex = 0

        ' Any company other than these three keeps whatever path the text box already holds.
        If priv_Empresa = "AGENCIA" Then txt_PathContabilidad.Text = DiscoDiarioObmeVex
        If priv_Empresa = "COAAT" Then txt_PathContabilidad.Text = G_PathContabilidad
        If priv_Empresa = "FUNDACION" Then txt_PathContabilidad.Text = G_PathContabilidadFundacion
    End Sub

    Private Sub cmbEjercicio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEjercicio.SelectedIndexChanged
        ' CInt raises an error if the combo text is not numeric.
        priv_Ejercicio = CInt(cmbEjercicio.Text)
        Dim Sql As String = "Select tablafacturasmostrar from _adm_facturaciontablas where tablafacturasreal not like '%LIQUIDACION%' AND tablafacturasreal not like '%PROFORMA%' and ejercicio=" & priv_Ejercicio & " and empresa='" & Replace(priv_Empresa, "'", "''") & "' ORDER BY tablafacturasmostrar asc"
        RellenarCombo(Sql, cboLineaFacturacion, "cn")
        cboLineaFacturacion.Items.Add("Remesas")
        cboLineaFacturacion.Items.Add("Devoluciones")
        cboLineaFacturacion.Items.Add("Cobros")
        cboLineaFacturacion.Items.Add("Transferencias")

    End Sub

    Private Sub cboLineaFacturacion_MouseDown(sender As Object, e As MouseEventArgs) Handles cboLineaFacturacion.MouseDown

    End Sub


    ''' <summary>
    ''' Each matching row overwrites the four priv_ fields, so the last duplicate wins. When no row
    ''' matches, the previous values stay.
    ''' </summary>
    Private Sub cboLineaFacturacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLineaFacturacion.SelectedIndexChanged
        Dim Sql As String = "Select * from _adm_facturaciontablas where tablafacturasmostrar=@tablafacturasmostrar and ejercicio=@ejercicio and empresa=@empresa"
        Dim cmd2 As New SqlClient.SqlCommand(Sql, cn)
        cmd2.Parameters.AddWithValue("@tablafacturasmostrar", cboLineaFacturacion.Text)
        cmd2.Parameters.AddWithValue("@ejercicio", priv_Ejercicio)
        cmd2.Parameters.AddWithValue("@empresa", priv_Empresa)
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            dt.Load(cmd2.ExecuteReader)
            For Each dr In dt.Rows
                priv_Empresa = dr("empresa")
                priv_Abono = dr("abono")
                priv_TablaFacturasReal = dr("tablaFacturasReal")
                priv_Plantilla = dr("plantilla")
            Next

        Catch ex As Exception
            ' The SQL text is stored together with the error message so the failing query can be
            ' seen.
            AlmacenarERROR("Incidencia-50", Sql & ex.Message, "FuncionesGenerales-LanzarSQL_String", False)
        End Try
    End Sub

    ''' <summary>
    ''' FilterIndex is 1-based, so 2 preselects the CSV filter. ShowDialog's result is not checked,
    ''' and the text box is set from FileName in either case.
    ''' </summary>
    Private Sub cmdBuscarFichero1_Click(sender As Object, e As EventArgs) Handles cmdBuscarFichero1.Click
        SaveFileDialog1.Title = "Crear Fichero Traspaso Contabilidad"
        SaveFileDialog1.InitialDirectory = G_HistoricosDiscos
        SaveFileDialog1.FileName = txt_PathContabilidad.Text
        SaveFileDialog1.Filter = "Todos los ficheros (*.*)|*.*|CSV Contabilidad (*.csv)|*.csv"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.ShowDialog()
        txt_PathContabilidad.Text = SaveFileDialog1.FileName
    End Sub
    ''' <summary>
    ''' Same dialog as the accounting path, but it reads and writes the subaccounts path.
    ''' </summary>
    Private Sub cmdBuscarFichero2_Click(sender As Object, e As EventArgs) Handles cmdBuscarFichero2.Click
        SaveFileDialog1.Title = "Crear Fichero Traspaso Contabilidad"
        SaveFileDialog1.InitialDirectory = G_HistoricosDiscos
        SaveFileDialog1.FileName = txt_PathSubcuentas.Text
        SaveFileDialog1.Filter = "Todos los ficheros (*.*)|*.*|CSV Contabilidad (*.csv)|*.csv"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.ShowDialog()
        txt_PathSubcuentas.Text = SaveFileDialog1.FileName
    End Sub

    Private Sub Fichero_Subcuentas_Colegiados(sender As Object, e As EventArgs) Handles cmdSubcuentasColegiados.Click
        Cursor = Cursors.WaitCursor
        lblMensajes.Text = ""
        lblMensajes.Visible = False
        ' Repainting here shows the cleared label before the export starts.
        Refresh()
        ' Export proceeds only when EliminarFichero returns True for the current path. Otherwise
        ' the user is told to remove the file.
        If EliminarFichero(txt_PathSubcuentas.Text) = True Then
            Dim Sql As String
            Sql = "Select  [CColegiadoOficial] as codigo,[Nombre],[DNI],[Direccion],[CP],[e-mail] as email,[CuentaContableDeudor],[CuentaContableAcreedor], Poblacion,Provincia from COLEGIADOS "
            ' Both queries alias their columns to the same names (codigo, email, Poblacion), so
            ' Fichero_Subcuentas receives the same column set for colegiados and clientes.
            Fichero_Subcuentas(Sql, "subcuentas de Colegiados")

            Sql = "Select  [CCLIENTE] as codigo,[Nombre],[DNI],[Direccion],[CP],[e-mail] as email,[CuentaContableDeudor],[CuentaContableAcreedor],LOCALIDAD AS Poblacion,Provincia from CLIENTES "
            Fichero_Subcuentas(Sql, "subcuentas de Clientes")

            ' The final notice is placed above whatever text lblMensajes already holds.
            lblMensajes.Text = "Proceso finalizado" & vbCrLf & lblMensajes.Text

            lblMensajes.Visible = True
            Refresh()
        Else
            lblMensajes.Text = "Debe eliminar el archivo csv actual para poder continuar"
            lblMensajes.Visible = True
            Refresh()
        End If
        Cursor = Cursors.Default
    End Sub
End Class

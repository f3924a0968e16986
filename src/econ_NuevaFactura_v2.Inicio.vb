' Form logic for entering a new invoice. On load it derives the fiscal year from the server date,
' fills the company, year, billing-line, concept and bank combos, and binds an empty line table
' from the current year's `factvarioscuota` to the grid. It then adapts the UI to the province
' prefix. `Cargar_Colegiado_cliente` reads the global temporary member and client codes, copies
' nonzero ones into private fields and writes a summary into each label. Closing the form zeroes
' those globals, and changing the billing line recalculates the invoice number.
Imports System.Data
Imports System.Data.Sql

Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These three controls are only ever switched to visible, and only by the Load handler when
    ''' the province prefix is "AS".
    ''' </summary>
    Friend WithEvents objasturias3 As System.Windows.Forms.Button
    Friend WithEvents objasturias2 As System.Windows.Forms.Button
    Friend WithEvents objasturias1 As System.Windows.Forms.Label

#Region "Formulario"

  ''' <summary>
  ''' Nothing here hides the controls, so for every other prefix they keep whatever visibility they
  ''' already have.
  ''' </summary>
  Private Sub econ_NuevaFactura_v2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    If variables.G_ProvinciaColegio_Prefijo = "AS" Then
      objasturias1.Visible = True
      objasturias2.Visible = True
      objasturias3.Visible = True
    End If

  End Sub

#End Region

  ''' <summary>
  ''' A code of zero means nothing was selected, so that block is skipped. Both blocks share
  ''' `myResumen`, and the client block runs after the member block.
  ''' </summary>
  Public Sub Cargar_Colegiado_cliente()

    Dim mystrsql As String
    Dim myResumen As String = ""
    ' Reset on every call so a red warning from an earlier member does not carry over to one
    ' without warnings.
    lblColegiado.ForeColor = Color.Black

    If G_Temp_codColegiado <> 0 Then
      priv_codColegiado = G_Temp_codColegiado
      mystrsql = "Select nombre, dni, direccion, cp, poblacion, ccolegiadooficial,cccargos, situacion, noremesar ,csituacion from colegiados where ccolegiado=@ccolegiado"
      Dim cmd2 As New SqlClient.SqlCommand(mystrsql, cn)
      cmd2.Parameters.AddWithValue("@ccolegiado", G_Temp_codColegiado)
      Dim dt2 As New DataTable

      Try
        dt2.Load(cmd2.ExecuteReader())
        Dim dr2 As DataRow
        For Each dr2 In dt2.Rows
          ' Assigning rather than appending restarts the summary for each row, so with several
          ' rows only the last one is shown. If `ccolegiadooficial` is null, the text built so far
          ' is kept and appended to.
          If Not IsDBNull(dr2.Item("ccolegiadooficial")) Then
            myResumen = "Código: " & dr2.Item("ccolegiadooficial")
          End If
          If Not IsDBNull(dr2.Item("Nombre")) Then
            myResumen = myResumen & " Nombre: " & dr2.Item("Nombre")
          End If
          If Not IsDBNull(dr2.Item("dni")) Then
            myResumen = myResumen & vbCrLf & "CIF: " & dr2.Item("dni")
          End If
          If Not IsDBNull(dr2.Item("direccion")) Then
            myResumen = myResumen & vbCrLf & "Dirección: " & dr2.Item("direccion")
          End If
          If Not IsDBNull(dr2.Item("poblacion")) Then
            myResumen = myResumen & " - " & dr2.Item("poblacion")
          End If
          If Not IsDBNull(dr2.Item("cp")) Then
            myResumen = myResumen & " (" & dr2.Item("CP") & ")"
          End If
          If Not IsDBNull(dr2.Item("cccargos")) Then
            myResumen = myResumen & vbCrLf & "Cuenta de Cargos: " & dr2.Item("cccargos")
          End If

          If Not IsDBNull(dr2.Item("csituacion")) Then

            ' Case-insensitive match: "deudor" becomes "DEUDOR", which turns the label red and
            ' adds " ¡¡¡ COLEGIADO DEUDOR !!!". "Activo" only adds "Situación: ACTIVO".
            Select Case UCase(dr2.Item("csituacion"))
              Case "EMBARGADO", "NO VISA", "DEUDOR"
                lblColegiado.ForeColor = Color.Red
                myResumen = myResumen & vbCrLf & " ¡¡¡ COLEGIADO " & UCase(dr2.Item("csituacion")) & " !!!"
              Case Else
                myResumen = myResumen & vbCrLf & "Situación: " & UCase(dr2.Item("csituacion"))
            End Select
          End If

          If Not IsDBNull(dr2.Item("situacion")) Then
            If dr2.Item("situacion") = "Baja" Then
              myResumen = myResumen & vbCrLf & " ¡¡¡ COLEGIADO DE BAJA !!!"
              lblColegiado.ForeColor = Color.Red
            End If
            ' `noremesar` is read only inside the `situacion` null check and compared as a
            ' boolean. Either this or the "Baja" check can turn the label red independently.
            If dr2.Item("noremesar") = True Then
              myResumen = myResumen & vbCrLf & " ¡¡¡ COLEGIADO CON NO REMESAR ACTIVADO !!!"
              lblColegiado.ForeColor = Color.Red
            End If
          End If

        Next

        ' Written only after the loop, so a query that returns no rows leaves the label empty.
        lblColegiado.Text = myResumen

        dt2 = Nothing
        cmd2 = Nothing
      Catch ex As Exception
        ' Errors are logged and shown to the user, and the label is cleared.
        lblColegiado.Text = ""
        MsgBox("No se pudo completar la acción. Incidencia-45")
        Call funcionesGenerales.AlmacenarERROR("Incidencia-45", ex.Message, "econ_NuevaFactura_Activated", False)
      End Try
    End If

    ' Same pattern as the member block, but it reads `localidad` instead of `poblacion`, adds no
    ' status warnings and never changes the label colour.
    If G_Temp_codCliente <> 0 Then
      priv_codCliente = G_Temp_codCliente
      mystrsql = "Select nombre, dni, direccion, cp, localidad, ccliente,cccargos from clientes where ccliente=@ccliente"
      Dim cmd3 As New SqlClient.SqlCommand(mystrsql, cn)
      cmd3.Parameters.AddWithValue("@ccliente", G_Temp_codCliente)
      Dim dt3 As New DataTable

      Try
        dt3.Load(cmd3.ExecuteReader())
        Dim dr3 As DataRow
        For Each dr3 In dt3.Rows
          ' When `ccliente` is not null, this assignment discards the member text; otherwise the
          ' client details are appended after the member summary held in `myResumen`.
          If Not IsDBNull(dr3.Item("ccliente")) Then
            myResumen = "Código: " & dr3.Item("ccliente")
          End If
          If Not IsDBNull(dr3.Item("Nombre")) Then
            myResumen = myResumen & " Nombre: " & dr3.Item("Nombre")
          End If
          If Not IsDBNull(dr3.Item("dni")) Then
            myResumen = myResumen & vbCrLf & "cif: " & dr3.Item("dni")
          End If
          If Not IsDBNull(dr3.Item("direccion")) Then
            myResumen = myResumen & vbCrLf & "Dirección: " & dr3.Item("direccion")
          End If
          If Not IsDBNull(dr3.Item("localidad")) Then
            myResumen = myResumen & " - " & dr3.Item("localidad")
          End If
          If Not IsDBNull(dr3.Item("cp")) Then
            myResumen = myResumen & " (" & dr3.Item("CP") & ")"
          End If
          If Not IsDBNull(dr3.Item("cccargos")) Then
            myResumen = myResumen & vbCrLf & "Cuenta de Cargos: " & dr3.Item("cccargos")
          End If

        Next

        lblcliente.Text = myResumen

        dt3 = Nothing
        cmd3 = Nothing
      Catch ex As Exception
        ' Unlike the member block, a failure here is only logged: no message is shown and
        ' `lblcliente` keeps its previous text. It is logged under the same incident code and
        ' method name as the member block.
        Call funcionesGenerales.AlmacenarERROR("Incidencia-45", ex.Message, "econ_NuevaFactura_Activated", False)
      End Try
    End If

  End Sub

  ''' <summary>
  ''' Zeroing the globals keeps the next opening of the form from reloading this member or client.
  ''' </summary>
  Private Sub econ_NuevaFactura_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    G_Temp_codColegiado = 0
    G_Temp_codCliente = 0
    Me.Dispose()
  End Sub

  ''' <summary>
  ''' The year comes from the server date, not the local clock. Contract and visa numbers start as
  ''' that year plus "00000".
  ''' </summary>
  Private Sub econ_NuevaFactura_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    Try
      priv_Ejercicio = Year(G_FechaServidor_S)
      TnumContrato1.Text = Year(G_FechaServidor_S)
      TnumContrato2.Text = "00000"
      TnumVisado1.Text = Year(G_FechaServidor_S)
      TnumVisado2.Text = "00000"

      Dim mystrsql As String = "Select EMPRESA from _adm_facturaciontablas GROUP BY EMPRESA ORDER BY EMPRESA asc"
      funcionesGenerales.RellenarCombo(mystrsql, cmbEmpresa, "cn")
      ' A company set before loading is kept; otherwise it defaults to "COAAT".
      If priv_Empresa <> "" Then
        cmbEmpresa.Text = priv_Empresa
      Else
        priv_Empresa = "COAAT"
        cmbEmpresa.Text = priv_Empresa
      End If

      mystrsql = "Select ejercicio from _adm_facturaciontablas GROUP BY ejercicio ORDER BY ejercicio desc"
      funcionesGenerales.RellenarCombo(mystrsql, cmbEjercicio, "cn")
      cmbEjercicio.Text = priv_Ejercicio

      ' Depends on `priv_Empresa` and `priv_Ejercicio` being set above. It lists this company's
      ' billing tables for that year, excluding the two named templates, and doubles quotes in the
      ' company name.
      mystrsql = "Select tablafacturasmostrar from _adm_facturaciontablas where plantilla<>'Factura_Liquidacion.png' and plantilla<>'Factura_Propietarios.png' and  empresa='" & Replace(priv_Empresa, "'", "''") & "' and  ejercicio=" & priv_Ejercicio & " ORDER BY tablafacturasmostrar asc"
      funcionesGenerales.RellenarCombo(mystrsql, cboLineaFacturacion, "cn")

      mystrsql = "Select descripcion from Conceptos ORDER BY descripcion asc"
      funcionesGenerales.RellenarCombo(mystrsql, cmbConcepto, "cn")

      mystrsql = "Select gbBanco from Bancos ORDER BY gbBanco asc"
      funcionesGenerales.RellenarCombo(mystrsql, cmbBancos, "cn")

      'Pintamos la variable de fecha con la Fecha del sistema
      lblFechaFactura.Text = G_FechaServidor_S

      'Ocultamos la caja de texto del numero de Factura
      lblNumeroFactura.Visible = False

      'Inicio de la tabla Temporal para las lineas de la factura
      Dim da As New SqlClient.SqlDataAdapter("Select Numfact,fecha,FVCcuentacontable,concepto,importe,iva, (importe + (importe*iva/100)-(importe*irpf/100)) as TOTAL, departamento, proyecto, incluir347  from factvarioscuota" & Year(G_FechaServidor_S) & " where numfact=0", cn)
      ' The table name carries the server year, and `numfact=0` gives the grid its columns without
      ' existing invoice lines. TOTAL adds IVA and subtracts IRPF as percentages of `importe`: 100
      ' with IVA 21 and IRPF 15 gives 100 + 21 - 15 = 106.
      da.Fill(myDatasetGENERICO, "TablaTemporal")
      txt_Pathexcel.Text = G_HistoricosDiscos
      ' Must run after the Fill, because `LlenarGrid` binds the "TablaTemporal" table created
      ' there.
      Call LlenarGrid()

      panelElmevio.Visible = False

      ' BZ renames the save button and drops the Clausula tab, AL shows the extra panel and keeps
      ' the tab, and every other prefix drops the tab.
      Select Case UCase(G_ProvinciaColegio_Prefijo)
      Case "BZ"
        'No hay que ventilar en ningun colegio el iva ni irpf.
        cmdGuardarFactura.Text = "Guardar"
        TabControl1.TabPages.Remove(Clausula)
      Case "AL"
        panelElmevio.Visible = True
      Case Else
        TabControl1.TabPages.Remove(Clausula)

    End Select

    Catch ex As Exception
      MsgBox("No se pudo completar la acción. Incidencia-332")
      Call funcionesGenerales.AlmacenarERROR("Incidencia-332", ex.Message, "econ_NuevaFactura_Load", False)
    End Try
  End Sub

#Region "GRID"

  ''' <summary>
  ''' Binds the shared temporary table, hides every column and then re-shows the chosen ones by
  ''' name. A column name missing from the table throws, leaving later columns unconfigured, and is
  ''' logged as Incidencia-364 without a message.
  ''' </summary>
  Public Sub LlenarGrid()
    Try
      datagrid_busqueda.DataSource = myDatasetGENERICO.Tables("TablaTemporal")
      datagrid_busqueda.Visible = True
      datagrid_busqueda.RowHeadersWidth = 20

      For i As Integer = 0 To datagrid_busqueda.Columns.Count - 1
        datagrid_busqueda.Columns(i).Visible = False
      Next

      datagrid_busqueda.Columns("Numfact").Visible = True
      datagrid_busqueda.Columns("Numfact").HeaderText = "Fact"
      datagrid_busqueda.Columns("Numfact").Width = 40
      datagrid_busqueda.Columns("Numfact").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      datagrid_busqueda.Columns("concepto").Visible = True
      datagrid_busqueda.Columns("concepto").HeaderText = "Concepto"
      datagrid_busqueda.Columns("concepto").Width = 150

      datagrid_busqueda.Columns("FVCcuentacontable").Visible = True
      datagrid_busqueda.Columns("FVCcuentacontable").HeaderText = "Contab."
      datagrid_busqueda.Columns("FVCcuentacontable").Width = 90

      datagrid_busqueda.Columns("importe").Visible = True
      datagrid_busqueda.Columns("importe").HeaderText = "Importe"
      datagrid_busqueda.Columns("importe").Width = 70
      ' Names as the query in Load spells them: Mono looks grid columns up case-sensitively.
      datagrid_busqueda.Columns("importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      ' Groups thousands with two decimals using the current culture's separators, so 1234.5
      ' becomes "1,234.50" with English separators.
      datagrid_busqueda.Columns("importe").DefaultCellStyle.Format = "##,##0.00"

      datagrid_busqueda.Columns("iva").Visible = True
      datagrid_busqueda.Columns("iva").HeaderText = "IVA"
      datagrid_busqueda.Columns("iva").Width = 50
      datagrid_busqueda.Columns("iva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      datagrid_busqueda.Columns("TOTAL").Visible = True
      datagrid_busqueda.Columns("TOTAL").Width = 70
      datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
      datagrid_busqueda.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

      datagrid_busqueda.Columns("departamento").Visible = True
      datagrid_busqueda.Columns("departamento").HeaderText = "Dep."
      datagrid_busqueda.Columns("departamento").Width = 40

      datagrid_busqueda.Columns("proyecto").Visible = True
      datagrid_busqueda.Columns("proyecto").HeaderText = "Proy."
      datagrid_busqueda.Columns("proyecto").Width = 40

      datagrid_busqueda.Columns("incluir347").Visible = True
      datagrid_busqueda.Columns("incluir347").HeaderText = "347"
      datagrid_busqueda.Columns("incluir347").Width = 40

    Catch ex As Exception
      Call funcionesGenerales.AlmacenarERROR("Incidencia-364", ex.Message, "fbusquedasFactura_LlenarGrid", False)
    End Try
  End Sub

#End Region

  Private Sub cboLineaFacturacion_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboLineaFacturacion.MouseDown

  End Sub

  ''' <summary>
  ''' Every selection change in the billing-line combo recomputes the invoice number, because the
  ''' number depends on the selected line.
  ''' </summary>
  Private Sub CambioLineaFacturacion(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLineaFacturacion.SelectedIndexChanged
    Call CalcularNumeroFactura()
  End Sub

End Class

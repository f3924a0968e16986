' Startup logic for the new-invoice form. On Load it takes the year from the server date, fills
' the company, year, billing-line, concept and bank combos, and loads an empty set of invoice
' lines into myDatasetGENERICO so that LlenarGrid can bind and shape the grid. Each time the form
' is activated, it reads the colegiado and cliente codes left in the G_Temp_ globals and builds a
' description label for each from its database row. It then resets both globals to zero, so each
' code is used once. Changing the billing line recalculates the invoice number.
Imports System.Data.SqlClient

Partial Public Class econ_NuevaFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This runs every time the form gains focus, but it does work only while a G_Temp_ code is
    ''' non-zero.
    ''' </summary>
    Private Sub econ_NuevaFactura_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        '//Capturamos a que persona hay que enlazar la factura 
        ' Solo en el caso excepcional de que sea la primera vez que vamos a hacer una factura. 

        Dim var As String = ""

        '// Capturo el codigo del colegiado para enlazarselo a la factura                         
        If G_Temp_codColegiado <> 0 Then
            ' The code is stored before the query runs, so priv_codColegiado keeps the new value
            ' even if the lookup fails.
            priv_codColegiado = G_Temp_codColegiado
            ' The query selects rows by ccolegiado. If several rows match, each row whose
            ' ccolegiadooficial is non-null restarts var, so the label shows the last such row.
            Dim ComandoColegiado As New SqlCommand("Select nombre, dni, direccion, cp, poblacion, ccolegiadooficial,cccargos from colegiados where ccolegiado=" & G_Temp_codColegiado, cn)
            Dim ColegiadosOficiales As New DataTable

            Try
                ColegiadosOficiales.Load(ComandoColegiado.ExecuteReader)

                '//Montamos una etiqueta 
                For Each ColegiadoOficial As DataRow In ColegiadosOficiales.Rows

                    ' This assignment resets var; if ccolegiadooficial is null, the later fields
                    ' append to what var already holds. Example: code 123, Nombre "X", cp 28001,
                    ' other fields null gives "Código: 123 Nombre: X (28001)".
                    If IsDBNull(ColegiadoOficial("ccolegiadooficial")) = False Then var = "Código: " & ColegiadoOficial("ccolegiadooficial")
                    If IsDBNull(ColegiadoOficial("Nombre")) = False Then var = var & " Nombre: " & ColegiadoOficial("Nombre")
                    If IsDBNull(ColegiadoOficial("dni")) = False Then var = var & " cif: " & ColegiadoOficial("dni")
                    If IsDBNull(ColegiadoOficial("direccion")) = False Then var = var & " Dirección: " & ColegiadoOficial("direccion")
                    If IsDBNull(ColegiadoOficial("poblacion")) = False Then var = var & " - " & ColegiadoOficial("poblacion")
                    If IsDBNull(ColegiadoOficial("cp")) = False Then var = var & " (" & ColegiadoOficial("CP") & ")"
                    If IsDBNull(ColegiadoOficial("cccargos")) = False Then var = var & " Cuenta de Cargos: " & ColegiadoOficial("cccargos")

                Next
                ' If no row matches, var is still empty and the label is cleared.
                lblColegiado.Text = var

                ColegiadosOficiales = Nothing
                ComandoColegiado = Nothing
            Catch ex As Exception
                ' Failures are logged and not rethrown, and the globals are still reset below.
                AlmacenarERROR("Incidencia-45", ex.Message, "econ_NuevaFactura_Activated", False)
            End Try

        End If

        '//Capturamos a que persona hay que enlazar la factura 
        ' Solo en el caso excepcional de que sea la primera vez que vamos a hacer una factura. 
        If G_Temp_codCliente <> 0 Then
            ' As with the colegiado, the code is kept even if the lookup below fails.
            priv_codCliente = G_Temp_codCliente
            ' The query filters on ccliente, so that column is non-null in any returned row and
            ' the first field restarts var rather than appending to the colegiado text.
            Dim ComandoCliente As New SqlCommand("Select nombre, dni, direccion, cp, localidad, ccliente,cccargos from clientes where ccliente=" & G_Temp_codCliente, cn)
            Dim Clientes As New DataTable

            Try
                Clientes.Load(ComandoCliente.ExecuteReader)

                '//Montamos una etiqueta 
                For Each oCliente As DataRow In Clientes.Rows

                    If IsDBNull(oCliente("ccliente")) = False Then var = "Código: " & oCliente("ccliente")
                    If IsDBNull(oCliente("Nombre")) = False Then var = var & " Nombre: " & oCliente("Nombre")
                    If IsDBNull(oCliente("dni")) = False Then var = var & " cif: " & oCliente("dni")
                    If IsDBNull(oCliente("direccion")) = False Then var = var & " Dirección: " & oCliente("direccion")
                    If IsDBNull(oCliente("localidad")) = False Then var = var & " - " & oCliente("localidad")
                    If IsDBNull(oCliente("cp")) = False Then var = var & " (" & oCliente("CP") & ")"
                    If IsDBNull(oCliente("cccargos")) = False Then var = var & " Cuenta de Cargos: " & oCliente("cccargos")

                Next
                lblcliente.Text = var

                Clientes = Nothing
                ComandoCliente = Nothing
            Catch ex As Exception
                AlmacenarERROR("Incidencia-45", ex.Message, "econ_NuevaFactura_Activated", False)
            End Try

        End If

        ' Both globals are cleared after the lookups, so later activations do nothing until
        ' another form sets a new code.
        G_Temp_codColegiado = 0
        G_Temp_codCliente = 0

    End Sub

    Private Sub econ_NuevaFactura_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed once closed, so the same instance cannot be shown again.
        Me.Dispose()
    End Sub

    Private Sub econ_NuevaFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim query As String
        Dim cmd As SqlDataAdapter

        '// Asigno el ejercicio para la facturaciones externas
        priv_Ejercicio = Year(G_FechaServidor_S)

        ' The year comes from G_FechaServidor_S, not the local clock. The contract and visado
        ' numbers start as that year plus "00000".
        TnumContrato1.Text = Year(G_FechaServidor_S)
        TnumContrato2.Text = "00000"

        TnumVisado1.Text = Year(G_FechaServidor_S)
        TnumVisado2.Text = "00000"

        '//RELLENAR COMBO DE EMPRESA + UNIFICAR
        query = "Select EMPRESA from _adm_facturaciontablas GROUP BY EMPRESA ORDER BY EMPRESA desc"
        ' Each RellenarCombo call is given a query, the combo to fill and the connection key "cn".
        Call RellenarCombo(query, cmbEmpresa, "cn")

        ' priv_Empresa may already be set when Load runs; otherwise "COAAT" is stored in it so
        ' that the billing-line query below filters on it.
        If priv_Empresa <> "" Then
            cmbEmpresa.Text = priv_Empresa
        Else
            priv_Empresa = "COAAT" 'Empresa por defecto
            cmbEmpresa.Text = priv_Empresa
        End If

        '//RELLENAR COMBO DE EJERCICIO
        query = "Select ejercicio from _adm_facturaciontablas GROUP BY ejercicio ORDER BY ejercicio desc"
        Call RellenarCombo(query, cmbEjercicio, "cn")
        cmbEjercicio.Text = priv_Ejercicio

        'cargo el combo con la tabla de precio que corresponda en la factura
        query = "Select tablafacturasmostrar from _adm_facturaciontablas where plantilla<>'Factura_Liquidacion.png' and plantilla<>'Factura_Propietarios.png' and  empresa='" & Replace(priv_Empresa, "'", "''") & "' and  ejercicio=" & priv_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        ' This query needs priv_Empresa and priv_Ejercicio to be set first. Single quotes in the
        ' company name are doubled to keep the SQL literal valid, and the two listed templates are
        ' excluded.
        Call RellenarCombo(query, cboLineaFacturacion, "cn")

        query = "Select descripcion from Conceptos ORDER BY descripcion asc"
        Call RellenarCombo(query, cmbConcepto, "cn")

        query = "Select gbBanco from Bancos ORDER BY gbBanco asc"
        Call RellenarCombo(query, cmbBancos, "cn")

        lblFechaFactura.Text = G_FechaServidor_S
        lblNumeroFactura.Visible = False

        'Cargar la base
        cmd = New SqlDataAdapter("Select Numfact,fecha,FVCcuentacontable,concepto,importe,iva, (importe + (importe*iva/100)-(importe*irpf/100)) as TOTAL  from factvarioscuota" & Year(G_FechaServidor_S) & " where numfact=0", cn)
        cmd.Fill(myDatasetGENERICO, "TablaTemporal")

        '//Ruta por defecto para los adjuntos
        txt_Pathexcel.Text = G_HistoricosDiscos

        ' LlenarGrid needs TablaTemporal to be filled first.
        LlenarGrid()

    End Sub

    Public Sub LlenarGrid()

        Try
            ' The grid binds to the shared dataset table, so rows later added to TablaTemporal
            ' appear without rebinding.
            datagrid_busqueda.DataSource = myDatasetGENERICO.Tables("TablaTemporal")

            datagrid_busqueda.Visible = True

            'PREPARAMOS EL GRID

            datagrid_busqueda.RowHeadersWidth = 20

            ' Every column is hidden first, then only the ones named below are shown, so any other
            ' column in the query stays hidden. Name lookups here ignore case, so "importe" and
            ' "IMPORTE" refer to the same column.
            For index As Integer = 0 To datagrid_busqueda.Columns.Count - 1
                datagrid_busqueda.Columns(index).Visible = False
            Next

            datagrid_busqueda.Columns("NumFact").Visible = True
            datagrid_busqueda.Columns("NumFact").HeaderText = "Fact"
            datagrid_busqueda.Columns("NumFact").Width = 40
            datagrid_busqueda.Columns("NumFact").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("Concepto").Visible = True
            datagrid_busqueda.Columns("Concepto").HeaderText = "Concepto"
            datagrid_busqueda.Columns("Concepto").Width = 290

            datagrid_busqueda.Columns("FVCCuentaContable").Visible = True
            datagrid_busqueda.Columns("FVCCuentaContable").HeaderText = "Contab."
            datagrid_busqueda.Columns("FVCCuentaContable").Width = 90

            datagrid_busqueda.Columns("importe").Visible = True
            datagrid_busqueda.Columns("importe").HeaderText = "Importe"
            datagrid_busqueda.Columns("importe").Width = 90
            datagrid_busqueda.Columns("IMPORTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            datagrid_busqueda.Columns("importe").DefaultCellStyle.Format = "##,##0.00"


            datagrid_busqueda.Columns("iva").Visible = True
            datagrid_busqueda.Columns("IVA").HeaderText = "IVA"
            datagrid_busqueda.Columns("IVA").Width = 80
            datagrid_busqueda.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("TOTAL").Visible = True
            datagrid_busqueda.Columns("TOTAL").Width = 90
            datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"


            datagrid_busqueda.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception
            ' A failure, such as a missing column, is logged and the grid keeps whatever settings
            ' were already applied.
            AlmacenarERROR("Incidencia-366", ex.Message, "fbusquedasFactura_LlenarGrid", False)
        End Try
    End Sub

    Private Sub cboLineaFacturacion_MouseDown(sender As Object, e As MouseEventArgs) Handles cboLineaFacturacion.MouseDown

    End Sub

    Private Sub CambioLineaFacturacion(sender As Object, e As EventArgs) Handles cboLineaFacturacion.SelectedIndexChanged

        ' Any change of the selected billing line, whether by the user or by code, recalculates
        ' the invoice number.
        CalcularNumeroFactura()

    End Sub

End Class

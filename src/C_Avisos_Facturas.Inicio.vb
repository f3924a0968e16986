' A form that shows notices and invoices for one contract. Load sizes the form, resolves the
' invoice line label into LineaF, fills the contract's colleague grid and the concept combo, then
' applies tooltips and per-province button changes. Activated runs on every focus: it reloads both
' grids and, when another form has left a client code in G_Temp_codCliente, shows that client's
' data in lblcliente. After that it clears G_Temp_codCliente and G_Temp_codColegiado.
Imports System.Data.SqlClient
Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

    Private Sub C_Avisos_Facturas_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LlenarGrid_AvisosFacturas()
        LlenarGrid_Facturas()

        ' Zero means no client was handed over, so the label keeps its previous text.
        If (G_Temp_codCliente <> 0) Then

            L_ncliente = G_Temp_codCliente
            Dim txtDatosCliente As String
            Dim COMANDO As New SqlCommand("Select nombre, dni, direccion, cp, localidad, ccliente,cccargos from clientes where ccliente=@ccliente", cn)
            COMANDO.Parameters.AddWithValue("@ccliente", G_Temp_codCliente)
            Dim tabla As New DataTable
            Try
                tabla.Load(COMANDO.ExecuteReader())
                For Each fila As DataRow In tabla.Rows
                    ' Each part is added only when its column isn't null. The code part starts the
                    ' string afresh, so if several rows come back, the last row sets the final
                    ' text.
                    If IsDBNull(fila.Item("ccliente")) = False Then txtDatosCliente = "Código: " & fila.Item("ccliente")
                    If IsDBNull(fila.Item("Nombre")) = False Then txtDatosCliente = txtDatosCliente & " Nombre: " & fila.Item("Nombre")
                    If IsDBNull(fila.Item("dni")) = False Then txtDatosCliente = txtDatosCliente & " cif: " & fila.Item("dni")
                    If IsDBNull(fila.Item("direccion")) = False Then txtDatosCliente = txtDatosCliente & " Dirección: " & fila.Item("direccion")
                    If IsDBNull(fila.Item("localidad")) = False Then txtDatosCliente = txtDatosCliente & " - " & fila.Item("localidad")
                    If IsDBNull(fila.Item("cp")) = False Then txtDatosCliente = txtDatosCliente & " (" & fila.Item("CP") & ")"
                    If IsDBNull(fila.Item("cccargos")) = False Then txtDatosCliente = txtDatosCliente & " Cuenta de Cargos: " & fila.Item("cccargos")
                Next fila
                ' If no row matches, txtDatosCliente is still Nothing and the label becomes empty.
                lblcliente.Text = txtDatosCliente
                tabla = Nothing
                COMANDO = Nothing
            Catch ex As Exception
                ' Errors are only logged, and the label keeps its old text.
                funcionesGenerales.AlmacenarERROR("Incidencia-45", ex.Message, "econ_NuevaFactura_Activated", False)
            End Try
        End If
        ' Both codes are cleared even when no client was given. This makes the handoff one-shot,
        ' so the next activation won't reload the same client.
        G_Temp_codColegiado = 0
        G_Temp_codCliente = 0

    End Sub

    Private Sub Minutas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1122
        PanelAvisoFactura.Top = 174
        PanelAvisoFactura.Left = 15

        ' The line key is "F" followed by the server year. The string "NULL" is treated as no
        ' configured table, and the fallback label is built from that year.
        LineaF = funcionesGenerales.LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE Linea='F" & Year(G_FechaServidor_S) & "'", "cn")
        If LineaF <> "NULL" Then

        Else
            LineaF = Year(G_FechaServidor_S) & " Linea F(NORRAVIA)"
        End If

        ' L_ncontrato is concatenated into the SQL, so it must be set before the form loads.
        cargarGridColegiados("SELECT ccolegiado, CColegiadoOficial, Nombre,Porcentage,musaatplus,ctipopoliza,ImporteCobertura, SITUACION, cSITUACION, BonoVisado, cc_clave FROM CONTRATOSCOLEGIADOS, COLEGIADOS WHERE CCOLEGIADO=CCCOLEGIADO AND CNContrato=" & L_ncontrato)
        funcionesGenerales.RellenarCombo("Select descripcion from Conceptos ORDER BY descripcion asc", cmbConcepto, "cn")

        LlenarGrid_AvisosFacturas()
        LlenarGrid_Facturas()

        ToolTip1.SetToolTip(Me.cmdImprimirAviso, "Imprimir Aviso")
        ToolTip1.SetToolTip(Me.cmdImprimirFactura, "Imprimir Factura")
        ToolTip1.SetToolTip(Me.cmdGenerarFactura_carpetaGalvator, "Guardar Factura en Carpeta Web del Contrato")
        ToolTip1.SetToolTip(Me.cmdGenerarAviso_carpetaGalvator, "Guardar Aviso en Carpeta Web del Contrato")

        ' Only Badajoz changes the buttons; every other province keeps the designer defaults.
        Select Case UCase(G_ProvinciaColegio)
            Case "BADAJOZ"
                Button4.Text = "Guardar"
                cmdGuardarFactura.Visible = False
        End Select

    End Sub

End Class

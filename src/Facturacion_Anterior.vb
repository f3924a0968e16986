''' <summary>
''' A form that lists fee notes from a secondary database in the FactEmitidas grid, with a second
''' loader that fills the same grid with issued invoices from the main connection cn.
''' MostrarFacturas opens cnBDDanterior from the netBDDanterior connection string and then calls
''' CSD_MINUTAS, which reads through that connection. Closing the form closes cnBDDanterior. Query
''' failures go to AlmacenarERROR and are not rethrown.
''' </summary>
Public Class Facturacion_Anterior

    Private Sub Facturacion_Anterior_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cnBDDanterior.Close()
    End Sub

    Private Sub Facturacion_Anterior_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Public Sub MostrarFacturas(ByVal FASE As String)
        ' An empty connection string means there is no secondary database, so nothing is opened
        ' and the grid stays as it was.
        If netBDDanterior = "" Then ' ES UN ENTORNO SIN BASE DE DATOS ANTERIOR
        Else ' TENGO NUEVA DIRECCION
            cnBDDanterior = New SqlClient.SqlConnection(netBDDanterior)
            cnBDDanterior.Open()
            ' CSD_MINUTAS queries cnBDDanterior, so the connection must be opened first.
            CSD_MINUTAS(FASE)
        End If
    End Sub
    Public Sub CSD_facturas_emitidas(ByVal FASE As String)
        ' This reads the main connection cn, not cnBDDanterior. Invoices are joined to colegiados
        ' on id_persona = id_colegiado, filtered by id_minuta and sorted newest first.
        Dim SQL As String = "SELECT id_persona as colegiado,n_fact,fecha,n_col,csi_facturas_emitidas.nif,pagado,base_imp,iva,total,asunto,id_liquidacion,   Nombre,apellidos,colegiados.nif   FROM csi_facturas_emitidas, colegiados  WHERE id_persona=id_colegiado AND id_minuta= @FASE Order by fecha DESC "
        Try

            Dim DT As DataTable = New DataTable
            Using sda As New SqlClient.SqlDataAdapter(SQL, cn)
                ' A Nothing FASE is sent as an empty string.
                sda.SelectCommand.Parameters.AddWithValue("@FASE", If(FASE, ""))
                sda.Fill(DT)
            End Using
            FactEmitidas.DataSource = DT


            ' Columns are hidden by position, which here means colegiado and n_fact. Reordering
            ' the SELECT changes what is hidden.
            FactEmitidas.Columns(0).Visible = False
            FactEmitidas.Columns(1).Visible = False

            FactEmitidas.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            FactEmitidas.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' By SELECT order, index 3 is n_col.
            FactEmitidas.Columns(3).Width = 810

        Catch ex As Exception
            AlmacenarERROR("Incidencia-200-2", ex.Message, "facturación-CSD", False)
        End Try
    End Sub
    Public Sub CSD_liquidaciones(ByVal FASE As String)


    End Sub

    Public Sub CSD_MINUTAS(ByVal FASE As String)
        Dim SQL As String = "SELECT NIF, NOMBRE, APELLIDOS,  f_reclamacion as fecha, pendiente, forma_pago, CONCEPTO_honos, base_honos AS HONORARIOS,   iva_honos AS IVA, TOTAL_AVISO AS TOTAL, id_fase, M.ID_COLEGIADO, id_minuta as id_liquidacion  FROM fases_minutas as M, colegiados as C  WHERE  M.ID_COLEGIADO = C.ID_COLEGIADO AND id_fase= @FASE Order by fecha DESC "
        Try
            Dim DT As DataTable = New DataTable
            ' This needs cnBDDanterior already open, which MostrarFacturas does.
            Using sda As New SqlClient.SqlDataAdapter(SQL, cnBDDanterior)
                sda.SelectCommand.Parameters.AddWithValue("@FASE", If(FASE, ""))
                sda.Fill(DT)
            End Using
            FactEmitidas.DataSource = DT
            FactEmitidas.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            FactEmitidas.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-200-1", ex.Message, "facturación-CSD", False)
        End Try
    End Sub
End Class

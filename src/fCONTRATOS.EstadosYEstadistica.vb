' Shows a contract's status history and its statistics classification on the form.
' CargarGridEstados fills dtgrid_estados with the CONTRATO_MOVIMIENTOS rows for L_ncontrato,
' newest first, and double-clicking a cell opens the movements view. CargarDatosEstadistica runs
' two queries on estadistica, joined to the intervention and work-type views, and fills the text
' boxes, their tooltips and the fields L_TipoIntervencion and L_TipoOBRA. Both methods read
' L_ncontrato and the shared connection cn. Errors are logged through AlmacenarERROR instead of
' being raised.
Imports System.Data.SqlClient
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    Public Sub CargarGridEstados()
        Dim comando As String = "SELECT [mov_fecha],[mov_denominacion],[mov_descripcion],MOV_USUARIO " & _
            "from CONTRATO_MOVIMIENTOS where mov_nContrato=@ncontrato " & _
            "ORDER BY mov_fecha DESC"
        Try
            Dim dtb As New DataTable
            ' Fill opens cn itself when it is closed and then restores its state, so this method
            ' works with a closed connection.
            Using SDA As New SqlDataAdapter(comando, cn)
                SDA.SelectCommand.Parameters.AddWithValue("@ncontrato", L_ncontrato)
                SDA.Fill(dtb)
            End Using
            dtgrid_estados.DataSource = dtb
            dtgrid_estados.RowHeadersVisible = False
            ' Headers are set by position, so they depend on the SELECT column order; the fourth
            ' column, MOV_USUARIO, keeps its database name.
            dtgrid_estados.Columns(0).HeaderText = "Fecha" : dtgrid_estados.Columns(1).HeaderText = "Estado"
            dtgrid_estados.Columns(2).HeaderText = "Descripción"
            dtgrid_estados.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            dtgrid_estados.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        Catch ex As Exception
            ' On failure the grid keeps whatever data source it had before.
            AlmacenarERROR("Incidencia-103", "¡¡¡ error al cargar grid estados !!!" & ex.Message, "FContratos", False)
        End Try

    End Sub
    Private Sub dtgrid_estados_AllowUserToResizeRowsChanged(sender As Object, e As EventArgs) Handles dtgrid_estados.AllowUserToResizeRowsChanged
    End Sub
    Private Sub dtgrid_estados_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtgrid_estados.CellDoubleClick
        ' The clicked cell is not passed on, so Abrir_Movimientos gets no row information from
        ' this event.
        Abrir_Movimientos()
    End Sub
    Public Sub CargarDatosEstadistica()
        Dim Comando As New SqlCommand
        Dim Tdatos As New DataTable
        txtTI.Text = "" : txtTO.Text = "" : lblRef_Catastral.Text = ""
        L_TipoIntervencion = "" : L_TipoOBRA = ""
        Try
            Dim CadEstadistica As String
            CadEstadistica = "Select tipointervencionprofesional,[Descripcion],Ref_Catastral from estadistica,vTiposIntervenciones where idTiposIntervenciones=tipointervencionprofesional AND encontrato=@ncontrato"
            Comando = New SqlCommand(CadEstadistica, cn)
            Comando.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            ' ExecuteReader, unlike Fill, requires cn to be open already, otherwise it throws and
            ' the error is logged.
            Tdatos.Load(Comando.ExecuteReader())
            For Each fila As DataRow In Tdatos.Rows
                ' Reset at the start, so with no matching row it stays cleared; with
                ' several rows the last one wins.
                L_TipoIntervencion = fila("tipointervencionprofesional")
                ' Shows the code and its description joined by " - ", so code 3 with description X
                ' reads "3 - X".
                txtTI.Text = fila("tipointervencionprofesional") & " - " & fila("Descripcion")
                ToolTip1.SetToolTip(txtTI, txtTI.Text)
                ' A null reference leaves the label as it was, which is empty after the clearing
                ' above.
                If Not IsDBNull(fila("Ref_Catastral")) Then lblRef_Catastral.Text = fila("Ref_Catastral")
            Next
            Tdatos = Nothing : Comando = Nothing
            Comando = New SqlCommand
            Tdatos = New DataTable
            CadEstadistica = "Select tipoobra,Descripcion from estadistica,vTiposObras where IdTiposObras=tipoobra AND encontrato=@ncontrato"
            Comando = New SqlCommand(CadEstadistica, cn)
            Comando.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            Tdatos.Load(Comando.ExecuteReader())
            For Each fila As DataRow In Tdatos.Rows
                L_TipoOBRA = fila("tipoobra")
                txtTO.Text = fila("tipoobra") & " - " & fila("Descripcion")
                ToolTip1.SetToolTip(txtTO, txtTO.Text)
            Next
            Tdatos = Nothing : Comando = Nothing
        Catch ex As Exception
            ' A failure in the first query skips the second, so txtTO and L_TipoOBRA stay empty.
            AlmacenarERROR("Incidencia-103", "¡¡¡ error al cargar datos estadistica !!!" & ex.Message, "FContratos", False)
        End Try
        Tdatos = Nothing : Comando = Nothing
    End Sub

End Class

Imports System.Data.SqlClient

''' <summary>
''' Histórico de los SMS enviados (tabla historicoSMS), con filtro por texto.
''' </summary>
Public Class HistoricoSMS

    Private Sub HistoricoSMS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarGrid()
    End Sub

    ''' <summary>
    ''' The query is rebuilt on every call. When the filter box has text, it is wrapped in % for a
    ''' contains match, and the one parameter is reused for code, name, phone and message. Rows come
    ''' newest first.
    ''' </summary>
    Private Sub CargarGrid()
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim cmd As New SqlCommand
            ' WHERE 1=1 lets the optional filter be appended with AND.
            Dim vSQL As String = "SELECT fecha, cod, agente, nombre, movil, mensaje, estado FROM historicoSMS WHERE 1=1"
            If Trim(txtFiltro.Text) <> "" Then
                vSQL = vSQL & " AND (cod LIKE @filtro OR nombre LIKE @filtro OR movil LIKE @filtro OR mensaje LIKE @filtro)"
                cmd.Parameters.AddWithValue("@filtro", "%" & Trim(txtFiltro.Text) & "%")
            End If
            cmd.CommandText = vSQL & " ORDER BY fecha DESC"
            cmd.Connection = cn
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            gridSMS.DataSource = dt
            lblResultados.Text = "Total resultados: " & dt.Rows.Count
        Catch ex As Exception
            ' On failure the label shows zero, but the grid keeps its previous data source.
            lblResultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-352", ex.Message, "HistoricoSMS - CargarGrid", False)
        End Try
        ' This is outside the Try, and the Catch does not rethrow, so the cursor is restored even
        ' when the query fails.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        CargarGrid()
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

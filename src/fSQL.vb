Imports System.Data.SqlClient

''' <summary>
''' Visor de la tabla LOGS: todo el registro (Ver Log) o sólo errores y accesos, con un filtro
''' de texto sobre incidencia, mensaje, origen y usuario.
''' </summary>
Public Class fSQL

    ''' <summary>
    ''' True shows the whole log and False hides the 'PUNTO DE CONTROL' rows; CargarGrid reads it on
    ''' every load, so INICIAR must run before the first load for the choice to apply.
    ''' </summary>
    Dim L_TodoElLog As Boolean = True

    ''' <summary>
    ''' Only stores the mode, the filter and the title; nothing is queried until the caller or the
    ''' Buscar button runs CargarGrid.
    ''' </summary>
    Public Sub INICIAR(ByVal TodoElLog As Boolean, ByVal Filtro As String)
        L_TodoElLog = TodoElLog
        txtFiltro.Text = Filtro
        If TodoElLog Then
            Me.Text = "Log"
        Else
            Me.Text = "Errores y Accesos"
        End If
    End Sub

    Public Sub CargarGrid()
        Me.Cursor = Cursors.WaitCursor
        Try
            ' WHERE 1=1 lets each optional condition be appended with a leading AND, and TOP 2000
            ' together with ORDER BY fecha DESC keeps only the newest 2000 rows.
            Dim vSQL As String = "SELECT TOP 2000 fecha, usuario, version, incidencia, mensaje, origen FROM LOGS WHERE 1=1"
            Dim cmd As New SqlCommand
            ' The IS NULL test is needed because origen <> 'PUNTO DE CONTROL' is unknown for a
            ' NULL origen, which would drop those rows.
            If Not L_TodoElLog Then vSQL = vSQL & " AND (origen IS NULL OR origen <> 'PUNTO DE CONTROL')"
            If Trim(txtFiltro.Text) <> "" Then
                vSQL = vSQL & " AND (incidencia LIKE @filtro OR mensaje LIKE @filtro OR origen LIKE @filtro OR usuario LIKE @filtro)"
                ' The text goes in as a parameter wrapped in %, so 'error' becomes '%error%' and
                ' matches anywhere in any of the four columns that share the one parameter.
                cmd.Parameters.AddWithValue("@filtro", "%" & Trim(txtFiltro.Text) & "%")
            End If
            cmd.CommandText = vSQL & " ORDER BY fecha DESC"
            cmd.Connection = cn
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            gridLog.DataSource = dt
            lblResultados.Text = "Total resultados: " & dt.Rows.Count
        Catch ex As Exception
            ' On failure the grid keeps whatever it showed before; only the label drops to 0.
            lblResultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-350", ex.Message, "fSQL - CargarGrid", False)
        End Try
        ' Placed after the Try, so the cursor is restored even when the query fails and the error
        ' is only logged.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        CargarGrid()
    End Sub

    Private Sub txtFiltro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFiltro.KeyPress
        ' Enter in the filter box runs the same search as the Buscar button.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then CargarGrid()
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

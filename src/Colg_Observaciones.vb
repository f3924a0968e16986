Imports System.Data.SqlClient

''' <summary>
''' Histórico de un colegiado: con Accion "PREMAATAPUNTES" sus apuntes de PREMAAT, con
''' "COLEGIADOS_NOTAS" sus notas, a las que se puede añadir una nueva.
''' </summary>
Public Class Colg_Observaciones

    Public form_Colegiados As fcolegiados
    ''' <summary>
    ''' Set Accion before calling CargarGrid. Only "PREMAATAPUNTES" shows apuntes, and any other
    ''' value, including the default "", shows notes.
    ''' </summary>
    Public Accion As String = ""
    ''' <summary>
    ''' CargarGrid stores the colegiado here so cmdAgregar can insert and reload. While it is still
    ''' 0, cmdAgregar does nothing.
    ''' </summary>
    Dim L_ccolegiado As Long = 0

    ''' <summary>
    ''' Called from outside with the colegiado to show. Each call sets the title, panel visibility
    ''' and grid from the current Accion.
    ''' </summary>
    Public Sub CargarGrid(ByVal ccolegiado As Long)
        L_ccolegiado = ccolegiado
        Dim cmd As New SqlCommand
        cmd.Connection = cn
        Select Case Accion
            Case "PREMAATAPUNTES"
                Me.Text = "Histórico PREMAAT"
                cmd.CommandText = "SELECT * FROM premaatApuntes WHERE ccolegiado=@ccolegiado ORDER BY paclave DESC"
                ' The add panel is hidden for apuntes because cmdAgregar only writes to
                ' colegiados_notas.
                PanelNota.Visible = False
            Case Else
                Me.Text = "Histórico de Notas"
                cmd.CommandText = "SELECT fecha, nota, usuario FROM colegiados_notas WHERE ccolegiado=@ccolegiado ORDER BY fecha DESC"
                PanelNota.Visible = True
        End Select
        cmd.Parameters.AddWithValue("@ccolegiado", ccolegiado)
        Try
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            gridObservaciones.DataSource = dt
            lblResultados.Text = "Total: " & dt.Rows.Count
        Catch ex As Exception
            AlmacenarERROR("Incidencia-350", ex.Message, "Colg_Observaciones - CargarGrid", False)
        End Try
    End Sub

    Private Sub cmdAgregar_Click(sender As Object, e As EventArgs) Handles cmdAgregar.Click
        ' Nothing is saved when the note is blank or no colegiado has been loaded.
        If Trim(txtNota.Text) = "" Or L_ccolegiado = 0 Then Exit Sub
        Try
            Dim cmd As New SqlCommand("INSERT INTO colegiados_notas (ccolegiado, fecha, nota, usuario) VALUES (@ccolegiado, @fecha, @nota, @usuario)", cn)
            cmd.Parameters.AddWithValue("@ccolegiado", L_ccolegiado)
            cmd.Parameters.AddWithValue("@fecha", Now)
            cmd.Parameters.AddWithValue("@nota", Trim(txtNota.Text))
            cmd.Parameters.AddWithValue("@usuario", If(G_Usuario_Nombre, ""))
            cmd.ExecuteNonQuery()
            txtNota.Text = ""
            ' The reload uses the stored colegiado and the current Accion. The panel is visible
            ' only in notes mode, so this shows the notes again.
            CargarGrid(L_ccolegiado)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-350", ex.Message, "Colg_Observaciones - Agregar", False)
        End Try
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

Partial Public Class fincidencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the incidents form straight away, with no confirmation or save step.
    ''' </summary>
    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

End Class

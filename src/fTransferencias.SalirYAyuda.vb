Partial Public Class fTransferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Me.Close raises the form's closing events, so a handler there can still cancel the close.
    ''' </summary>
    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Process.Start passes the address to the operating system's default handler.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Process.Start("http://docs.example/manual/")
    End Sub

End Class

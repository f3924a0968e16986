Partial Public Class fRemesas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hands the manual's web address to the shell, which opens it in the default browser.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Process.Start("http://docs.example/manual/")
    End Sub

End Class

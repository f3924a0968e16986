''' <summary>
''' Navegador interno: abre en WebBrowser1 la página que le indica quien lo llama.
''' </summary>
Public Class fWebBrowser

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If WebBrowser1.DocumentTitle <> "" Then Me.Text = WebBrowser1.DocumentTitle
    End Sub

    Private Sub fWebBrowser_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        WebBrowser1.Navigate("about:blank")
    End Sub
End Class

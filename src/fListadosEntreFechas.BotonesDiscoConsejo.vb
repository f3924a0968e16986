Imports System.Data.SqlClient
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts the council export, which reads its period from DateTimePicker1 and DateTimePicker2,
    ''' writes the fixed-width file and updates the saved period.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ProcesarDiscoConsejo()
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' Opens the council statistics export help page in the default browser.
        Process.Start("http://docs.example/c02-01-04-01-disco-estadistica-del-consejo/")
    End Sub

    ''' <summary>
    ''' Without a Handles clause this runs only when attached with AddHandler, and then it runs the
    ''' same selected report as the other buttons.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FuncionAEjecutar()
    End Sub
End Class

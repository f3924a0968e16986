' Opens the SMS form on a click of the SMS label, but only when the phone field holds a
' nine-character numeric value starting with 6 or 7.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.HttpUtility
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports ClosedXML.Excel
Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

#Region "Datos colegiado"
    Private Sub tcolegiado58_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcolegiado58.TextChanged

    End Sub

    Private Sub Label94_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSMS1.Click
        ' For example, "612345678" passes, while "912345678" or an eight-digit value does nothing
        ' and shows no message.
        If IsNumeric(tcolegiado10.Text) = True AndAlso Len(tcolegiado10.Text) = 9 AndAlso (Mid(tcolegiado10.Text, 1, 1) = "6" Or Mid(tcolegiado10.Text, 1, 1) = "7") Then
            ' Loads the values into the default EnvioSMS instance before showing it, so the form
            ' opens already filled.
            My.Forms.EnvioSMS.CargarDatos(tcolegiado10.Text, tcolegiado1.Text, tcolegiado2.Text)
            My.Forms.EnvioSMS.Show()
        End If
    End Sub

    Private Sub tcolegiado18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcolegiado18.TextChanged

    End Sub
#End Region

End Class

' Shows which sociedades the colegiado in tcolegiado0 belongs to, writing each one's official
' number and situacion into lblPerteneceSociedad and its tooltip.
Imports System.Web
Imports System.Security.Cryptography
Imports ClosedXML.Excel
Imports System.Data.Sql
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    Private Sub Pertenece_a_Sociedad()

        Dim cm As New SqlClient.SqlCommand
        Dim Separador As String
        Dim rowSQL As DataRow
        Dim dt As New DataTable
        ' Rows come back sorted by Situacion ascending, so the label lists them in that order.
        Dim sql As String = "select ccolegiadooficial, situacion from SOCIEDADCOLEGIADOS,colegiados where codsociedad=ccolegiado and CodColegiado=@CodColegiado ORDER BY Situacion asc"
        Dim lista As String = ""
        Separador = ""
        cm = New SqlClient.SqlCommand(sql, cn)
        cm.Parameters.AddWithValue("@CodColegiado", tcolegiado0.Text)
        dt.Load(cm.ExecuteReader)

        For Each rowSQL In dt.Rows
            ' Separador is empty only for the first row, so two rows give "A (x) - B (y)" with no
            ' leading dash.
            lista = lista + Separador
            lista = lista & rowSQL("ccolegiadooficial")
            lista = lista & " (" & rowSQL("situacion") & ")"
            Separador = " - "

        Next
        dt = Nothing
        cm = Nothing
        ' If there are no matching rows, the label and tooltip are set to an empty string.
        lblPerteneceSociedad.Text = lista
        ToolTip1.SetToolTip(Me.lblPerteneceSociedad, lista)
    End Sub
End Class

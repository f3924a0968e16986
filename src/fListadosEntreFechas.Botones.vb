' Sends the form's accept buttons and the Enter key in PGtxtParametro1 to FuncionAEjecutar, and
' turns the chosen month and year into a quoted first-to-last-day date range for
' MovimientosColegiados.
Imports System.Data.Odbc
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form


#Region "LIQUIDADO"

Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FuncionAEjecutar()
    End Sub

Private Sub PGcmdAceptar_Click(sender As Object, e As EventArgs) Handles PGcmdAceptar.Click
    FuncionAEjecutar()
End Sub

Private Sub PIMCcmdAceptar_Click(sender As Object, e As EventArgs) Handles PIMCcmdAceptar.Click
    FuncionAEjecutar()
End Sub

    Private Sub PGtxtParametro1_KeyDown(sender As Object, e As KeyEventArgs) Handles PGtxtParametro1.KeyDown
        If e.KeyCode = Keys.Enter Then FuncionAEjecutar()
    End Sub


    Private Sub PGcmdAceptar_Click_1(sender As Object, e As EventArgs)
        FuncionAEjecutar()
    End Sub

    Private Sub CmdMovimientos_Click(sender As Object, e As EventArgs) Handles CmdMovimientos.Click
        ' CInt throws if the year combo text is not numeric.
        Dim AnioAPagar As Integer = CInt(CmbAnio.Text)
        Dim FechaDesde As String
        Dim FechaHasta As String
        ' SelectedIndex is zero-based, so January (0) becomes 1; with no selection it is -1,
        ' giving 0.
        Dim MesAPagar As Integer = (CmbMes.SelectedIndex) + 1

        ' Day/month/year literal with quotes included and no zero-padding, e.g. March 2023 gives
        ' '01/3/2023'.
        FechaDesde = "'01/" & MesAPagar & "/" & CmbAnio.Text & "'"
        ' The closing day comes from DiasMaximos for that month and year, so a result of 31 gives
        ' '31/3/2023'.
        FechaHasta = "'" & DiasMaximos(CStr(MesAPagar), CInt(CmbAnio.Text)) & "/" & MesAPagar & "/" & CmbAnio.Text & "'"

        MovimientosColegiados(FechaDesde, FechaHasta, AnioAPagar, MesAPagar)
    End Sub

#End Region


End Class

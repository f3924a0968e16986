Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the year, month and company lists that the listings read; the caller has already
    ''' chosen the panel and Funcion_aEjecutar.
    ''' </summary>
    Private Sub fListadosEntreFechas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CmbAnio.Items.Clear()
        For anio As Integer = Year(G_FechaServidor_S) To Year(G_FechaServidor_S) - 10 Step -1
            CmbAnio.Items.Add(anio)
        Next
        CmbAnio.Text = Year(G_FechaServidor_S)
        CmbMes.Items.Clear()
        For mes As Integer = 1 To 12
            CmbMes.Items.Add(MonthName(mes))
        Next
        CmbMes.SelectedIndex = Month(G_FechaServidor_S) - 1
        RellenarCombo("Select EMPRESA from _adm_facturaciontablas GROUP BY EMPRESA ORDER BY EMPRESA desc", cmbEmpresa, "cn")
        If cmbEmpresa.Items.Count > 0 Then cmbEmpresa.SelectedIndex = 0
    End Sub

    ' The callers use the default instance: disposing it makes the next opening start afresh,
    ' with only the panel that caller shows.
    Private Sub fListadosEntreFechas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

End Class

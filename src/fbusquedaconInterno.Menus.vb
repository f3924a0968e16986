' Menu and key handlers for the search form. Both demo items open a Historicos window as a child
' of the main form, on the "cnColegio" connection and with PanelEstadisticaFomento shown. The
' removal item clears contract locks and then visa locks.
#Region "Imports"

Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Newtonsoft

#End Region

Partial Public Class fbusquedaconInterno
    Inherits System.Windows.Forms.Form

#Region "Demos"

    Private Sub DemoMUSAATGenerarDiscoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DemoMUSAATGenerarDiscoToolStripMenuItem.Click
        ' The connection name is set on the new window before it is shown.
        Dim hist As New Historicos
        hist.EstablecerConexion("cnColegio")
        hist.PanelEstadisticaFomento.Visible = True
        ' This value is the only difference from the DORTENO handler below, which sets 3.
        hist.estado = 2
        ' Setting MdiParent before Show opens the window inside variables.FORM_PRINCIPAL.
        hist.MdiParent = variables.FORM_PRINCIPAL
        hist.Show()
    End Sub

    Private Sub DemoDORTENOGenerarDiscoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DemoDORTENOGenerarDiscoToolStripMenuItem.Click
        Dim hist As New Historicos
        hist.EstablecerConexion("cnColegio")
        hist.PanelEstadisticaFomento.Visible = True
        hist.estado = 3
        hist.MdiParent = variables.FORM_PRINCIPAL
        hist.Show()
    End Sub

#End Region

#Region "Otros"

    Private Sub LimpiarOtros(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TNumContrato2.KeyPress, TnumVisado2.KeyPress, TNumDigital2.KeyPress, TNumObra2.KeyPress
    End Sub

    Private Sub EliminarBloqueosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarBloqueosToolStripMenuItem.Click
        ' Contract locks are cleared before visa locks, by two separate calls.
        EliminarBloqueoDeContratos()
        EliminarBloqueoDeVisados()
    End Sub

    Private Sub HistoricoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HistoricoToolStripMenuItem.Click

    End Sub

#End Region

End Class

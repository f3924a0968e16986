' Declares two public DataGridView fields on this form with WithEvents, so methods in any part of
' the class can handle their events through Handles clauses.
Partial Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

    Public WithEvents gridFactVisadosPropietarios As System.Windows.Forms.DataGridView
    Public WithEvents GRIDPROPIEDAD As System.Windows.Forms.DataGridView

    Private Sub C_Avisos_Facturas_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub
End Class

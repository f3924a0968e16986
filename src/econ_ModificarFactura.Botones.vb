Partial Public Class econ_ModificarFactura
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recomputes the line totals and the invoice total from the current boxes without writing
    ''' anything to the database.
    ''' </summary>
    Private Sub cmdRecalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecalcular.Click
        Recalcular()
    End Sub

End Class

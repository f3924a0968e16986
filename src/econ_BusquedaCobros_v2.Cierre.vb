' Releases the form's resources by disposing it once it has closed.
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    Private Sub econ_BusquedaCobros_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class

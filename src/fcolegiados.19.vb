Partial Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selection changes in cmbPREMAAT run no code here.
    ''' </summary>
    Private Sub cmbPREMAAT_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPREMAAT.SelectedIndexChanged
    End Sub

End Class

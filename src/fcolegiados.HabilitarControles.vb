Partial Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selection changes in cmbPREMAAT run no code here.
    ''' </summary>
    Private Sub cmbPREMAAT_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPREMAAT.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Unlocks the fields that the designer leaves locked (situation, practising and accreditation)
    ''' for a new or imported member; Des_HabilitarTodoslosControles locks them again for a member
    ''' that is opened from the database.
    ''' </summary>
    Public Sub HabilitarTodoslosControles()
        cmbcSituacion.Enabled = True
        cmbEjerciente.Enabled = True
        cboAcreditado.Enabled = True
    End Sub

    Public Sub Des_HabilitarTodoslosControles()
        cmbcSituacion.Enabled = False
        cmbEjerciente.Enabled = False
        cboAcreditado.Enabled = False
    End Sub

End Class

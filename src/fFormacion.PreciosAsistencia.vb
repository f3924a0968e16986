' Keeps the attendance box and three price boxes from staying empty, and flags any edit as
' unsaved. Each TextChanged handler replaces empty text with 0, then sets L_Modificacion and
' enables CmdGuardar.
Partial Public Class fFormacion
    Inherits System.Windows.Forms.Form

    Private Sub Asistencia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Asistencia.TextChanged

        If Asistencia.Text = "" Then
            ' Assigning 0 stores the text "0" and raises TextChanged again once; that nested call
            ' finds non-empty text and only repeats the flagging.
            Asistencia.Text = 0
        End If
        L_Modificacion = True
        Me.CmdGuardar.Enabled = True

    End Sub

    Private Sub PrecioCol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecioCol.TextChanged

        If PrecioCol.Text = "" Then
            PrecioCol.Text = 0
        End If
        L_Modificacion = True
        Me.CmdGuardar.Enabled = True

    End Sub

    Private Sub PrecioNoCol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecioNoCol.TextChanged

        If PrecioNoCol.Text = "" Then
            PrecioNoCol.Text = 0
        End If
        L_Modificacion = True
        Me.CmdGuardar.Enabled = True

    End Sub

    Private Sub PrecioOtros_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecioOtros.TextChanged

        If PrecioOtros.Text = "" Then
            ' Uses the same empty-to-0 rule as the other boxes, so a cleared price shows zero, not
            ' blank.
            PrecioOtros.Text = 0
        End If
        L_Modificacion = True
        Me.CmdGuardar.Enabled = True

    End Sub

End Class

' Declares the fotros class, whose Load handler runs no code.
Option Explicit On

Public Class fotros
    ''' <summary>
    ''' Wired to the base class's Load event through Handles; empty body.
    ''' </summary>
    Private Sub fotros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class

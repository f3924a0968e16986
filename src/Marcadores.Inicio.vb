Partial Public Class Marcadores
    Inherits Form

    Private Sub Marcadores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarGrid()
    End Sub

    ' A double-click on a bookmark template fills it with the member's record in Word.
    Private Sub GridMarcadores_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridMarcadores.CellDoubleClick
        If e.RowIndex >= 0 Then AbrirWord(CStr(GridMarcadores.Rows(e.RowIndex).Cells("archivo").Value))
    End Sub

End Class

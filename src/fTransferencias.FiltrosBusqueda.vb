' Connects the transfers form's search boxes and menu to actions defined elsewhere in the class.
' Pressing Enter in any of four search text boxes runs buscarTransacciones, and one menu item
' starts the Excel export of transfers.
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Newtonsoft.Json
Imports ClosedXML.Excel
Imports System.Web

Partial Public Class fTransferencias
    Inherits System.Windows.Forms.Form

    Private Sub txt_busqueda0_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_busqueda0.KeyPress, txt_busqueda1.KeyPress, txt_busqueda2.KeyPress, txt_busqueda4.KeyPress
        If e.KeyChar = Chr(13) Then
            buscarTransacciones(False)
            ' Marking the key handled keeps the text box from processing the Enter press itself
            ' after the search has run.
            e.Handled = True
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub GenerarExcelTransferenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerarExcelTransferenciasToolStripMenuItem.Click
        TransferenciasExcel()
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

End Class

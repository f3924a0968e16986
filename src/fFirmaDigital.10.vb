Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Process.Start("http://ayuda.example/c02-02-00-contrato/")
    End Sub

    Private Sub cmdIncidencias_Click(sender As Object, e As EventArgs) Handles cmdIncidencias.Click
        Incidencias()
    End Sub

    ' "Actual.": reads the expediente folder again.
    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        rutasellado()
    End Sub

    Private Sub CmdCarpeta_Click(sender As Object, e As EventArgs) Handles CmdCarpeta.Click
        Process.Start("explorer.exe", txtRuta.Text)
    End Sub

    Private Sub DGridFicheros_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGridFicheros.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Try
            Process.Start(CStr(DGridFicheros.Rows(e.RowIndex).Cells("Ruta").Value))
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-89", ex.Message, "DGridFicheros_CellDoubleClick", False)
        End Try
    End Sub

    ' Click and double-click copy the last 16 characters of the code.
    Private Sub ccodigoCSV_Click(sender As Object, e As EventArgs) Handles ccodigoCSV.Click, ccodigoCSV.DoubleClick
        Clipboard.SetText(Microsoft.VisualBasic.Right(ccodigoCSV.Text, 16))
    End Sub

    Private Sub chkALCambiarCoordenadas_CheckedChanged(sender As Object, e As EventArgs) Handles chkALCambiarCoordenadas.CheckedChanged
        ALCoordenadas.Enabled = chkALCambiarCoordenadas.Checked
    End Sub

    ' "PLANOS" ("Demo" in Huesca) opens the plans panel; its "x" closes it.
    Private Sub cmdImprimirCoordenadas_Click(sender As Object, e As EventArgs) Handles cmdImprimirCoordenadas.Click
        PANELCOORDENADAS.Visible = True
        PANELCOORDENADAS.BringToFront()
    End Sub

    Private Sub Label31_Click(sender As Object, e As EventArgs) Handles Label31.Click
        PANELCOORDENADAS.Visible = False
    End Sub

    ' Badajoz: "REGISTRO" is cmdFirmaAlicante, "Visado" this one.
    Private Sub cmdVisadoBadajoz_Click(sender As Object, e As EventArgs) Handles cmdVisadoBadajoz.Click
        Firma_de_BADAJOZ_V2("VISADO")
        contador_doc_visreg()
    End Sub

End Class

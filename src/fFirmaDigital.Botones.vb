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
        ' Double-clicking a header cell gives RowIndex -1, so it is skipped before Rows is
        ' indexed.
        If e.RowIndex < 0 Then Exit Sub
        Try
            ' Opens the file in the Ruta column with its associated program. A missing file, an
            ' empty path or no associated program is logged under Incidencia-89 and not raised.
            Process.Start(CStr(DGridFicheros.Rows(e.RowIndex).Cells("Ruta").Value))
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-89", ex.Message, "DGridFicheros_CellDoubleClick", False)
        End Try
    End Sub

    ' Click and double-click copy the last 16 characters of the code.
    Private Sub ccodigoCSV_Click(sender As Object, e As EventArgs) Handles ccodigoCSV.Click, ccodigoCSV.DoubleClick
        ' The check avoids putting an empty string on the clipboard. A code shorter than 16
        ' characters is copied whole.
        If ccodigoCSV.Text <> "" Then Clipboard.SetText(Microsoft.VisualBasic.Right(ccodigoCSV.Text, 16))
    End Sub

    Private Sub chkALCambiarCoordenadas_CheckedChanged(sender As Object, e As EventArgs) Handles chkALCambiarCoordenadas.CheckedChanged
        ' The correction boxes inside ALCoordenadas can be edited only while this box is ticked.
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

    ' Badajoz: "REGISTRO" is cmdFirmaAlicante, "Visado" this one. Where the Load captions it "CFO",
    ' the province's own final-work certificate.
    Private Sub cmdVisadoBadajoz_Click(sender As Object, e As EventArgs) Handles cmdVisadoBadajoz.Click
        ' Provinces not listed here sign nothing, but the counter below still runs.
        Select Case UCase(G_ProvinciaColegio)
            Case "BADAJOZ"
                Firma_de_BADAJOZ_V2("VISADO")
            Case "CACERES"
                Firma_de_CACERES("CFO")
            Case "TENERIFE"
                TENERIFE_CERTIFICADOS("CFO")
            Case "CIUDAD REAL"
                Firma_de_CIUDAD_REAL("CFO")
            Case "CORDOBA"
                Firma_de_CORDOBA("CFO")
        End Select
        ' Refreshes the stamped and registered document count whether or not a province case ran.
        contador_doc_visreg()
    End Sub

    ' Granada: "Visar", "Registrar" and "C.F.O." stamp and sign the selected files.
    Private Sub cmdSellar_Click(sender As Object, e As EventArgs) Handles cmdSellar.Click
        ' Each selected file is stamped with the given function and then signed. rutasellado then
        ' reloads the folder so the grid shows the new files before the count is refreshed.
        FirmarSeleccionados("VISADO", AddressOf GR_agregarMarcaAgua)
        rutasellado()
        contador_doc_visreg()
    End Sub

    Private Sub CmdRegistar_Click(sender As Object, e As EventArgs) Handles CmdRegistar.Click
        FirmarSeleccionados("REGISTRADO", AddressOf GR_agregarMarcaAgua)
        rutasellado()
        contador_doc_visreg()
    End Sub

    Private Sub cmdCFO_Click(sender As Object, e As EventArgs) Handles cmdCFO.Click
        ' The lambda fits the two-argument CFO stamper to the three-argument form
        ' FirmarSeleccionados expects, dropping Tipo.
        FirmarSeleccionados("CFO", Function(Original, Sellado, Tipo) CACERES_agregarMarcaAguaCFO(Original, Sellado))
        rutasellado()
        contador_doc_visreg()
    End Sub

End Class

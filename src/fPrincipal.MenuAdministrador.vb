Partial Public Class fPrincipal
    Inherits Form

#Region "Administrador"
    ' The folder and file settings: the Variables rows whose text is a path.
    Private Sub RutasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RutasToolStripMenuItem.Click
        AbrirTablaGeneral("Rutas", "Select * from variables where vvalors like '%\%'")
    End Sub

    ' Every member of the program copied to galvaTorCloud, as the member's own Extranet galvaTor does for one.
    Private Sub ActualizarColegiadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActualizarColegiadosToolStripMenuItem.Click
        If MsgBox("Se van a actualizar todos los colegiados en galvaTorCloud, ¿Desea continuar?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            If exportar_colegiados("Select * from colegiados") Then MsgBox("Exportación Completada") Else MsgBox("Exportación con incidencias")
        End If
    End Sub

    Private Sub TraspasoIncidenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TraspasoIncidenciasToolStripMenuItem.Click
        Traspaso_Incidencias_a_incidencias2()
    End Sub
#End Region

    ' The incidences of every contract, newest first.
    Private Sub IncidenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncidenciasToolStripMenuItem.Click
        AbrirTablaGeneral("Incidencias", "Select * from CONTRATOSINCIDENCIAS2 order by CIFecha desc")
    End Sub

#Region "zalvovel"
    Private Sub RutaClickOnceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RutaClickOnceToolStripMenuItem.Click
        MsgBox(Application.StartupPath, MsgBoxStyle.Information, "Ruta click Once")
    End Sub

    ' Writes to the log the INSERT INTO CONTRATOS of the galvaTorCloud contracts that a query finds.
    Private Sub INSERTINTOCONTRATOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles INSERTINTOCONTRATOSToolStripMenuItem.Click
        Dim consulta As String = InputBox("Consulta de los contratos de galvaTorCloud", "INSERT INTO CONTRATOS", "SELECT * FROM CONTRATOS WHERE ncontrato=")
        If consulta <> "" Then Obtener_SQL_INSERT_INTO("CONTRATOS", "CONTRATOS", consulta)
    End Sub

    ' Deletes from the web the members whose numbers are given, separated by commas.
    Private Sub EliminarColegiadosDeLaWebToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarColegiadosDeLaWebToolStripMenuItem.Click
        Dim numeros As String = InputBox("Números de colegiado separados por comas", "Eliminar colegiados de la web")
        Dim borrados As Long = 0
        Try
            For Each numero As String In Split(numeros, ",")
                If Trim(numero) <> "" Then
                    Dim cmd As New SqlClient.SqlCommand("DELETE FROM colegiados WHERE ccolegiadooficial=@ccolegiadooficial", cnExtranet)
                    cmd.Parameters.AddWithValue("@ccolegiadooficial", Trim(numero))
                    borrados += cmd.ExecuteNonQuery()
                End If
            Next
            If numeros <> "" Then MsgBox("Colegiados eliminados de la web: " & borrados)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-168-5", ex.Message, "Eliminar colegiados de la web", True)
        End Try
    End Sub
#End Region

End Class

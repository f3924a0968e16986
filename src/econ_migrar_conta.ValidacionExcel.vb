Partial Public Class econ_migrar_conta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' "Crear Fichero CSV": the journal lines read from the Excel book (grid columns in order) go
    ''' to campo1..campoN of TablaTemporal, and GenerarCSV writes them to diario_sica.csv.
    ''' </summary>
    Private Sub cmdValidarExcel_Click(sender As Object, e As EventArgs) Handles cmdValidarExcel.Click
        Try
            Dim tabla As DataTable = myDatasetGENERICO.Tables("TablaTemporal")
            tabla.Clear()
            For Each fila As DataGridViewRow In DataGridView1.Rows
                If Not fila.IsNewRow Then
                    Dim myRow As DataRow = tabla.Rows.Add
                    For i As Integer = 0 To DataGridView1.Columns.Count - 1
                        If fila.Cells(i).Value IsNot Nothing Then myRow.Item("campo" & (i + 1)) = fila.Cells(i).Value
                    Next
                End If
            Next
            If GenerarCSV(DataGridView1.Columns.Count, "") Then
                tabla.Clear()
                cmdValidarExcel.Visible = False
                MsgBox("Fichero generado: " & G_PathContabilidad_ruta & "diario_sica.csv", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-conta-sica", ex.Message, "econ_migrar_conta - cmdValidarExcel_Click", False)
        End Try
    End Sub

End Class

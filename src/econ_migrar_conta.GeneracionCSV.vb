' Appends each row of the "TablaTemporal" table to a semicolon-separated CSV under the accounting
' path, and a button opens that folder.
Partial Public Class econ_migrar_conta
    Inherits System.Windows.Forms.Form

#Region "INFORMES"

    Private Function GenerarCSV(ByVal Filas_del_CSV As Integer, ByVal vruta As String) As Boolean
        Try
            ' The vruta argument is overwritten, so output always goes to diario_sica.csv.
            vruta = G_PathContabilidad_ruta & "diario_sica.csv"
            FileOpen(1, vruta, OpenMode.Append)
            For Each drdatos As DataRow In myDatasetGENERICO.Tables("TablaTemporal").Rows
                Dim lineaRECORRIDO As Object = ""

                ' Columns 1 to Filas_del_CSV are written and column 0 is skipped; a null gives an
                ' empty field. For example, A, null, B with a count of 3 gives "A;;B;".
                For i As Integer = 1 To Filas_del_CSV
                    If Not IsDBNull(drdatos(i)) Then
                        lineaRECORRIDO = lineaRECORRIDO & drdatos(i) & ";"
                    Else
                        lineaRECORRIDO = lineaRECORRIDO & ";"
                    End If
                Next
                PrintLine(1, lineaRECORRIDO)
            Next
            Return True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-conta-sica", ex.Message, "econ_migar_conta_sica- GenerarCSV ", False)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        Finally
            ' File number 1 is closed whether or not the write failed.
            FileClose(1)
        End Try
    End Function
#End Region

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Process.Start(G_PathContabilidad_ruta)
    End Sub
End Class

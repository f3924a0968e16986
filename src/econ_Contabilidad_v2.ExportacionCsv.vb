' Writes the rows of the dataset table "TablaTemporal" as semicolon-separated lines, appending to
' a path whose ".csv" gets a day_month_year suffix, plus an island name when the province prefix
' is "TE". Any error is logged and shown, and the function returns False. A button opens the
' accounting path.
Partial Public Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form

    Private Function GenerarCSV(ByVal Filas_del_CSV As Integer, ByVal vruta As String) As Boolean

        Dim NomColegio As String
       
        Try

            ' Delegation codes 01 to 04 pick a name; any other code leaves NomColegio empty, so
            ' the name ends "_.csv".
            If G_ProvinciaColegio_Prefijo = "TE" Then
                Select Case txtdelegacion.Text
                    Case "01"
                        NomColegio = "TENERIFE"
                    Case "02"
                        NomColegio = "PALMA"
                    Case "03"
                        NomColegio = "GOMERA"
                    Case "04"
                        NomColegio = "HIERRO"
                End Select

                Dim Tipo_App As String = "_" & Now.Day & "_" & Now.Month & "_" & Now.Year & "_" & NomColegio & ".csv"
                ' Replace changes every ".csv" in the path; a path without ".csv" gets no date.
                Dim nuevafecha As String = vruta.Replace(".csv", Tipo_App)
                vruta = nuevafecha
            Else
                Dim Tipo_App As String = "_" & Now.Day & "_" & Now.Month & "_" & Now.Year & ".csv"
                Dim nuevafecha As String = vruta.Replace(".csv", Tipo_App)
                vruta = nuevafecha
            End If


            ' Append mode adds to an existing file, so same-day exports share one file.
            FileOpen(1, vruta, OpenMode.Append)
            Dim row As DataRow
            Dim linea As String
            For Each row In myDatasetGENERICO.Tables("TablaTemporal").Rows
                linea = ""
                ' Column 0 is skipped, and each value is followed by ";".
                For i As Integer = 1 To Filas_del_CSV
                    If Not IsDBNull(row(i)) Then
                        linea = linea & row(i) & ";"
                    Else
                        linea = linea & ";"
                    End If
                Next i
                PrintLine(1, linea)
            Next

            FileClose(1)
            Return True
        Catch ex As Exception
            FileClose(1)
            AlmacenarERROR("Incidencia-52", ex.Message, "econ_Contabilidad - GenerarCSV ", False)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try


    End Function

    

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Process.Start(G_PathContabilidad_ruta)
    End Sub
    
End Class

' Builds the MUSAAT text files for the year and month picked in the form's combo boxes. It loads
' that period's rows from MUSAAT_historico and sends each row to one of four temporary files,
' chosen by which flag the row carries. Each line is written through FormateoLineaDiscoMusaat.
' Only after the loop are the temporary files copied to their final names in the Musaat folder.
' Any exception ends the whole run with one message and a log entry.
Option Strict Off
Imports System.Data.SqlClient
Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

    Friend WithEvents Musaat As System.Windows.Forms.Button


    Private Sub CrearDiscosMusaat()
        Dim txtMUSAAT As String
        Dim txtMUSAAT_cfo As String
        Dim txtMUSAAT_fact As String
        Dim txtMUSAAT_anula As String
        Dim RutaDisco As String
        RutaDisco = G_HistoricosDiscos + "Musaat\"

        Dim cmd As New SqlCommand
        Dim DtHistoricoDiscos As New DataTable
        Dim GrabacionCorrecta As Boolean
        Dim ExisteRegMusaat As Boolean
        Dim ExisteRegMusaatCFO As Boolean
        Dim ExisteRegMusaatFact As Boolean
        Dim ExisteRegMusaatAnula As Boolean
        Dim Añaonuevo As String
        Dim Añaonuevocfo As String
        Dim añonuevoFact As String
        Dim añonuevoAnula As String
        Dim TextoInternos As String = ""

        Dim sentenciasql As String

        Try

            ' With the cnColegio connection setting, "_Internos" goes before ".txt" in all four
            ' file names, so the two connections write separate files for the same period.
            If conexion = "cnColegio" Then
                TextoInternos = "_Internos"
            End If
            If Not IO.Directory.Exists(RutaDisco) Then
                IO.Directory.CreateDirectory(RutaDisco)
            End If


            Añaonuevo = Trim(Me.ComboBoxAno.Text) & "_" & Trim(Me.ComboBoxMes.Text) & "_MUSAAT"
            Añaonuevo = RutaDisco & Añaonuevo & TextoInternos & ".txt"
            Añaonuevocfo = Trim(Me.ComboBoxAno.Text) & "_" & Trim(Me.ComboBoxMes.Text) & "_MUSAAT_CFO"
            Añaonuevocfo = RutaDisco & Añaonuevocfo & TextoInternos & ".txt"

            añonuevoFact = Trim(Me.ComboBoxAno.Text) & "_" & Trim(Me.ComboBoxMes.Text) & "_MUSAAT_FACT"
            añonuevoFact = RutaDisco & añonuevoFact & TextoInternos & ".txt"
            añonuevoAnula = Trim(Me.ComboBoxAno.Text) & "_" & Trim(Me.ComboBoxMes.Text) & "_MUSAAT_ANULACIONES"
            añonuevoAnula = RutaDisco & añonuevoAnula & TextoInternos & ".txt"
            ' Old final files are deleted before any reading. A kind with no rows in this run
            ' therefore leaves no file, rather than one left over from an earlier run.
            If IO.File.Exists((Añaonuevo)) Then
                My.Computer.FileSystem.DeleteFile(Añaonuevo)
            End If
            If IO.File.Exists((Añaonuevocfo)) Then
                My.Computer.FileSystem.DeleteFile(Añaonuevocfo)
            End If

            If IO.File.Exists((añonuevoFact)) Then
                My.Computer.FileSystem.DeleteFile(añonuevoFact)
            End If
            If IO.File.Exists((añonuevoAnula)) Then
                My.Computer.FileSystem.DeleteFile(añonuevoAnula)
            End If

            sentenciasql = "Select * from MUSAAT_historico WHERE M_LIQUID = @M_LIQUID"

            If conexion = "cnColegio" Then
                cmd = New SqlCommand(sentenciasql, cnColegio)
            Else
                cmd = New SqlCommand(sentenciasql, cn)
            End If
            ' The filter value is the month's list position plus one, passed through
            ' PonerrellenocadIzq with width 2 and fill "0", followed by the year text. The file
            ' names above use the month's text instead, so the two combo boxes must agree.
            cmd.Parameters.AddWithValue("@M_LIQUID", CStr(funcionesGenerales.PonerrellenocadIzq(CStr(ComboBoxMes.SelectedIndex + 1), 2, "0") & ComboBoxAno.Text))

            ' ExecuteReader does not open the connection, so cn or cnColegio must already be open
            ' when this runs.
            DtHistoricoDiscos.Load(cmd.ExecuteReader)

            GrabacionCorrecta = True
            ExisteRegMusaat = False
            ExisteRegMusaatCFO = False
            ExisteRegMusaatFact = False
            ExisteRegMusaatAnula = False

            For Each FilaCargos As DataRow In DtHistoricoDiscos.Rows

                ' After a write fails, the next row stops the loop and the error is shown after
                ' it. Files still get the lines written before the failure.
                If GrabacionCorrecta = True Then
                    ' Flags are tested in this order and a row goes to one file only. A row with
                    ' MUSAAT or MUSAAT_MODIFI goes to the main file even if it also has CFO, FACT
                    ' or ANULA set. A row with none of the flags is skipped.
                    If (FilaCargos("MUSAAT") Or FilaCargos("MUSAAT_MODIFI")) Then

                        ' The temporary file is created on the first row of its kind. The variable
                        ' starts as Nothing, which VB treats as equal to "".
                        If txtMUSAAT = "" Then
                            txtMUSAAT = funcionesGenerales.NuevoFicheroTemporal("txt")
                        End If
                        ' The Boolean returned here decides whether the next row is processed at
                        ' all.
                        GrabacionCorrecta = FormateoLineaDiscoMusaat(txtMUSAAT, FilaCargos)
                        ExisteRegMusaat = True

                    ElseIf CBool(FilaCargos("MUSAAT_CFO")) = True Then
                        If txtMUSAAT_cfo = "" Then
                            txtMUSAAT_cfo = funcionesGenerales.NuevoFicheroTemporal("txt")
                        End If

                        GrabacionCorrecta = FormateoLineaDiscoMusaat(txtMUSAAT_cfo, FilaCargos)
                        ExisteRegMusaatCFO = True

                    ElseIf CBool(FilaCargos("MUSAAT_FACT")) = True Then
                        If txtMUSAAT_fact = "" Then
                            txtMUSAAT_fact = funcionesGenerales.NuevoFicheroTemporal("txt")
                        End If

                        GrabacionCorrecta = FormateoLineaDiscoMusaat(txtMUSAAT_fact, FilaCargos)
                        ExisteRegMusaatFact = True

                    ElseIf CBool(FilaCargos("MUSAAT_ANULA")) = True Then
                        If txtMUSAAT_anula = "" Then
                            txtMUSAAT_anula = funcionesGenerales.NuevoFicheroTemporal("txt")
                        End If

                        GrabacionCorrecta = FormateoLineaDiscoMusaat(txtMUSAAT_anula, FilaCargos)
                        ExisteRegMusaatAnula = True

                    End If
                Else
                    Exit For
                End If
            Next
            ' The copies below still run after this message, so the final files can hold only the
            ' lines written before the failure.
            If GrabacionCorrecta = False Then
                MsgBox("ERROR DE LECTURA EN DISCO, ALGUNAS LINEAS NO HAN SIDO GRABADAS CORRECTAMENTE" & vbCrLf & "VUELVA A INTENTARLO O CONTACTE CON SOPORTE INFORMÁTICO PARA SOLUCIONAR EL PROBLEMA", vbCritical)
            End If
            ' The Existe flags, not the temporary paths, decide which final files are created.
            ' Each target was already deleted at the start, so FileCopy writes a fresh file.
            If ExisteRegMusaat = True Then
                FileCopy(txtMUSAAT, Añaonuevo)
            End If
            If ExisteRegMusaatCFO = True Then
                FileCopy(txtMUSAAT_cfo, Añaonuevocfo)
            End If
            If ExisteRegMusaatFact = True Then
                FileCopy(txtMUSAAT_fact, añonuevoFact)
            End If
            If ExisteRegMusaatAnula = True Then
                FileCopy(txtMUSAAT_anula, añonuevoAnula)
            End If

            DtHistoricoDiscos = Nothing
            cmd = Nothing

        Catch ex As Exception
            ' Folder creation, deletions, the query and the copies all land here. The same message
            ' about open files is shown whichever step failed. ex.Message is logged under
            ' "Incidencia-271-3".
            MsgBox("NO SE PUEDEN SOBREESCRIBIR LOS FICHEROs: CIERRELO SI LO TIENE ALGUNO ABIERTO")
            AlmacenarERROR("Incidencia-271-3", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try
    End Sub


End Class

' Holds two database routines that share the module connection cn and the global user, date and
' province settings. The first deletes a contract and its rows in related tables, one statement at
' a time through a single reused command, and logs the per-table row counts whether it succeeds or
' fails. The second loads pending claim letters dated up to the server date and has a
' province-specific generator write each letter to the mass email folder. It marks each row as
' printed and opens the folder when any letter was processed.
Imports System.Data.SqlClient
Partial Module cont_funciones

    ''' <summary>
    ''' Returns True only when no exception occurs and the last delete, on CONTRATO_digitalizacion,
    ''' affects at least one row; the earlier counts only go into the log text.
    ''' </summary>
    Public Function Eliminar_Expediente_Completo(ncontrato As Long) As Boolean
        'PERMITE ELIMINAR UN CONTRATO Y TODO LO RELACIONADO CON EL, ESTO INCLUYE ESTADISTICAS, COLEGIADOS, CONTRATADO POR, PROPIETARIOS, CFO, DORTENO, INCIDENCIAS Y DIGITALIZACION
        Eliminar_Expediente_Completo = True
        Dim Exped As String
        Dim n As Long = 0
        Dim msge As String = " "
        Dim cm As New SqlClient.SqlCommand

        Try
            ' The file code is read before the deletes so it can still appear in the log after the
            ' contract row is gone.
            Exped = LanzarSQL_String("SELECT CODEXPEDIENTE FROM CONTRATOS WHERE NCONTRATO=" & ncontrato, "cn")

            cm.Connection = cn

            ' Each delete runs as its own statement on the shared connection; if one throws, the
            ' later ones do not run and the catch logs the counts gathered so far.
            Dim sql As String = "Delete from contratos where ncontrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            ' msge builds a label and row count per table with no separator, e.g. " CONTRATOS:
            ' 1ESTADISTICA: 0" after the first two deletes.
            msge = msge & "CONTRATOS: " & n


            sql = "Delete from estadistica where encontrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "ESTADISTICA: " & n


            sql = "Delete from contratoscolegiados where CNContrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "contratoscolegiados: " & n


            sql = "Delete from contratadopor where CPorContrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "contratadopor: " & n


            sql = "Delete from CONTRATOSPROPIETARIOS where CNContrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "CONTRATOSPROPIETARIOS: " & n


            sql = "Delete from CONTRATOS_CFO where CFONcontrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "CONTRATOS_CFO: " & n

            sql = "Delete from DORTENO_REGISTROS where ZUR_ncontrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "DORTENO_REGISTROS: " & n

            sql = "Delete from CONTRATOSincidencias2 where cicontrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "CONTRATOSincidencias2: " & n

            sql = "Delete from CONTRATO_digitalizacion where dig_ncontrato=" & ncontrato
            cm.CommandText = sql
            n = cm.ExecuteNonQuery()
            msge = msge & "CONTRATO_digitalizacion: " & n
            ' Success is also recorded through the error log under its own code, together with the
            ' file code and the current user name.
            AlmacenarERROR("Incidencia-163-1", "Eliminado ok un contrato: " & Exped & " " & G_Usuario_Nombre & msge, "ELIMINAR-EXPEDIENTE", False)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-163-2", "Eliminado fallido un contrato: " & Exped & " " & ex.Message & vbCrLf & G_Usuario_Nombre & msge, "ELIMINAR-EXPEDIENTE", False)
            ' Forces a False result after any failure.
            n = 0
        End Try
        Eliminar_Expediente_Completo = (n <> 0)

    End Function

    Public Sub BuscarCartasReclamacionPropiedad()
        'BUSCA LAS CARTAS DE RECLAMACION PENDIENTES, LAS GENERA Y LAS MARCA COMO IMPRESAS

        Dim sqlstring As String = ""
        Dim bfinCarta As String = G_Carpeta_EMAIL_Masivo
        Dim bsqlUpdate As SqlClient.SqlCommand
        Dim mensa As String = ""
        Dim hayCartas As Boolean = False
        Dim sqlUpdate As String = ""
        Dim dt As New DataTable
        Dim reclamaciones As DataRow


        Try

            ' Pending means not yet printed and with an emission date on or before the server
            ' date.
            sqlstring = "SELECT * FROM avisoscartas WHERE ACFechaEmision <=@fecha AND ACImpreso=0"
            Dim cmd As New SqlCommand(sqlstring, cn)
            cmd.Parameters.AddWithValue("@fecha", CStr(G_FechaServidor_S))

            dt = New DataTable
            dt.Load(cmd.ExecuteReader)
            dt.TableName = "TABLALECTURA"

            For Each reclamaciones In dt.Rows

                ' The colegio's province picks the generator. Each generator gets the row id and
                ' the output folder, and its returned message is kept in mensa.
                Select Case UCase(G_ProvinciaColegio)
                    Case "HUESCA"
                        mensa = GenerarReclamaciones(CLng(reclamaciones.Item("id")), bfinCarta)

                    Case "BADAJOZ"
                        mensa = GenerarReclamacionesBZ(CLng(reclamaciones.Item("id")), bfinCarta)
                    Case "LEON"
                        mensa = GenerarReclamacionesLE(CLng(reclamaciones.Item("id")), bfinCarta)
                    Case "ALAVA"
                        mensa = GenerarReclamacionesVI(CLng(reclamaciones.Item("id")), bfinCarta)

                End Select

                sqlUpdate = "UPDATE avisoscartas SET ACImpreso=1 WHERE id =@id"

                bsqlUpdate = New SqlCommand(sqlUpdate, cn)
                bsqlUpdate.Parameters.AddWithValue("@id", reclamaciones.Item("id"))
                ' Each row is marked as printed right after its letter is generated, so a later
                ' failure leaves the letters already processed out of the next run.
                bsqlUpdate.ExecuteNonQuery()
                hayCartas = True
            Next
            If hayCartas = True Then
                ' Opens the folder the letters were written to.
                Process.Start(bfinCarta)
            Else
                MsgBox("No hay reclamaciones pendientes", MsgBoxStyle.Information, "Reclamaciones")
            End If

        Catch ex As Exception
            ' Any failure, including one part way through the loop, ends the run with this log
            ' entry and an error message box.
            AlmacenarERROR("Incidencia-178", ex.Message, "fbusquedascol_LlenarGrid", False)
            MsgBox("Incidencia al generar reclamación", MsgBoxStyle.Critical, "Reclamaciones")
        End Try
    End Sub
End Module

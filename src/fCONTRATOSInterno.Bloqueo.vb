' Looks up the expediente in CONTRATOS_BLOQUEO through cnColegio and warns the user about each
' lock row. It returns True only when no row matches and the query succeeds.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class fCONTRATOSInterno
    Inherits System.Windows.Forms.Form

    Private Function COMPROBAR_CONTRATO_BLOQUEADO(CodExpediente As String) As Boolean
        Dim SQL As String
        Dim Resultado As Boolean = True
        Dim comBLOQUEADO As New SqlCommand
        Dim dtBLOQUEADO As New DataTable
        Try
            SQL = "SELECT * FROM CONTRATOS_BLOQUEO WHERE cbCodExpediente=@cbCodExpediente"

            comBLOQUEADO = New SqlCommand(SQL, cnColegio)
            ' A Nothing code is sent as an empty string rather than leaving the parameter without
            ' a value.
            comBLOQUEADO.Parameters.AddWithValue("@cbCodExpediente", If(CodExpediente, String.Empty))
            ' cnColegio must already be open; otherwise the Catch path returns False.
            dtBLOQUEADO.Load(comBLOQUEADO.ExecuteReader)

            For Each filaBLOqUEADO As DataRow In dtBLOQUEADO.Rows
                Dim MENSAJE As String
                MENSAJE = "El expediente " & filaBLOqUEADO("cbCodExpediente") & " está bloqueado " & vbNewLine &
                    "Usuario " & filaBLOqUEADO("USUARIO") & " desde: " & filaBLOqUEADO("cbfecha")

                Me.Cursor = Cursors.Default
                MsgBox(MENSAJE, MsgBoxStyle.Exclamation)
                ' Two lock rows give two messages, and the result stays False either way.
                Resultado = False
            Next

            dtBLOQUEADO = Nothing

            comBLOQUEADO = Nothing
        Catch ex As Exception
            ' On failure the result is False, so the record is treated as locked.
            Resultado = False
            AlmacenarERROR("Incidencia-199-1", SQL & " " & ex.Message, "fCONTRATOS_Shown", False)
        End Try
        Return Resultado
    End Function

End Class

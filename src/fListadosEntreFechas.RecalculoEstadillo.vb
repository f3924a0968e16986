' Rebuilds the monthly member tally for the month before the server date. After an OK
' confirmation, that month's rows in HISTOMOVIMIENTOCOLEGIADOS are deleted. A second query then
' checks whether any rows remain, and ActualizarDatosParaEstadillo regenerates the month only when
' none do. The other two handlers show a message or call ProcesarDiscoConsejo.
Imports System.Data.SqlClient


Imports System.Deployment.Application
Imports ClosedXML.Excel
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Net.Mail



Imports System.Math

Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Mes As Integer
        Dim Anyo As Integer

        ' January rolls back to December of the prior year: a January date in year N gives Mes=12
        ' and Anyo=N-1, while March gives Mes=2 in the same year.
        If (Month(G_FechaServidor_S) = 1) Then

            Mes = 12
            Anyo = Year(G_FechaServidor_S) - 1
        Else
            Mes = Month(G_FechaServidor_S) - 1
            Anyo = Year(G_FechaServidor_S)
        End If

        MsgBox("Esta opción solo debemos usarla cuando hemos modificado altas o bajas con fecha anterior al mes actual")
        If MsgBoxResult.Ok = MsgBox("Recalcular el estadillo de colegiados para el mes y año indicado a continuación." + vbCrLf + "Se borrara la información de ese mes" + vbCrLf + "¿Desea Continuar?", MsgBoxStyle.OkCancel) Then

            Try
                Dim Sql = "delete from HISTOMOVIMIENTOCOLEGIADOS WHERE hmcMes=@Mes and  hmcAnyo=@Anyo"
                Dim cmdborrar As New SqlCommand()
                cmdborrar.Connection = cn
                cmdborrar.CommandText = Sql
                cmdborrar.Parameters.AddWithValue("@Mes", CStr(Mes))
                cmdborrar.Parameters.AddWithValue("@Anyo", CStr(Anyo))
                cmdborrar.ExecuteNonQuery()
            Catch ex As Exception
                ' A failed delete is only reported, and the check below still runs.
                MsgBox(Err.Description)
            End Try


        End If

        Dim Comando As New SqlCommand
        Dim RegistroRS As New DataTable
        Dim EstaEnHistorico As Boolean = False

        Try
            Dim selec = "Select * from HISTOMOVIMIENTOCOLEGIADOS WHERE hmcMes=@Mes and  hmcAnyo=@Anyo"
            Comando = New SqlCommand(selec, cn)
            Comando.Parameters.AddWithValue("@Mes", CStr(Mes))
            Comando.Parameters.AddWithValue("@Anyo", CStr(Anyo))
            RegistroRS.Load(Comando.ExecuteReader())

            ' Finding any single row is enough to set the flag.
            For Each Registro As DataRow In RegistroRS.Rows
                EstaEnHistorico = True
            Next
            RegistroRS = Nothing
            Comando = Nothing

            ' If the user cancelled, the month's rows still exist, so nothing is rebuilt.
            If EstaEnHistorico = False Then

                ActualizarDatosParaEstadillo(CStr(Mes), CStr(Anyo))

            End If
        Catch ex As Exception
            ' Errors here are logged through AlmacenarERROR rather than shown to the user.
            AlmacenarERROR("Incidencia-179", ex.Message, "GuardaHistoMovimientoColegiados", False)

        End Try

    End Sub


    Private Sub F_Historico_Consejo()


        MsgBox("OK")

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs)


        ProcesarDiscoConsejo()
    End Sub


End Class

Imports System.IO

''' <summary>
''' Envío de un SMS a un colegiado (desde su ficha), por el proveedor G_SMS_PROVEEDOR como en
''' ListaSMS; el envío se guarda en historicoSMS.
''' </summary>
Public Class EnvioSMS

    ''' <summary>
    ''' L_Codigo and L_Nombre are set only by CargarDatos and are later written to the history row,
    ''' so they stay empty if the form is sent without that call.
    ''' </summary>
    Dim L_Codigo As String = ""
    Dim L_Nombre As String = ""

    ''' <summary>
    ''' Fills the phone box and recipient label; the code and name are kept in fields for the
    ''' historicoSMS insert after a successful request.
    ''' </summary>
    Public Sub CargarDatos(ByVal Movil As String, ByVal Codigo As String, ByVal Nombre As String)
        L_Codigo = Codigo
        L_Nombre = Nombre
        txtMovil.Text = Movil
        lblDestinatario.Text = "Colegiado: " & Codigo & " - " & Nombre
    End Sub

    Private Sub EnvioSMS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no provider configured, the send button is disabled and the message box holds a
        ' notice instead of editable content.
        If G_SMS_PROVEEDOR = "" Then
            cmdSMS.Enabled = False
            txtContenido.Text = "¡¡ NO TIENE UNA CUENTA DE CLIENTE PARA ENVÍO DE SMS !!" & vbCrLf & vbCrLf & "Consulte uno de estos proveedores para conseguir creditos: " & vbCrLf & vbCrLf & "https://www.descomsms.com/recargas/" & vbCrLf & "http://www.afilnet.com/prices/"
        Else
            cmdSMS.Enabled = True
        End If
    End Sub

    Private Sub cmdSMS_Click(sender As Object, e As EventArgs) Handles cmdSMS.Click
        Dim Destinatarios As String = ""
        Dim URLpeticion As String = ""
        Try
            ' A blank phone number or message returns at once, before the SMS error log is
            ' cleared, so nothing is sent or stored.
            If Trim(txtMovil.Text) = "" Or Trim(txtContenido.Text) = "" Then Exit Sub
            AlmacenarERROR_SMS_LIMPIAR_ERRORES()
            ' Each provider case builds its own request: the phone gets a different country prefix
            ' ("0034" or "34") and every value is URL-encoded so spaces and symbols in the text
            ' survive the query string.
            Select Case G_SMS_PROVEEDOR
                Case "descomsms"
                    Destinatarios = "0034" & Trim(txtMovil.Text)
                    URLpeticion = G_SMS_URL & "/dmapi/dmsend.php?usuario=" & System.Web.HttpUtility.UrlEncode(G_SMS_Usuario) & "&clave=" & System.Web.HttpUtility.UrlEncode(G_SMS_Pass) & "&idc=" & System.Web.HttpUtility.UrlEncode(G_SMS_ID) & "&dest=" & System.Web.HttpUtility.UrlEncode(Destinatarios) & "&texto=" & System.Web.HttpUtility.UrlEncode(txtContenido.Text)
                Case "afilnet"
                    Destinatarios = "34" & Trim(txtMovil.Text)
                    URLpeticion = G_SMS_URL & "/api/http/?class=sms&method=sendsms&user=" & System.Web.HttpUtility.UrlEncode(G_SMS_Usuario) & "&password=" & System.Web.HttpUtility.UrlEncode(G_SMS_Pass) & "&from=" & System.Web.HttpUtility.UrlEncode(G_SMS_REMITENTE) & "&to=" & System.Web.HttpUtility.UrlEncode(Destinatarios) & "&sms=" & System.Web.HttpUtility.UrlEncode(txtContenido.Text) & "&scheduledatetime=&output="
            End Select
            ' A provider name that matches neither case leaves the URL empty, so nothing is sent.
            If URLpeticion = "" Then Exit Sub

            ' The whole response body is read as plain text and is used as the send status in both
            ' the log and the history row.
            Dim peticion As Net.WebRequest = Net.WebRequest.Create(URLpeticion)
            Dim respuestapeticion As Net.WebResponse = peticion.GetResponse
            Dim StreamLectura As New StreamReader(respuestapeticion.GetResponseStream)
            Dim sStreamContenido As String = StreamLectura.ReadToEnd
            StreamLectura.Close()
            respuestapeticion.Close()

            AlmacenarERROR_SMS(Destinatarios, sStreamContenido, Me.Text, txtContenido.Text)
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO historicoSMS (cod,agente,nombre,movil,mensaje,fecha,estado) VALUES (@cod,@agente,@nombre,@movil,@mensaje,@fecha,@estado)", cn)
            cmd.Parameters.AddWithValue("@cod", L_Codigo)
            cmd.Parameters.AddWithValue("@agente", "Colegiado")
            cmd.Parameters.AddWithValue("@nombre", L_Nombre)
            cmd.Parameters.AddWithValue("@movil", Trim(txtMovil.Text))
            cmd.Parameters.AddWithValue("@mensaje", txtContenido.Text)
            cmd.Parameters.AddWithValue("@fecha", G_FechaServidor_S)
            ' Line feeds are removed from the reply before it is stored as estado.
            cmd.Parameters.AddWithValue("@estado", sStreamContenido.Replace(Chr(10), ""))
            ' A failed insert only shows a warning; the confirmation still appears and the form
            ' still closes.
            If cmd.ExecuteNonQuery() <= 0 Then MsgBox("No se han guardado los mensajes en la BD")
            MsgBox("SMS enviado: " & sStreamContenido)
            Me.Close()
        Catch ex As Exception
            ' On any failure the error is logged and the form stays open, so the user can retry.
            AlmacenarERROR("Incidencia-352", ex.Message, "envio sms", False)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class

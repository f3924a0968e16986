Imports System.Data.SqlClient
Imports System.Net.Mail

''' <summary>
''' Compose-and-send form for one address or many. Callers set the public fields, and optionally
''' call Preparar_Envio_Masivo, before showing it. The send button then builds each message through
''' EnviarCorreo and closes the form.
''' </summary>
Public Class email

    ''' <summary>
    ''' Fichero adjunto (ruta completa). Vacío si no se adjunta nada.
    ''' </summary>
    Public txtAdjunto As String = ""
    ''' <summary>
    ''' Carpeta en la que se abre el diálogo de adjuntar.
    ''' </summary>
    Public RutaDefecto As String = ""
    ''' <summary>
    ''' Con HC_Contrato distinto de 0, el envío se anota en los movimientos del contrato.
    ''' </summary>
    Public HC_Contrato As Long = 0
    ''' <summary>
    ''' HC_Concepto and HC_Mensaje fill the denominacion and descripcion of the contract movement
    ''' written after a single send.
    ''' </summary>
    Public HC_Concepto As String = ""
    Public HC_Mensaje As String = ""

    ''' <summary>
    ''' Set only by Preparar_Envio_Masivo. It switches the form from the Para field to the recipient
    ''' grid.
    ''' </summary>
    Private L_EnvioMasivo As Boolean = False
    ''' <summary>
    ''' With bulk mode on, True sends one message per checked recipient. False sends a single
    ''' message to all of them.
    ''' </summary>
    Private L_EnvioIndividual As Boolean = True

    ''' <summary>
    ''' Load reads the bulk flag, so Preparar_Envio_Masivo must run before the form is shown, or the
    ''' grid stays hidden.
    ''' </summary>
    Private Sub email_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If txtAdjunto <> "" Then lblAdjunto.Text = txtAdjunto
        gridDestinatarios.Visible = L_EnvioMasivo
        lblDestinatarios.Visible = L_EnvioMasivo
        txtPara.Enabled = Not L_EnvioMasivo
    End Sub

    ''' <summary>
    ''' Carga los destinatarios de la consulta (columnas codigo, nombre, email, Agente) para un
    ''' envío a muchos; con EnvioIndividual cada destinatario recibe su propio correo.
    ''' </summary>
    Public Sub Preparar_Envio_Masivo(ByVal FicheroAdjunto As String, ByVal vSQL As String, ByVal EnvioIndividual As Boolean)
        Try
            L_EnvioMasivo = True
            L_EnvioIndividual = EnvioIndividual
            ' An empty argument keeps any attachment already set on txtAdjunto.
            If FicheroAdjunto <> "" Then txtAdjunto = FicheroAdjunto
            Dim tabla As New DataTable
            Dim cmd As New SqlCommand(vSQL, cn)
            tabla.Load(cmd.ExecuteReader())
            gridDestinatarios.Rows.Clear()
            For Each fila As DataRow In tabla.Rows
                Dim correo As String = "" & fila("email").ToString
                ' The first cell is the Enviar checkbox. It starts checked only when the row has
                ' an address, so rows with no address start unchecked.
                gridDestinatarios.Rows.Add(correo <> "", "" & fila("codigo").ToString, "" & fila("nombre").ToString, correo)
            Next
            ' The count includes rows without an address.
            lblDestinatarios.Text = "Destinatarios: " & tabla.Rows.Count
        Catch ex As Exception
            AlmacenarERROR("Incidencia-432", ex.Message, "email - Preparar_Envio_Masivo", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "OK" on success or the exception message on failure. Callers test only for "OK".
    ''' </summary>
    Private Function EnviarCorreo(ByVal Para As String, ByVal Copia As String) As String
        Try
            ' The outgoing mail settings are loaded on the first send, while the host is still
            ' empty.
            If G_MAIL_host = "" Then ConfigurarEmaildeSalida("Select * from _adm_correoelectronico")
            Using Smtp As New SmtpClient(), msg As New MailMessage()
            Smtp.Credentials = New System.Net.NetworkCredential(G_MAIL_usuario, G_MAIL_password)
            Smtp.EnableSsl = G_MAIL_SSL
            Smtp.Port = G_MAIL_puerto
            Smtp.Host = G_MAIL_host

            msg.From = New MailAddress(G_MAIL_email_From, "syveZo" & G_ProvinciaColegio_Prefijo)
            msg.To.Add(Para)
            If Copia <> "" Then msg.CC.Add(Copia)
            If G_MAIL_email_copiadetodo <> "" Then msg.Bcc.Add(G_MAIL_email_copiadetodo)
            ' The reply address prefers the logged-in user's mail over the configured reply
            ' address.
            If G_Usuario_Mail <> "" Then
                msg.ReplyTo = New MailAddress(G_Usuario_Mail)
            ElseIf G_MAIL_email_toreply <> "" Then
                msg.ReplyTo = New MailAddress(G_MAIL_email_toreply)
            End If
            msg.Subject = txtAsunto.Text
            msg.Body = txtContenido.Text
            msg.IsBodyHtml = False
            ' The file is attached by its path, so it must still exist when the message is sent.
            If txtAdjunto <> "" Then msg.Attachments.Add(New Attachment(txtAdjunto))
            Smtp.Send(msg)
            Return "OK"
            End Using
        Catch ex As Exception
            AlmacenarERROR("Incidencia-410", ex.Message, "email-Envío", False)
            Return ex.Message
        End Try
    End Function

    Private Sub cmdEnviar_Click(sender As Object, e As EventArgs) Handles cmdEnviar.Click
        Dim resultado As String
        Me.Cursor = Cursors.WaitCursor
        If L_EnvioMasivo Then
            Dim enviados As Integer = 0
            Dim fallidos As Integer = 0
            Dim todos As String = ""
            For Each fila As DataGridViewRow In gridDestinatarios.Rows
                ' Only rows that are checked and have a non-empty address are sent.
                If fila.Cells("Enviar").Value = True AndAlso "" & fila.Cells("Correo").Value <> "" Then
                    If L_EnvioIndividual Then
                        If EnviarCorreo(fila.Cells("Correo").Value, txtCC.Text) = "OK" Then enviados += 1 Else fallidos += 1
                    Else
                        ' Builds a comma-separated list, e.g. "a@x,b@y". MailAddressCollection.Add
                        ' accepts that form, so every address goes on the To line of one message.
                        todos = todos & IIf(todos = "", "", ",") & fila.Cells("Correo").Value
                    End If
                End If
            Next
            ' A grouped send counts as a single sent or failed message, whatever the number of
            ' recipients.
            If Not L_EnvioIndividual And todos <> "" Then
                If EnviarCorreo(todos, txtCC.Text) = "OK" Then enviados += 1 Else fallidos += 1
            End If
            ' Example: 3 sent and 1 failed shows "Correos enviados: 3", then "Correos fallidos: 1"
            ' on a new line. With no failures only the first line appears.
            resultado = "Correos enviados: " & enviados & IIf(fallidos > 0, vbCrLf & "Correos fallidos: " & fallidos, "")
            MsgBox(resultado)
        Else
            If Trim(txtPara.Text) = "" Then
                MsgBox("Debe indicar un correo de destino. Campo 'Para'")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            resultado = EnviarCorreo(Trim(txtPara.Text), Trim(txtCC.Text))
            If resultado <> "OK" Then
                MsgBox("¡¡¡ Falló el envío !!!" & vbCrLf & resultado, MsgBoxStyle.Critical)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' The contract movement is written only in single mode, and only after a successful
            ' send. A database error is logged and does not undo the send.
            If HC_Contrato <> 0 Then
                Try
                    Dim CMD As New SqlCommand("insert into Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion,mov_usuario,mov_fecha) VALUES (@mov_ncontrato,@mov_denominacion,@mov_descripcion,@mov_usuario,@mov_fecha)", cn)
                    CMD.Parameters.AddWithValue("@mov_ncontrato", HC_Contrato)
                    CMD.Parameters.AddWithValue("@mov_denominacion", HC_Concepto)
                    ' The description is cut to its first 255 characters.
                    CMD.Parameters.AddWithValue("@mov_descripcion", Strings.Left(HC_Mensaje, 255))
                    CMD.Parameters.AddWithValue("@mov_usuario", If(G_Usuario_Nombre, ""))
                    CMD.Parameters.AddWithValue("@mov_fecha", Now)
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                    AlmacenarERROR("Incidencia-104", ex.Message, "email - Movimiento contrato", False)
                End Try
            End If
            MsgBox("Correo enviado")
        End If
        Me.Cursor = Cursors.Default
        ' Bulk mode reaches this line even when some sends failed. Single mode reaches it only
        ' after a successful send.
        Me.Close()
    End Sub

    Private Sub cmdAdjuntar_Click(sender As Object, e As EventArgs) Handles cmdAdjuntar.Click
        ' The start folder is set only when the path exists. Otherwise the dialog keeps its own
        ' default.
        If RutaDefecto <> "" AndAlso System.IO.Directory.Exists(RutaDefecto) Then OpenFileDialog1.InitialDirectory = RutaDefecto
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtAdjunto = OpenFileDialog1.FileName
            lblAdjunto.Text = txtAdjunto
        End If
    End Sub

    Private Sub cmdQuitarAdjunto_Click(sender As Object, e As EventArgs) Handles cmdQuitarAdjunto.Click
        ' Clearing the field means EnviarCorreo adds no attachment.
        txtAdjunto = ""
        lblAdjunto.Text = ""
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

' Lists the files in the mass-email folder as recipients and mails each checked one its file as an
' attachment. A file's first letter (C or L) and its next eight characters select a row from
' Colegiados or Clientes. Sending copies each file into an "enviados" subfolder and attaches that
' copy. The original is deleted only after a successful send, so a failed row keeps its file for
' the next reload. Progress lines go to a MailLog file named from vNombreFichero, which the
' details button opens, and closing the panel clears and reloads the grid.
Imports System.IO
Imports System.Net.Mail
Imports System.Data.SqlClient

Public Class FrmEmail_Masivo
    ''' <summary>
    ''' Generated once per form instance, so every send run from this form appends to the same
    ''' MailLog file, and CmdVerDetalles opens that same file.
    ''' </summary>
    Dim vNombreFichero As String = funcionesGenerales.NuevoNombreFicheroTemporal("txt")
    ''' <summary>
    ''' Filled at load from the lowest-priority-value row of _adm_correoelectronico and compared
    ''' with the text "NULL" before the outgoing account is configured.
    ''' </summary>
    Dim L_emailFrom As String

    Private Sub FrmEmail_Masivo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-- RUTA BASE EN PRUEBAS
        TxtRutaBase.Text = G_Carpeta_EMAIL_Masivo
        TxtAsunto.Text = "Carta devolución"
        ' Four blank lines come before the college name, so the user's text goes above that
        ' closing line.
        TxtMensaje.Text = vbCrLf & vbCrLf & vbCrLf & vbCrLf & G_NombreColegio

        DGEmailMasivo.RowHeadersVisible = False
        DGEmailMasivo.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        ' Solo lectura
        DGEmailMasivo.Columns(1).ReadOnly = True
        DGEmailMasivo.Columns(2).ReadOnly = True
        DGEmailMasivo.Columns(3).ReadOnly = True
        DGEmailMasivo.Columns(4).ReadOnly = True

        CargarGrid()

        '-- Configurar Email de salida por defecto
        L_emailFrom = funcionesGenerales.LanzarSQL_String("Select top(1) MAIL_email_From from _adm_correoelectronico ORDER BY prioridad", "cn")
        ' The account row is loaded only when a sender was found. Quotes are doubled so an
        ' apostrophe in the address does not end the SQL literal.
        If L_emailFrom <> "NULL" Then
            funcionesGenerales.ConfigurarEmaildeSalida("Select * from _adm_correoelectronico Where MAIL_email_From='" & Replace(L_emailFrom, "'", "''") & "'")
        End If
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Dispose()
    End Sub

    ''' <summary>
    ''' Adds one grid row per database record matched by a file name in G_Carpeta_EMAIL_Masivo. Rows
    ''' are appended, so callers clear the grid before reloading.
    ''' </summary>
    Private Sub CargarGrid()
        Dim vDIR As New DirectoryInfo(G_Carpeta_EMAIL_Masivo)
        Try
            Dim fichero As String

            Dim vSQL As String = ""
            Dim vRegistros As DataTable = New DataTable

            Dim vCMD As SqlCommand
            Dim fileInfo As FileInfo

            For Each file As FileInfo In vDIR.GetFiles
                fileInfo = file
                ' The name layout is a type letter, then an eight-character code at positions 2 to
                ' 9. For "C00001234.pdf", Mid$ gives "C" and then "00001234", which is passed to
                ' CadenaSinCerosIzquierda before the lookup.
                Dim vFichero As String = Mid$(fileInfo.Name, 1, 1)
                If vFichero = "C" Then '-- Colegiado
                    fichero = Mid$(fileInfo.Name, 2, 8)
                    fichero = funcionesGenerales.CadenaSinCerosIzquierda(fichero)
                    vSQL = "SELECT ccolegiadooficial as codigo, nombre, [e-mail] as email FROM Colegiados WHERE CColegiadoOficial=@codigo"
                ElseIf vFichero = "L" Then '-- Cliente
                    fichero = Mid$(fileInfo.Name, 2, 8)
                    fichero = funcionesGenerales.CadenaSinCerosIzquierda(fichero)
                    vSQL = "SELECT ccliente as codigo, nombre, [e-mail] as email  FROM Clientes WHERE CCliente=@codigo"
                Else
                    ' Files with any other first letter are not listed.
                    Continue For
                End If

                ' cargar tablas temporales
                vCMD = New SqlCommand(vSQL, cn)
                ' The code goes in as a parameter instead of being concatenated into the SQL text.
                vCMD.Parameters.AddWithValue("@codigo", fichero)

                vRegistros = New DataTable
                vRegistros.Load(vCMD.ExecuteReader())

                vRegistros.TableName = "TABLALECTURA"
                For Each row As DataRow In vRegistros.Rows
                    ' Each row starts with 1 in the send column, so it is checked by default. A
                    ' file with no matching record adds no row, and several matches add several
                    ' rows that share one file.
                    DGEmailMasivo.Rows.Add(1, fileInfo.Name, row.Item("codigo"), row.Item("nombre"), row.Item("email"))
                Next

                '-- Limpiar las variables
                vRegistros = Nothing
                vCMD = Nothing
            Next

        Catch ex As Exception
            ' Any exception ends the whole loop. Rows added before the failing file stay in the
            ' grid.
            MsgBox("Incidencia-189. formato de FICHERO PDF erroneo en el directorio, revisar")
            AlmacenarERROR("Incidencia-189", ex.Message, "CargarGrid - Email_Masivo", False)
        End Try

    End Sub

    Private Sub CmdEnviar_Click(sender As Object, e As EventArgs) Handles CmdEnviar.Click
        Dim vSaludoCorreo As String = "Estimado D./Dña. "

        Dim mySmtpClient As New SmtpClient()
        Dim mymessage As New MailMessage()

        '-- Adjunto del correo
        Dim attachFile As Attachment

        '-- indicador de validación
        Dim errors As Boolean = False
        Dim vNumCorreosCorrectos As Integer = 0
        Dim vNumCorreosFallidos As Integer = 0
        ' vMensaje is overwritten for each row and holds only the latest log line.
        Dim vMensaje As String = "Lista detallada de envíos: " & vbCrLf
        Dim vExceptionError As String = ""

        Dim vSinCorreo As Boolean = False

        '-- Interface para mostrar ventana EMAIL en segundo plano
        If DGEmailMasivo.RowCount > 0 Then
            PanelInfoEmail.Location = New System.Drawing.Point(3, 5)
            PanelInfoEmail.Size = New System.Drawing.Size(677, 545)
            PanelInfoEmail.Visible = True
            LblMensaje2.Refresh()

            ' preparar el cursor
            Me.Cursor = Cursors.WaitCursor

            ' File number 5 is opened and closed around each write, here and in MailLOG, so the
            ' two never hold it at the same time.
            Dim vFicheroLogMail As String = G_HistoricosDiscos & "MailLog" & vNombreFichero
            FileOpen(5, vFicheroLogMail, OpenMode.Append)
            PrintLine(5, "Hora Inicio: " & System.DateTime.Now.ToShortTimeString)
            FileClose(5)

            ' A row is sent only if its Enviar cell is checked. Unchecked rows are skipped without
            ' being counted as sent or failed.
            For Each row As DataGridViewRow In DGEmailMasivo.Rows
                Try
                    If CBool(row.Cells("enviar").Value) Then
                        ' Both flags are reset for each row. errors becomes True only after Send
                        ' returns, and vSinCorreo lets the catch report a missing address.
                        errors = False
                        vSinCorreo = False

                        '-- no existe el correo en la tabla
                        If IsDBNull(row.Cells("email").Value) = False Then
                        Else
                            vSinCorreo = True
                        End If

                        '-- Creo el directorio si no existe
                        If Not System.IO.Directory.Exists(G_Carpeta_EMAIL_Masivo & "enviados\") Then
                            System.IO.Directory.CreateDirectory(G_Carpeta_EMAIL_Masivo & "enviados\")
                        End If

                        '-- copiar el fichero
                        FileCopy(G_Carpeta_EMAIL_Masivo & row.Cells("fichero").Value, G_Carpeta_EMAIL_Masivo & "enviados\" & row.Cells("fichero").Value)

                        With mySmtpClient
                            ' Server settings are reapplied from the globals for every row.
                            .Credentials = New Net.NetworkCredential(G_MAIL_usuario, G_MAIL_password)
                            .EnableSsl = G_MAIL_SSL
                            .Port = G_MAIL_puerto
                            .Host = G_MAIL_host
                        End With
                        mymessage = New MailMessage
                        mymessage.From = New MailAddress(G_MAIL_email_From, "syveZo" & G_ProvinciaColegio_Prefijo)

                        mymessage.To.Add(row.Cells("email").Value)

                        Dim vProvinciaUcase As String = UCase(G_ProvinciaColegio)
                        ' For Alicante no copy is sent. Elsewhere the current user is CC'd
                        ' whenever G_Usuario_Mail is set.
                        If vProvinciaUcase = "ALICANTE" Then
                        Else
                            If G_Usuario_Mail <> "" Then
                                Dim copyAddress As New MailAddress(G_Usuario_Mail)
                                mymessage.CC.Add(copyAddress)
                            End If
                        End If

                        ' Respuestas al usuario
                        If G_Usuario_Mail <> "" Then
                            mymessage.ReplyTo = New MailAddress(G_Usuario_Mail)
                        End If

                        '-- Asunto
                        mymessage.Subject = TxtAsunto.Text

                        '-- Cuerpo
                        Dim vCuerpoMensaje As String = TxtMensaje.Text.Replace(vbCrLf, "<br />")
                        ' Text line breaks become "<br />" because the body is HTML. For example,
                        ' "Hola" CRLF "Adiós" becomes "Hola<br />Adiós".
                        mymessage.Body = vSaludoCorreo & row.Cells("nombre").Value & vbCrLf & vCuerpoMensaje

                        '-- formato html
                        mymessage.IsBodyHtml = True

                        '-- ADJUNTO
                        attachFile = New Attachment(TxtRutaBase.Text & "enviados\" & row.Cells("fichero").Value)
                        '-- adjuntar fichero
                        mymessage.Attachments.Add(attachFile)

                        '-- Send
                        mySmtpClient.Send(mymessage)
                        ' Both are disposed right after sending, which releases the attachment's
                        ' hold on the copied file.
                        mymessage.Dispose()
                        attachFile.Dispose()
                        ' Marks the row as sent, so the block after the Try deletes the original
                        ' file.
                        errors = True

                        '-- estadisticas
                        vNumCorreosCorrectos = vNumCorreosCorrectos + 1
                        ' Each success is shown in the panel and written to the log as "OK -->name
                        ' - email".
                        vMensaje = vbCrLf & "OK -->" & row.Cells("nombre").Value & " - " & row.Cells("email").Value
                        TxtInfoEmail.Text = TxtInfoEmail.Text & vMensaje
                        TxtInfoEmail.Refresh()

                        '-- Log de envíos
                        MailLOG(vNombreFichero, vMensaje)
                    End If

                Catch ex As Exception

                    '-- Estadisticas
                    errors = False
                    vNumCorreosFallidos = vNumCorreosFallidos + 1

                    ' When vSinCorreo is set, the row's failure is reported as having no address
                    ' instead of showing the exception text.
                    If vSinCorreo = False Then
                        vMensaje = vbCrLf & "ERROR --> " & ex.Message & "-" & row.Cells("nombre").Value & " - " & row.Cells("email").Value
                    Else
                        vMensaje = vbCrLf & "ERROR --> No tiene correo -" & row.Cells("nombre").Value & " - " & row.Cells("email").Value
                    End If

                    TxtInfoEmail.Text = TxtInfoEmail.Text & vMensaje
                    TxtInfoEmail.Refresh()

                    ' The legacy error number is added only to the log line, not to the panel.
                    vExceptionError = "| Error Nº: " & Err.Number

                    '-- Log de errores
                    MailLOG(vNombreFichero, vMensaje & vExceptionError)

                    ' Restaurar el estado original del envio
                    mymessage.Dispose()
                    ' The copy in enviados is removed, so a later attempt starts again from the
                    ' original, which is still in the base folder.
                    EliminarFichero(G_Carpeta_EMAIL_Masivo & "enviados\" & row.Cells("fichero").Value)

                    AlmacenarERROR("Incidencia-XX", ex.Message, "CmdEnviar_Click - Email_MasivoNoEnviado", False)
                End Try

                ' el fichero se envio
                If errors Then '-- ha aido un dato (linea del grid) valido y no NULL
                    Try

                        '-- si se ha enviado el mail se elimina el fichero
                        errors = False

                        '-- Depuracion del grid una vez enviado
                        EliminarFichero(G_Carpeta_EMAIL_Masivo & row.Cells("fichero").Value)
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                        AlmacenarERROR("Incidencia-XX", ex.Message, "CmdEnviar_Click - Email_MasivoEnviado", False)
                    End Try
                End If

            Next
            ' The client is disposed once, after all rows, because it is shared across the loop.
            mySmtpClient.Dispose()
            FileOpen(5, vFicheroLogMail, OpenMode.Append)
            PrintLine(5, "Hora Fin: " & System.DateTime.Now.ToShortTimeString)
            FileClose(5)

            '-- actualizar el panel de información del envío
            LblMensaje2.Text = "Envío finalizado. " & _
            vbCrLf & "Envío realizado con la cuenta de correo: " & G_MAIL_email_From & vbCrLf & _
            "Revisar la cuenta para comprobar otras incidencias surgidas en la recepción de correo."

            ' The totals count only checked rows. Unchecked rows appear in neither figure.
            TxtInfoEmail.Text = TxtInfoEmail.Text & vbCrLf & vbCrLf & "Emails enviados correctamente: " & vNumCorreosCorrectos & vbCrLf & "Emails fallidos: " & vNumCorreosFallidos
            ' These buttons appear only after the run, which keeps the user in the panel until
            ' sending ends.
            CmdSalirPanel.Visible = True
            CmdVerDetalles.Visible = True

            '-- Eliminar el cursor del mouse
            Me.Cursor = Cursors.Default
        End If ' si hay rows para mandar corrreos

    End Sub

    ''' <summary>
    ''' Appends one line to the MailLog file in G_HistoricosDiscos whose name ends with vFichero.
    ''' File number 5 is opened and closed on each call.
    ''' </summary>
    Private Sub MailLOG(vFichero As String, vMail As String)
        FileOpen(5, G_HistoricosDiscos & "MailLog" & vFichero, OpenMode.Append)
        PrintLine(5, vMail)
        FileClose(5)
    End Sub

    Private Sub CmdSalirPanel_Click(sender As Object, e As EventArgs) Handles CmdSalirPanel.Click
        PanelInfoEmail.Visible = False
        TxtInfoEmail.Text = ""

        ' Limpiar el grid para volver a cargarlo de nuevo
        DGEmailMasivo.Rows.Clear()
        ' Originals of sent rows were deleted, so the reloaded grid lists only unsent or failed
        ' files.
        CargarGrid()
    End Sub

    Private Sub CmdVerDetalles_Click(sender As Object, e As EventArgs) Handles CmdVerDetalles.Click
        '-- debido a problemas con los acentos, utilizamos el notepad del sistema operativo
        System.Diagnostics.Process.Start(G_HistoricosDiscos & "MailLog" & vNombreFichero)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Opens the folder in the system shell. Any error is ignored.
            System.Diagnostics.Process.Start(TxtRutaBase.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DGEmailMasivo_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGEmailMasivo.CellContentClick

    End Sub
End Class

' Handles a web service's SOAP replies for colegiados and sociedades, sends e-mail summaries of
' the results, and builds the HTTP requests for the service's endpoints. procesarRespuestaSoap
' reads the reply's codigo element, appends a success or error line to the arrays the caller
' passes by reference, and updates the colegiados row's wsActualizar flag. The caller then hands
' those arrays to enviarCorreo, which uses toString to turn each one into HTML lines. Both mail
' senders load SMTP settings through ConfigurarEmaildeSalida before reading the G_MAIL globals.
' Exceptions in each routine are logged with AlmacenarERROR and not rethrown.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.Xml
Imports System.Net.Mail
Imports System.Data.SqlClient

Imports System.Net


Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlTypes.SqlString
Imports Microsoft.VisualBasic
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security

Partial Module funcionesAgentes
    Public Function procesarRespuestaSoap(codigoOficial As String, codigo As String, xmldocument As System.Xml.XmlDocument, tipo As String, ByRef vEmailCorrec() As String, ByRef vEmailError() As String, Nombre As String) As String


        Dim ds As New DataSet

        Try


            ' Each reply is written to the same file, so only the latest response is kept on disk.
            xmldocument.Save(G_HistoricosDiscos & "VentanillaWS\respuesta.xml")
            Dim nodoCodigo As XmlNode = xmldocument.GetElementsByTagName("codigo").Item(0)
            Dim nodoDescripcion As XmlNode
            Dim codig As Long

            ' A codigo of "0" means success; any other value is treated as a server error and its
            ' descripcion is reported.
            If nodoCodigo.InnerText <> "0" Then

                'Codigo de error
                nodoDescripcion = xmldocument.GetElementsByTagName("descripcion").Item(0)

                If tipo = "c" Then
                    ' The arrays grow by one slot per message, so UBound after the ReDim points at
                    ' the new empty slot.
                    ReDim Preserve vEmailError(UBound(vEmailError) + 1)
                    vEmailError(UBound(vEmailError)) = "-Colegiado " & codigoOficial & "- " & Nombre & " ha generado el siguiente código de ERROR en el sevidor: " & nodoCodigo.InnerText & ", " & nodoDescripcion.InnerText

                Else
                    ReDim Preserve vEmailError(UBound(vEmailError) + 1)
                    vEmailError(UBound(vEmailError)) = "-Sociedad " & codigoOficial & "- " & Nombre & " ha generado el siguiente código de ERROR en el sevidor: " & nodoCodigo.InnerText & ", " & nodoDescripcion.InnerText
                End If


                ' The text is converted to Long implicitly; a non-numeric code throws and ends up
                ' in the Catch below.
                codig = nodoCodigo.InnerText

                If codig = -36 Then  'Guessid Longitud no valida:-36, El id. interno no tiene una longitud válida,

                    ' On this code the colegiado is flagged for the next update run, and the
                    ' follow-up message is added only when LanzarSQL returns a value above zero.
                    codig = LanzarSQL("update colegiados set wsactualizar=1 where ccolegiado=" & codigo, "cn")

                    If codig > 0 Then
                        ReDim Preserve vEmailError(UBound(vEmailError) + 1)
                        vEmailError(UBound(vEmailError)) = "-Colegiado " & codigoOficial & "- " & Nombre & " se ha puesto su estado a 1 para la siguiente actualización"

                    End If

                End If

            Else

                If tipo = "c" Then
                    ReDim Preserve vEmailCorrec(UBound(vEmailCorrec) + 1)
                    vEmailCorrec(UBound(vEmailCorrec)) = "-Colegiado " & codigoOficial & "- " & Nombre & " subido correctamente."
                Else
                    ReDim Preserve vEmailCorrec(UBound(vEmailCorrec) + 1)
                    vEmailCorrec(UBound(vEmailCorrec)) = "-Sociedad " & codigoOficial & "- " & Nombre & " subido correctamente."

                End If

                'actualizamos Colegiados
                Dim da As New SqlDataAdapter("Select * from colegiados WHERE ccolegiado = @codigo", cn)
                da.SelectCommand.Parameters.AddWithValue("@codigo", codigo)

                da.Fill(ds, "colegiados")

                Dim sqlCmdBuilder As SqlCommandBuilder
                sqlCmdBuilder = New SqlCommandBuilder(da)
                ' SqlCommandBuilder derives the UPDATE from the SELECT, which needs the table to
                ' expose a primary key or unique column.
                da.UpdateCommand = sqlCmdBuilder.GetUpdateCommand()

                Dim workRowP As DataRow
                ' If no colegiado matches the code, Rows(0) throws and the failure is only logged.
                workRowP = ds.Tables("colegiados").Rows(0)


                ' Clearing the flag marks the record as sent, the reverse of the -36 branch.
                workRowP("wsActualizar") = "0"
                da.Update(ds, "colegiados")

            End If


        Catch ex As Exception
            ' Errors are logged without being rethrown, so the caller gets no signal beyond the
            ' message arrays.
            AlmacenarERROR("Incidencia-273", ex.Message, "Procesar disco Ventanilla Unica WS", False)


        End Try

    End Function

    Sub enviarEmail_Avisos(Para As String, Asunto As String, Cuerpo As String, Mensaje() As String, Optional CC As String = "")

        ' SMTP settings are loaded before the G_MAIL globals are read below.
        ConfigurarEmaildeSalida("Select * from _adm_correoelectronico")


        Cuerpo = "<html xmlns='http://www.w3.org/1999/xhtml'>" & "<head><title></title></head>" & "<body>"

        ' Messages are added only when the array holds more than one element.
        If Mensaje.Count > 1 Then
            'Se ha producido algún error
            Cuerpo &= toString(Mensaje, True)

        End If


        Cuerpo &= "<br/><br/><img src='http://www.logos-app.example/wp-content/uploads/2015/08/logo-galvator.png'/><br/><br/>"

        Try

            ' Using disposes the client and message after sending, whether or not Send succeeds.
            Using mail As New SmtpClient(), mensaje2 As New MailMessage()

            mail.Credentials = New System.Net.NetworkCredential(G_MAIL_usuario, G_MAIL_password)



            mail.EnableSsl = G_MAIL_SSL
            mail.Port = G_MAIL_puerto
            mail.Host = G_MAIL_host


            mensaje2.From = New System.Net.Mail.MailAddress(G_MAIL_email_From, "syveZo" & G_ProvinciaColegio_Prefijo)
            mensaje2.To.Add(Para)

            ' The copy-all address is put first; with CC "a@x" and copy-all "b@x" the result is
            ' "b@x,a@x", which CC.Add splits on the comma.
            If CC <> "" Then
                If G_MAIL_email_copiadetodo <> "" Then
                    CC = G_MAIL_email_copiadetodo & "," & CC
                End If
            Else
                If G_MAIL_email_copiadetodo <> "" Then
                    CC = G_MAIL_email_copiadetodo
                End If


            End If
            If CC <> "" Then mensaje2.CC.Add(CC)
            mensaje2.Subject = Asunto

            mensaje2.Body = Cuerpo
            mensaje2.IsBodyHtml = True

            mail.Send(mensaje2)
            End Using

        Catch ex As Exception
            ' A failed send is only logged, so the caller cannot tell whether the mail went out.
            AlmacenarERROR("Incidencia-385", ex.Message, "Enviar Email", False)
        End Try



    End Sub

    Sub enviarCorreo(para As String, resumen As String, vEmailCorrec() As String, vEmailError() As String, vAviso() As String, vERRORES() As String)

        ConfigurarEmaildeSalida("Select * from _adm_correoelectronico")

        Dim asunto As String = "Actualización de datos: Ventanilla Única"
        ' cc_to starts empty, so the CC line only ever carries the copy-all address, if one is
        ' set.
        Dim cc_to As String = ""

        ' The body opens with the caller's summary text, and the lists are appended after it.
        Dim cuerpo As String = "<html xmlns='http://www.w3.org/1999/xhtml'>" & "<head><title></title></head>" & "<body>" & "<span style='font-family:Arial;font-size:10pt'>" & "Se ha producido una actualización de los datos de ventanilla unica:<br/>" & "<br/>" & "<br>-------------------------RESUMEN----------------------------</br>" & resumen
        Dim algunError As Boolean = False

        ' Warnings, errors and server errors come first and set algunError; successes are listed
        ' last and do not set it.
        If vAviso.Count > 1 Then
            cuerpo &= toString(vAviso, True)
            algunError = True
        End If

        If vERRORES.Count > 1 Then
            cuerpo &= toString(vERRORES, True)
            algunError = True
        End If

        If vEmailError.Count > 1 Then
            cuerpo &= toString(vEmailError, True)
            algunError = True
        End If
        If vEmailCorrec.Count > 1 Then
            cuerpo &= toString(vEmailCorrec, True)
        End If

        ' The manual-rerun hint is added only when one of the three problem lists has entries.
        If algunError = True Then
            cuerpo &= "<br><br>Si ha habido algún error en el proceso de actualización, puede volver a lanzar el proceso de forma manual desde: <b>Búsqueda Colegiados/ VentanillaUnica / 2-Comunicar datos VentanillaUnica ONLINE</b><br>"
        End If

        cuerpo &= "<br/><br/><img src='http://www.logos-app.example/wp-content/uploads/2015/08/logo-galvator.png'/><br/><br/>"


        'Utilizo esta fuente porque los acentos los escapan mal
        Try

            Using mail As New SmtpClient(), mensaje As New MailMessage()

            mail.Credentials = New System.Net.NetworkCredential(G_MAIL_usuario, G_MAIL_password)
            mail.EnableSsl = G_MAIL_SSL
            mail.Port = G_MAIL_puerto
            mail.Host = G_MAIL_host


            mensaje.From = New System.Net.Mail.MailAddress(G_MAIL_email_From, "syveZo" & G_ProvinciaColegio_Prefijo)
            mensaje.To.Add(para)

            If cc_to <> "" Then

                If G_MAIL_email_copiadetodo <> "" Then
                    cc_to = G_MAIL_email_copiadetodo & "," & cc_to
                End If
            Else
                If G_MAIL_email_copiadetodo <> "" Then
                    cc_to = G_MAIL_email_copiadetodo
                End If

            End If
            If cc_to <> "" Then mensaje.CC.Add(cc_to)
            mensaje.Subject = asunto

            mensaje.Body = cuerpo
            mensaje.IsBodyHtml = True

            mail.Send(mensaje)
            End Using
        Catch ex As Exception
            ' This reuses the incident code and text of the SOAP processing routine.
            AlmacenarERROR("Incidencia-273", ex.Message, "Procesar disco Ventanilla Unica WS", False)

        End Try

    End Sub

    ''' <summary>
    ''' Joins the array's elements in order; for example {"x","a"} with correo True gives
    ''' "&lt;br&gt;x&lt;/br&gt;&lt;br&gt;a&lt;/br&gt;", and with correo False gives each element
    ''' followed by CRLF.
    ''' </summary>
    Function toString(vString() As String, Optional correo As Boolean = False) As String
        Dim retorno As String = ""
        For Each s In vString
            If correo = False Then
                retorno &= s & vbCrLf
            Else
                retorno &= "<br>" & s & "</br>"
            End If

        Next
        Return retorno
    End Function

    ''' <summary>
    ''' The signature matches RemoteCertificateValidationCallback, so it can be used as the callback
    ''' that checks server certificates.
    ''' </summary>
    Private Function validarCertificado(ByVal sender As Object, ByVal certificado As X509Certificate, ByVal cadena As X509Chain, ByVal sslErrores As SslPolicyErrors) As Boolean
        'True solo si el certificado es válido
        Return sslErrores = SslPolicyErrors.None
    End Function

    Function CreateWebRequestWS(Solicitud As String) As HttpWebRequest
        ' UCase makes the service name case-insensitive; any other name leaves the result Nothing,
        ' and the property assignments below then throw NullReferenceException to the caller.
        Select Case UCase(Solicitud)
            Case "SOLICITUDES"
                Dim Request As HttpWebRequest = WebRequest.Create(G_VU_URL & "/vu/src/main/webapp/ws/SolicitudWS.asmx")
                CreateWebRequestWS = Request

            Case "COLEGIADOS"
                Dim Request As HttpWebRequest = WebRequest.Create(G_VU_URL & "/vu/src/main/webapp/ws/ColegiadoWS.asmx")
                CreateWebRequestWS = Request

            Case "SOCIEDADES"
                Dim Request As HttpWebRequest = WebRequest.Create(G_VU_URL & "/vu/src/main/webapp/ws/SociedadWS.asmx")
                CreateWebRequestWS = Request

            Case "TRAMITES"
                Dim Request As HttpWebRequest = WebRequest.Create(G_VU_URL & "/vu/src/main/webapp/ws/TramiteWS.asmx")
                CreateWebRequestWS = Request

        End Select


        ' This content type is the SOAP 1.2 content type, and the requests use POST.
        CreateWebRequestWS.ContentType = "application/soap+xml;  charset=utf-8"
        CreateWebRequestWS.Accept = "*/*"
        CreateWebRequestWS.Method = "POST"

    End Function

End Module

' Stands in for the college's mail server (SMTP): listens on 127.0.0.1 and speaks as much SMTP as
' System.Net.Mail.SmtpClient uses (EHLO/HELO, AUTH LOGIN/PLAIN accepted as given, MAIL FROM, RCPT TO,
' DATA, RSET, NOOP, QUIT; no TLS), writing each message it receives as an .eml file.
' Usage: Smtp.dll [--port 2525] [--out /tmp/syveZo-mail]
Module Program
    Dim Carpeta As String = Path.Combine(Path.GetTempPath(), "syveZo-mail")
    Dim Numero As Integer

    Sub Main(args As String())
        Dim port = 2525
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--out" : Carpeta = Path.GetFullPath(args(i + 1))
            End Select
        Next
        Directory.CreateDirectory(Carpeta)
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Sesion(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ' One connection: commands line by line until QUIT or the client leaves. Latin-1 keeps every byte
    ' of the message as it came.
    Sub Sesion(client As Net.Sockets.TcpClient)
        Try
            Using stream = client.GetStream(),
                  lector As New StreamReader(stream, Encoding.Latin1),
                  escritor As New StreamWriter(stream, Encoding.Latin1) With {.NewLine = vbCrLf, .AutoFlush = True}
                Dim remitente As String = Nothing
                Dim destinatarios As New List(Of String)
                escritor.WriteLine("220 localhost SMTP stand-in ready")
                Do
                    Dim linea = lector.ReadLine()
                    If linea Is Nothing Then Exit Do
                    Dim verbo = linea.Split(" "c)(0).ToUpperInvariant()
                    Select Case verbo
                        Case "EHLO"
                            escritor.WriteLine("250-localhost")
                            escritor.WriteLine("250-AUTH LOGIN PLAIN")
                            escritor.WriteLine("250 OK")
                        Case "HELO"
                            escritor.WriteLine("250 localhost")
                        Case "AUTH"
                            Autenticar(linea, lector, escritor)
                        Case "MAIL"
                            remitente = Direccion(linea)
                            destinatarios.Clear()
                            escritor.WriteLine("250 OK")
                        Case "RCPT"
                            If remitente Is Nothing Then
                                escritor.WriteLine("503 MAIL first")
                            Else
                                destinatarios.Add(Direccion(linea))
                                escritor.WriteLine("250 OK")
                            End If
                        Case "DATA"
                            If destinatarios.Count = 0 Then
                                escritor.WriteLine("503 RCPT first")
                            Else
                                escritor.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                                Dim mensaje = LeerDatos(lector)
                                If mensaje Is Nothing Then Exit Do
                                Guardar(remitente, destinatarios, mensaje)
                                remitente = Nothing
                                destinatarios.Clear()
                                escritor.WriteLine("250 OK queued")
                            End If
                        Case "RSET"
                            remitente = Nothing
                            destinatarios.Clear()
                            escritor.WriteLine("250 OK")
                        Case "NOOP"
                            escritor.WriteLine("250 OK")
                        Case "QUIT"
                            escritor.WriteLine("221 Bye")
                            Exit Do
                        Case Else
                            escritor.WriteLine("502 Command not implemented")
                    End Select
                Loop
            End Using
        Catch ex As IOException
        Finally
            client.Close()
        End Try
    End Sub

    ' AUTH LOGIN or PLAIN, with or without the first answer on the same line: any name and password do.
    Sub Autenticar(linea As String, lector As StreamReader, escritor As StreamWriter)
        Dim partes = linea.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
        Dim mecanismo = If(partes.Length > 1, partes(1).ToUpperInvariant(), "")
        If mecanismo = "LOGIN" Then
            If partes.Length < 3 Then
                escritor.WriteLine("334 VXNlcm5hbWU6")
                lector.ReadLine()
            End If
            escritor.WriteLine("334 UGFzc3dvcmQ6")
            lector.ReadLine()
        ElseIf mecanismo = "PLAIN" Then
            If partes.Length < 3 Then
                escritor.WriteLine("334 ")
                lector.ReadLine()
            End If
        Else
            escritor.WriteLine("504 Unrecognized authentication type")
            Return
        End If
        escritor.WriteLine("235 Authentication successful")
    End Sub

    ' The address between < > of MAIL FROM:<a> / RCPT TO:<b>.
    Function Direccion(linea As String) As String
        Dim i = linea.IndexOf("<"c), j = linea.IndexOf(">"c)
        If i >= 0 AndAlso j > i Then Return linea.Substring(i + 1, j - i - 1)
        Return linea.Substring(linea.IndexOf(":"c) + 1).Trim()
    End Function

    ' The lines up to the lone ".", with the leading dot of a stuffed line taken off.
    Function LeerDatos(lector As StreamReader) As String
        Dim texto As New StringBuilder
        Do
            Dim linea = lector.ReadLine()
            If linea Is Nothing Then Return Nothing
            If linea = "." Then Return texto.ToString()
            If linea.StartsWith("."c) Then linea = linea.Substring(1)
            texto.Append(linea).Append(vbCrLf)
        Loop
    End Function

    ' The envelope (sender, every recipient, Bcc included) heads the file; written under a temporary
    ' name and then renamed, so a reader never sees half a message.
    Sub Guardar(remitente As String, destinatarios As List(Of String), mensaje As String)
        Dim nombre = Date.UtcNow.ToString("yyyyMMdd-HHmmss-fff") & "-" & Threading.Interlocked.Increment(Numero).ToString("0000") & ".eml"
        Dim temporal = Path.Combine(Carpeta, nombre & ".tmp")
        File.WriteAllText(temporal, "X-Envelope-From: <" & remitente & ">" & vbCrLf &
                          "X-Envelope-To: " & String.Join(", ", destinatarios.Select(Function(d) "<" & d & ">")) & vbCrLf &
                          mensaje, Encoding.Latin1)
        File.Move(temporal, Path.Combine(Carpeta, nombre))
        Console.WriteLine("received " & nombre & " from " & remitente & " to " & String.Join(", ", destinatarios))
        Console.Out.Flush()
    End Sub
End Module

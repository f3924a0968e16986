' Stands in for the web services the program calls over HTTP, at the addresses of the Variables rows
' SMS_URL and VU_URL:
' - the SMS gateways: descomsms (GET /dmapi/dmsend.php?usuario&clave&idc&dest&texto) and afilnet
'   (GET /api/http/?class=sms&method=sendsms&user&password&from&to&sms), each answering its one-line reply;
'   every message (provider, account, sender, recipient, text) is kept as an sms-*.txt file;
' - the Ventanilla Única web service: SOAP 1.2 POSTs to /vu/src/main/webapp/ws/{Colegiado,Sociedad,Solicitud,
'   Tramite}WS.asmx, answered with <codigo> 0 when the request holds what its operation needs, or a negative
'   <codigo> whose <descripcion> names what is missing; every request is kept as vu-<operation>-<number>.xml.
' Usage: Web.dll [--port 8088] [--out /tmp/syveZo-web]
Module Program
    Dim Carpeta As String = Path.Combine(Path.GetTempPath(), "syveZo-web")
    Dim Numero As Integer
    ReadOnly Vu As XNamespace = "http://vu.cgate.es/"

    Sub Main(args As String())
        Dim port = 8088
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--out" : Carpeta = Path.GetFullPath(args(i + 1))
            End Select
        Next
        Directory.CreateDirectory(Carpeta)
        Dim oyente As New Net.HttpListener
        oyente.Prefixes.Add("http://127.0.0.1:" & port & "/")
        oyente.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        Do
            Dim contexto = oyente.GetContext()
            Dim estado = 200, tipo = "text/plain; charset=utf-8", texto As String
            Try
                Dim ruta = contexto.Request.Url.AbsolutePath.ToLowerInvariant()
                Dim raw = contexto.Request.RawUrl
                Dim q = Global.System.Web.HttpUtility.ParseQueryString(If(raw.Contains("?"c), raw.Substring(raw.IndexOf("?"c) + 1), ""), Encoding.UTF8)
                If ruta = "/dmapi/dmsend.php" Then
                    texto = Sms("descomsms", q("usuario"), q("idc"), q("dest"), q("texto"), "OK ID:{0}", "ERROR: falta {0}")
                ElseIf ruta = "/api/http/" AndAlso q("class") = "sms" AndAlso q("method") = "sendsms" Then
                    texto = Sms("afilnet", q("user"), q("from"), q("to"), q("sms"), "{{""status"":""SUCCESS"",""result"":{{""messageid"":{0}}}}}", "{{""status"":""ERROR"",""error"":""MISSING_{0}""}}")
                ElseIf ruta.StartsWith("/vu/src/main/webapp/ws/") AndAlso ruta.EndsWith("ws.asmx") AndAlso contexto.Request.HttpMethod = "POST" Then
                    Using lector As New StreamReader(contexto.Request.InputStream, Encoding.UTF8)
                        texto = Ventanilla(ruta.Substring(23, ruta.Length - 30), lector.ReadToEnd())
                    End Using
                    tipo = "application/soap+xml; charset=utf-8"
                Else
                    estado = 404 : texto = "Not found: " & contexto.Request.HttpMethod & " " & ruta
                End If
            Catch ex As Exception
                estado = 400 : texto = "Bad request: " & ex.Message
            End Try
            Console.WriteLine(estado & " " & contexto.Request.HttpMethod & " " & contexto.Request.Url.AbsolutePath & " -> " & texto.TrimEnd())
            Console.Out.Flush()
            Dim bytes = Encoding.UTF8.GetBytes(texto)
            contexto.Response.StatusCode = estado
            contexto.Response.ContentType = tipo
            contexto.Response.ContentLength64 = bytes.Length
            contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
            contexto.Response.Close()
        Loop
    End Sub

    ' One message: its error line when the recipient or the text is missing; else kept, and its success line with its id.
    Function Sms(proveedor As String, cuenta As String, remitente As String, destinatario As String, texto As String, correcto As String, erroneo As String) As String
        If String.IsNullOrWhiteSpace(destinatario) Then Return String.Format(erroneo, If(proveedor = "afilnet", "TO", "dest")) & vbLf
        If String.IsNullOrWhiteSpace(texto) Then Return String.Format(erroneo, If(proveedor = "afilnet", "SMS", "texto")) & vbLf
        Dim id = Threading.Interlocked.Increment(Numero)
        Guardar("sms-" & Date.UtcNow.ToString("yyyyMMdd-HHmmss-fff") & "-" & id.ToString("0000") & ".txt",
                "Proveedor: " & proveedor & vbLf & "Cuenta: " & cuenta & vbLf & "Remitente: " & remitente & vbLf & "Destinatario: " & destinatario & vbLf & "Texto: " & texto & vbLf)
        Return String.Format(correcto, id) & vbLf
    End Function

    ' One SOAP request to <servicio>WS.asmx: the operation in its Body, the credentials it carries and the data its
    ' operation needs (looked for anywhere in the request but the credentials).
    Function Ventanilla(servicio As String, cuerpo As String) As String
        Dim operacion = XDocument.Parse(cuerpo).Root.Elements().First(Function(e) e.Name.LocalName = "Body").Elements().First()
        Dim credenciales = operacion.Element(Vu + "credenciales")
        Dim datos = operacion.Elements().Where(Function(e) e IsNot credenciales).SelectMany(Function(e) e.DescendantsAndSelf()).ToList()
        Dim Dato = Function(nombre As String) If(datos.FirstOrDefault(Function(e) e.Name.LocalName = nombre)?.Value, "").Trim()
        Dim necesarios As String(), clave As String
        Select Case servicio & "/" & operacion.Name.LocalName
            Case "colegiado/AltaModificacionColegiado" : necesarios = {"num_colegiado", "nif", "apellidos", "nombre"} : clave = "num_colegiado"
            Case "sociedad/AltaModificacionSociedad" : necesarios = {"num_reg_colegio", "cif", "razon_social"} : clave = "num_reg_colegio"
            Case "sociedad/BorraSociedad" : necesarios = {"num_reg_colegio", "cif"} : clave = "num_reg_colegio"
            Case Else : Return Respuesta(operacion.Name.LocalName, -1, "La operación " & operacion.Name.LocalName & " no existe en " & servicio & "WS")
        End Select
        Guardar("vu-" & operacion.Name.LocalName & "-" & If(Dato(clave) = "", "sin_numero", Dato(clave)) & ".xml", cuerpo)
        Dim faltanCredenciales = {"usuario", "cod_entidad", "password"}.Where(Function(n) If(credenciales?.Element(Vu + n)?.Value, "").Trim() = "").ToList()
        If faltanCredenciales.Count > 0 Then Return Respuesta(operacion.Name.LocalName, -2, "Faltan las credenciales: " & String.Join(", ", faltanCredenciales))
        Dim faltan = necesarios.Where(Function(n) Dato(n) = "").ToList()
        If faltan.Count > 0 Then Return Respuesta(operacion.Name.LocalName, -3, "Faltan los datos: " & String.Join(", ", faltan))
        Return Respuesta(operacion.Name.LocalName, 0, "Operación realizada correctamente")
    End Function

    Function Respuesta(operacion As String, codigo As Integer, descripcion As String) As String
        Dim soap As XNamespace = "http://www.w3.org/2003/05/soap-envelope"
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" &
            New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", soap.NamespaceName),
                New XElement(soap + "Body",
                    New XElement(Vu + (operacion & "Response"),
                        New XElement(Vu + (operacion & "Result"),
                            New XElement(Vu + "codigo", codigo), New XElement(Vu + "descripcion", descripcion))))).ToString(SaveOptions.DisableFormatting)
    End Function

    ' Written under a temporary name and then renamed, so a reader never sees half a file.
    Sub Guardar(nombre As String, contenido As String)
        Dim temporal = Path.Combine(Carpeta, nombre & ".tmp")
        File.WriteAllText(temporal, contenido, New UTF8Encoding(False))
        File.Move(temporal, Path.Combine(Carpeta, nombre), True)
    End Sub
End Module

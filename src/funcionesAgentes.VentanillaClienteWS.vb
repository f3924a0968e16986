Imports System.Xml
Imports System.Net
Imports System.IO
Imports System.Deployment.Application
Imports System.Security.Policy
Imports Newtonsoft.Json
Partial Module funcionesAgentes

    ''' <summary>
    ''' Sends the pending member and company records to the web service, one SOAP call each. It
    ''' writes every record to a dated XML file and then writes a summary text file. When correo is
    ''' True and something was counted, it e-mails the summary; when correo is False, it opens the
    ''' summary instead. Any exception stops the rest of the run and is logged from the final Catch.
    ''' </summary>
    Public Sub F_VU_ClienteWS(Optional ByVal correo As Boolean = True)
        Dim cabecera As String
        Dim fin As String
        Dim vuUsuario As String
        Dim vuEmail As String
        Dim vuPassword As String
        Dim miCommand As New SqlClient.SqlCommand
        Dim miCommandS As New SqlClient.SqlCommand
        Dim miCommandCES As New SqlClient.SqlCommand
        Dim SQL As String
        ' controln and errLinea only trace progress for the error log in the final Catch. controln
        ' counts the rows visited across both loops, and errLinea holds the last step marker
        ' passed.
        Dim controln As Long
        Dim errLinea As String
        Dim miCredenciales As String
        Dim miDTREG As New DataTable
        Dim miDTSOC As New DataTable
        Dim miDTCoef As New DataTable

        Dim soloSituacionCambiada As Boolean = False
        errLinea = ""
        controln = 0
        Try

            Dim fechaFichero As Date
            ' The file is named from the server's clock, not the local one. Funcion_XsdDateTime
            ' gives the date part, and the colon in the time is replaced, so 14:05 becomes 14-05
            ' and the name stays valid on disk.
            fechaFichero = LanzarSQL_String("SELECT GETDATE()", "cn")
            Dim nombrefichero As String = Funcion_XsdDateTime(fechaFichero) & "-" & Replace(Format(fechaFichero, "HH:mm"), ":", "-") & ".xml"
            ' When the VentanillaWS folder is missing, the prefix GR points the global
            ' G_HistoricosDiscos at a fixed root instead of creating the folder. Because the
            ' variable is global, the new root stays in force for the rest of the session. Every
            ' other prefix creates the folder.
            If Directory.Exists(G_HistoricosDiscos & "VentanillaWS\") = False Then
                Select Case G_ProvinciaColegio_Prefijo
                    Case "GR"
                        G_HistoricosDiscos = "c:\syvezo\"
                        AlmacenarERROR("Incidencia-371-9", "modificado G_HISTORICO POR C:\SYVEZO", "Procesar disco Ventanilla Unica", False)
                    Case Else
                        Directory.CreateDirectory(G_HistoricosDiscos & "VentanillaWS\")
                End Select

            End If
            ' The file opens with an ISO-8859-1 declaration and a Document root. Each record is
            ' appended after it, and the closing tag is appended only after both loops, so the
            ' file is well formed only once the run gets that far.
            Dim inicioXML As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & " ?><Document xmlns=" & Chr(34) & "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02" & Chr(34) & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & ">"
            Dim cierreXML As String = "</Document>"
            ' OpenMode.Output replaces any file of the same name, so two runs started in the same
            ' minute write to the same file.
            NuevLineaDC(G_HistoricosDiscos & "VentanillaWS\" & nombrefichero, inicioXML, OpenMode.Output)
            ' Each collector starts with one header line in slot 0. The checks at the end use
            ' Count > 1 to tell whether anything was added after the header.
            Dim errAvisos(0) As String
            errAvisos(0) = "-------------------------AVISOS-----------------------------"
            Dim errErrores(0) As String
            errErrores(0) = "-------------------------ERRORES syveZo----------------------------"

            Dim errCorrectos(0) As String
            errCorrectos(0) = "-------------------------CORRECTOS----------------------------"
            Dim errServidor(0) As String
            errServidor(0) = "-------------------------ERRORES SERVIDOR----------------------------"

            '********
            '*******COEFICIENTES EMAIL Y LOGIN SON EMPLEADOS PARA CREDENCIALES SOAP **************
            '**********
            SQL = "SELECT * From COEFICIENTES Where (NomCoef Like 'VU_%')"
            miCommandCES = New SqlClient.SqlCommand(SQL, cn)
            miDTCoef.Load(miCommandCES.ExecuteReader())
            Dim numCES As Integer = 0
            ' A coefficient counts only when it is not its placeholder text. The comparison is
            ' made uppercased and with spaces removed, so 'Escriba su usuario' still counts as
            ' unset. The row's name is matched case-insensitively. A duplicate row of the same
            ' name adds to numCES again.
            For Each rCES As DataRow In miDTCoef.Rows
                Select Case UCase(rCES("NomCoef"))
                    Case "VU_LOGIN"
                        If UCase(Replace(rCES("ValorCoef"), " ", "")) <> "ESCRIBASUUSUARIO" Then
                            vuUsuario = rCES("ValorCoef")
                            numCES += 1
                        End If
                    Case "VU_PASSWORD"
                        If UCase(Replace(rCES("ValorCoef"), " ", "")) <> "XXXX" Then
                            vuPassword = rCES("ValorCoef")
                            numCES += 1
                        End If
                    Case "VU_EMAIL"
                        If UCase(Replace(rCES("ValorCoef"), " ", "")) <> "ESCRIBASUEMAIL" Then
                            vuEmail = rCES("ValorCoef")
                            numCES += 1
                        End If
                End Select
            Next
            miDTCoef = Nothing
            miCommandCES = Nothing

            ' With fewer than three counted coefficients nothing is sent. The Else branch appends
            ' one line to G_PathAccesos and shows a message.
            If numCES = 3 Then
                ' Login and password are XML-escaped before they are embedded, and the association
                ' code from F_CodigoColegio is inserted as is. This one credentials block is
                ' reused for every request in the run.
                miCredenciales = "<credenciales><usuario>" & System.Security.SecurityElement.Escape(vuUsuario) & "</usuario><cod_entidad>" & F_CodigoColegio() & "</cod_entidad><password>" & System.Security.SecurityElement.Escape(vuPassword) & "</password></credenciales>"
                ' The callback is set on ServicePointManager, so it applies process-wide,
                ' including to later HTTPS requests made elsewhere in the application.
                ServicePointManager.ServerCertificateValidationCallback = New Net.Security.RemoteCertificateValidationCallback(AddressOf validarCertificado)

                Dim fechaComparar As Date = DateAdd(DateInterval.Month, -6, G_FechaServidor_S)
                ' The round trip through ToShortDateString drops the time of day, so the six-month
                ' cutoff starts at midnight. CDate parses the text back in the current culture.
                Dim fecha6MesesAtras As Date = CDate(fechaComparar.ToShortDateString)

                ' Only Residente members with wsActualizar above 0 are sent. That means every
                ' member in Alta, plus members in Baja whose fechabaja is later than the cutoff.
                SQL = "Select cColegiadoOficial,ccolegiado,SITUACION,wsActualizar,nombre from colegiados where (wsActualizar > 0) AND Acreditado='Residente' AND (situacion='Alta' OR (SITUACION='Baja'   AND fechabaja>@fechaBaja))"
                miCommand = New SqlClient.SqlCommand(SQL, cn)
                miCommand.Parameters.AddWithValue("@fechaBaja", fecha6MesesAtras)
                miDTREG.Load(miCommand.ExecuteReader())
                Dim colegiadosAlta As Integer = 0
                Dim colegiadosBaja As Integer = 0
                controln = 1
                errLinea = "paso 1"
                For Each r As DataRow In miDTREG.Rows
                    ' errRegistro and Lote are recreated for each row, so one member's body never
                    ' carries into the next request.
                    Dim errRegistro(0) As String
                    Dim Lote As Boolean = False
                    Dim respuestaSOAP As XmlDocument
                    controln = controln + 1
                    errLinea = "paso 2"
                    ' Nothing is sent for a member unless Vu_MaquetarColegiadosWS returns True;
                    ' otherwise Lote stays False.
                    If Vu_MaquetarColegiadosWS(CLng(r("ccolegiado")), errRegistro, errErrores, errAvisos) = True Then

                        If IsDBNull(r("SITUACION")) = False AndAlso UCase(r("SITUACION")) = "ALTA" Then
                            If IsDBNull(r("wsActualizar")) = False Then
                                errLinea = "paso 3"
                                cabecera = "<AltaModificacionColegiado xmlns=" & Chr(34) & "http://vu.cgate.es/" & Chr(34) & ">"
                                fin = "<tipo_operacion>ALTA</tipo_operacion>" & vbCrLf & "</AltaModificacionColegiado>"
                                colegiadosAlta = colegiadosAlta + 1
                                Lote = True
                            End If
                        End If

                        ' Baja members use the same AltaModificacionColegiado element and
                        ' tipo_operacion ALTA as Alta members. Only the counter differs here.
                        If IsDBNull(r("SITUACION")) = False AndAlso UCase(r("SITUACION")) = "BAJA" Then
                            cabecera = "<AltaModificacionColegiado xmlns=" & Chr(34) & "http://vu.cgate.es/" & Chr(34) & ">"
                            fin = "<tipo_operacion>ALTA</tipo_operacion>" & vbCrLf & "</AltaModificacionColegiado>"
                            Lote = True
                            colegiadosBaja = colegiadosBaja + 1
                            errLinea = "paso 4"
                        End If


                    End If
                    If Lote = True Then
                        ' The record is appended to the dated file before it is sent, so the file
                        ' holds every attempted record, whatever the server answers.
                        F_VolcadoValores(G_HistoricosDiscos & "VentanillaWS\" & nombrefichero, errRegistro, OpenMode.Append, 0)
                        ' If the call fails, enviarMensajeSoap logs the error and returns Nothing.
                        ' That Nothing is passed on to procesarRespuestaSoap as is.
                        respuestaSOAP = enviarMensajeSoap(cabecera, fin, miCredenciales, errRegistro, "colegiados")
                        ' The "c" argument marks a member response, as opposed to "s" for the
                        ' company responses below.
                        procesarRespuestaSoap(r("cColegiadoOficial"), r("ccolegiado"), respuestaSOAP, "c", errCorrectos, errServidor, r("nombre"))
                    End If
                Next
                miDTREG = Nothing
                miCommand = Nothing
                ' The company pass does not use the member filter. It takes any row flagged
                ' vuSociedadVolcarDatos=1 with wsActualizar above 0, whatever its situation or
                ' accreditation.
                SQL = "Select cColegiadoOficial,ccolegiado,situacion,wsActualizar,nombre,DNI from colegiados where vuSociedadVolcarDatos=1 AND (wsActualizar > 0)"
                miCommandS = New SqlClient.SqlCommand(SQL, cn)
                miDTSOC.Load(miCommandS.ExecuteReader())
                Dim SociedadesAgregadas As Integer = 0
                Dim SociedadesBorradas As Integer = 0
                errLinea = "paso 5"
                For Each r As DataRow In miDTSOC.Rows
                    Dim errRegistro(0) As String
                    Dim Lote As Boolean = False
                    Dim respuestaSOAP As XmlDocument
                    controln = controln + 1
                    ' Lote is set for every company that lays out correctly, whatever its
                    ' SITUACION. The counters only tally Alta rows with wsActualizar 1 or 2, and
                    ' Baja rows with 3.
                    If Vu_MaquetarSociedadesWS(CLng(r("ccolegiado")), errRegistro, errErrores, errAvisos) = True Then
                        errLinea = "paso 6"
                        Lote = True
                        If IsDBNull(r("SITUACION")) = False AndAlso UCase(r("SITUACION")) = "ALTA" Then
                            If IsDBNull(r("wsActualizar")) = False Then
                                If r("wsActualizar") = "1" Then
                                    SociedadesAgregadas = SociedadesAgregadas + 1
                                ElseIf r("wsActualizar") = "2" Then
                                    SociedadesAgregadas = SociedadesAgregadas + 1
                                End If
                            End If
                        End If
                        If IsDBNull(r("SITUACION")) = False AndAlso UCase(r("SITUACION")) = "BAJA" Then
                            If IsDBNull(r("wsActualizar")) = False Then
                                If r("wsActualizar") = "3" Then
                                    SociedadesBorradas = SociedadesBorradas + 1
                                End If
                            End If
                        End If
                    End If
                    cabecera = "<AltaModificacionSociedad xmlns=" & Chr(34) & "http://vu.cgate.es/" & Chr(34) & ">"
                    fin = "<tipo_operacion>ALTA</tipo_operacion>" & vbCrLf & "</AltaModificacionSociedad>"

                    errLinea = "paso 7"
                    If Lote = True Then
                        F_VolcadoValores(G_HistoricosDiscos & "VentanillaWS\" & nombrefichero, errRegistro, OpenMode.Append, 0)
                        Dim cabeceraB As String = "<BorraSociedad xmlns=" & Chr(34) & "http://vu.cgate.es/" & Chr(34) & ">"
                        Dim finB As String = "</BorraSociedad>"
                        Dim errRegistroB(0) As String
                        ' The delete body carries only the official number and, as cif, the DNI
                        ' column.
                        errRegistroB(0) = "<num_reg_colegio>" & r("cColegiadoOficial") & "</num_reg_colegio><cif>" & r("DNI") & "</cif>"
                        Dim respuestaSOAPB As XmlDocument

                        ' Each company is first sent to BorraSociedad and then re-sent through
                        ' AltaModificacionSociedad, in that order. A response is processed after
                        ' each call.
                        respuestaSOAPB = enviarMensajeSoapBORRADOS(cabeceraB, finB, miCredenciales, errRegistroB, "sociedades")
                        procesarRespuestaSoap(r("cColegiadoOficial"), r("ccolegiado"), respuestaSOAPB, "s", errCorrectos, errServidor, r("nombre"))
                        respuestaSOAP = enviarMensajeSoap(cabecera, fin, miCredenciales, errRegistro, "sociedades")
                        procesarRespuestaSoap(r("cColegiadoOficial"), r("ccolegiado"), respuestaSOAP, "s", errCorrectos, errServidor, r("nombre"))
                    End If
                Next
                miDTSOC = Nothing
                miCommandS = Nothing
                errLinea = "paso 8"
                NuevLineaDC(G_HistoricosDiscos & "VentanillaWS\" & nombrefichero, cierreXML, OpenMode.Append)
                Dim nombreResumenVU As String
                ' The summary file has a fixed name, so each run writes to the same file.
                nombreResumenVU = G_HistoricosDiscos & "VentanillaWS" & IO.Path.DirectorySeparatorChar & "Resumen_VentanillaUnica" & ".txt"

                ' If the summary cannot be opened for output, the user is told to close it. The
                ' run still goes on to the appends below.
                Try
                    NuevLineaDC(nombreResumenVU, "------------TRASPASO VENTANILLA UNICA " & G_FechaServidor_S & "------------" & vbCrLf, OpenMode.Output)
                Catch ex As Exception
                    MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & nombreResumenVU & " CIERRELO SI LO TIENE ABIERTO")
                End Try
                NuevLineaDC(nombreResumenVU, "-------------------------RESUMEN----------------------------", OpenMode.Append)
                ' The counts are taken before sending, so they include records the server may have
                ' rejected.
                Dim resumen As String = "- " & colegiadosAlta & " Colegiados Residentes de Alta" & vbCrLf & "- " & colegiadosBaja & " Colegiados Residentes de Baja" & vbCrLf & "- " & SociedadesAgregadas & " Sociedades"
                NuevLineaDC(nombreResumenVU, resumen, OpenMode.Append)
                errLinea = "paso 9"
                ' Sections are written in this order: warnings, local errors, server errors, then
                ' correct records. A section holding only its header line is skipped.
                If errAvisos.Count > 1 Then
                    F_VolcadoValores(nombreResumenVU, errAvisos, OpenMode.Append, 0)
                End If
                If errErrores.Count > 1 Then
                    F_VolcadoValores(nombreResumenVU, errErrores, OpenMode.Append, 0)
                End If
                If errServidor.Count > 1 Then
                    F_VolcadoValores(nombreResumenVU, errServidor, OpenMode.Append, 0)
                End If
                If errCorrectos.Count > 1 Then
                    F_VolcadoValores(nombreResumenVU, errCorrectos, OpenMode.Append, 0)
                End If
                If correo Then
                    Dim resumenC As String = "<br>- " & colegiadosAlta & " Colegiados Residentes de Alta</br><br>- " & colegiadosBaja & " Colegiados Residentes de Baja</br><br>- " & SociedadesAgregadas & " Sociedades<br>"
                    ' No mail is sent when no member and no added company was counted. When correo
                    ' is False, Explorer opens the summary instead, even if every count is zero.
                    If colegiadosAlta + colegiadosBaja + SociedadesAgregadas > 0 Then
                        enviarCorreo(vuEmail, resumenC, errCorrectos, errServidor, errAvisos, errErrores)
                    End If
                Else
                    Process.Start("explorer.exe", nombreResumenVU)
                End If
                errLinea = "paso 10"
            Else
                ' File number 10 is used directly, so it must not already be open when this branch
                ' runs, or FileOpen throws.
                FileOpen(10, G_PathAccesos, OpenMode.Append)
                PrintLine(10, "-       WS   ERROR: " & G_FechaServidor_S & "  " & Date.Now.ToShortTimeString() & " - " & "Disco Ventanilla Única -  CREDENCIALES ERRONEAS")
                FileClose(10)
                MsgBox("Las credenciales necesarias para acceder a este servicio estan incompletas, por favor cumplimente dicha informacion antes de continuar")
            End If
        Catch ex As Exception
            ' The step marker and the row counter locate where the run stopped. Requests already
            ' sent before the exception are not undone.
            AlmacenarERROR("Incidencia-371-10", "control paso: " & errLinea & " controln: " & controln & " - " & ex.Message, "Procesar disco Ventanilla Unica", False)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the operation element abreXML, the credentials and the joined vMensaje in a SOAP 1.2
    ''' envelope. It posts the envelope on the request from CreateWebRequestWS(tipoSolicitud) and
    ''' returns the parsed reply. When any step fails, it logs the error and returns Nothing.
    ''' </summary>
    Function enviarMensajeSoap(ByVal abreXML As String, ByVal cierraXML As String, ByVal Credenciales As String, ByVal vMensaje() As String, ByVal tipoSolicitud As String) As XmlDocument
        Try
            Dim respuesta As New XmlDocument
            Dim petición As New XmlDocument
            Dim oRequest As Net.HttpWebRequest = CreateWebRequestWS(tipoSolicitud)

            ' vMensaje is joined by toString(vMensaje, False) inside an inp element. LoadXml
            ' parses the whole envelope, so a malformed fragment from the caller throws here,
            ' before anything is written to the request.
            petición.LoadXml("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "utf-8" & Chr(34) & "?><soap12:Envelope xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & " xmlns:xsd=" & Chr(34) & "http://www.w3.org/2001/XMLSchema" & Chr(34) & " xmlns:soap12=" & Chr(34) & "http://www.w3.org/2003/05/soap-envelope" & Chr(34) & "><soap12:Body>" & abreXML & Credenciales & "<inp>" & toString(vMensaje, False) & "</inp>" & cierraXML & "</soap12:Body></soap12:Envelope>")

            Using oStream As Stream = oRequest.GetRequestStream()
                ' Save writes the document, with its utf-8 declaration, straight into the request
                ' body.
                petición.Save(oStream)

            End Using
            Using webResponse As WebResponse = oRequest.GetResponse
                Using readStream As New StreamReader(webResponse.GetResponseStream)
                    ' A reply that is not XML throws in LoadXml and is logged by the general
                    ' Catch.
                    respuesta.LoadXml(readStream.ReadToEnd)
                    enviarMensajeSoap = respuesta
                End Using
            End Using
            ' envio.xml is overwritten on every successful call, so it keeps only the last
            ' envelope sent. It is not written when the call throws.
            petición.Save(G_HistoricosDiscos & "VentanillaWS\envio.xml")

        Catch ex As WebException
            ' For an HTTP error status, the server's response body is logged instead of the
            ' exception text. When there is no response object at all, such as a failed
            ' connection, the exception message is logged.
            Dim errResp As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
            If errResp Is Nothing Then
                AlmacenarERROR("Incidencia-273", ex.Message, "Procesar disco Ventanilla Unica WS", False)
            Else
                Using errorResponseStream As Stream = errResp.GetResponseStream()
                    Using errorReader As StreamReader = New StreamReader(errorResponseStream)
                        Dim text As String = errorReader.ReadToEnd()
                        ' log errorText
                        AlmacenarERROR("Incidencia-273", text, "Procesar disco Ventanilla Unica WS", False)
                    End Using
                End Using
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-273", ex.Message, "Procesar disco Ventanilla Unica WS", False)
        End Try

    End Function

End Module

Imports System.Web
Imports System.Web.Mail
Imports System.IO
Imports System.Text
Imports System.Net.Mail
Imports System.Xml



Partial Module funcionesAgentes


    Public Sub F_IntroVectorString(ByRef vecString() As String, ByVal texto As String)
        Try

            ReDim Preserve vecString(UBound(vecString) + 1)

            vecString(UBound(vecString)) = texto

        Catch ex As Exception
            AlmacenarERROR("Incidencia-272-2", ex.Message, "Procesar disco Ventanilla Unica", False)
        End Try
    End Sub
    ''' <summary>
    ''' Writes each element of vecString as its own line into discoXML through file number 15,
    ''' skipping elements whose zero-based position is below LineaInicial. The default Append mode
    ''' adds to whatever the file already holds, while Output would replace it. For example,
    ''' LineaInicial 1 over {"---AVISOS---","a","b"} writes only "a" and "b". Errors are logged with
    ''' AlmacenarERROR and not rethrown, so the caller carries on.
    ''' </summary>
    Public Sub F_VolcadoValores(ByVal discoXML As String, ByVal vecString() As String, Optional ByVal modo As OpenMode = OpenMode.Append, Optional ByVal LineaInicial As Long = 0)
        Dim lineaActual As Long
        Dim txtTemp As String
        Try


            lineaActual = 0
            FileOpen(15, discoXML, modo)
            For Each txtTemp In vecString
                ' lineaActual advances for every element, skipped or written, so LineaInicial
                ' counts array positions and not lines written.
                If lineaActual >= LineaInicial Then PrintLine(15, txtTemp)
                lineaActual += 1
            Next
            FileClose(15)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-423", ex.Message, "Procesar discos desde Arrays", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs F_VU_ClienteWS(False) only after the user confirms with OK; Cancel leaves everything
    ''' untouched. FormularioOrigen is late-bound as Object, so whatever is passed must expose a
    ''' Cursor property.
    ''' </summary>
    Public Sub F_VU_ClienteWSManual(ByVal FormularioOrigen As Object)
        Dim seguir As Boolean = False

        If MsgBox("Se procedera con el envio automatico de los Colegiados/Sociedades que han sido recientemente dados de ALTA/BAJA o Modificados." & vbCrLf & vbCrLf _
                   & "¿Esta seguro que desea enviar dichos Colegiados/Sociedades a Ventanilla Única?" & vbCrLf & vbCrLf _
                   & "Este proceso puede tardar uno minutos.", MsgBoxStyle.OkCancel, "ADVERTENCIA") = MsgBoxResult.Ok Then
            seguir = True
        End If
        If seguir Then
            FormularioOrigen.Cursor = Cursors.WaitCursor
            F_VU_ClienteWS(False)

            ' The wait cursor stays until the call returns, because F_VU_ClienteWS runs
            ' synchronously on this thread.
            FormularioOrigen.Cursor = Cursors.Default
        End If


    End Sub


    ''' <summary>
    ''' Reads the Ventanilla Única credentials from COEFICIENTES, then sends resident colegiados and
    ''' flagged societies one record at a time as SOAP messages. Each payload is appended to a
    ''' timestamped XML history file before it is sent, and each reply is sorted by
    ''' procesarRespuestaSoap into the correct or server-error lists. At the end it writes a summary
    ''' text file and either emails the summary (correo True) or opens the file. If any of the three
    ''' credentials is missing, it only logs the problem and warns the user.
    ''' </summary>
    Public Sub F_VU_ClienteWS_ActualizarTodo(Optional ByVal correo As Boolean = True)

        'Consideraciones
        'solo genera pendientes con los colegiados dados de alta o baja 


        Dim cmd As New SqlClient.SqlCommand
        Dim cmdS As New SqlClient.SqlCommand
        Dim cmdXmla As New SqlClient.SqlCommand

        Dim sconsultaSQl As String
        Dim i As Long = 0
        Dim user As String
        Dim tbl = New DataTable
        Dim tblS = New DataTable
        Dim tblAux = New DataTable
        Dim correcto As Boolean = False
        Dim paso As String = ""
        Try

            Dim vecHeader As String
            Dim vecFinal As String


            ' Takes the time from the database server rather than the local clock, so history file
            ' names follow server time.
            Dim fecha3 As Date = LanzarSQL_String("SELECT GETDATE()", "cn")


            ' The file name is the Funcion_XsdDateTime text plus the hour and minute with the
            ' colon replaced, for example "-14-05.xml" at 14:05. Two runs in the same minute share
            ' one name, and the second run's Output write replaces the first file.
            Dim fechas As String = Funcion_XsdDateTime(fecha3) & "-" & Replace(Format(fecha3, "HH:mm"), ":", "-") & ".xml"


            If Not Directory.Exists(G_HistoricosDiscos & "VentanillaWS\") Then
                Select Case G_ProvinciaColegio_Prefijo
                    Case "GR"
                        ' This reassignment changes the global G_HistoricosDiscos, so every later
                        ' use in the session also points at c:\syvezo\.
                        G_HistoricosDiscos = "c:\syvezo\"
                        AlmacenarERROR("Incidencia-435-1", "modificado G_HISTORICO POR C:\SYVEZO", "Procesar disco Ventanilla Unica", False)

                    Case Else
                        Directory.CreateDirectory(G_HistoricosDiscos & "VentanillaWS\")

                End Select


            End If

            ' vecHeader opens the Document element and vecFinal closes it at the end, so the
            ' history file holds one complete XML document only when both writes run.
            vecHeader = "<?xml version=""1.0"" encoding=""ISO-8859-1"" ?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.008.001.02"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">"

            vecFinal = "</Document>"


            ' OpenMode.Output creates or truncates the history file, so each run starts it fresh.
            NuevLineaDC(G_HistoricosDiscos & "VentanillaWS\" & fechas, vecHeader, OpenMode.Output)


            ' Each report array holds a title at index 0. The later Count > 1 checks therefore
            ' treat an array that holds only its title as empty.
            Dim vecAvisos() As String = {"-------------------------AVISOS-----------------------------"}
            Dim vecErrores() As String = {"-------------------------ERRORES syveZo----------------------------"}
            Dim vecCorrecto() As String = {"-------------------------CORRECTOS----------------------------"}
            Dim vecErroresServidor() As String = {"-------------------------ERRORES SERVIDOR----------------------------"}

            sconsultaSQl = "SELECT * From COEFICIENTES Where (NomCoef Like 'VU_%')"

            cmdXmla = New SqlClient.SqlCommand(sconsultaSQl, cn)

            tblAux.Load(cmdXmla.ExecuteReader)

            ' Counts the credential rows whose value differs from its default placeholder text;
            ' values are compared in upper case with spaces removed. Only a count of exactly 3
            ' lets the send proceed. Duplicate rows with the same NomCoef each add one, so the
            ' count reflects rows rather than distinct keys.
            Dim LoginCorrecto As Integer = 0
            Dim login, password, email As String
            For Each registro As DataRow In tblAux.Rows
                Select Case UCase(registro!NomCoef)
                    Case "VU_LOGIN"
                        If UCase(Replace(registro!ValorCoef, " ", "")) <> "ESCRIBASUUSUARIO" Then
                            login = registro!ValorCoef
                            LoginCorrecto += 1
                        End If

                    Case "VU_PASSWORD"
                        If UCase(Replace(registro!ValorCoef, " ", "")) <> "XXXX" Then
                            password = registro!ValorCoef
                            LoginCorrecto += 1
                        End If

                    Case "VU_EMAIL"
                        If UCase(Replace(registro!ValorCoef, " ", "")) <> "ESCRIBASUEMAIL" Then
                            email = registro!ValorCoef
                            LoginCorrecto += 1
                        End If

                End Select
            Next

            tblAux = Nothing
            cmdXmla = Nothing
            If LoginCorrecto = 3 Then
                Dim cabeceraEnvio As String
                Dim finEnvioSoap As String


                ' SecurityElement.Escape turns XML special characters such as < and & into
                ' entities, so the login and password cannot break the credenciales element.
                user = "<credenciales><usuario>" & System.Security.SecurityElement.Escape(login) & "</usuario><cod_entidad>" & F_CodigoColegio() & "</cod_entidad><password>" & System.Security.SecurityElement.Escape(password) & "</password></credenciales>"

                ' ServerCertificateValidationCallback is a process-wide setting, so
                ' validarCertificado governs every later HTTPS connection in the program, not just
                ' these sends.
                System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf validarCertificado
                Dim fechaAct As Date = DateAdd(Microsoft.VisualBasic.DateInterval.Month, -6, G_FechaServidor_S)

                ' Converting through ToShortDateString drops the time of day, so the cutoff is
                ' midnight of the day six months before the server date.
                Dim fecha As Date = fechaAct.ToShortDateString

                ' Selects residents in Alta, plus those in Baja whose fechabaja is after the
                ' cutoff. Older bajas are not sent again.
                sconsultaSQl = "Select cColegiadoOficial,ccolegiado,SITUACION,wsActualizar,nombre from colegiados where " _
                    & "    Acreditado='Residente' AND (situacion='Alta' OR (SITUACION='Baja' " _
                & "  AND fechabaja>@fecha))"
                cmd = New SqlClient.SqlCommand(sconsultaSQl, cn)
                cmd.Parameters.AddWithValue("@fecha", fecha)

                tbl.Load(cmd.ExecuteReader)


                Dim contadorAltaColegiado As Integer = 0
                Dim contadorBajaColegiado As Integer = 0

                ' i and paso are only progress markers; the outer Catch writes both to the error
                ' log to show which record and step was being processed.
                i = 1
                paso = "paso 1"
                For Each registro As DataRow In tbl.Rows
                    correcto = False
                    ' A new one-element array for each record keeps one record's payload lines
                    ' from carrying into the next.
                    Dim vecPendientesEnviar(0) As String
                    i += 1
                    paso = "paso 2"
                    ' A record counts only when the builder returns True. SITUACION then picks the
                    ' counter, and a null or any other value leaves correcto False, so nothing is
                    ' sent for that record.
                    If Vu_MaquetarColegiadosWS(registro!ccolegiado, vecPendientesEnviar, vecErrores, vecAvisos) Then

                        If Not IsDBNull(registro!SITUACION) AndAlso UCase(registro!SITUACION) = "ALTA" Then


                            paso = "paso 3"

                            cabeceraEnvio = "<AltaModificacionColegiado xmlns=""http://vu.cgate.es/"">"
                            finEnvioSoap = "<tipo_operacion>ALTA</tipo_operacion>" & vbCrLf & "</AltaModificacionColegiado>"

                            contadorAltaColegiado += 1
                            correcto = True

                        End If

                        ' Baja rows are sent with the same AltaModificacionColegiado element and
                        ' ALTA operation type as alta rows; only the counter differs.
                        If Not IsDBNull(registro!SITUACION) AndAlso UCase(registro!SITUACION) = "BAJA" Then


                            cabeceraEnvio = "<AltaModificacionColegiado xmlns=""http://vu.cgate.es/"">"
                            finEnvioSoap = "<tipo_operacion>ALTA</tipo_operacion>" & vbCrLf & "</AltaModificacionColegiado>"

                            contadorBajaColegiado += 1
                            correcto = True
                            paso = "paso 4"
                        End If
                    End If





                    ' Order per record: append the payload to the history file, send it, then
                    ' classify the reply.
                    If correcto = True Then


                        'FUNCIONA
                        F_VolcadoValores(G_HistoricosDiscos & "VentanillaWS\" & fechas, vecPendientesEnviar)

                        Dim ReturnedXMLA As XmlDocument = enviarMensajeSoap(cabeceraEnvio, finEnvioSoap, user, vecPendientesEnviar, "colegiados")

                        ' The "c" tag passed here differs from the "s" passed for societies; the
                        ' other arguments identify the record in the reports.
                        procesarRespuestaSoap(registro!cColegiadoOficial, registro!ccolegiado, ReturnedXMLA, "c", vecCorrecto, vecErroresServidor, registro!nombre)

                    End If

                Next

                tbl = Nothing
                cmd = Nothing

                ' Societies are chosen only by the vuSociedadVolcarDatos flag, with no Acreditado
                ' or date filter.
                sconsultaSQl = "Select cColegiadoOficial,ccolegiado,situacion,wsActualizar,nombre from colegiados where vuSociedadVolcarDatos=1 "
                cmdS = New SqlClient.SqlCommand(sconsultaSQl, cn)

                tblS.Load(cmdS.ExecuteReader)

                Dim contadorAltaSociedad As Integer = 0
                Dim contadorBajaSociedad As Integer = 0
                paso = "paso 5"
                For Each registroS As DataRow In tblS.Rows
                    correcto = False
                    Dim vecPendientesEnviarS(0) As String
                    i += 1
                    If Vu_MaquetarSociedadesWS(registroS!ccolegiado, vecPendientesEnviarS, vecErrores, vecAvisos) Then
                        paso = "paso 6"
                        ' An Alta society is sent only when wsActualizar is "1" or "2", and a Baja
                        ' one only when it is "3". For example, an Alta society with "3" is
                        ' neither counted nor sent.
                        If Not IsDBNull(registroS!SITUACION) AndAlso UCase(registroS!SITUACION) = "ALTA" Then

                            If registroS!wsActualizar = "1" Then
                                contadorAltaSociedad += 1
                                correcto = True
                            ElseIf registroS!wsActualizar = "2" Then
                                contadorAltaSociedad += 1
                                correcto = True
                            End If


                        End If
                        If Not IsDBNull(registroS!SITUACION) AndAlso UCase(registroS!SITUACION) = "BAJA" Then


                            If Not IsDBNull(registroS!wsActualizar) Then
                                'solo actuamos sobre los dados de baja que tengan wsActualizar=3
                                If registroS!wsActualizar = "3" Then

                                    contadorBajaSociedad += 1
                                    correcto = True
                                End If


                            End If




                        End If


                    End If
                    ' The society header and footer are set on every pass, but they are only used
                    ' when correcto is True.
                    cabeceraEnvio = "<AltaModificacionSociedad xmlns=""http://vu.cgate.es/"">"
                    finEnvioSoap = "<tipo_operacion>ALTA</tipo_operacion>" & vbCrLf & "</AltaModificacionSociedad>"
                    paso = "paso 7"

                    If correcto = True Then


                        'FUNCIONA
                        F_VolcadoValores(G_HistoricosDiscos & "VentanillaWS\" & fechas, vecPendientesEnviarS)

                        Dim ReturnedXML As XmlDocument = enviarMensajeSoap(cabeceraEnvio, finEnvioSoap, user, vecPendientesEnviarS, "sociedades")

                        procesarRespuestaSoap(registroS!cColegiadoOficial, registroS!ccolegiado, ReturnedXML, "s", vecCorrecto, vecErroresServidor, registroS!nombre)

                    End If

                Next
                tblS = Nothing
                cmdS = Nothing
                paso = "paso 8"


                ' Closes the Document element after all payloads have been appended.
                NuevLineaDC(G_HistoricosDiscos & "VentanillaWS\" & fechas, vecFinal, OpenMode.Append)

                Dim rutaResumen As String = G_HistoricosDiscos
                Dim fich As String
                Try
                    ' The summary file is replaced on each run. If that write fails, the user is
                    ' asked to close the file and the Append writes below still run.
                    fich = rutaResumen & "VentanillaWS" & IO.Path.DirectorySeparatorChar & "Resumen_VentanillaUnica.txt"

                    NuevLineaDC(fich, "------------TRASPASO VENTANILLA UNICA " & G_FechaServidor_S & "------------" & vbCrLf, OpenMode.Output)

                Catch ex As Exception
                    MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & fich & " CIERRELO SI LO TIENE ABIERTO")
                End Try
                NuevLineaDC(fich, "-------------------------RESUMEN----------------------------", OpenMode.Append)


                ' The Sociedades line reports only contadorAltaSociedad; contadorBajaSociedad is
                ' counted but does not appear in the summary.
                Dim sAux As String = "- " & contadorAltaColegiado & " Colegiados Residentes de Alta" & vbCrLf _
                        & "- " & contadorBajaColegiado & " Colegiados Residentes de Baja" & vbCrLf _
                        & "- " & contadorAltaSociedad & " Sociedades"

                NuevLineaDC(fich, sAux, OpenMode.Append)

                paso = "paso 9"
                ' Each section is appended only when it has entries beyond its title, in this
                ' order: avisos, local errors, server errors, then correct sends.
                If vecAvisos.Count > 1 Then
                    F_VolcadoValores(fich, vecAvisos)
                End If
                If vecErrores.Count > 1 Then
                    F_VolcadoValores(fich, vecErrores)
                End If
                If vecErroresServidor.Count > 1 Then
                    F_VolcadoValores(fich, vecErroresServidor)
                End If
                If vecCorrecto.Count > 1 Then
                    F_VolcadoValores(fich, vecCorrecto)
                End If


                If correo Then

                    ' The same counts as the text summary, formatted as HTML for the email body.
                    sAux = "<br>- " & contadorAltaColegiado & " Colegiados Residentes de Alta</br>" _
                        & "<br>- " & contadorBajaColegiado & " Colegiados Residentes de Baja</br>" _
                        & "<br>- " & contadorAltaSociedad & " Sociedades<br>"

                    ' An email goes out only when at least one alta colegiado, baja colegiado or
                    ' alta society was counted. A run that sends only baja societies triggers no
                    ' email.
                    If contadorAltaColegiado + contadorBajaColegiado + contadorAltaSociedad > 0 Then
                        enviarCorreo(email, sAux, vecCorrecto, vecErroresServidor, vecAvisos, vecErrores)
                    End If

                Else
                    ' When correo is False, the run is treated as interactive and the summary file
                    ' is opened through explorer.exe.
                    Process.Start("explorer.exe", fich)
                End If


                paso = "paso 10"
            Else
                ' With incomplete credentials nothing is sent, but the history file already holds
                ' its XML header. This branch appends an error line to the access log at
                ' G_PathAccesos using file number 10.
                FileOpen(10, G_PathAccesos, OpenMode.Append)
                PrintLine(10, "-       WS   ERROR: " & G_FechaServidor_S & "  " & Date.Now.ToShortTimeString & " - Disco Ventanilla Única -  CREDENCIALES ERRONEAS")
                FileClose(10)

                MsgBox("Las credenciales necesarias para acceder a este servicio estan incompletas, por favor cumplimente dicha informacion antes de continuar")


            End If

        Catch ex As Exception
            ' Any exception not handled above ends the whole run. The last paso value and counter
            ' i are logged to show where it stopped.
            AlmacenarERROR("Incidencia-435-2", "control paso: " & paso & " controln: " & i & " - " & ex.Message, "Procesar disco Ventanilla Unica", False)

        End Try

    End Sub






End Module

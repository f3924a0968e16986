' Builds a monthly membership snapshot and sends SOAP messages to a web service.
' ActualizarDatosParaEstadillo runs a series of COUNT queries over COLEGIADOS through
' LanzarSQL_Long, then writes every total as one row of HISTOMOVIMIENTOCOLEGIADOS over the shared
' connection cn. enviarMensajeSoapBORRADOS wraps caller-supplied XML fragments in a SOAP 1.2
' envelope, posts it on the request from CreateWebRequestWS and returns the parsed reply. Both
' methods log failures through AlmacenarERROR instead of throwing them to the caller.
Imports System.Xml

Partial Module funcionesAgentes

#Region "Ventanilla Unica"

    Public Sub ActualizarDatosParaEstadillo(auxMes As String, auxAnyo As String)
        Dim mes, anyoAux As Integer
        ' The server date sets the exclusive upper bound of every period count. For auxMes 3,
        ' auxAnyo 2024 and a server date in June 2024, the dates must fall on or after '01/3/2024'
        ' and before '01/6/2024'.
        mes = Month(G_FechaServidor_S)
        anyoAux = Year(G_FechaServidor_S)

        Dim cmd As New SqlClient.SqlCommand

        Dim dtRecabarDatos As New DataTable
        Dim conexionRecabarDatos As Boolean = False
        Dim consultaSQL As String

        Dim SinCuota, Residentes, NoResidentes, Acreditado As Long
        Dim Altas_Residentes, Altas_No_Residentes, Bajas_Residentes, Bajas_No_Residentes As Long
        Dim Con_MUSAAT, Sin_MUSAAT, Con_PREMAAT, Sin_PREMAAT As Long
        Dim Sociedades_con_MUSAAT, CountSociedades As Long

        Dim ConMusaatIndividual As Long

        Dim cmdHistMov As SqlClient.SqlCommand
        Dim Codigo As String
        Try
            ' Val and CInt turn "03" into "3" and "abc" into "0". The results go into the date
            ' literals and also, unquoted, into the INSERT values, where they must be numeric.
            auxMes = CStr(CInt(Val(auxMes)))
            auxAnyo = CStr(CInt(Val(auxAnyo)))

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                "(Acreditado='Residente' OR Acreditado='No Residente') AND CuotaColegial=0 AND Situacion='Alta'"
            SinCuota = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='Residente' AND Situacion='Alta'"
            Residentes = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='No Residente' AND Situacion='Alta'"
            NoResidentes = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='Acreditado' AND Situacion='Alta'"
            Acreditado = LanzarSQL_Long(consultaSQL, "cn")

            ' The Altas and Bajas counts filter only on Acreditado and the date column, not on
            ' Situacion. A member who joined in the period and has since left still counts as an
            ' alta.
            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='Residente' AND FechaColegiado>='01/" & auxMes & "/" & auxAnyo & "' AND FechaColegiado<'01/" & mes & "/" & anyoAux & "'"
            Altas_Residentes = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='No Residente' AND FechaColegiado>='01/" & auxMes & "/" & auxAnyo & "' AND FechaColegiado<'01/" & mes & "/" & anyoAux & "'"
            Altas_No_Residentes = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='Residente' AND FechaBaja>='01/" & auxMes & "/" & auxAnyo & "' AND FechaBaja<'01/" & mes & "/" & anyoAux & "'"
            Bajas_Residentes = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='No Residente' AND FechaBaja>='01/" & auxMes & "/" & auxAnyo & "' AND FechaBaja<'01/" & mes & "/" & anyoAux & "'"
            Bajas_No_Residentes = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS Con_MUSAAT FROM COLEGIADOS WHERE " &
               " (Acreditado='Residente' OR Acreditado='No Residente') AND Situacion='Alta' AND (Conmusat=1)"
            Con_MUSAAT = LanzarSQL_Long(consultaSQL, "cn")

            ' A NULL Conmusat counts the same as 0, so Con_MUSAAT plus Sin_MUSAAT cover every
            ' resident and non-resident in 'Alta' whose flag is 1, 0 or NULL. The PREMAAT pair
            ' below follows the same rule.
            consultaSQL = "SELECT COUNT(CColegiado) AS Sin_MUSAAT FROM COLEGIADOS WHERE " &
                " (Acreditado='Residente' OR Acreditado='No Residente') AND Situacion='Alta' AND (Conmusat=0 OR Conmusat IS NULL)"
            Sin_MUSAAT = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS CUENTA FROM COLEGIADOS WHERE " &
                " Acreditado='Sociedad' AND ConMusat=1 AND Situacion='Alta'"
            Sociedades_con_MUSAAT = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS con_Premaat FROM COLEGIADOS WHERE " &
            " (Acreditado='Residente' OR Acreditado='No Residente') " & " AND Situacion='Alta' AND (ConPremaat=1)"
            Con_PREMAAT = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) AS sin_Premaat FROM COLEGIADOS WHERE " &
            " (Acreditado='Residente' OR Acreditado='No Residente') AND Situacion='Alta' " & "  AND (ConPremaat=0 OR conPremaat IS NULL)"
            Sin_PREMAAT = LanzarSQL_Long(consultaSQL, "cn")

            consultaSQL = "SELECT COUNT(CColegiado) FROM COLEGIADOS WHERE " &
           " (Acreditado='Sociedad') AND Situacion='Alta'"
            CountSociedades = LanzarSQL_Long(consultaSQL, "cn")

            ' Columns and values are matched by position, so any new count must be added at the
            ' same place in both lists. HMCG2000, HMCGBasico and HMCOcOc are always written as 0.
            consultaSQL = "INSERT INTO [dbo].[HISTOMOVIMIENTOCOLEGIADOS] " &
                "([HMCMes],[HMCAnyo],[HMCSinCuota],[HMCResidentes],[HMCNoResidentes],[HMCAcreditados],[HMCAltasResidentes], [HMCAltasNoResidentes], [HMCBajasResidentes],[HMCBajasNoResidentes],[HMCConMusaat],[HMCSinMusaat],[HMCSociedadesConMusaat],[HMCConPremaat],[HMCSinPremaat],HMCSociedades,[HMCG2000],[HMCGBasico],[HMCOcOc]) " &
                    "    VALUES ( " & auxMes & ", " & auxAnyo & ", " & SinCuota & ", " & Residentes & ", " & NoResidentes & ", " & Acreditado & ", " & Altas_Residentes & ", " & Altas_No_Residentes & ",  " & Bajas_Residentes & ", " & Bajas_No_Residentes & ", " & Con_MUSAAT & ", " & Sin_MUSAAT & ", " & Sociedades_con_MUSAAT & ", " & Con_PREMAAT & ", " & Sin_PREMAAT & ", " & CountSociedades & ",0,0,0)"

            cmdHistMov = New SqlClient.SqlCommand
            cmdHistMov.Connection = cn
            cmdHistMov.CommandText = consultaSQL
            cmdHistMov.ExecuteNonQuery()

            ' This line runs only after every count and the insert have completed. It records the
            ' insert in the same log used for failures, under its own code 423-0.
            AlmacenarERROR("Incidencia-423-0", "----INSERT DE ESTADILLO----: " & Codigo, "GuardaHistoMovimientoColegiados", False)
        Catch ex As Exception
            ' An exception here skips every remaining step, so when a count fails, no row is
            ' written for that month. The message is logged and the caller sees no failure.
            AlmacenarERROR("Incidencia-423-1", ex.Message, "GuardaHistoMovimientoColegiados", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when any step fails, because the result is assigned only after the reply is
    ''' parsed. abreXML, Credenciales, the text from toString(vMensaje, False) and cierraXML are
    ''' joined as-is inside the Body. Together they must form well-formed XML, or LoadXml throws
    ''' before anything is sent.
    ''' </summary>
    Public Function enviarMensajeSoapBORRADOS(abreXML As String, cierraXML As String, Credenciales As String, vMensaje() As String, tipoSolicitud As String) As XmlDocument
        Dim request As System.Net.HttpWebRequest
        Dim resultado As New XmlDocument
        Dim xmlEnv As New XmlDocument
        Try
            request = CreateWebRequestWS(tipoSolicitud)
            xmlEnv.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?>" &
                "<soap12:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soap12=""http://www.w3.org/2003/05/soap-envelope"">" &
                  "<soap12:Body>" & abreXML & Credenciales & toString(vMensaje, False) & cierraXML &
                  "</soap12:Body>" &
                "</soap12:Envelope>")
            Using stream As System.IO.Stream = request.GetRequestStream()
                xmlEnv.Save(stream)
            End Using
            Using response As System.Net.WebResponse = request.GetResponse
                Using reader As New System.IO.StreamReader(response.GetResponseStream())
                    Dim soapResult As String = reader.ReadToEnd()
                    resultado.LoadXml(soapResult)
                    enviarMensajeSoapBORRADOS = resultado
                End Using
            End Using
            ' The sent envelope is saved only after a successful exchange, and it replaces the
            ' file last written at this fixed path. After a failed call, the earlier file stays in
            ' place.
            xmlEnv.Save(G_HistoricosDiscos & "VentanillaWS\envioBorrado.xml")
        Catch ex As System.Net.WebException
            ' Aquí se debe capturar el error
            Dim response2 As System.Net.HttpWebResponse =
        CType(ex.Response, System.Net.HttpWebResponse)
            ' When the server returned an HTTP error, its response body is logged in place of the
            ' exception message, which keeps the service's own error text.
            If response2 Is Nothing Then
                AlmacenarERROR("Incidencia-273", ex.Message, "Procesar disco Ventanilla Unica WS", False)
            Else
                Using standardOutputStream As System.IO.Stream = response2.GetResponseStream()
                    Using responseStream As New System.IO.StreamReader(standardOutputStream)
                        Dim decodeString As String
                        decodeString = responseStream.ReadToEnd()
                        AlmacenarERROR("Incidencia-273", decodeString, "Procesar disco Ventanilla Unica WS", False)
                    End Using
                End Using
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-273", ex.Message, "Procesar disco Ventanilla Unica WS", False)
        End Try
    End Function


#End Region

End Module

' Builds the single-window XML exchange file and a plain-text summary beside it, both under the
' VentanillaWS folder of the disk history path. After the user confirms, any old XML is deleted,
' the summary is restarted and the XML header and root element are written. Two queries then
' supply resident colegiados and flagged sociedades, and each row is handed to
' Vu_MaquetarColegiados or Vu_MaquetarSociedades to append its XML block. Both record writers
' share the warning and error lists that end up in the summary, and the root is closed only after
' both loops finish.
Imports System.Runtime
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.Win32
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Array
Imports System.Web.HttpUtility
Imports System.Xml.Serialization
Imports System.Web.Script.Serialization
Imports System.Net.Mail
Imports System.Activator


Partial Module funcionesAgentes
    ''' <summary>
    ''' FormularioOrigen is untyped, so its Cursor is set through late binding. It shows a wait
    ''' cursor while records are written and is reset to Default on every exit inside the main Try.
    ''' </summary>
    Public Sub Vu_GenerarXML(FormularioOrigen)
        'Generar fichero de Ventanilla unica:
        Dim ListaIncidencias() As String
        ' Each list starts with one header line at index 0, so a Count above 1 later means the
        ' record writers added at least one entry.
        Dim ListaErrores() As String
        Dim SentenciaSQL As String
        Dim dtListaCorreo As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim dtListaCorreoSociedades As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim dsConsultaCorreo As DataTable = New DataTable()
        Dim dsConsultaCorreoSociedad As DataTable = New DataTable()
        Dim carpeta As String
        Dim SustituirFichero As Boolean = False
        Dim Asunto As String
        Dim cuerpo As String
        Dim totaliban As Integer
        Dim FicheroResumen As String
        Dim NumRegColegiadosResidentesAlta As Integer = 0
        Dim NumRegColegiadosResidentesBaja As Integer = 0
        Dim NumRegSociedades As Integer = 0
        Dim NumRegSociedadesBaja As Integer = 0
        Dim ResumenWebserviceMaquetacionCorreo As String
        Dim iban As String
        Dim RutaEnDisco As String
        Dim i As Integer = 0

        ' Cancelling leaves the previous XML and summary untouched.
        If MsgBox("¿Seguro que desea generar el disco VentanillaUnica.xml?" & vbCrLf & "Este proceso puede tardar uno minutos", MsgBoxStyle.OkCancel, "ADVERTENCIA") = MsgBoxResult.Ok Then
            ' Only OK sets the flag, so closing the dialog behaves like Cancel.
            SustituirFichero = True
        End If
        If SustituirFichero = False Then
            Exit Sub
        End If

        'Capturar ruta almacenamiento Discos
        carpeta = G_HistoricosDiscos

        'Comprobar carpeta
        Try
            ' Only carpeta is checked and created here, and the XML path below adds the
            ' VentanillaWS subfolder to it.
            If Not Directory.Exists(carpeta) Then
                Directory.CreateDirectory(carpeta)
            End If
            'Comprobar si existen ficheros con la misma denominacion
            RutaEnDisco = carpeta & "VentanillaWS\" & "VentanillaUnica.xml"
            ' The old file must be removed because every later XML write uses Append mode, and a
            ' leftover file would end up holding two documents.
            If System.IO.File.Exists(RutaEnDisco) Then
                My.Computer.FileSystem.DeleteFile(RutaEnDisco)
            End If
        Catch ex As Exception
            ' A failed delete, for example when the file is locked, stops the run before anything
            ' new is written.
            MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & RutaEnDisco & " CIERRELO SI LO TIENE ABIERTO")
            Exit Sub
        End Try

        Try
            'Crear cabecera del resumen
            ReDim ListaIncidencias(0)
            ListaIncidencias(0) = "-------------------------AVISOS-----------------------------"
            ReDim ListaErrores(0)
            ListaErrores(0) = "-------------------------ERRORES----------------------------"

            FicheroResumen = carpeta & "VentanillaWS" & IO.Path.DirectorySeparatorChar & "Resumen_VentanillaUnica.txt"
            ' Output mode truncates the summary, so it starts fresh on each run, unlike the
            ' appended XML.
            NuevLineaDC(FicheroResumen, ("------------TRASPASO VENTANILLA UNICA " & G_FechaServidor_S & "------------" & vbCrLf), OpenMode.Output)

        Catch ex As Exception
            ' A failure here is only reported, and generation still goes on.
            MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & FicheroResumen & " CIERRELO SI LO TIENE ABIERTO")
        End Try

        'Respuesta para el administrador de la aplicacion
        'Bucle que recorre todos los ficheros pendiente de enviar para generar
        Try
            ' This is always True here, because a False value already left the Sub.
            If SustituirFichero = True Then
                'Cambiamos el puntero del raton
                FormularioOrigen.Cursor = Cursors.WaitCursor
                'Cabecera del fichero xml
                NuevLineaDC(RutaEnDisco, ("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & "?>" & vbCrLf & "<fichero_intercambio>" & vbCrLf & "<lista_colegiados>"), OpenMode.Append)

                'Incluir una linea para cada: Colegiado, SNJ, Sociedad, Establecimiento, No Sociedad
                'Dentro de cada LineaextraerRESIDENTES:
                'Colegiado -->colegiado
                'Seguro social -->Seguridad_Social
                'Sociedad, Establecimiento, No Sociedad -->Sociedad

                '** PREPARAR CONSULTAS PARA RECORRER Y RECUPERAR DATOS

                'Primero se extraen los registros RESIDENTES: todos los colegiados con Acreditado='Residente' y Situacion='Alta'
                '***************************************************************************************************************************************************
                NumRegColegiadosResidentesAlta = 0
                NumRegColegiadosResidentesBaja = 0
                ' Both active residents and those whose Baja date is later than the given literal
                ' are exported, and SITUACION decides which counter each one raises.
                SentenciaSQL = "Select ccolegiado,SITUACION from colegiados where  Acreditado='Residente' and (situacion='Alta' OR (SITUACION='Baja' and fechabaja>'1/1/2016'))"
                'Preparando conexion y ejecucion de la sentencia
                dtListaCorreo = New SqlClient.SqlCommand(SentenciaSQL, cn)
                ' Load reads the whole result into the table before the loop, which frees the
                ' shared connection cn for the queries the writer may run.
                dsConsultaCorreo.Load(dtListaCorreo.ExecuteReader())
                For Each dataRowLISTACORREO As DataRow In dsConsultaCorreo.Rows
                    ' A True return means the colegiado block was appended, and a False one stops
                    ' the whole run. The writer gets the XML path and both shared lists.
                    If Vu_MaquetarColegiados(dataRowLISTACORREO.Item("ccolegiado"), RutaEnDisco, ListaErrores, ListaIncidencias) Then
                        ' UCase makes the test case-insensitive, so 'Alta' or 'alta' both count as
                        ' ALTA.
                        If UCase(dataRowLISTACORREO.Item("SITUACION")) = "ALTA" Then
                            NumRegColegiadosResidentesAlta = NumRegColegiadosResidentesAlta + 1
                        End If
                        If UCase(dataRowLISTACORREO.Item("SITUACION")) = "BAJA" Then
                            'Me evito los casos en que colegiado de baja no se incluye en el FIB
                            NumRegColegiadosResidentesBaja = NumRegColegiadosResidentesBaja + 1
                        End If

                    Else
                        'si hay error, salimos del bucle
                        MsgBox("Incidencia encontrada, no se pudo continuar generando el Disco de Ventanilla Unica. Consulte al administrador.")
                        FormularioOrigen.Cursor = Cursors.Default
                        ' Leaving here skips the closing tags and the summary totals, so the XML
                        ' stays incomplete.
                        Exit Sub
                    End If
                Next
                dtListaCorreo = Nothing
                dsConsultaCorreo = Nothing

                'CABECERA DEL NIVEL sociedad
                '***************************************************************************************************************************************************
                NuevLineaDC(RutaEnDisco, "</lista_colegiados>" & vbCrLf & "<lista_sociedades>", OpenMode.Append)
                NumRegSociedades = 0
                NumRegSociedadesBaja = 0
                ' Sociedades are picked by the vuSociedadVolcarDatos flag, not by situation, so
                ' rows whose SITUACION is neither ALTA nor BAJA are written but counted nowhere.
                SentenciaSQL = "Select ccolegiado,situacion from colegiados where vuSociedadVolcarDatos=1"
                'Preparando conexion y ejecucion de la sentencia
                dtListaCorreoSociedades = New SqlClient.SqlCommand(SentenciaSQL, cn)
                dsConsultaCorreoSociedad.Load(dtListaCorreoSociedades.ExecuteReader())
                For Each dataRowLISTACORREO As DataRow In dsConsultaCorreoSociedad.Rows
                    ' Unlike the colegiados loop, a failure here exits without showing a message.
                    If Vu_MaquetarSociedades(dataRowLISTACORREO.Item("ccolegiado"), RutaEnDisco, ListaErrores, ListaIncidencias) Then
                        If UCase(dataRowLISTACORREO.Item("SITUACION")) = "ALTA" Then
                            NumRegSociedades = NumRegSociedades + 1
                        End If
                        If UCase(dataRowLISTACORREO.Item("SITUACION")) = "BAJA" Then
                            NumRegSociedadesBaja = NumRegSociedadesBaja + 1
                        End If
                    Else
                        FormularioOrigen.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                dtListaCorreo = Nothing
                dsConsultaCorreo = Nothing

                'CIERRE del fichero xml
                NuevLineaDC(RutaEnDisco, "</lista_sociedades>" & vbCrLf & "</fichero_intercambio>", OpenMode.Append)

                'Recuperamos el puntero
                FormularioOrigen.Cursor = Cursors.Default

                ' For example, with 12 residents in Alta, 3 in Baja and 5 sociedades the result is
                ' three lines, and a fourth line for sociedades in Baja appears only when that
                ' count is above zero.
                ResumenWebserviceMaquetacionCorreo = "- " & NumRegColegiadosResidentesAlta & " Colegiados Residentes de Alta" & vbCrLf & "- " & NumRegColegiadosResidentesBaja & " Colegiados Residentes de Baja" & vbCrLf & "- " & NumRegSociedades & " Sociedades"
                If NumRegSociedadesBaja > 0 Then
                    ResumenWebserviceMaquetacionCorreo = ResumenWebserviceMaquetacionCorreo & vbCrLf & "- " & NumRegSociedadesBaja & " Sociedades de Baja"
                End If
                NuevLineaDC(FicheroResumen, "-------------------------RESUMEN----------------------------", OpenMode.Append)
                NuevLineaDC(FicheroResumen, ResumenWebserviceMaquetacionCorreo, OpenMode.Append)
                ' The error section is dumped only when something beyond the header was added, and
                ' errors come before warnings in the summary.
                If ListaErrores.Count > 1 Then
                    F_VolcadoValores(FicheroResumen, ListaErrores, OpenMode.Append, 0)
                End If
                If ListaIncidencias.Count > 1 Then
                    F_VolcadoValores(FicheroResumen, ListaIncidencias, OpenMode.Append, 0)
                End If

                ' Passing the text file to explorer opens it in its associated program, and the
                ' second call opens the output folder.
                Process.Start("explorer.exe", FicheroResumen)
                Process.Start("explorer.exe", carpeta & "VentanillaWS")

            End If
        Catch ex As Exception
            FormularioOrigen.Cursor = Cursors.Default


            MsgBox("Incidencia encontrada, no se pudo continuar generando el Disco de Ventanilla Unica. Consulte al administrador.")
            ' Any exception from the queries or file writes ends here, is shown to the user and is
            ' logged under this code, and the XML may be left without its closing tags.
            AlmacenarERROR("Incidencia-272-5", ex.Message, "Procesar disco Ventanilla Unica", False)


        End Try
        'FIN GENERAR FICHERO DE VENTANILLA UNICA***********************************************************

    End Sub
End Module

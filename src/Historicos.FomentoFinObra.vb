' Builds a monthly fixed-width text file of finished-works statistics, plus a separate error list,
' from contracts whose certificate date falls in the month and year picked in the two combo boxes.
' ProcesarDiscoFomentoFinObra reads ESTADISTICA joined to CONTRATOS over the chosen connection and
' skips inter-college contracts. For every other row it assembles one record line from padded
' fields and records a message for each missing mandatory value. Both arrays are then handed to
' funcionesAgentes.F_VolcadoValores, and Explorer is opened on the output folder.
' EstablecerConexion should run before processing when the college connection is wanted, since the
' conexion field selects both the SqlCommand connection and the name given to the municipality
' lookup.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Windows.Forms.CheckBox
Imports System.Linq
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.parser
Imports System.Web.HttpUtility

Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection selector: the value "cnColegio" routes queries to cnColegio and any other value
    ''' to cn; the same text is also passed to funcionesGenerales.LanzarSQL_String.
    ''' </summary>
    Dim conexion As String = "cn"
    ''' <summary>
    ''' The selected index of the month combo gives the month number (index 0 is month 1), while the
    ''' year combo's text is used directly as the year.
    ''' </summary>
    Friend WithEvents ComboBoxAno As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxMes As System.Windows.Forms.ComboBox

    Public Sub EstablecerConexion(ByVal con As String)
        conexion = con
    End Sub

#Region "Copiar y pegar 3 procesar discos Fomento"
    ''' <summary>
    ''' Both combos must hold text, otherwise the user is told which one is missing and nothing is
    ''' read or written.
    ''' </summary>
    Private Sub ProcesarDiscoFomentoFinObra()
        Dim NombreDiscoC As String
        Dim cmd As New SqlCommand
        Dim fichero_liquidaciones As String
        Dim dt_liq As New DataTable

        Dim FechaDesde As String, FechaHasta As String
        Dim carpeta As String = G_HistoricosDiscos & "Fomento" & IO.Path.DirectorySeparatorChar
        Dim txt_errores() As String
        Dim txt_fin_obra() As String
        Dim sSQL As String
        Dim hay_errores As Boolean = False

        ' Index 0 of both arrays holds an empty placeholder, so real entries start at index 1 and
        ' a Count above 1 means at least one entry was added.
        ReDim Preserve txt_errores(0)
        txt_errores(0) = ""

        ReDim Preserve txt_fin_obra(0)
        txt_fin_obra(0) = ""

        If Trim(ComboBoxMes.Text) <> "" Then
            If Trim(ComboBoxAno.Text) <> "" Then
                Cursor = Cursors.WaitCursor
                Try
                    'comprobamos que exista el directorio

                    If Not Directory.Exists(carpeta) Then
                        ' A failure here or in the delete below only shows a message and
                        ' processing still goes on, so a locked old file surfaces again when the
                        ' new one is written.
                        Directory.CreateDirectory(carpeta)
                    End If

                    'Creamos el fichero y escribimos los datos
                    NombreDiscoC = Trim(ComboBoxMes.Text) & "_" & Trim(ComboBoxAno.Text) & "_FIN_OBRA"
                    ' For example, month text "MARZO" and year text "2020" give carpeta &
                    ' "MARZO_2020_FIN_OBRA.txt".
                    NombreDiscoC = carpeta & NombreDiscoC & ".txt"
                    If File.Exists(NombreDiscoC) = True Then
                        My.Computer.FileSystem.DeleteFile(NombreDiscoC)
                    End If
                Catch ex As Exception
                    MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & NombreDiscoC & " CIERRELO SI LO TIENE ABIERTO")
                End Try

                fichero_liquidaciones = carpeta & "Errores_fin_Obra.txt"

                ' With SelectedIndex 2 the range starts on "01/3/" plus the year; the end day
                ' comes from DiasMaximos for that month and year, and both strings are bound as
                ' parameters, so their reading as dates is left to SQL Server.
                FechaDesde = "01/" & ComboBoxMes.SelectedIndex + 1 & "/" & Trim(ComboBoxAno.Text)
                FechaHasta = DiasMaximos(CStr(ComboBoxMes.SelectedIndex + 1), CInt(Trim(ComboBoxAno.Text))) & "/" & ComboBoxMes.SelectedIndex + 1 & "/" & Trim(ComboBoxAno.Text)

                'Rellenamos el fichero
                'Obtenemos los datos para crear el disco cada una de las variables termina con el espacio para escribirlas directamente (+1)
                'BUSCAMOS TODOS LOS DATOS NECESARIOS DE TODAS LAS LIQUIDACIONES ORDENADAS POR CODIGO 

                sSQL = "SELECT CONTRATOS.CodPos, CONTRATOS.FechaCertificado, CONTRATOS.CodVisado,ESTADISTICA.Ejecucion, ESTADISTICA.NEdificios, ESTADISTICA.NViviendas, " _
                       & "ESTADISTICA.SuperTotal, ESTADISTICA.SuperDestVivienda, ESTADISTICA.SuperDestOtrosUsos, ESTADISTICA.ClasePromotor ,ESTADISTICA.ProteccionOficial," _
                       & "CONTRATOS.CodExpediente, ESTADISTICA.TipoIntervencionProfesional, Contratos.Presupuesto, ESTADISTICA.SuperDestGaraje, CONTRATOS.Municipio, CONTRATOS.Intercolegial " _
                       & " FROM ESTADISTICA, CONTRATOS " _
                       & " where ESTADISTICA.ENContrato = CONTRATOS.NContrato " _
                       & "and CONTRATOS.FechaCertificado >= @FechaDesde and CONTRATOS.FechaCertificado <= @FechaHasta " _
                       & "and ESTADISTICA.TipoIntervencionProfesional in ('11','12','13','14','15','16','17')  " _
                       & " ORDER BY CodExpediente ASC"

                'Comprobamos que la tabla contrato contenga información
                Try

                    ' Only the exact text "cnColegio" selects the college connection.
                    If conexion = "cnColegio" Then
                        cmd = New SqlCommand(sSQL, cnColegio)
                    Else
                        cmd = New SqlCommand(sSQL, cn)
                    End If
                    cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde)
                    cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta)

                    dt_liq.Load(cmd.ExecuteReader)

                    If dt_liq.Rows.Count > 0 Then
                        Dim EstaDomiciliadoCole As Boolean
                        'almacenamos cada uno de los registros de liquidacion  

                        For Each row_liquidada_contrato As DataRow In dt_liq.Rows
                            ' Rows flagged Intercolegial are left out entirely: they produce
                            ' neither a record nor an error line, and a null flag counts as not
                            ' inter-college.
                            EstaDomiciliadoCole = True
                            If Not IsDBNull(row_liquidada_contrato("Intercolegial")) Then
                                If CBool(row_liquidada_contrato("Intercolegial")) = True Then
                                    EstaDomiciliadoCole = False
                                End If
                            End If

                            If EstaDomiciliadoCole = True Then

                                'Provincia y delegacion
                                Dim prov As String = Mid(G_CPColegio, 1, 2)
                                Dim deleg As String = "000"
                                If Not IsDBNull(row_liquidada_contrato("CodPos")) Then
                                    If Not IsDBNull(row_liquidada_contrato("Municipio")) Then
                                        ' Postcode and town name are quote-doubled before being
                                        ' placed in the lookup; the code treats the text "NULL" as
                                        ' meaning no matching town was found.
                                        Dim municipio As String = funcionesGenerales.LanzarSQL_String("Select codigo_municipio FROM pueblos WHERE CP='" & Replace(Trim(CStr(row_liquidada_contrato("CodPos"))), "'", "''") & "' AND POBLACION='" & Replace(Trim(CStr(row_liquidada_contrato("Municipio"))), "'", "''") & "'", conexion)
                                        If municipio <> "NULL" Then
                                            deleg = municipio
                                            ' Only the first three characters of the municipality
                                            ' code are kept, then passed to PonerrellenocadIzq
                                            ' with width 3 and fill "0".
                                            deleg = Mid(deleg, 1, 3)
                                            deleg = funcionesGenerales.PonerrellenocadIzq(deleg, 3, "0")
                                        End If
                                    End If
                                End If

                                ' "000" doubles as the not-found marker, so it covers a null
                                ' postcode, a null town and a failed lookup alike, and the record
                                ' is still written with "000".
                                If deleg = "000" Then
                                    ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                    txt_errores(UBound(txt_errores)) = " Al contrato " & row_liquidada_contrato("CodExpediente") & ", le falta código de municipio: " & row_liquidada_contrato("CodPos") & " - " & Trim(row_liquidada_contrato("Municipio").ToString()) & "(Campo obligatorio)"
                                    hay_errores = True
                                End If

                                'Fecha de certificado
                                'PORQUE EN FOMENTO EN USAR EL LIQUIDACIONES NO EL MES Y AÑO QUE COINCIDEN CON EL DEL CONSULTADO

                                Dim mes As String = "00"
                                Dim ValorFechaVisado As String = "0000"

                                If Not IsDBNull("FechaCertificado") Then
                                    ' Month and year come from each contract's own certificate
                                    ' date rather than from the combos.
                                    mes = funcionesGenerales.PonerrellenocadIzq(CStr(Month(CDate(row_liquidada_contrato("FechaCertificado")))), 2, "0")
                                    ValorFechaVisado = CStr(Year(CDate(row_liquidada_contrato("FechaCertificado"))))
                                Else
                                    ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                    txt_errores(UBound(txt_errores)) = " Al contrato " & row_liquidada_contrato("CodExpediente") & ", le falta la fecha de certificado (campo obligatorio)"
                                    hay_errores = True
                                End If

                                Dim VisadoFin As String = "000000000"
                                If Not IsDBNull(row_liquidada_contrato("CodExpediente")) Then
                                    ' Takes characters 3 to 6 and 8 to 12 of the expediente code,
                                    ' so "AB1234C56789" gives "123456789"; a shorter code yields a
                                    ' shorter field.
                                    VisadoFin = Mid(CStr(row_liquidada_contrato("CodExpediente")), 3, 4) & Mid(CStr(row_liquidada_contrato("CodExpediente")), 8, 5)
                                Else
                                    ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                    txt_errores(UBound(txt_errores)) = " Al contrato " & row_liquidada_contrato("CodExpediente") & ", le falta codigo de visado (campo obligatorio)"
                                    hay_errores = True
                                End If

                                ' Ejecucion is copied as stored, so the one-character slot assumes
                                ' a single-digit value.
                                Dim tipo_oc As String = "1"   'Tipo de Intervención Profesional, solo tiene que ser 1 o 2 o 3
                                If Not IsDBNull(row_liquidada_contrato("Ejecucion")) Then
                                    tipo_oc = CStr(row_liquidada_contrato("Ejecucion"))
                                Else
                                    ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                    txt_errores(UBound(txt_errores)) = " Al contrato " & row_liquidada_contrato("CodExpediente") & ", le falta codigo de ejecucion (Campo obligatorio, 1-2-3)"
                                    hay_errores = True
                                End If

                                Dim NumEdificios As String = "000"
                                If Not IsDBNull(row_liquidada_contrato("NEdificios")) Then
                                    NumEdificios = funcionesGenerales.PonerrellenocadIzq(CStr(row_liquidada_contrato("NEdificios")), 3, "0")
                                Else
                                    ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                    txt_errores(UBound(txt_errores)) = " Al contrato " & row_liquidada_contrato("CodExpediente") & ", le falta el numero de edificios(campo obligatorio)"
                                    hay_errores = True
                                End If

                                Dim NumViviendas As String = "0000"
                                If Not IsDBNull(row_liquidada_contrato("NViviendas")) Then
                                    NumViviendas = funcionesGenerales.PonerrellenocadIzq(CStr(row_liquidada_contrato("NViviendas")), 4, "0")
                                Else
                                    ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                    txt_errores(UBound(txt_errores)) = " Al contrato " & row_liquidada_contrato("CodExpediente") & ", le falta el numero de viviendas(campo obligatorio)"
                                    hay_errores = True
                                End If

                                Dim NVPO As String = "0000"
                                If Not IsDBNull(row_liquidada_contrato("ProteccionOficial")) Then
                                    If CBool(row_liquidada_contrato("ProteccionOficial")) = True Then
                                        ' Protected housing count equals the full dwelling count
                                        ' when ProteccionOficial is true, and stays "0000"
                                        ' otherwise.
                                        NVPO = NumViviendas
                                    End If
                                End If

                                Dim superv As Integer = 0
                                Dim super_vivienda As String = "000000"
                                Dim super_otrosusos As Integer = 0
                                Dim super_garaje As Integer = 0

                                If Not IsDBNull(row_liquidada_contrato("SuperDestVivienda")) Then
                                    ' Format with "####0" rounds the area to a whole number before
                                    ' CInt, so 120.6 becomes 121.
                                    superv = CInt(Format(row_liquidada_contrato("SuperDestVivienda"), "####0"))
                                    super_vivienda = funcionesGenerales.PonerrellenocadIzq(CStr(superv), 6, "0")
                                End If

                                Dim super_garaje_otrosusos As String = "000000"

                                If Not IsDBNull(row_liquidada_contrato("SuperDestOtrosUsos")) Then
                                    super_otrosusos = CInt(Format(row_liquidada_contrato("SuperDestOtrosUsos"), "####0"))
                                End If

                                If Not IsDBNull(row_liquidada_contrato("SuperDestGaraje")) Then
                                    super_garaje = CInt(Format(row_liquidada_contrato("SuperDestGaraje"), "####0"))
                                End If

                                ' Other-use and garage areas share one field, so 50 and 30 are
                                ' written as their sum 80.
                                super_garaje_otrosusos = funcionesGenerales.PonerrellenocadIzq(CStr(super_otrosusos + super_garaje), 6, "0")

                                Dim superficie_construida As Integer = 0
                                ' Total built area is the sum of the three rounded areas, for
                                ' example 121 + 50 + 30 = 232.
                                superficie_construida = superv + super_garaje + super_otrosusos

                                Dim NuevaSuperf As String = funcionesGenerales.PonerrellenocadIzq(CStr(superficie_construida), 6, "0")
                                Dim Numero_valor As String = "0000000"
                                Dim NumValor As Integer = 0
                                If IsNumeric(row_liquidada_contrato("Presupuesto")) Then
                                    ' Budget is expressed in thousands with one decimal and the
                                    ' separator stripped: 123456 / 1000 = 123.456, formatted as
                                    ' "123,5" where comma is the decimal separator, stripped to
                                    ' "1235", then padded to "0001235".
                                    Numero_valor = funcionesGenerales.PonerrellenocadIzq(Replace(Format(row_liquidada_contrato("Presupuesto") / 1000, "######.0"), ",", ""), 7, "0")
                                    NumValor = CInt(Replace(Format(row_liquidada_contrato("Presupuesto") / 1000, "######.0"), ",", ""))
                                End If

                                ' A zero budget, a non-numeric one, or one that rounds to 0.0
                                ' thousand leaves NumValor at 0 and is reported, but the record
                                ' keeps "0000000".
                                If NumValor = 0 Then
                                    ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                    txt_errores(UBound(txt_errores)) = "Al contrato con " & row_liquidada_contrato("CodExpediente") & ", le falta Valor Liquidación"
                                    hay_errores = True
                                End If

                                ' A missing promoter class keeps the default "H" in the record
                                ' while still being reported below.
                                Dim ClaseProm As String = "H"
                                Dim TipoFin As String = "00"

                                If Not IsDBNull(row_liquidada_contrato("ClasePromotor")) Then
                                    ClaseProm = CStr(row_liquidada_contrato("ClasePromotor"))
                                Else
                                    TipoFin = CStr(row_liquidada_contrato("TipoIntervencionProfesional"))
                                    ' The query already limits TipoIntervencionProfesional to
                                    ' 11–17, so every row reaching this branch is reported.
                                    If TipoFin = "11" Or TipoFin = "12" Or TipoFin = "13" Or TipoFin = "14" Or TipoFin = "15" Or TipoFin = "16" Or TipoFin = "17" Then

                                        ReDim Preserve txt_errores(UBound(txt_errores) + 1)
                                        txt_errores(UBound(txt_errores)) = "Al contrato con " & row_liquidada_contrato("CodExpediente") & ", le falta la clase de promotor(campo obligatorio)"
                                        hay_errores = True
                                    End If
                                End If

                                ReDim Preserve txt_fin_obra(UBound(txt_fin_obra) + 1)
                                ' Fields are joined in fixed order with no separators, so each
                                ' one's width sets the column positions that follow; changing any
                                ' default or padding width moves every later column.
                                txt_fin_obra(UBound(txt_fin_obra)) = prov & deleg & mes & ValorFechaVisado & VisadoFin & tipo_oc & NumEdificios & NumViviendas & NVPO & NuevaSuperf & super_vivienda & super_garaje_otrosusos & Numero_valor & ClaseProm
                            End If
                        Next

                        dt_liq = Nothing
                        cmd = Nothing

                        ' Records are written even when errors were found; the error list is only
                        ' offered for viewing, and the message appears only if some retained row
                        ' had a problem.
                        If hay_errores = True Then

                            If txt_errores.Count > 1 Then
                                'Escribimos el fichero con todos los errores
                                funcionesAgentes.F_VolcadoValores(fichero_liquidaciones, txt_errores, OpenMode.Output, 0)
                            End If

                            ' MsgBox returns a MsgBoxResult that is stored as an Integer and
                            ' compared against Yes.
                            Dim met As Integer = MsgBox("¿Desea ver errores al crear disco?", MsgBoxStyle.YesNo, "Error de creacion de disco")

                            If met = MsgBoxResult.Yes Then
                                Process.Start("explorer.exe", fichero_liquidaciones)
                            End If

                        End If

                        ' The output file is only written when at least one retained record
                        ' exists, yet the folder is opened regardless.
                        If txt_fin_obra.Count > 1 Then
                            'Escribimos el fichero con todas las prestaciones y liquidaciones
                            funcionesAgentes.F_VolcadoValores(NombreDiscoC, txt_fin_obra, OpenMode.Output, 1)
                        End If

                        Process.Start("explorer.exe", G_HistoricosDiscos & "Fomento")
                    Else
                        ' Reached only when the query returns no rows at all; a month where every
                        ' row is inter-college instead ends with no output and no message.
                        MsgBox("No se encuentran coincidencias con este Mes-Año.")
                    End If
                Catch ex As Exception
                    ' Any failure from the query through file writing lands here: the user sees a
                    ' generic message and details go to AlmacenarERROR.
                    MsgBox("Incidencia encontrada no se pudo generar el disco. Consulte al administrador.")
                    funcionesGenerales.AlmacenarERROR("Incidencia-270", ex.Message, "Procesar disco fomento Fin Obra", False)
                End Try
            Else
                MsgBox("Seleccione un año concreto.", MsgBoxStyle.Information, "ERROR")
            End If
        Else
            MsgBox("Seleccione un mes concreto.", MsgBoxStyle.Information, "ERROR")
        End If
        ' Runs on every path through the method, because both Try blocks catch their exceptions,
        ' so the wait cursor is always restored.
        Cursor = Cursors.Default
    End Sub
#End Region

End Class

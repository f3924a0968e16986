' Builds a monthly fixed-width text file of construction-start records from visa contracts and
' their statistics, plus a separate error listing. ProcesarDiscoFomentoIniObra checks that a month
' and year are chosen and prepares the Fomento folder under G_HistoricosDiscos. It then queries
' the contracts visaed in that month and turns each non-intercollegial row into one concatenated
' line. While building each line it appends a message to an error array whenever a value is
' missing or invalid. The error listing is written before the data file, and both arrays carry an
' empty first slot, so their Count is compared with 1.
Imports System.IO
Partial Public Class Historicos
    Inherits System.Windows.Forms.Form


#Region "Generar Disco Inicio de Obra Fomento"
    ''' <summary>
    ''' Runs on the UI thread behind a wait cursor. Every database call uses cnColegio when the
    ''' global conexion equals "cnColegio" and cn otherwise; those connections must already be open,
    ''' because ExecuteReader is called without opening them here.
    ''' </summary>
    Private Sub ProcesarDiscoFomentoIniObra()

        Dim nomfich As String
        Dim sql As New SqlClient.SqlCommand
        Dim dt_Historico As New DataTable
        Dim dr As DataRow
        Dim Errores() As String
        Dim I_ERRORES As Boolean = False
        Dim ROW() As String
        Dim debug_Fomento As String
        ' Both arrays start with one empty element at index 0, so real entries begin at index 1
        ' and a Count above 1 later means something was collected.
        ReDim Errores(0)
        Errores(0) = ""

        ReDim ROW(0)
        ROW(0) = ""

        ' The checks are nested with the month first, so when both combos are empty only the month
        ' message appears.
        If Trim(ComboBoxMes.Text) <> "" Then
            If Trim(ComboBoxAno.Text) <> "" Then
                Me.Cursor = Cursors.WaitCursor


                ' G_HistoricosDiscos is joined without a separator, so it must end with a
                ' separator.
                Dim DIR_HISTORICOS = G_HistoricosDiscos + "Fomento" + IO.Path.DirectorySeparatorChar
                Try
                    ' CreateDirectory also creates any missing parent folders, so a missing
                    ' G_HistoricosDiscos path is built as well.
                    If Not Directory.Exists(DIR_HISTORICOS) Then
                        Directory.CreateDirectory(DIR_HISTORICOS)
                    End If


                    ' The file name is the month text, the year text and a fixed suffix; for
                    ' example month text T and year 2021 give T_2021_INICIO_OBRAS.txt inside the
                    ' Fomento folder.
                    nomfich = Trim(ComboBoxMes.Text) + "_" + Trim(ComboBoxAno.Text) + "_" + "INICIO_OBRAS"
                    nomfich = DIR_HISTORICOS + nomfich + ".txt"
                    ' A file left by an earlier run for the same month is deleted first. If the
                    ' deletion fails, for example because the file is open, the user is warned but
                    ' processing still continues.
                    If File.Exists(nomfich) Then My.Computer.FileSystem.DeleteFile(nomfich)
                Catch ex As Exception
                    MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " + nomfich + " CIERRELO SI LO TIENE ABIERTO")
                End Try
                ' The error listing has one fixed name shared by every month and year.
                debug_Fomento = DIR_HISTORICOS + "Errores_inicio_Obras.txt"

                ' The range is built from SelectedIndex, not from the month text, so the combo
                ' items must be in calendar order. Index 2 with year 2021 gives 01/3/2021 and
                ' D/3/2021, where D is the value returned by DiasMaximos(3, "2021").
                Dim fechadBuscada As String = "01/" & (ComboBoxMes.SelectedIndex + 1) & "/" & Trim(ComboBoxAno.Text)
                Dim FEchaHistórico As String = DiasMaximos((ComboBoxMes.SelectedIndex + 1), Trim(ComboBoxAno.Text)) & "/" & (ComboBoxMes.SelectedIndex + 1) & "/" & Trim(ComboBoxAno.Text)

                ' Joins CONTRATOS to ESTADISTICA on the contract number and keeps only visa dates
                ' between the two bounds and the listed TipoIntervencionProfesional codes. Rows
                ' are ordered by CodExpediente, so the output lines follow that order.
                Dim sqlCadena = "SELECT CONTRATOS.CodVisado, CONTRATOS.FechaVisado, CONTRATOS.Tipo,CONTRATOS.CodPos, CONTRATOS.TipoModificacion, CONTRATOS.AmpliacionObra, CONTRATOS.Anulado, contratos.Intercolegial, " & _
                    " ESTADISTICA.TipoIntervencionProfesional, ESTADISTICA.TipoObra, ESTADISTICA.DestinoPrincipal, ESTADISTICA.ClasePromotor, ESTADISTICA.NEdificios, ESTADISTICA.NViviendas, ESTADISTICA.SuperTotal, ESTADISTICA.SuperDestVivienda, " & _
                    " ESTADISTICA.SuperDestGaraje, ESTADISTICA.SuperDestOtrosUsos, CONTRATOS.Presupuesto, ESTADISTICA.EdifSobreNPlantas, ESTADISTICA.EdifSobreSuperficie, ESTADISTICA.EdifBajoNPlantas, ESTADISTICA.EdifBajoSuperficie, ESTADISTICA.EdifSobreAltura, ESTADISTICA.EdifEntreMedianeras, ESTADISTICA.UsoEdificio, ESTADISTICA.ProteccionOficial,ESTADISTICA.EdifEntreMedianeras,ESTADISTICA.EdifEntreMasUnLado,CONTRATOS.CodExpediente  , Contratos.Ncontrato, CONTRATOS.municipio FROM ESTADISTICA, CONTRATOS " & _
                    " where  CONTRATOS.NContrato = ESTADISTICA.ENContrato and  CONTRATOS.FechaVisado >= @FechaDesde and CONTRATOS.FechaVisado <= @FechaHasta" & _
                " and ESTADISTICA.TipoIntervencionProfesional in ('11','12','13','14','15','16','17') ORDER BY CodExpediente ASC"

                Try
                    If conexion = "cnColegio" Then
                        sql = New SqlClient.SqlCommand(sqlCadena, cnColegio)
                    Else
                        sql = New SqlClient.SqlCommand(sqlCadena, cn)
                    End If
                    ' AddWithValue passes both bounds as day/month/year strings, so the database
                    ' converts them to dates using its own date settings.
                    sql.Parameters.AddWithValue("@FechaDesde", fechadBuscada)
                    sql.Parameters.AddWithValue("@FechaHasta", FEchaHistórico)
                    ' Load consumes the whole reader into memory before the loop starts, so the
                    ' connection is free again for the per-row lookups below.
                    dt_Historico.Load(sql.ExecuteReader)
                    If dt_Historico.Rows.Count > 0 Then
                        Dim Fechavisado As String
                        Dim tipovisado As String
                        Dim CPColegio As String
                        Dim MunicipioColegio As String
                        Dim ano As String
                        Dim Dia As String
                        Dim mes As String
                        Dim YearVisado As String
                        Dim IniObra As String
                        Dim CodvisadoOrigen As String
                        Dim CSVAnulado As String
                        Dim Inter_Col As Boolean
                        Dim result As String
                        Dim IntervencionProfesional As String
                        Dim TipoDeObra As String
                        Dim PresLV As String
                        Dim ClasePromotor As String
                        Dim NEdificios As String
                        Dim Viviendas As String
                        Dim Oficial As String
                        Dim VPOteoricos As String
                        Dim garejateorico As String
                        Dim RequeOtros_teoricos As String
                        Dim SuperficieTotal As String
                        Dim REsultado_Uso_Edificio As String
                        Dim Edifi_Sobre_Superficie As String
                        Dim numerEdificios As String
                        Dim Plantas_bajo_rasante As String
                        Dim Edifienotras_sobre_nplantas As String
                        Dim superficie_sobre_rasante As String
                        Dim Entre_0_1_2_mas_1_M As String
                        Dim Destino As String
                        Dim Parada As Integer

                        ' Each row yields at most one output line. Rows whose Intercolegial flag
                        ' is true are skipped entirely, while a NULL flag counts as not
                        ' intercollegial.
                        For Each dr In dt_Historico.Rows
                            Inter_Col = True

                            If Not IsDBNull(dr.Item("Intercolegial")) Then
                                If dr.Item("Intercolegial") Then
                                    Inter_Col = False
                                End If
                            End If

                            If Inter_Col Then
                                If dr.Item("CodExpediente") = "C-2013/01035" Then

                                    Parada = 0
                                End If

                                ' ano is a 9-character code cut from CodExpediente: characters 3-6
                                ' plus characters 8-12. For example X-2020/00123 gives 2020 +
                                ' 00123 = 202000123. The placeholder of the same width is kept
                                ' when the code is NULL.
                                ano = "XXXXXXXXX"
                                If Not IsDBNull(dr.Item("CodExpediente")) Then
                                    ano = Mid(dr.Item("CodExpediente"), 3, 4) + Mid(dr.Item("CodExpediente"), 8, 5)
                                End If
                                Dia = "00"
                                mes = "00"
                                YearVisado = "0000"
                                ' The visa date becomes DDMMYYYY with the day and month
                                ' zero-padded, so 5 March 2021 gives 05032021. A missing or
                                ' non-date value leaves 00000000 and logs an error.
                                If IsDate(dr.Item("FechaVisado")) Then
                                    Dia = DateAndTime.Day(dr.Item("FechaVisado"))
                                    If Dia.Length = "1" Then Dia = "0" + Dia
                                    mes = Month(dr.Item("FechaVisado"))
                                    If mes.Length = "1" Then mes = "0" + mes
                                    YearVisado = Year(dr.Item("FechaVisado"))

                                Else
                                    ReDim Preserve Errores(UBound(Errores) + 1)
                                    Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ",le falta Fecha Expedición Visado(campo obligatorio)"
                                    I_ERRORES = True
                                End If
                                Fechavisado = Dia + mes + YearVisado


                                ' The province part is the first two characters of the global
                                ' G_CPColegio, not of the contract's own postal code.
                                CPColegio = Mid(G_CPColegio, 1, 2)
                                MunicipioColegio = "000"
                                ' The three-digit municipality code is looked up in pueblos by the
                                ' contract's postal code and town name. Single quotes are doubled
                                ' so that names with apostrophes still form valid SQL. A "NULL"
                                ' result, or a NULL CodPos or Municipio, keeps 000.
                                If Not IsDBNull(dr.Item("CodPos")) Then

                                    If Not IsDBNull(dr.Item("Municipio")) Then
                                        Dim RESULT2 As String
                                        RESULT2 = LanzarSQL_String("Select codigo_municipio FROM pueblos WHERE CP='" + Replace(Trim(dr.Item("CodPos")), "'", "''") + "' AND POBLACION='" + Replace(Trim(dr.Item("Municipio")), "'", "''") + "'", conexion)
                                        If RESULT2 <> "NULL" Then
                                            MunicipioColegio = RESULT2
                                            ' Only the first three characters of the code found
                                            ' are kept before it is filled to width 3.
                                            MunicipioColegio = Mid(MunicipioColegio, 1, 3)
                                            MunicipioColegio = PonerrellenocadIzq(MunicipioColegio, 3, "0")
                                        End If
                                    End If

                                End If

                                ' 000 is treated as missing, so a lookup that really returns 000
                                ' is reported as well.
                                If MunicipioColegio = "000" Then
                                    ReDim Preserve Errores(UBound(Errores) + 1)
                                    Errores(UBound(Errores)) = " El contrato " & dr.Item("CodExpediente") & ", le falta código de municipio: " & dr.Item("CodPos") & " - " & Trim(dr.Item("Municipio").ToString)
                                    I_ERRORES = True
                                End If

                                ' tipovisado defaults to "1". TipoModificacion is concatenated
                                ' into the line as it is, so its length sets the width of this
                                ' field.
                                tipovisado = "1"
                                If Not IsDBNull(dr.Item("TipoModificacion")) Then tipovisado = dr.Item("TipoModificacion")

                                Dim sqlRequest As String = "Select CONTRATOS.NContrato,CONTRATOS.CodVisado,CONTRATOS.CodExpediente from CONTRATOS where CONTRATOS.Ncontrato= @AmpliacionObra"
                                Dim sqlIniObra = New SqlClient.SqlCommand
                                Dim dt_IniObra As New DataTable
                                Dim Dr_IniObra As DataRow
                                ' For types 2, 3 and 4 the origin contract is fetched by
                                ' AmpliacionObra, and its CodExpediente is cut to 9 characters the
                                ' same way as ano. Every other type gets 9 spaces.
                                CodvisadoOrigen = "NULL"
                                If tipovisado = 2 Or tipovisado = 3 Or tipovisado = 4 Then
                                    If conexion = "cnColegio" Then
                                        sqlIniObra = New SqlClient.SqlCommand(sqlRequest, cnColegio)
                                    Else
                                        sqlIniObra = New SqlClient.SqlCommand(sqlRequest, cn)
                                    End If
                                    sqlIniObra.Parameters.AddWithValue("@AmpliacionObra", dr.Item("AmpliacionObra"))
                                    dt_IniObra.Load(sqlIniObra.ExecuteReader)
                                    ' If several contracts match, the last one read wins. With no
                                    ' match the field becomes 9 spaces and an error is logged.
                                    For Each Dr_IniObra In dt_IniObra.Rows
                                        If Not IsDBNull(Dr_IniObra.Item("CodExpediente")) Then
                                            CodvisadoOrigen = Mid(Dr_IniObra.Item("CodExpediente"), 3, 4) + Mid(Dr_IniObra.Item("CodExpediente"), 8, 5)
                                        Else
                                            CodvisadoOrigen = Space(9)
                                            ReDim Preserve Errores(UBound(Errores) + 1)
                                            Errores(UBound(Errores)) = "Al contrato con " & Dr_IniObra.Item("CodExpediente") & ",le falta codigo de visado(campo obligatorio)"
                                            I_ERRORES = True
                                        End If

                                    Next
                                    If dt_IniObra.Rows.Count = 0 Then
                                        CodvisadoOrigen = Space(9)
                                        ReDim Preserve Errores(UBound(Errores) + 1)
                                        Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ",le falta codigo de visado de origen(campo obligatorio)"
                                        I_ERRORES = True
                                    End If
                                Else
                                    CodvisadoOrigen = Space(9)
                                End If

                                ' The cancelled flag is one character: S or N for types 2-4, with
                                ' an error logged if the column is NULL, and a space for every
                                ' other type.
                                CSVAnulado = " "


                                If tipovisado = 2 Or tipovisado = 3 Or tipovisado = 4 Then
                                    If Not IsDBNull(dr.Item("Anulado")) Then
                                        If dr.Item("Anulado") = True Then
                                            CSVAnulado = "S"
                                        Else
                                            CSVAnulado = "N"
                                        End If
                                    Else
                                        ReDim Preserve Errores(UBound(Errores) + 1)
                                        Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ",le falta Si/No esta anulado (Campo Obligatorio al ser tipo de Visado 2, 3 ó 4)"
                                        I_ERRORES = True
                                    End If

                                End If

                                ' The start-of-work field repeats the visa date, so the two
                                ' 8-character date fields in a line are always equal.
                                IniObra = Fechavisado

                                IntervencionProfesional = "00"
                                TipoDeObra = "00"

                                ' A missing intervention code stays 00 and is logged. A present
                                ' one goes through PonerrellenocadIzq with width 2.
                                If Not IsDBNull(dr.Item("TipoIntervencionProfesional")) Then
                                    IntervencionProfesional = PonerrellenocadIzq(dr.Item("TipoIntervencionProfesional"), 2, "0")
                                Else
                                    ReDim Preserve Errores(UBound(Errores) + 1)
                                    Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ",le falta codigo de visado(campo obligatorio)"
                                    I_ERRORES = True
                                End If

                                ' A NULL TipoObra stays 00 and is reported only when the
                                ' intervention code is one of 11-17, the same codes the query
                                ' already filters on.
                                If Not IsDBNull(dr.Item("TipoObra")) Then
                                    TipoDeObra = PonerrellenocadIzq(dr.Item("TipoObra"), 2, "0")
                                Else
                                    If IntervencionProfesional = "11" Or IntervencionProfesional = "12" Or IntervencionProfesional = "13" Or IntervencionProfesional = "14" Or IntervencionProfesional = "15" Or IntervencionProfesional = "16" Or IntervencionProfesional = "17" Then
                                        ReDim Preserve Errores(UBound(Errores) + 1)
                                        Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ", le falta tipo de obra(campo obligatorio)"
                                        I_ERRORES = True
                                    End If

                                End If


                                Destino = "00"
                                If Not IsDBNull(dr.Item("DestinoPrincipal")) Then
                                    Destino = PonerrellenocadIzq(dr.Item("DestinoPrincipal"), 2, "0")
                                Else
                                    ' A missing DestinoPrincipal still sets I_ERRORES even though
                                    ' its message calls the field not required, so it alone can
                                    ' trigger the error prompt.
                                    ReDim Preserve Errores(UBound(Errores) + 1)
                                    Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ", le falta destino principal(campo NO obligatorio)"
                                    I_ERRORES = True
                                End If


                                ' The promoter class defaults to A. A present value is trimmed and
                                ' kept even when it is not in the accepted list, so an invalid
                                ' letter is both logged and written into the line.
                                ClasePromotor = "A"
                                If Not IsDBNull(dr.Item("ClasePromotor")) Then
                                    ClasePromotor = Trim(dr.Item("ClasePromotor"))
                                    Select Case ClasePromotor
                                        Case "A", "B", "C", "D", "E", "F", "G", "H", "P", "Q", "S", "X"
                                        Case Else
                                            ReDim Preserve Errores(UBound(Errores) + 1)
                                            Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ", la  clase promotor no es válida:" & ClasePromotor
                                            I_ERRORES = True
                                    End Select
                                Else
                                    If IntervencionProfesional = "11" Or IntervencionProfesional = "12" Or IntervencionProfesional = "13" Or IntervencionProfesional = "14" Or IntervencionProfesional = "15" Or IntervencionProfesional = "16" Or IntervencionProfesional = "17" Then
                                        ReDim Preserve Errores(UBound(Errores) + 1)
                                        Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ", le falta clase promotor(campo obligatorio)"
                                        I_ERRORES = True
                                    End If
                                End If

                                ' A missing building count is logged unless TipoDeObra starts with
                                ' 7 or 8. Because TipoDeObra is 00 when its column is NULL, that
                                ' case is logged too.
                                NEdificios = "000"
                                If Not IsDBNull(dr.Item("Nedificios")) Then
                                    NEdificios = PonerrellenocadIzq(dr.Item("Nedificios"), 3, "0")
                                Else
                                    If Not Mid(TipoDeObra, 1, 1) = "7" Then
                                        If Not Mid(TipoDeObra, 1, 1) = "8" Then
                                            ReDim Preserve Errores(UBound(Errores) + 1)
                                            Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ", le falta Nº Edificios(campo obligatorio)"
                                            I_ERRORES = True
                                        End If
                                    End If

                                End If

                                Viviendas = "0000"
                                Viviendas = PonerrellenocadIzq(dr.Item("NViviendas"), 4, "0")

                                ' The official-housing count copies the dwelling count only when
                                ' Tipo is exactly "Oficial"; otherwise it stays 0000.
                                Oficial = "0000"
                                If Not IsDBNull(dr.Item("Tipo")) Then
                                    If dr.Item("Tipo") = "Oficial" Then
                                        Oficial = Viviendas
                                    End If
                                End If

                                ' Each use surface is rounded to whole units by Format "####0" and
                                ' converted to Integer, so 120.6 becomes 121. It is then written
                                ' at width 6, while NULL leaves 0 and 000000.
                                VPOteoricos = "000000"
                                Dim m2vivienda As Integer = 0
                                If Not IsDBNull(dr.Item("SuperDestVivienda")) Then
                                    m2vivienda = Format(dr.Item("SuperDestVivienda"), "####0")
                                    VPOteoricos = PonerrellenocadIzq(m2vivienda, 6, "0")
                                End If

                                garejateorico = "000000"
                                Dim M2Garaje As Integer = 0
                                If Not IsDBNull(dr.Item("SuperDestGaraje")) Then
                                    M2Garaje = Format(dr.Item("SuperDestGaraje"), "####0")
                                    garejateorico = PonerrellenocadIzq(M2Garaje, 6, "0")
                                End If

                                RequeOtros_teoricos = "000000"
                                Dim M2OtrosUsos As Integer = 0
                                If Not IsDBNull(dr.Item("SuperDestOtrosUsos")) Then
                                    M2OtrosUsos = Format(dr.Item("SuperDestOtrosUsos"), "####0")
                                    RequeOtros_teoricos = PonerrellenocadIzq(M2OtrosUsos, 6, "0")
                                End If

                                ' The total written is the sum of the three rounded surfaces, for
                                ' example 121 + 30 + 0 = 151, rather than a separately stored
                                ' total.
                                Dim supTotal As Integer = 0
                                supTotal = m2vivienda + M2Garaje + M2OtrosUsos
                                SuperficieTotal = PonerrellenocadIzq(supTotal, 6, "0")


                                ' The budget is written in thousands with one decimal and the
                                ' separator removed. With a comma as decimal separator, 1234567.89
                                ' / 1000 formats as 1234,6 and becomes 12346, then width 7.
                                ' Presupuesto takes the same digits as an Integer. A 0 there, from
                                ' a NULL, non-numeric or very small budget, is logged as missing.
                                PresLV = "0000000"
                                Dim Presupuesto As Integer = 0
                                If IsNumeric(dr.Item("Presupuesto")) Then
                                    PresLV = PonerrellenocadIzq(Replace(Format(dr.Item("Presupuesto") / 1000, "######.0"), ",", ""), 7, "0")
                                    Presupuesto = Replace(Format(dr.Item("Presupuesto") / 1000, "######.0"), ",", "")
                                End If

                                If Presupuesto = 0 Then
                                    ReDim Preserve Errores(UBound(Errores) + 1)
                                    Errores(UBound(Errores)) = "Al contrato con " & dr.Item("CodExpediente") & ", le falta el Presupuesto"
                                    I_ERRORES = True
                                End If

                                numerEdificios = "00"
                                ' The above-ground floor count is written in 2 characters.
                                numerEdificios = PonerrellenocadIzq(dr.Item("EdifSobreNPlantas"), 2, "0")

                                Edifi_Sobre_Superficie = "000000"
                                ' Above-ground and below-ground surfaces are rounded like the use
                                ' surfaces and written at width 6.
                                If Not IsDBNull(dr.Item("EdifSobreSuperficie")) Then Edifi_Sobre_Superficie = PonerrellenocadIzq(Format(dr.Item("EdifSobreSuperficie"), "####0"), 6, "0")

                                Plantas_bajo_rasante = "0"

                                ' Only one character is reserved for the below-ground floor count.
                                Plantas_bajo_rasante = PonerrellenocadIzq(dr.Item("EdifBajoNPlantas"), 1, "0")

                                Edifienotras_sobre_nplantas = "000000"
                                If Not IsDBNull(dr.Item("EdifBajoSuperficie")) Then Edifienotras_sobre_nplantas = PonerrellenocadIzq(Format(dr.Item("EdifBajoSuperficie"), "####0"), 6, "0")

                                superficie_sobre_rasante = "000"
                                ' The height field is 3 characters, rounded to whole units.
                                If Not IsDBNull(dr.Item("EdifSobreAltura")) Then superficie_sobre_rasante = PonerrellenocadIzq(Format(dr.Item("EdifSobreAltura"), "####0"), 3, "0")


                                ' The value is 0 when the building is not between party walls or
                                ' that flag is NULL, 1 when it is but not on more than one side,
                                ' and 2 when both flags are true. A NULL EdifEntreMasUnLado with
                                ' party walls true keeps 0.
                                Entre_0_1_2_mas_1_M = "0"

                                If Not IsDBNull(dr.Item("EdifEntreMedianeras")) Then
                                    If dr.Item("EdifEntreMedianeras") Then
                                        If Not IsDBNull(dr.Item("EdifEntreMasUnLado")) Then
                                            If dr.Item("EdifEntreMasUnLado") Then
                                                Entre_0_1_2_mas_1_M = "2"

                                            Else
                                                Entre_0_1_2_mas_1_M = "1"
                                            End If
                                        End If
                                    End If
                                End If


                                ' Holds three S/N flags for sale, rent and own use. The match
                                ' ignores case, and any other value or NULL leaves NNN.
                                REsultado_Uso_Edificio = "NNN"
                                result = ""

                                If Not IsDBNull(dr.Item("UsoEdificio")) Then
                                    result = dr.Item("UsoEdificio")
                                    Select Case UCase(result)
                                        Case "VENTA"
                                            REsultado_Uso_Edificio = "SNN"
                                        Case "ALQUILER"
                                            REsultado_Uso_Edificio = "NSN"
                                        Case "AUTOUSO"
                                            REsultado_Uso_Edificio = "NNS"
                                    End Select

                                End If
                                ' The concatenation order is the record layout. Pieces are joined
                                ' with no separator, so moving, adding or resizing any piece
                                ' shifts every later position in the line.
                                ReDim Preserve ROW(UBound(ROW) + 1)
                                ROW(UBound(ROW)) = ano + Fechavisado + CPColegio + MunicipioColegio + tipovisado + CodvisadoOrigen + CSVAnulado + IniObra + IntervencionProfesional + TipoDeObra + Destino + ClasePromotor + NEdificios + Viviendas + Oficial + SuperficieTotal + VPOteoricos + garejateorico + RequeOtros_teoricos + PresLV + numerEdificios + Edifi_Sobre_Superficie + Plantas_bajo_rasante + Edifienotras_sobre_nplantas + superficie_sobre_rasante + Entre_0_1_2_mas_1_M + REsultado_Uso_Edificio

                            End If


                        Next

                        dt_Historico = Nothing
                        sql = Nothing

                        ' The data file is still written after errors are reported; errors only
                        ' add the listing and a prompt.
                        If I_ERRORES Then
                            ' Count > 1 skips the empty placeholder at index 0.
                            If Errores.Count > 1 Then
                                F_VolcadoValores(debug_Fomento, Errores, OpenMode.Output, 0)
                            End If

                            Dim res As Integer
                            res = MsgBox("¿Desea ver errores al crear disco?", MsgBoxStyle.YesNo, "Error de creacion de disco")

                            If res = vbYes Then
                                ' Explorer is given the listing's path, so it opens that file with
                                ' its associated program.
                                System.Diagnostics.Process.Start("explorer.exe", debug_Fomento)
                            End If
                        End If


                        ' The file is written only when a line was added beyond the placeholder.
                        ' If every row was intercollegial, no file is written but the folder is
                        ' still opened.
                        If ROW.Count > 1 Then
                            F_VolcadoValores(nomfich, ROW, OpenMode.Output, 1)
                        End If
                        System.Diagnostics.Process.Start("explorer.exe", G_HistoricosDiscos & "Fomento")
                    Else
                        ' Reached only when the query returns no rows at all.
                        MsgBox("No se encuentran coincidencias con este Mes-Año.")
                    End If

                Catch ex As Exception
                    ' Any exception in the query, the lookups or the writes ends the whole run.
                    ' Lines built so far are discarded, and the message is stored through
                    ' AlmacenarERROR with a fixed code.
                    MsgBox("Incidencia encontrada no se pudo generar el disco. Consulte al administrador.")
                    AlmacenarERROR("Incidencia-269-2", ex.Message, "Procesar disco fomento Inicio Obra", False)
                End Try
            Else
                MsgBox("Seleccione un año concreto.", MsgBoxStyle.Information, "ERROR")
            End If
        Else
            MsgBox("Seleccione un mes concreto.", MsgBoxStyle.Information, "ERROR")
        End If
        ' Restores the cursor on every path, including the month and year messages.
        Me.Cursor = Cursors.Default
    End Sub
#End Region
End Class

' Builds MUSAAT export rows from one input record. The string array carries the action code,
' contract number, member code, visa type, dates, premium and percentage. The method looks up the
' contract with its statistics, the member or the company's partners, an optional client and the
' owners, then pads every value into fixed-width text fields. One auxiliary row is filled for each
' contract row and handed to almacenarRegistro once per member slot, so a company contract yields
' one stored row per partner. Missing data is reported by appending messages to the caller's error
' and warning arrays, while any exception ends the record, is logged and makes the function return
' False. Values also come from shared form state: the month and year combo boxes, the college
' province globals and the conexion switch that picks the connection.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Data.SqlClient

Partial Public Class Historicos
    Inherits System.Windows.Forms.Form


#Region "Trabajar Con Disco MUSAAT"
    ''' <summary>
    ''' Returns True once every contract row has been processed, even when the contract query finds
    ''' nothing and no row is written. vAvisos and vErrores must already be allocated, because each
    ''' message grows them with ReDim Preserve from their current UBound. agregados is only added
    ''' to, so the caller sets its starting count and keeps any increments made before a failure.
    ''' </summary>
    Private Function volcarRegistroTabla(ByVal registroMusaat() As String, ByRef vAvisos() As String, ByRef vErrores() As String, ByRef agregados As Integer) As Boolean
        Dim cuenta As New SqlCommand
        Dim DR As DataRow
        Dim Contrato_h As New DataTable()
        Dim sql As String
        ' The upper-cased action drives the premium, date and field choices below; MUSAATFACT,
        ' MUSAATMODIFI and MUSAATANULA are the values tested.
        Dim accion As String = UCase(registroMusaat(0))
        ' posiciones is declared outside the contract-row loop and reset at the start of each row,
        ' so member slots start again for every row the contract query returns. Slot 0 of sCColegiado holds the contract
        ' label, and members start at slot 1.
        Dim galvaTordo(10) As Ocolegiado
        ' Both arrays have indices 0 to 10, so at most ten member slots fit per contract row; an
        ' eleventh partner or member raises an index exception that the Catch turns into a False
        ' result.
        Dim sCColegiado(10) As String
        Dim ncontrato As Long = 0
        ' Declared outside the Try so the Catch can put it in the logged message; it is filled
        ' from field 8 before the contract query runs.
        Dim Erroneo_CodVisado As String = ""

        Try
            'RECUPERO LOS D4A REGISTRO
            DR = newRegistroAux()

            'ASIGNAMOS VALOR  A LOS CAMPOS FIJOS
            '====================================================================
            Dim cp As String = Mid(G_CPColegio, 1, 2)
            ' MEDIADOR starts as the first two characters of the college postal code, and the
            ' province name can override it. The prefix match below runs afterwards, so it wins
            ' over a name match: province "NAVARRA" with prefix "TE" ends as "45".
            Select Case UCase(G_ProvinciaColegio)
                Case "CIUDAD REAL"
                    cp = "14"
                Case "NAVARRA"
                    cp = "36"
                Case "LEON", "LEÓN"
                    cp = "28"
                Case "BADAJOZ"
                    cp = "07"
            End Select
            Select Case G_ProvinciaColegio_Prefijo
                Case "TE"
                    cp = "45"
                Case "AS"
                    cp = "05"
                Case "SE"
                    cp = "42"
                Case "IB"
                    cp = "23"
            End Select
            DR.Item("MEDIADOR") = cp

            ' Month index plus one, zero-padded to two digits, followed by the year text, so the
            ' third month gives "03" and then the year.
            DR.Item("M_LIQUID") = PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0") & ComboBoxAno.Text
            DR.Item("MONEDA") = "E"


            'TENEMOS VALORES DEL REGISTRO A TRATAR
            'campo = 1 -> NCONTRATO 

            Dim cadena_ncontrato As String = registroMusaat(1)
            ' CLng throws on a non-numeric or empty contract field, and the Catch then logs
            ' ncontrato as 0.
            ncontrato = CLng(cadena_ncontrato)
            Erroneo_CodVisado = registroMusaat(8)
            Dim sql1 As String = "SELECT * FROM ESTADISTICA, CONTRATOS Where NContrato=ENContrato AND  NContrato = @ncontrato ORDER BY Contratos.FechaVisado "

            If conexion = "cnColegio" Then
                cuenta = New SqlCommand(sql1, cnColegio)
            Else
                cuenta = New SqlCommand(sql1, cn)
            End If
            cuenta.Parameters.AddWithValue("@ncontrato", ncontrato)

            ' The ORDER BY on FechaVisado sets the order in which contract rows, and so the stored
            ' records, are produced.
            Contrato_h.Load(cuenta.ExecuteReader)

            Dim dr_Contrato As DataRow
            Dim posiciones As Integer

            ' Each row from the contract query runs the whole fill-and-store sequence below on the
            ' same DR.
            For Each dr_Contrato In Contrato_h.Rows
                posiciones = 0


                '###########################################
                ' CAMPO= 4  --- T_VISADO_REG
                ' -----------
                '###########################################
                Dim strT_VisadoReg As String = ""

                ' The string field is compared with integers, so VB converts it to a number, and a
                ' non-numeric value throws into the Catch. Types 2 and 6 also fill VISAREG_ANT,
                ' and type 6 adds F_RENUNCIA, F_EXTORNO and OBRA_COM. Any other value, including
                ' 3, writes 1 here, and type 3 is applied just after.
                Select Case registroMusaat(3)
                    Case 1
                        DR.Item("T_VISADO_REG") = 1

                    Case 2
                        DR.Item("T_VISADO_REG") = 2

                        ' incidencia_121
                        DR.Item("VISAREG_ANT") = Space(12)
                        ' VISAREG_ANT was reset to twelve spaces first, so it stays blank when
                        ' AmpliacionObra is null or zero; otherwise N_Visado converts that
                        ' contract number and may add to vErrores.
                        If Not IsDBNull(dr_Contrato.Item("AmpliacionObra")) Then
                            If dr_Contrato.Item("AmpliacionObra") <> 0 Then
                                DR.Item("VISAREG_ANT") = N_Visado(dr_Contrato.Item("AmpliacionObra"), vErrores)
                            End If
                        End If

                    Case 6
                        DR.Item("T_VISADO_REG") = 6

                        ' incidencia_121
                        DR.Item("VISAREG_ANT") = Space(12)
                        If Not IsDBNull(dr_Contrato.Item("AmpliacionObra")) Then
                            If dr_Contrato.Item("AmpliacionObra") <> 0 Then
                                DR.Item("VISAREG_ANT") = N_Visado(dr_Contrato.Item("AmpliacionObra"), vErrores)
                            End If
                        End If

                        '2020-10-08 -> eSCRIBIMOS LA FECHA RENUNCIA, SIEMPRE QUE SE INFORME
                        If registroMusaat(12) <> "" Then
                            ' Dates are written as DDMMYYYY: day 5 of month 3 becomes "05" and
                            ' "03" followed by the four-digit year.
                            DR.Item("F_RENUNCIA") = PonerrellenocadIzq(DateAndTime.Day(registroMusaat(12)), 2, "0") & PonerrellenocadIzq(Month(registroMusaat(12)), 2, "0") & PonerrellenocadIzq(Year(registroMusaat(12)), 4, "0")
                        End If

                        If registroMusaat(7) <> "" Then
                            DR.Item("F_EXTORNO") = PonerrellenocadIzq(DateAndTime.Day(registroMusaat(7)), 2, "0") & PonerrellenocadIzq(Month(registroMusaat(7)), 2, "0") & PonerrellenocadIzq(Year(registroMusaat(7)), 4, "0")
                        End If
                        'Si tiene fecha de renuncia de oficio - > OK
                        If Not IsDBNull(dr_Contrato.Item("CObraCompletada")) Then
                            ' OBRA_COM is "S" whenever CObraCompletada holds any value, whatever
                            ' that value is.
                            DR.Item("OBRA_COM") = "S"
                        Else
                            DR.Item("OBRA_COM") = "N"
                        End If

                    Case Else
                        ' 24-11-10
                        DR.Item("T_VISADO_REG") = 1
                End Select

                ' Runs after the Select, whose Case Else already wrote 1, so type 3 ends as 3; a
                ' missing F_FIN_OBRA only adds a warning, not an error.
                If registroMusaat(3) = 3 Then
                    DR.Item("T_VISADO_REG") = 3
                    If registroMusaat(7) <> "" Then
                        DR.Item("F_FIN_OBRA") = PonerrellenocadIzq(DateAndTime.Day(registroMusaat(7)), 2, "0") & PonerrellenocadIzq(Month(registroMusaat(7)), 2, "0") & PonerrellenocadIzq(Year(registroMusaat(7)), 4, "0")
                    Else
                        ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                        vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & dr_Contrato.Item("CodExpediente") & ", no tiene asignado una Fecha FIN OBRA, NO ES OBLIGATORIO"
                    End If
                End If
                '###########################################
                ' CAMPO=5 -> T_VISADO_ANT
                ' -----------
                '###########################################
                '*****
                '***** no informar el campo t_visado_ant
                '*****
                '###########################################
                ' CAMPO=6 -> A_AMPLIA
                ' -----------
                '###########################################
                '**** A_AMPLIA : (campo vacio en blanco) 
                '###########################################
                ' CAMPO=7 -> N_VISADO_REG
                ' -----------
                '###########################################
                DR.Item("N_VISADO_REG") = Visa_Ant(dr_Contrato, vErrores)

                '###########################################
                ' CAMPO=9 -> EMPLAZAM
                '###########################################
                If Not IsDBNull(dr_Contrato.Item("Emplazamiento")) Then
                    ' Truncated to 30 characters, then right-padded with spaces to exactly 30.
                    DR.Item("EMPLAZAM") = Mid(dr_Contrato.Item("Emplazamiento"), 1, 30)
                    DR.Item("EMPLAZAM") = PonerrellenocadDer(DR.Item("EMPLAZAM"), 30, " ")
                Else
                    DR.Item("EMPLAZAM") = Space(30)
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "El contrato " & dr_Contrato.Item("CodExpediente") & ", no tiene asignada una dirección."
                End If

                ' COD_POST and ZONA are set only for a non-null, nonzero code whose trimmed length
                ' is exactly 5; the zone comes from BuscarenMUSAATCodZona.
                If Not IsDBNull(dr_Contrato.Item("CodPos")) Then
                    If Trim(dr_Contrato.Item("CodPos")) <> 0 Then
                        If Len(Trim(dr_Contrato.Item("CodPos"))) = 5 Then
                            DR.Item("COD_POST") = Mid(Trim(dr_Contrato.Item("CodPos")), 1, 5)
                            DR.Item("ZONA") = BuscarenMUSAATCodZona(DR.Item("COD_POST"))
                        End If
                    End If
                End If
                ' Relies on COD_POST still being null when the checks above wrote nothing; in that
                ' case the record carries "00000" and an error is logged.
                If IsDBNull(DR.Item("COD_POST")) Then
                    DR.Item("COD_POST") = "00000"
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "El contrato " & dr_Contrato.Item("CodExpediente") & ", no tiene asignado un Código Postal correcto: " & dr_Contrato.Item("CodPos")
                End If

                '###########################################
                ' CAMPO=10 -> F_VISADO_REG
                '###########################################

                If registroMusaat(6) <> "" Then
                    DR.Item("F_VISADO_REG") = PonerrellenocadIzq(DateAndTime.Day(registroMusaat(6)), 2, "0") & PonerrellenocadIzq(Month(registroMusaat(6)), 2, "0") & PonerrellenocadIzq(Year(registroMusaat(6)), 4, "0")
                Else
                    ' Eight spaces keep the DDMMYYYY width when the visa date is empty.
                    DR.Item("F_VISADO_REG") = Space(8)
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "El contrato " & dr_Contrato.Item("CodExpediente") & ", no tiene asignado una fecha visado correcta."
                End If
                '2019-02-07
                If accion = "MUSAATFACT" Then
                    ' MUSAATFACT takes the calculation date from field 7 and every other action
                    ' takes it from field 6. An empty chosen field throws when converted to a
                    ' date, and the Catch then returns False.
                    DR.Item("F_CALCUL") = PonerrellenocadIzq(DateAndTime.Day(registroMusaat(7)), 2, "0") & PonerrellenocadIzq(Month(registroMusaat(7)), 2, "0") & PonerrellenocadIzq(Year(registroMusaat(7)), 4, "0")
                Else
                    DR.Item("F_CALCUL") = PonerrellenocadIzq(DateAndTime.Day(registroMusaat(6)), 2, "0") & PonerrellenocadIzq(Month(registroMusaat(6)), 2, "0") & PonerrellenocadIzq(Year(registroMusaat(6)), 4, "0")
                End If



                '###########################################
                ' CAMPO=11 -> NVIVIENVI
                ' CAMPO=12 -> EDIFSOBREOP
                ' CAMPO=13 -> SUP_S_RAS
                ' CAMPO=14 -> EDIFBAJOOP
                ' CAMPO=15 -> SU_B_RAS
                ' CAMPO=16 -> TIPO_CONST
                ' CAMPO=17 -> DURACIONOBRA
                '###########################################
                Dim lvNViviendas As String
                Dim lvEdifSObreNPlantas As String
                Dim lvEdifSobreSuperficie As String
                Dim lvEdifBajoNPlantas As String
                Dim lvEdifBajoSuperficie As String
                Dim lvTipoConstruccion As String
                Dim lvDuracionObra As String

                ' These building values are computed only for non-cancel actions and are written
                ' only in the Ciudad Real branch further down.
                If accion <> "MUSAATANULA" Then
                    'INICIALIZACION EDIFICIOS
                    'CAMPO=11 -> NVIVIENVI (LONGITUD 3 DÍGITOS)... RELLENO 0
                    'CAMPO=12 -> EDIFSOBREOP (LONGITUD 3 DÍGITOS)... RELLENO 0
                    'CAMPO=13 -> SUP_S_RAS (LONGITUD 5 DÍGITOS)... RELLENO 0
                    'CAMPO=14 -> EDIFBAJOOP (LONGITUD 3 DÍGITOS)... RELLENO 0
                    'CAMPO=15 -> SU_B_RAS (LONGITUD 5 DÍGITOS)... RELLENO 0
                    'CAMPO=16 -> TIPO_CONST (LONGITUD 2 DÍGITOS)
                    'CAMPO=17 -> DURACIONOBRA (LONGITUD 3 DÍGITOS)

                    If IsNumeric(dr_Contrato.Item("NViviendas")) Then
                        ' Counts above 999 are capped at "999", then left-padded with zeros to
                        ' three digits, so 7 becomes "007".
                        lvNViviendas = dr_Contrato.Item("NViviendas")
                        If dr_Contrato.Item("NViviendas") > 999 Then lvNViviendas = "999"
                        lvNViviendas = PonerrellenocadIzq(lvNViviendas, 3, "0")
                    Else
                        lvNViviendas = "000"
                    End If

                    If IsNumeric(dr_Contrato.Item("EdifSobreNPlantas")) Then
                        lvEdifSObreNPlantas = dr_Contrato.Item("EdifSobreNPlantas")
                        ' A plant count above 999 is written as "000"; the below-ground plant
                        ' count does the same.
                        If dr_Contrato.Item("EdifSobreNPlantas") > 999 Then lvEdifSObreNPlantas = "000"
                        lvEdifSObreNPlantas = PonerrellenocadIzq(lvEdifSObreNPlantas, 3, "0")
                    Else
                        lvEdifSObreNPlantas = "000"
                    End If

                    If IsNumeric(dr_Contrato.Item("EdifSobreSuperficie")) Then
                        ' Rounded to a whole number with Math.Round's default to-even rule, capped
                        ' at 99999 and zero-padded to five digits, so 1234.6 becomes "01235".
                        lvEdifSobreSuperficie = Math.Round(dr_Contrato.Item("EdifSobreSuperficie"), 0)
                        If dr_Contrato.Item("EdifSobreSuperficie") > 99999 Then lvEdifSobreSuperficie = "99999"
                        lvEdifSobreSuperficie = PonerrellenocadIzq(lvEdifSobreSuperficie, 5, "0")
                    Else
                        lvEdifSobreSuperficie = "00000"
                    End If

                    If IsNumeric(dr_Contrato.Item("EdifBajoNPlantas")) Then
                        lvEdifBajoNPlantas = dr_Contrato.Item("EdifBajoNPlantas")
                        If dr_Contrato.Item("EdifBajoNPlantas") > 999 Then lvEdifBajoNPlantas = "000"
                        lvEdifBajoNPlantas = PonerrellenocadIzq(lvEdifBajoNPlantas, 3, "0")
                    Else
                        lvEdifBajoNPlantas = "000"
                    End If

                    If IsNumeric(dr_Contrato.Item("EdifBajoSuperficie")) Then
                        lvEdifBajoSuperficie = Math.Round(dr_Contrato.Item("EdifBajoSuperficie"), 0)
                        If dr_Contrato.Item("EdifBajoSuperficie") > 99999 Then lvEdifBajoSuperficie = "99999"
                        lvEdifBajoSuperficie = PonerrellenocadIzq(lvEdifBajoSuperficie, 5, "0")
                    Else
                        lvEdifBajoSuperficie = "00000"
                    End If

                    ' Two spaces when the type is null; otherwise its first two characters,
                    ' left-padded with "0".
                    lvTipoConstruccion = Space(2)
                    If Not IsDBNull(dr_Contrato.Item("ETipoConstruccion")) Then
                        lvTipoConstruccion = Mid(dr_Contrato.Item("ETipoConstruccion"), 1, 2)
                        lvTipoConstruccion = PonerrellenocadIzq(lvTipoConstruccion, 2, "0")
                    End If

                    ' Three spaces when the duration is null; otherwise the value left-padded with
                    ' zeros to three digits.
                    lvDuracionObra = Space(3)
                    If Not IsDBNull(dr_Contrato.Item("EDuracionObra")) Then
                        lvDuracionObra = dr_Contrato.Item("EDuracionObra")
                        lvDuracionObra = PonerrellenocadIzq(lvDuracionObra, 3, "0")
                    End If

                End If


                'AÑADIDO
                Dim CColegiados As New SqlCommand
                Dim CSociedad As New SqlCommand
                Dim Colegiados_h As New DataTable()
                Dim tabla As New DataTable()
                Dim dr_Colegiado As DataRow
                Dim drSociedad As DataRow
                Dim error_colegiados As Boolean
                ' Set to True here and again at the top of each member row, so the
                ' individual-member branch always runs for a non-company member.
                error_colegiados = True
                Dim num_error As Integer = 0
                Dim porcentaje As Double = 0


                'cargamos Colegiados del contrato
                ' *****
                Dim prima As Single
                Dim prima_total As Integer = 0
                sql = "SELECT * FROM COLEGIADOS WHERE Ccolegiado = @ccolegiado"
                If conexion = "cnColegio" Then
                    CColegiados = New SqlCommand(sql, cnColegio)
                Else
                    CColegiados = New SqlCommand(sql, cn)
                End If
                ' The member code from field 2 selects the COLEGIADOS row, whose Sociedad flag
                ' decides between the company path and the individual path.
                CColegiados.Parameters.AddWithValue("@ccolegiado", registroMusaat(2))

                Colegiados_h.Load(CColegiados.ExecuteReader)


                ' For each member row the premium is picked first. MUSAATFACT and MUSAATMODIFI
                ' take field 9, MUSAATANULA uses 0, and every other action takes field 4, with the
                ' text converted implicitly to Single.
                For Each dr_Colegiado In Colegiados_h.Rows
                    error_colegiados = True


                    'regitramos PRIMa 
                    If (accion = "MUSAATFACT" Or accion = "MUSAATMODIFI") Then
                        prima = registroMusaat(9)
                    Else
                        If accion = "MUSAATANULA" Then
                            prima = 0
                        Else
                            prima = registroMusaat(4)
                        End If

                    End If


                    'control N_CONTRATO , poner un 1 en parte numm trabajo si actua como sociedad y recorrer para cada colegiado su % 
                    If dr_Colegiado.Item("Sociedad") Then

                        num_error = 0
                        ' The company's link row for this contract lists up to five partners in
                        ' cColegiado1 to 5, with CPORCENTAJE1 to 5. Each nonzero code takes the
                        ' next slot, and LLenarColegiados fills that slot and its label.
                        sql = "SELECT * FROM contratoscolegiados where cncontrato= @ncontrato and cccolegiado = " & dr_Colegiado.Item("CColegiado")
                        sql = "SELECT * FROM contratoscolegiados where cncontrato= @ncontrato and cccolegiado = " & dr_Colegiado.Item("CColegiado")
                        If conexion = "cnColegio" Then
                            CSociedad = New SqlCommand(sql, cnColegio)
                        Else
                            CSociedad = New SqlCommand(sql, cn)
                        End If
                        ' Only the contract number is parameterised; the company code is appended
                        ' to the query text.
                        CSociedad.Parameters.AddWithValue("@ncontrato", ncontrato)
                        tabla.Load(CSociedad.ExecuteReader)

                        Dim nfilas_sociedad As Integer

                        For Each drSociedad In tabla.Rows
                            For nfilas_sociedad = 1 To 5
                                If Not IsDBNull(drSociedad.Item("cColegiado" & nfilas_sociedad)) Then
                                    If drSociedad.Item("cColegiado" & nfilas_sociedad) <> 0 Then
                                        posiciones = posiciones + 1
                                        LLenarColegiados(drSociedad.Item("cColegiado" & nfilas_sociedad), galvaTordo, posiciones, sCColegiado, dr_Contrato.Item("NContrato"), vErrores)
                                        If Not IsDBNull(drSociedad.Item("CPORCENTAJE" & nfilas_sociedad)) Then
                                            ' A zero or negative partner percentage marks the slot
                                            ' not to be written. A null one leaves AGREGAR and
                                            ' porcenT as LLenarColegiados set them.
                                            If drSociedad.Item("CPORCENTAJE" & nfilas_sociedad) > 0 Then
                                                ' A partner's share is the record's percentage, or
                                                ' 100 when field 5 is empty, scaled by the partner's
                                                ' own percentage. Field 5 "50" and partner 40 give
                                                ' 20, written "0020.00" after padding to seven and
                                                ' turning a comma separator into a dot.
                                                If registroMusaat(5) <> "" Then
                                                    porcentaje = Double.Parse(registroMusaat(5))
                                                Else
                                                    porcentaje = 100
                                                End If
                                                porcentaje = porcentaje * drSociedad.Item("CPORCENTAJE" & nfilas_sociedad) / 100
                                                galvaTordo(posiciones).porcenT = PonerrellenocadIzq(Format(porcentaje, "####0.00"), 7, "0")
                                                galvaTordo(posiciones).porcenT = Replace(galvaTordo(posiciones).porcenT, ",", ".")

                                                sCColegiado(posiciones) += " Porc.: " & porcentaje
                                            Else
                                                '27-11-10
                                                galvaTordo(posiciones).AGREGAR = False
                                            End If
                                        End If
                                        ' Partner slots always carry the zero premium text
                                        ' "000000000.00" and a zero Prima_D.
                                        galvaTordo(posiciones).Prima_T = PonerrellenocadIzq(Format(0, "####0.00"), 12, "0")
                                        galvaTordo(posiciones).Prima_T = Replace(galvaTordo(posiciones).Prima_T, ",", ".")
                                        galvaTordo(posiciones).Prima_D = 0
                                        prima_total = 0
                                    Else
                                        num_error = num_error + 1
                                    End If
                                Else
                                    num_error = num_error + 1
                                End If
                            Next
                        Next
                        tabla = Nothing
                        CSociedad = Nothing

                        ' num_error counts empty or zero partner slots over every link row read,
                        ' so a single link row with no partners reaches 5 and logs the error.
                        If num_error >= 5 Then
                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "El contrato " & dr_Contrato.Item("CodExpediente") & ", no tiene asignados COLEGIADOS, O sociedades con % ERRONEO"
                        End If


                        ' The holder fields take the company's own NIF, name, address and postal
                        ' code, truncated and right-padded to 10, 30, 30 and 5 characters.
                        DR.Item("NIF_P") = Mid(dr_Colegiado.Item("DNI"), 1, 10)
                        DR.Item("NIF_P") = PonerrellenocadDer(DR.Item("NIF_P"), 10, " ")

                        'CAMPO=2 -> NOMBRE DEL COLEGIADO
                        DR.Item("NOM_P") = Mid(dr_Colegiado.Item("Nombre"), 1, 30)
                        DR.Item("NOM_P") = PonerrellenocadDer(DR.Item("NOM_P"), 30, " ")
                        If Not IsDBNull(dr_Colegiado.Item("Direccion")) Then
                            DR.Item("DOMIC_P") = Mid(dr_Colegiado.Item("Direccion"), 1, 30)
                            DR.Item("DOMIC_P") = PonerrellenocadDer(DR.Item("DOMIC_P"), 30, " ")
                        End If

                        If Not IsDBNull(dr_Colegiado.Item("CP")) Then
                            DR.Item("C_POST_P") = Mid(dr_Colegiado.Item("CP"), 1, 5)
                            DR.Item("C_POST_P") = PonerrellenocadDer(DR.Item("C_POST_P"), 5, " ")
                        End If

                    Else


                        ' An individual member takes one slot. A percentage in field 5 is
                        ' formatted to seven characters, a negative one stops the slot from being
                        ' written, and an empty field gives "0100.00".
                        If error_colegiados Then

                            '2017-06-05 recuperamos la prima del servidor ...cnColegio=origen
                            posiciones = posiciones + 1
                            'RECUPERAMOS DATOS DEL COLEGIADO EN LCOAL
                            LLenarColegiados(dr_Colegiado.Item("Ccolegiado"), galvaTordo, posiciones, sCColegiado, dr_Contrato.Item("NContrato"), vErrores)


                            If registroMusaat(5) <> "" Then
                                If Double.Parse(registroMusaat(5)) >= 0 Then
                                    galvaTordo(posiciones).porcenT = PonerrellenocadIzq(Format(Double.Parse(registroMusaat(5)), "####0.00"), 7, "0")
                                    galvaTordo(posiciones).porcenT = Replace(galvaTordo(posiciones).porcenT, ",", ".")
                                Else
                                    galvaTordo(posiciones).AGREGAR = False
                                End If
                            Else
                                galvaTordo(posiciones).porcenT = "0100.00"
                            End If


                            'PRIMAS
                            If accion <> "MUSAATANULA" Then
                                ' A negative premium is padded to 11 and then prefixed with "-",
                                ' so the text stays 12 wide: -12.5 becomes "-00000012.50", while
                                ' 12.5 becomes "000000012.50".
                                If prima < 0 Then
                                    Dim valorp As Single
                                    valorp = Math.Abs(prima)
                                    galvaTordo(posiciones).Prima_T = PonerrellenocadIzq(Format(valorp, "####0.00"), 11, "0")

                                    galvaTordo(posiciones).Prima_T = "-" & galvaTordo(posiciones).Prima_T
                                Else
                                    galvaTordo(posiciones).Prima_T = PonerrellenocadIzq(Format(prima, "####0.00"), 12, "0")
                                End If


                                sCColegiado(posiciones) += " Porc.: " & If(registroMusaat(5) <> "", Double.Parse(registroMusaat(5)), 100)
                                galvaTordo(posiciones).Prima_T = Replace(galvaTordo(posiciones).Prima_T, ",", ".")
                                ' Prima_D adds the numeric premium to whatever value the slot
                                ' already holds.
                                galvaTordo(posiciones).Prima_D += prima
                            Else

                                ' A cancellation writes a zero premium text and resets Prima_D.
                                galvaTordo(posiciones).Prima_T = "000000000.00"
                                galvaTordo(posiciones).Prima_D = 0

                            End If
                            prima_total += CDbl(Format(prima, "####0.00"))
                        End If
                    End If


                Next
                Colegiados_h = Nothing
                CColegiados = Nothing


                Dim T_obra As String = ""
                Dim P_Obra As String = ""

                ' 23-11-10
                sCColegiado(0) = "Contrato " & dr_Contrato.Item("CodExpediente") & " TipoVisado: " & DR.Item("T_VISADO_REG")

                '###########################################
                ' CAMPO="13" PEM = PRESUPUESTO 
                ' 17-11-10
                ' hasta 999.999.999,99 euros
                '###########################################
                DR.Item("PREFIJO") = Space(3)
                ' The budget is formatted with two decimals, left-padded with zeros to 15 and
                ' given a dot separator, so 1234.5 becomes "000000001234.50".
                DR.Item("PEM") = PonerrellenocadIzq(Format(dr_Contrato.Item("Presupuesto"), "####0.00"), 15, "0")

                DR.Item("PEM") = Replace(DR.Item("PEM"), ",", ".")



                '###########################################
                ' CAMPO="14" INTERVENCION PROFESIONAL
                ' CAMPO="15" TIPO DE OBRA
                '###########################################
                If Not IsDBNull(dr_Contrato.Item("TipoIntervencionProfesional")) Then
                    ' Intervention types 77 and 78 are exported as 76. P_Obra joins the
                    ' intervention and works types, so "14" and "11" give "1411" for the Ciudad
                    ' Real test below.
                    T_obra = dr_Contrato.Item("TipoIntervencionProfesional")
                    'Incidencia 66
                    If T_obra = "77" Or T_obra = "78" Then
                        T_obra = "76"
                    End If

                    DR.Item("T_INTERV") = PonerrellenocadIzq(T_obra, 3, " ")
                    P_Obra = T_obra
                Else
                    DR.Item("T_INTERV") = Space(3)
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "El contrato " & dr_Contrato.Item("CodExpediente") & ",no tiene asignada la Intervencion Profesional."
                End If

                ' Without an intervention type, P_Obra holds only the works type.
                If Not IsDBNull(dr_Contrato.Item("TipoObra")) Then
                    DR.Item("T_OBRA") = PonerrellenocadIzq(dr_Contrato.Item("TipoObra"), 3, " ")
                    P_Obra = P_Obra & dr_Contrato.Item("TipoObra")
                Else
                    DR.Item("T_OBRA") = Space(3)
                End If


                '###########################################
                ' CAMPO="15" OBRA OFICIAL
                '###########################################
                If Not IsDBNull(dr_Contrato.Item("Tipo")) AndAlso dr_Contrato.Item("Tipo") = "Oficial" Then
                    ' For official works, OBRA_OFI comes from field 10 on MUSAATFACT, is "1" on
                    ' cancellation and "2" otherwise; non-official works get "0".
                    If accion = "MUSAATFACT" Then
                        DR.Item("OBRA_OFI") = registroMusaat(10)
                    Else
                        If accion = "MUSAATANULA" Then
                            DR.Item("OBRA_OFI") = "1"
                        Else
                            DR.Item("OBRA_OFI") = "2"
                        End If

                    End If
                Else
                    DR.Item("OBRA_OFI") = "0"
                End If


                '###########################################
                ' CAMPO=18 SUPERFICIE
                '###########################################

                DR.Item("SUPERFIC") = PonerrellenocadIzq(Format(dr_Contrato.Item("Superficie"), "####0"), 6, "0")

                '###########################################
                ' CAMPO=19 VOLUMEN
                '###########################################
                DR.Item("VOLUMEN") = PonerrellenocadIzq(Format(dr_Contrato.Item("Volumen"), "####0"), 8, "0")
                '###########################################
                ' CAMPO=20 DIRECCION CONDICIONANTE
                '###########################################
                DR.Item("D_COND") = " "

                '###########################################
                ' CAMPO=21 COLINDANTE
                '###########################################
                DR.Item("COLINDAN") = "N"
                DR.Item("INT_FORZ") = " "
                DR.Item("DAP") = "N"
                ' COLINDAN defaults to "N" and becomes "S" only when E_EdificiosColindantes equals
                ' 1.
                If Not IsDBNull(dr_Contrato.Item("E_EdificiosColindantes")) Then
                    If dr_Contrato.Item("E_EdificiosColindantes") = 1 Then
                        DR.Item("COLINDAN") = "S"
                    End If
                End If


                ' On MUSAATFACT with a client code, the client's NIF, name, address and postal
                ' code overwrite the holder fields. DataRow column lookup falls back to ignoring
                ' case, so "Domic_P" and "C_Post_P" name the same columns as before.
                If accion = "MUSAATFACT" Then


                    Dim comando2 As New SqlCommand
                    Dim tabla2 As New DataTable


                    ' The string field is compared numerically, so an empty or non-numeric field
                    ' 11 throws into the Catch on MUSAATFACT.
                    If registroMusaat(11) > 0 Then

                        sql1 = "Select Nombre, DNI, Direccion, CP from CLIENTES WHERE ccliente=@ccliente"

                        If conexion = "cnColegio" Then
                            comando2 = New SqlCommand(sql1, cnColegio)
                        Else
                            comando2 = New SqlCommand(sql1, cn)
                        End If
                        comando2.Parameters.AddWithValue("@ccliente", registroMusaat(11))
                        tabla2.Load(comando2.ExecuteReader)


                        For Each drCliente As DataRow In tabla2.Rows
                            DR.Item("NIF_P") = Mid(drCliente.Item("DNI"), 1, 10)
                            DR.Item("NIF_P") = PonerrellenocadDer(DR.Item("NIF_P"), 10, " ")

                            'CAMPO=2 -> NOMBRE DEL COLEGIADO
                            DR.Item("NOM_P") = Mid(drCliente.Item("Nombre"), 1, 30)
                            DR.Item("NOM_P") = PonerrellenocadDer(DR.Item("NOM_P"), 30, " ")

                            If Not IsDBNull(drCliente.Item("Direccion")) Then
                                DR.Item("Domic_P") = Mid(drCliente.Item("Direccion"), 1, 30)
                                DR.Item("Domic_P") = PonerrellenocadDer(DR.Item("Domic_P"), 30, " ")
                            End If

                            If Not IsDBNull(drCliente.Item("CP")) Then
                                DR.Item("C_Post_P") = Mid(drCliente.Item("CP"), 1, 5)
                                DR.Item("C_Post_P") = PonerrellenocadDer(DR.Item("C_Post_P"), 5, " ")
                            End If

                        Next

                        tabla2 = Nothing
                        comando2 = Nothing
                    End If


                End If


                ' Promoter NIF and name are reset to spaces for each contract row, since DR is
                ' reused.
                DR.Item("NIF_PROMO") = Space(10)
                DR.Item("NOM_PROMO") = Space(30)

                Dim Fld_DIR_PROMO As String
                Dim Fld_CP_PROMO As String
                Dim Fld_LOC_PROMO As String
                Dim Fld_PROV_PROMO As String
                Dim CColegiados4 As New SqlCommand
                Dim Colegiados_4 As New DataTable

                ' The contract number is concatenated into the query text; the owner rows joined
                ' through CONTRATADOPOR supply the promoter data.
                sql = "SELECT * FROM CONTRATADOPOR, PROPIETARIOS  where CONTRATADOPOR.CporPropietario = PROPIETARIOS.CodPropietario  and CONTRATADOPOR.CporContrato = " & dr_Contrato.Item("NContrato")

                If conexion = "cnColegio" Then
                    CColegiados4 = New SqlCommand(sql, cnColegio)
                Else
                    CColegiados4 = New SqlCommand(sql, cn)
                End If
                Colegiados_4.Load(CColegiados4.ExecuteReader)


                Dim posprop As Integer = 0

                ' Each owner row overwrites the previous one, so the last non-null value of each
                ' column wins. The address, postal code, town and province go into local strings
                ' that are used only for Ciudad Real.
                For Each drPropietario As DataRow In Colegiados_4.Rows
                    posprop = posprop + 1
                    If Not IsDBNull(drPropietario.Item("Cif")) Then
                        DR.Item("NIF_PROMO") = drPropietario.Item("Cif")
                        DR.Item("NIF_PROMO") = PonerrellenocadDer(DR.Item("NIF_PROMO"), 10, " ")
                    End If
                    If Not IsDBNull(drPropietario.Item("Nombre")) Then
                        DR.Item("NOM_PROMO") = Mid(drPropietario.Item("Nombre"), 1, 30)
                        DR.Item("NOM_PROMO") = PonerrellenocadDer(DR.Item("NOM_PROMO"), 30, " ")
                    End If
                    If Not IsDBNull(drPropietario.Item("direccion")) Then
                        Fld_DIR_PROMO = drPropietario.Item("direccion")
                        Fld_DIR_PROMO = PonerrellenocadDer(Fld_DIR_PROMO, 30, " ")
                    End If

                    If Not IsDBNull(drPropietario.Item("cp")) Then
                        Fld_CP_PROMO = Mid(drPropietario.Item("cp"), 1, 5)
                        Fld_CP_PROMO = PonerrellenocadDer(Fld_CP_PROMO, 5, " ")
                    End If
                    If Not IsDBNull(drPropietario.Item("municipio")) Then
                        Fld_LOC_PROMO = drPropietario.Item("municipio")
                        Fld_LOC_PROMO = PonerrellenocadDer(Fld_LOC_PROMO, 30, " ")
                    End If
                    If Not IsDBNull(drPropietario.Item("provincia")) Then
                        Fld_PROV_PROMO = drPropietario.Item("provincia")
                        Fld_PROV_PROMO = PonerrellenocadDer(Fld_PROV_PROMO, 30, " ")
                    End If
                Next
                Colegiados_4 = Nothing
                CColegiados4 = Nothing


                ' posprop counts owner rows; when there are none an error is logged, but the
                ' record is still written.
                If posprop = 0 Then
                    ReDim Preserve vErrores(UBound(vErrores) + 1)
                    vErrores(UBound(vErrores)) = "El contrato " & dr_Contrato.Item("CodExpediente") & ", no tiene asignados promotor o propietario"
                End If

                DR.Item("OBSERVAC") = Space(25)


                '2017-06-29 QUITAMOS EL CONCEPTO
                DR.Item("LIBRE") = Space(14)

                'Selección provincia reales

                Select Case G_ProvinciaColegio
                    ' Only this province name, in either spelling, combined with one of the listed
                    ' intervention-and-works codes writes the promoter address and the building
                    ' values prepared above. Every other case leaves those fields as they were.
                    Case "CIUDAD REAL", "Ciudad Real"
                        If (P_Obra = "1411" Or P_Obra = "0111" Or P_Obra = "0211" Or _
                           P_Obra = "0311" Or P_Obra = "0411" Or P_Obra = "0511") Then

                            DR.Item("DIR_PROMO") = Fld_DIR_PROMO
                            DR.Item("CP_PROMO") = Fld_CP_PROMO
                            DR.Item("LOC_PROMO") = Fld_LOC_PROMO
                            DR.Item("PROV_PROMO") = Fld_PROV_PROMO

                            DR.Item("NUM_VIV") = lvNViviendas
                            DR.Item("PL_S_RAS") = lvEdifSObreNPlantas
                            DR.Item("SU_S_RAS") = lvEdifSobreSuperficie
                            DR.Item("PL_B_RAS") = lvEdifBajoNPlantas
                            DR.Item("SU_B_RAS") = lvEdifBajoSuperficie
                            DR.Item("TIPO_CONS") = lvTipoConstruccion
                            DR.Item("DURAC_OBRA") = lvDuracionObra

                        End If
                    Case Else
                End Select

                ' "OK" right-padded to three characters.
                DR.Item("SEGURID") = PonerrellenocadDer("OK", 3, " ")

                'GRABAMOS EL REGISTRO
                For cont = 1 To posiciones
                    ' Slots 1 to posiciones are walked, since slot 0 holds only the label; slots
                    ' with AGREGAR False are skipped and not counted.
                    If galvaTordo(cont).AGREGAR Then
                        Dim porc As String = galvaTordo(cont).porcenT

                        ' With no percentage in field 5, the slot text is re-read with the
                        ' invariant culture, where the dot is the decimal separator, and rebuilt
                        ' in the seven-character form such as "0100.00".
                        If registroMusaat(5) = "" Then
                            porc = Double.Parse(porc, System.Globalization.CultureInfo.InvariantCulture)
                            porc = PonerrellenocadIzq(Format(porc, "####0.00"), 7, "0")
                            porc = Replace(porc, ",", ".")
                        End If

                        ' Exactly one of the five action flags is set to 1 and the others to 0;
                        ' this matches the raw field, not the upper-cased accion.
                        Select Case registroMusaat(0)

                            Case "MUSAAT"
                                DR.Item("MUSAAT") = 1
                                DR.Item("MUSAAT_CFO") = 0
                                DR.Item("MUSAAT_FACT") = 0
                                DR.Item("MUSAAT_ANULA") = 0
                                DR.Item("MUSAAT_MODIFI") = 0

                            Case "MUSAATCFO"
                                DR.Item("MUSAAT") = 0
                                DR.Item("MUSAAT_CFO") = 1
                                DR.Item("MUSAAT_FACT") = 0
                                DR.Item("MUSAAT_ANULA") = 0
                                DR.Item("MUSAAT_MODIFI") = 0

                            Case "MUSAATFACT"
                                DR.Item("MUSAAT") = 0
                                DR.Item("MUSAAT_CFO") = 0
                                DR.Item("MUSAAT_FACT") = 1
                                DR.Item("MUSAAT_ANULA") = 0
                                DR.Item("MUSAAT_MODIFI") = 0

                            Case "MUSAATANULA"
                                DR.Item("MUSAAT") = 0
                                DR.Item("MUSAAT_CFO") = 0
                                DR.Item("MUSAAT_FACT") = 0
                                DR.Item("MUSAAT_ANULA") = 1
                                DR.Item("MUSAAT_MODIFI") = 0

                            Case "MUSAATMODIFI"
                                DR.Item("MUSAAT") = 0
                                DR.Item("MUSAAT_CFO") = 0
                                DR.Item("MUSAAT_FACT") = 0
                                DR.Item("MUSAAT_ANULA") = 0
                                DR.Item("MUSAAT_MODIFI") = 1

                        End Select

                        ' COLEGIADO is always the record's member code, even for company partners.
                        ' The partner identity travels in galvaTordo(cont).
                        DR.Item("COLEGIADO") = registroMusaat(2)
                        DR.Item("CONTRATO") = registroMusaat(1)
                        DR.Item("FECHA_CREADO") = G_FechaServidor_S

                        ' One row per written slot goes to almacenarRegistro with the slot's data
                        ' and its percentage text, and agregados counts these for the caller.
                        almacenarRegistro(DR, galvaTordo(cont), porc)
                        agregados = agregados + 1
                    End If

                Next

            Next
            Contrato_h = Nothing
            cuenta = Nothing
            volcarRegistroTabla = True
        Catch ex As Exception

            ' Any exception, including conversion failures and slot overflow, ends the record with
            ' False. Rows already passed to almacenarRegistro and messages already appended are
            ' not undone here.
            volcarRegistroTabla = False

            ' The log entry carries the contract number and field 8, so the failing input record
            ' can be traced.
            AlmacenarERROR("Incidencia-148-3", " ncontrato erroneo: " & ncontrato & " Erroneo_CodVisado: " & Erroneo_CodVisado & " - " & ex.Message, "Generando Disco MUSAAT - volcarRegistroTabla", False)
        End Try
    End Function
#End Region
End Class

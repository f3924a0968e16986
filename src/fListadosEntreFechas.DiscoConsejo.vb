' Builds a fixed-width text file with one 1000-character record for each contract visado or
' certified in the date range chosen on the form, plus a separate file of error messages.
' ProcesarDiscoConsejo reads contracts joined to their ESTADISTICA rows. For each contract it
' queries the promoter (CONTRATADOPOR/PROPIETARIOS), the participating members
' (CONTRATOSCOLEGIADOS/COLEGIADOS) and the PUEBLOS municipality code, and appends the fields in a
' fixed order. Every missing or invalid value adds a message to LineasErrores. Both arrays are
' only written to disk after the loop. Finally the chosen range is stored in the Variables table
' and the result is reported, opening the error file or the output folder.
Imports System.Data.SqlClient
Imports System.IO
Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export in one pass on the connection cn, which must already be open because
    ''' ExecuteReader is called on it directly. Each contract row adds two queries and one
    ''' municipality lookup, so run time grows with the number of contracts in the range.
    ''' </summary>
    Private Sub ProcesarDiscoConsejo()
        Dim SQL As String
        Dim moduloO As String
        Dim cmd2 As New SqlCommand
        Dim cmd4 As SqlCommand
        Dim cod As String
        Dim codE As String
        Dim contrato As String
        Dim localidad As String
        Dim provincia As String
        Dim municipio As String
        Dim direccion As String
        Dim cp As String
        Dim telefono As String
        Dim cif As String
        Dim CCta As String
        Dim FichaU As String

        Dim NumeroTotalocolegiados As Integer

        Dim Dt As New DataTable
        cmd4 = New SqlCommand
        Dim dtContratoscolegiados As New DataTable
        Dim ED As Double
        Dim edad As Integer
        Dim nColegiado As Integer
        Dim error1 As Boolean
        Dim Ncol As Integer
        ' Attribute grid for the participating members. The first index picks the attribute: 1
        ' insurer name, 2 collection flag, 3 inverse of EjercicioLibreProfesion, 4 sociedad, 5
        ' acreditado, 6 age, 7 sex. The second index picks the member slot. Only slots 1 to 5
        ' reach the record; index 0 and slot 6 are never output.
        Dim vari(7, 6) As String
        Dim fecvisado As String
        Dim FechaVisadoInicial As String
        Dim FechaVisadoFinal As String

        Dim FicheroError As String

        Dim hayerrores As Boolean = False

        Dim Lineas() As String
        Dim linea As String
        Dim LineasErrores() As String


        ' The output file and DiscoConsejoError.txt both live in this folder, which is created on
        ' first use.
        Dim carpetaHistoricos As String = G_HistoricosDiscos & "Consejo\"

        ' Each array starts with one empty entry at index 0 and grows by one element per message
        ' or record through ReDim Preserve. The Count > 1 tests at the end rely on that
        ' placeholder, so real entries begin at index 1.
        ReDim LineasErrores(0)
        LineasErrores(0) = ""

        ReDim Lineas(0)
        Lineas(0) = ""

        ' Assigning a picker value to String uses the current culture's date text. The Mid calls
        ' below read that text as dd/MM/yyyy, taking characters 7-10 as year, 4-5 as month and 1-2
        ' as day.
        FechaVisadoInicial = DateTimePicker1.Value
        FechaVisadoFinal = DateTimePicker2.Value

        Dim cuantasLineas As Integer = 0

        Dim fichSal As String

        Dim Anio As String
        Dim mes As String
        Dim dia As String
        Dim fechareferencia As String
        Dim anioAlt As String
        Dim mesAlt As String
        Dim diaAlt As String

        Try
            If System.IO.Directory.Exists(carpetaHistoricos) = False Then
                System.IO.Directory.CreateDirectory(carpetaHistoricos)
            End If

            Anio = Mid(FechaVisadoInicial, 7, 4)
            mes = Mid(FechaVisadoInicial, 4, 2)
            dia = Mid(FechaVisadoInicial, 1, 2)
            anioAlt = Mid(FechaVisadoFinal, 7, 4)
            mesAlt = Mid(FechaVisadoFinal, 4, 2)
            diaAlt = Mid(FechaVisadoFinal, 1, 2)

            ' The name encodes both ends of the range as yyyyMMdd, giving
            ' Disco_Consejo_yyyyMMdd_yyyyMMdd.txt, so a rerun over the same range replaces the
            ' earlier file.
            fichSal = "Disco_Consejo_" & Anio & mes & dia & "_" & anioAlt & mesAlt & diaAlt

            fichSal = carpetaHistoricos & fichSal & ".txt"

            ' An existing file with this name is deleted first. If that fails, for instance
            ' because it is open elsewhere, the message is shown and processing still continues.
            If System.IO.File.Exists(fichSal) = True Then
                My.Computer.FileSystem.DeleteFile(fichSal)
            End If
        Catch ex As Exception
            MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & fichSal & " CIERRELO SI LO TIENE ABIERTO")

        End Try

        FicheroError = carpetaHistoricos & "DiscoConsejoError.txt"

        ' The wait cursor set here is restored only at the very end of the routine.
        Me.Cursor = Cursors.WaitCursor

        FechaVisadoInicial = DateTimePicker1.Value
        FechaVisadoFinal = DateTimePicker2.Value

        ' A contract is selected when either its visado date or its certificate date falls in the
        ' half-open range from the first picker up to, but not including, the second. The inner
        ' join means only contracts with an ESTADISTICA row are returned, and the ORDER BY fixes
        ' the order of records in the file.
        SQL = "SELECT * FROM ESTADISTICA, CONTRATOS where  CONTRATOS.NContrato=ESTADISTICA.ENContrato  and ((CONTRATOS.FechaVisado >= @FechaInicial and CONTRATOS.FechaVisado < @FechaFinal)  or (CONTRATOS.FECHACERTIFICADO >= @FechaInicial and CONTRATOS.FECHACERTIFICADO < @FechaFinal))  ORDER BY CONTRATOS.FECHACERTIFICADO, CONTRATOS.FechaVisado "
        cmd2 = New SqlCommand(SQL, cn)
        cmd2.Parameters.AddWithValue("@FechaInicial", FechaVisadoInicial)
        cmd2.Parameters.AddWithValue("@FechaFinal", FechaVisadoFinal)
        Dt.Load(cmd2.ExecuteReader)


        ' error1 means "include this contract". It starts True and is cleared only for an
        ' intercolegial contract whose provincia differs, ignoring case, from G_ProvinciaColegio.
        ' Such a contract yields a notice in the error list but no record, and it is not counted
        ' in cuantasLineas.
        For Each DRx As DataRow In Dt.Rows
            error1 = True
            linea = ""
            contrato = DRx("CodExpediente")
            If IsDBNull(DRx("Intercolegial")) = False Then
                If DRx("Intercolegial") <> 0 Then
                    If UCase(DRx("provincia")) <> UCase(G_ProvinciaColegio) Then
                        error1 = False
                        ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                        LineasErrores(UBound(LineasErrores)) = "INTERCOLEGIAL " & contrato & " NO será comunicado"
                        hayerrores = True
                    End If
                End If
            End If
            If error1 = True Then

                ' From here on, contrato holds the padded 12-character code, so every later error
                ' message shows the code in that form.
                contrato = PonerrellenocadIzq(DRx("CodExpediente"), 12, " ")
                linea = linea & PonerrellenocadIzq(DRx("CodExpediente"), 12, " ")

                ' A missing or non-date visado leaves 10 spaces so the record keeps its width. The
                ' same value is saved as fechareferencia and written again near the end of the
                ' record.
                fecvisado = Space(10)
                If IsDBNull(DRx("fechavisado")) = False Then
                    If IsDate(DRx("fechavisado")) = True Then
                        fecvisado = Format(DRx("fechavisado"), "dd/MM/yyyy")
                    End If
                End If
                fechareferencia = fecvisado
                linea = linea & fecvisado
                If Trim(fecvisado) = "" Then
                    ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                    LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta la Fecha de VISADO (campo obligatorio)"
                    hayerrores = True
                End If

                ' linea de fechas de referencia

                fecvisado = Space(10)
                ' The certificate date is optional; when it is missing, a blank 10-character field
                ' is written with no error.
                If IsDBNull(DRx("FECHACERTIFICADO")) = False Then
                    If IsDate(DRx("FECHACERTIFICADO")) = True Then
                        fecvisado = Format(DRx("FECHACERTIFICADO"), "dd/MM/yyyy")
                    End If
                End If

                linea = linea & fecvisado

                ' A constant 19-character block of flags and padding. Together with the code and
                ' the two dates it brings the record to 51 characters.
                linea = linea & "S" & "NNNNN" & Space(12) & "N"


                ' Promoter fields start as blanks of the exact widths written into the record
                ' below, so a missing value or a skipped lookup still keeps the layout.
                localidad = Space(150)
                provincia = Space(50)
                municipio = Space(50)
                direccion = Space(50)
                cp = Space(5)
                telefono = Space(9)
                cif = Space(9)

                ' The promoter lookup runs only when ClasePromotor is present and is not X, E or
                ' H; otherwise the blank defaults are written. If several owners are returned,
                ' each row overwrites the fields, so the last row's values win. A missing field on
                ' any row logs its own message and leaves the previous value in place.
                If IsDBNull(DRx("ClasePromotor")) = False Then
                    If DRx("ClasePromotor") <> "X" And DRx("ClasePromotor") <> "E" And DRx("ClasePromotor") <> "H" Then
                        SQL = "select * from CONTRATADOPOR,PROPIETARIOS where PROPIETARIOS.CodPropietario=CONTRATADOPOR.CPorPropietario and CONTRATADOPOR.CPorContrato=@NContrato"
                        cmd4 = New SqlCommand
                        dtContratoscolegiados = New DataTable
                        cmd4 = New SqlCommand(SQL, cn)
                        cmd4.Parameters.AddWithValue("@NContrato", DRx("NContrato"))
                        dtContratoscolegiados.Load(cmd4.ExecuteReader)

                        For Each DR1 As DataRow In dtContratoscolegiados.Rows

                            If IsDBNull(DR1("cif")) = False Then
                                cif = PonerrellenocadIzq(DR1("cif"), 9, " ")
                                CCta = Strings.Left(cif, 1)
                                Select Case CCta
                                    Case "A", "B", "C", "D", "E", "F", "G", "H", "P", "Q", "S", "X"
                                    Case Else
                                        CCta = "X"
                                End Select
                            Else
                                ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                                LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta el CIF del Promotor (campo obligatorio)"
                                hayerrores = True
                            End If
                            If IsDBNull(DR1("nombre")) = False Then
                                localidad = PonerrellenocadIzq(DR1("nombre"), 150, " ")
                            Else
                                ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                                LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta Razon Social del promotor"
                                hayerrores = True
                            End If
                            If IsDBNull(DR1("direccion")) = False Then
                                direccion = PonerrellenocadIzq(DR1("direccion"), 50, " ")
                            Else
                                ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                                LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta direccion del promotor"
                                hayerrores = True

                            End If
                            ' Telephone is the only promoter field that may be missing without
                            ' logging an error.
                            If IsDBNull(DR1("telefono")) = False Then
                                telefono = PonerrellenocadIzq(DR1("telefono"), 9, " ")
                            Else
                                telefono = Space(9)
                            End If

                            If IsDBNull(DR1("cp")) = False Then
                                cp = PonerrellenocadIzq(DR1("cp"), 5, " ")

                            Else
                                ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                                LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta el codigo postal del  promotor(campo obligatorio)"
                                hayerrores = True
                            End If

                            If IsDBNull(DR1("municipio")) = False Then
                                municipio = PonerrellenocadIzq(DR1("municipio"), 50, " ")
                            Else
                                ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                                LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta el municipio del  promotor"
                                hayerrores = True
                            End If
                            If IsDBNull(DR1("provincia")) = False Then
                                provincia = PonerrellenocadIzq(DR1("provincia"), 50, " ")
                            Else
                                ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                                LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta la provincia del  promotor"
                                hayerrores = True
                            End If
                        Next
                        dtContratoscolegiados = Nothing
                        cmd4 = Nothing


                    End If
                End If

                ' Promoter block of 334 characters: nombre (held in localidad) 150, telefono 9,
                ' cif 9, 2 blanks, direccion 50, 8 blanks, cp 5, municipio 50, provincia 50 and a
                ' closing S. The record now reaches 385 characters.
                linea = linea & localidad & telefono & cif & Space(2) & direccion & Space(4) & Space(2) & Space(2) & cp & municipio & provincia & "S"

                ' Works block: CL, Emplazamiento 50, 8 blanks, the works CP 5 (required),
                ' municipio 50 and RefAutor 50. The record ends at character 550.
                linea = linea & "CL"

                If IsDBNull(DRx("Emplazamiento")) = False Then
                    linea = linea & PonerrellenocadIzq(DRx("Emplazamiento"), 50, " ")
                Else
                    linea = linea & Space(50)
                End If
                linea = linea & Space(8)
                If IsDBNull(DRx("CodPos")) = False Then
                    linea = linea & PonerrellenocadIzq(DRx("CodPos"), 5, " ")
                Else
                    linea = linea & Space(5)
                    ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                    LineasErrores(UBound(LineasErrores)) = "Al contrato " & contrato & ",le falta el CP de la OBRA (campo obligatorio)"
                    hayerrores = True
                End If

                If IsDBNull(DRx("municipio")) = False Then
                    linea = linea & PonerrellenocadIzq(DRx("municipio"), 50, " ")
                Else
                    linea = linea & PonerrellenocadIzq(" ", 50, " ")
                End If
                If IsDBNull(DRx("RefAutor")) = False Then
                    linea = linea & PonerrellenocadIzq(DRx("RefAutor"), 50, " ")
                Else
                    linea = linea & Space(50)
                End If

                moduloO = Space(2)

                ' contadorIntervencion drives later checks. It must be above 0. Values 11 to 19
                ' also make TipoObra, Presupuesto and a nonzero surface mandatory, and 41 or 51
                ' also require a nonzero surface.
                Dim contadorIntervencion As Integer = 0
                If IsDBNull(DRx("TipoIntervencionProfesional")) = False Then
                    If IsNumeric(DRx("TipoIntervencionProfesional")) = True Then
                        contadorIntervencion = DRx("TipoIntervencionProfesional")
                        If contadorIntervencion > 0 Then
                            moduloO = PonerrellenocadIzq(DRx("TipoIntervencionProfesional"), 2, " ")
                        End If
                    End If
                End If
                ' Zero covers a null value, a non-numeric value and a stored 0. All three leave
                ' the 2-character field blank and are reported.
                If contadorIntervencion = 0 Then
                    ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                    LineasErrores(UBound(LineasErrores)) = "Error. Al contrato con " & contrato & ", Estadística - Tipo Intervención No válido"
                    hayerrores = True
                End If


                linea = linea & moduloO
                moduloO = Space(2)
                Dim contadorTipOB As Integer = 0
                If IsDBNull(DRx("TipoObra")) = False Then
                    If IsNumeric(DRx("TipoObra")) = True Then
                        contadorTipOB = DRx("TipoObra")
                        moduloO = PonerrellenocadIzq(DRx("TipoObra"), 2, " ")
                    End If
                End If

                If contadorIntervencion > 10 And contadorIntervencion < 20 Then
                    If contadorTipOB = 0 Then
                        ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                        LineasErrores(UBound(LineasErrores)) = "Error. Al contrato con " & contrato & ", Estadística - Tipo OBRA No válido"
                        hayerrores = True
                    End If
                End If

                linea = linea & moduloO

                moduloO = Space(2)
                Dim contadorDestino As Integer = 0
                If IsDBNull(DRx("DestinoPrincipal")) = False Then
                    If IsNumeric(DRx("DestinoPrincipal")) = True Then
                        contadorDestino = DRx("DestinoPrincipal")
                        moduloO = PonerrellenocadIzq(DRx("DestinoPrincipal"), 2, " ")
                    Else
                        ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                        LineasErrores(UBound(LineasErrores)) = "Error. Al contrato con " & contrato & ", Estadística - Destino Principal No válido"
                        hayerrores = True
                    End If
                End If
                ' Destino Principal is mandatory only when both intervención and obra are in
                ' 11-19. A non-numeric value is already reported above, so such a contract can log
                ' the same message twice.
                If contadorIntervencion > 10 And contadorIntervencion < 20 And contadorTipOB > 10 And contadorTipOB < 20 Then
                    If contadorDestino = 0 Then
                        ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                        LineasErrores(UBound(LineasErrores)) = "Error. Al contrato con " & contrato & ", Estadística - Destino Principal No válido"
                        hayerrores = True
                    End If
                End If
                linea = linea & moduloO

                ' The class written here is the contract's own ClasePromotor, upper-cased. An
                ' unrecognised or missing class is reported; the unrecognised value itself, or X
                ' when null, still goes into the 1-character field.
                CCta = "X"
                If IsDBNull(DRx("ClasePromotor")) = False Then
                    CCta = UCase(DRx("ClasePromotor"))
                    Select Case CCta
                        Case "A", "B", "C", "D", "E", "F", "G", "H", "P", "Q", "S", "X"

                        Case Else
                            ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                            LineasErrores(UBound(LineasErrores)) = "Error. Al contrato con " & contrato & ",le falta la  clase promotor"
                            hayerrores = True
                    End Select
                Else
                    ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                    LineasErrores(UBound(LineasErrores)) = "Error. Al contrato con " & contrato & ",le falta la  clase promotor"
                    hayerrores = True

                End If

                linea = linea & PonerrellenocadIzq(CCta, 1, " ")

                'NUMERO DE EDIFICIOS 

                moduloO = "1"
                ' At least one building is declared: a null, non-numeric or non-positive value
                ' writes 1. Null viviendas below write 0.
                If IsDBNull(DRx("NEdificios")) = False Then
                    If IsNumeric(DRx("NEdificios")) = True Then
                        If DRx("NEdificios") > 0 Then
                            moduloO = DRx("NEdificios")
                        End If
                    End If
                End If
                linea = linea & PonerrellenocadIzq("" & moduloO, 3, " ")

                'numero de viviendas

                moduloO = "0"
                If IsDBNull(DRx("NViviendas")) = False Then
                    moduloO = DRx("NViviendas")
                End If

                linea = linea & PonerrellenocadIzq("" & moduloO, 4, " ")

                Dim supertotal As Double
                Dim superdestvivienda As Double
                Dim superdestgaraje As Double
                Dim superdestotrosusos As Double
                Dim edifsobresuperficie As Double
                Dim Edifbajosuperficie As Double

                ' Each surface that is not numeric, including null, counts as 0.
                If IsNumeric(DRx("SuperTotal")) = True Then
                    supertotal = DRx("SuperTotal")
                Else
                    supertotal = 0
                End If

                If IsNumeric(DRx("SuperDestVivienda")) = True Then
                    superdestvivienda = DRx("SuperDestVivienda")
                Else
                    superdestvivienda = 0
                End If

                If IsNumeric(DRx("SuperDestGaraje")) = True Then
                    superdestgaraje = DRx("SuperDestGaraje")
                Else
                    superdestgaraje = 0
                End If

                If IsNumeric(DRx("SuperDestOtrosUsos")) = True Then
                    superdestotrosusos = DRx("SuperDestOtrosUsos")
                Else
                    superdestotrosusos = 0
                End If

                If IsNumeric(DRx("EdifSobreSuperficie")) = True Then
                    edifsobresuperficie = DRx("EdifSobreSuperficie")
                Else
                    edifsobresuperficie = 0
                End If

                If IsNumeric(DRx("EdifBajoSuperficie")) = True Then
                    Edifbajosuperficie = DRx("EdifBajoSuperficie")
                Else
                    Edifbajosuperficie = 0
                End If

                moduloO = "ok"
                ' A zero total surface is an error only for intervención 11-19, 41 or 51.
                If supertotal = 0 Then
                    If contadorIntervencion > 10 And contadorIntervencion < 20 Then
                        moduloO = "fallo"
                    End If
                    If contadorIntervencion = 41 Or contadorIntervencion = 51 Then
                        moduloO = "fallo"
                    End If
                End If
                If moduloO = "fallo" Then
                    ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                    LineasErrores(UBound(LineasErrores)) = "Error. EL contrato " & contrato & ", La superficie no puede ser CERO"
                    hayerrores = True
                End If


                ED = supertotal - superdestvivienda - superdestgaraje - superdestotrosusos
                If ED < 0 Then ED = ED * (-1)
                ' Each partial surface is rounded to a whole number through Format "0", and the
                ' total is rebuilt as their sum, so the four 6-character fields always agree. For
                ' example, 100.4, 20.6 and 0 become 100, 21 and 0 with a written total of 121,
                ' whatever SuperTotal held.
                superdestvivienda = Format(superdestvivienda, "0")
                superdestgaraje = Format(superdestgaraje, "0")
                superdestotrosusos = Format(superdestotrosusos, "0")
                supertotal = superdestvivienda + superdestgaraje + superdestotrosusos
                supertotal = Format(supertotal, "0")
                linea = linea & PonerrellenocadIzq(supertotal, 6, " ") & PonerrellenocadIzq(superdestvivienda, 6, " ") & PonerrellenocadIzq(superdestgaraje, 6, " ") & PonerrellenocadIzq(superdestotrosusos, 6, " ")

                ' Above- and below-ground surfaces are kept only if they add up to within 2 of the
                ' rebuilt total; otherwise the whole total is put above ground. For example, a
                ' total of 121 with 100 above and 15 below differs by 6, so 121 and 0 are written,
                ' while 100 and 19 (difference 2) would be kept.
                ED = supertotal - edifsobresuperficie - Edifbajosuperficie
                If ED < 0 Then ED = ED * (-1)
                If ED > 2 Then
                    edifsobresuperficie = supertotal
                    Edifbajosuperficie = 0
                End If

                edifsobresuperficie = Format(edifsobresuperficie, "0")
                Edifbajosuperficie = Format(Edifbajosuperficie, "0")
                Dim PRESU_MIIL As Long = 0

                If IsNumeric(DRx("Presupuesto")) = True Then
                    PRESU_MIIL = DRx("Presupuesto")
                End If

                ' Presupuesto is written twice: here as PRESU_MIIL in 9 characters, and at the
                ' very end of the record formatted straight from the column.
                If contadorIntervencion > 10 And contadorIntervencion < 20 Then
                    If PRESU_MIIL = 0 Then
                        ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                        LineasErrores(UBound(LineasErrores)) = "Error. EL contrato " & contrato & ", El Presupuesto no puede ser CERO"
                        hayerrores = True
                    End If
                End If

                codE = Format(PRESU_MIIL, "0")

                linea = linea & PonerrellenocadIzq(codE, 9, " ")

                ' Plantas above ground are at least 1, and a stored 0 becomes 1. Plantas below
                ' ground default to 0.
                moduloO = "1"
                If IsNumeric(DRx("EdifSobreNPlantas")) = True Then
                    moduloO = DRx("EdifSobreNPlantas")
                End If
                If moduloO = "0" Then moduloO = "1"
                linea = linea & PonerrellenocadIzq(moduloO, 3, " ") & PonerrellenocadIzq(edifsobresuperficie, 6, " ")
                moduloO = "0"
                If IsNumeric(DRx("EdifBajoNPlantas")) = True Then
                    moduloO = DRx("EdifBajoNPlantas")
                End If
                linea = linea & PonerrellenocadIzq(moduloO, 3, " ") & PonerrellenocadIzq(Edifbajosuperficie, 6, " ")

                moduloO = ""
                ' Height is rounded to a whole number; a null height passes an empty string to the
                ' 3-character field.
                If IsDBNull(DRx("EdifSobreAltura")) = False Then
                    moduloO = Math.Round(DRx("EdifSobreAltura"))
                End If
                linea = linea & PonerrellenocadIzq(moduloO, 3, " ")

                moduloO = "N"
                If IsDBNull(DRx("EdifEntreMedianeras")) = False Then
                    If DRx("EdifEntreMedianeras") Then
                        moduloO = "S"
                    End If

                End If
                linea = linea & moduloO

                ' A pair of one-hot flags: SN when EdifEntreMasUnLado is false or null, NS when it
                ' is true.
                moduloO = "SN"
                If IsDBNull(DRx("EdifEntreMasUnLado")) = False Then
                    If DRx("EdifEntreMasUnLado") Then
                        moduloO = "NS"
                    End If
                End If
                linea = linea & moduloO

                ' UsoEdificio, and NivelControl further down, each map to three positional S/N
                ' flags. An unrecognised or null value writes NNN.
                moduloO = "NNN"
                If IsDBNull(DRx("UsoEdificio")) = False Then
                    Select Case UCase(DRx("UsoEdificio"))
                        Case "VENTA"
                            moduloO = "SNN"
                        Case "ALQUILER"
                            moduloO = "NSN"
                        Case "AUTOUSO"
                            moduloO = "NNS"
                    End Select
                End If
                linea = linea & moduloO

                moduloO = "N"
                If IsDBNull(DRx("EstudioGeotecnico")) = False Then
                    If DRx("EstudioGeotecnico") Then
                        moduloO = "S"
                    End If
                End If
                linea = linea & moduloO

                moduloO = "N"
                If IsDBNull(DRx("ControlCalidad")) = False Then
                    If DRx("ControlCalidad") Then
                        moduloO = "S"
                    End If
                End If
                linea = linea & moduloO

                moduloO = "NNN"
                If IsDBNull(DRx("NivelControl")) = False Then
                    Select Case UCase(DRx("NivelControl"))
                        Case "REDUCIDO"
                            moduloO = "SNN"
                        Case "NORMAL"
                            moduloO = "NSN"
                        Case "ALTO"
                            moduloO = "NNS"
                    End Select
                End If
                linea = linea & moduloO
                ' VARIOS c cobro

                FichaU = "N"

                ' The collection flag comes from the contract, not the member, so all five member
                ' slots get the same value.
                If IsDBNull(DRx("C_GestionCobro")) = False Then
                    If DRx("C_GestionCobro") Then
                        FichaU = "S"
                    End If
                End If

                ' Every slot is reset for each contract. Members absent from this contract
                ' therefore write defaults, and every record has five slots per attribute.
                For nColegiado = 1 To 6
                    vari(1, nColegiado) = Space(50)
                    vari(2, nColegiado) = FichaU
                    vari(3, nColegiado) = "N"
                    vari(4, nColegiado) = "N"
                    vari(5, nColegiado) = "N"
                    vari(6, nColegiado) = Space(2)
                    vari(7, nColegiado) = Space(1)
                Next

                ' The counter starts at 1 and advances for every row read, so the first five
                ' members fill vari and each further row raises the message instead. Only members
                ' with porcentage above 0 are read.
                NumeroTotalocolegiados = 1
                SQL = "select conmusat,EjercicioLibreProfesion,sociedad,acreditado,fechanacimiento,sexo from CONTRATOSCOLEGIADOS,COLEGIADOS where porcentage>0 and CONTRATOSCOLEGIADOS.CCColegiado=COLEGIADOS.CColegiado and CONTRATOSCOLEGIADOS.CNContrato=@NContrato"
                cmd4 = New SqlCommand
                dtContratoscolegiados = New DataTable
                cmd4 = New SqlCommand(SQL, cn)
                cmd4.Parameters.AddWithValue("@NContrato", DRx("NContrato"))
                dtContratoscolegiados.Load(cmd4.ExecuteReader)
                For Each DR2 As DataRow In dtContratoscolegiados.Rows
                    If NumeroTotalocolegiados <= 5 Then
                        If IsDBNull(DR2("ConMusat")) = False Then
                            If DR2("ConMusat") Then vari(1, NumeroTotalocolegiados) = PonerrellenocadIzq("MUSAAT", 50, " ")
                        End If
                        ' The stored flag is inverted: a member in EjercicioLibreProfesion writes
                        ' N, any other value writes S, and null keeps the default N.
                        If IsDBNull(DR2("EjercicioLibreProfesion")) = False Then
                            If DR2("EjercicioLibreProfesion") Then
                                vari(3, NumeroTotalocolegiados) = "N"
                            Else
                                vari(3, NumeroTotalocolegiados) = "S"
                            End If
                        End If
                        If IsDBNull(DR2("Sociedad")) = False Then
                            If DR2("Sociedad") Then
                                vari(4, NumeroTotalocolegiados) = "S"
                            End If

                        End If
                        If IsDBNull(DR2("Acreditado")) = False Then
                            ' Only the exact text Acreditado sets S. Further down, Mujer and
                            ' Hombre map to M and V, and any other sex value leaves a blank.
                            If DR2("Acreditado") = "Acreditado" Then
                                vari(5, NumeroTotalocolegiados) = "S"
                            End If
                        End If
                        ' The age from F_Edad_en_Anios goes into 2 characters; a null birth date
                        ' leaves 2 blanks.
                        If IsDBNull(DR2("FechaNacimiento")) = False Then
                            edad = F_Edad_en_Anios(DR2("FechaNacimiento"))
                            vari(6, NumeroTotalocolegiados) = PonerrellenocadIzq(edad, 2, " ")
                        End If
                        If IsDBNull(DR2("Sexo")) = False Then
                            Select Case DR2("Sexo")
                                Case "Mujer"
                                    vari(7, NumeroTotalocolegiados) = "M"
                                Case "Hombre"
                                    vari(7, NumeroTotalocolegiados) = "V"
                            End Select
                        End If
                    Else
                        MsgBox("El número de colegiados del contrato: " & contrato & " excede el de presentación del disco, se comunicará a los 5 primeros.")
                    End If
                    NumeroTotalocolegiados = NumeroTotalocolegiados + 1
                Next
                dtContratoscolegiados = Nothing
                cmd4 = Nothing

                ' Member block: five 50-character insurer names (MUSAAT or blank), then 50 blanks,
                ' then five collection flags. The record now reaches 934 characters.
                linea = linea & vari(1, 1) & vari(1, 2) & vari(1, 3) & vari(1, 4) & vari(1, 5)
                linea = linea & Space(50) & vari(2, 1) & vari(2, 2) & vari(2, 3) & vari(2, 4) & vari(2, 5)


                'FIN DE VARIOS

                FichaU = "N"
                If IsDBNull(DRx("Tipo")) = False Then
                    If DRx("Tipo") = "Oficial" Then
                        FichaU = "S"
                    End If
                End If
                linea = linea & FichaU

                ' The remaining attributes are grouped by attribute, each listing slots 1 to 5.
                ' That is three sets of 5 one-character flags, 5 two-character ages and 5 sex
                ' letters, 30 characters in all, ending at character 965.
                For Ncol = 3 To 7
                    linea = linea & vari(Ncol, 1) & vari(Ncol, 2) & vari(Ncol, 3) & vari(Ncol, 4) & vari(Ncol, 5)
                Next


                FichaU = ""
                If IsDBNull(DRx("ecodigobarras")) = False Then
                    If DRx("ecodigobarras") <> "" Then
                        FichaU = DRx("ecodigobarras")
                    End If
                End If
                ' An empty or null ecodigobarras writes a blank 12-character field.
                linea = linea & PonerrellenocadIzq(FichaU, 12, " ")



                ' The municipality code comes from PUEBLOS, matched on both CP and población, with
                ' quotes doubled inside the values. A result of "NULL" falls back to 000, and a
                ' longer code is cut to three characters. When CodPos is null the lookup is
                ' skipped and 000 is written, since the missing CP was already reported.
                cod = "000"
                If IsDBNull(DRx("CodPos")) = False Then
                    cod = LanzarSQL_String("SELECT codigo_municipio FROM PUEBLOS WHERE CP = '" & Replace(DRx("CodPos"), "'", "''") & "'" & "  AND POBLACION='" & Replace("" & DRx("Municipio"), "'", "''") & "'", "cn")

                    If cod <> "NULL" Then
                        cod = Mid(cod, 1, 3)
                    Else
                        cod = "000"
                    End If
                End If

                ' Only a result shorter than three characters can reach this check, because longer
                ' ones were cut above.
                If Len(cod) <> 3 Then
                    ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                    LineasErrores(UBound(LineasErrores)) = contrato & " Codigo de municipio incorrecto (esperados 3 dígitos) CP: " & DRx("CodPos") & " CODIGO ASIGNADO: " & cod
                    hayerrores = True
                End If

                cod = PonerrellenocadIzq(cod, 3, " ")
                linea = linea & cod

                ' The visado date is repeated here as the reference date. It is followed by the
                ' ejecucion digit (only 1, 2 or 3, otherwise a blank) and the budget, which
                ' complete the 1000 characters.
                linea = linea & fechareferencia


                moduloO = Space(1)

                If IsNumeric(DRx("ejecucion")) = True Then
                    If DRx("ejecucion") = 1 Or DRx("ejecucion") = 2 Or DRx("ejecucion") = 3 Then
                        moduloO = DRx("ejecucion")
                    End If
                End If
                linea = linea & moduloO

                moduloO = "0"
                If IsDBNull(DRx("Presupuesto")) = False Then
                    moduloO = Format(DRx("Presupuesto"), "0")
                End If
                linea = linea & PonerrellenocadIzq(moduloO, 9, " ")

                ' The widths written above add up to 1000. A different length is reported, but the
                ' record is still kept.
                If Len(linea) <> 1000 Then
                    ReDim Preserve LineasErrores(UBound(LineasErrores) + 1)
                    LineasErrores(UBound(LineasErrores)) = contrato & " - Longitud linea erronea: " & Len(linea)
                    hayerrores = True
                End If

                ReDim Preserve Lineas(UBound(Lineas) + 1)
                Lineas(UBound(Lineas)) = linea

                cuantasLineas = cuantasLineas + 1
            End If
        Next


        Dt = Nothing
        cmd2 = Nothing

        ' The Variables table keeps the last exported range, and contrato is reused here as a
        ' scratch string. When G_FechaServidor_S compares greater than the stored
        ' FechaDiscoConsejoFinal, both bounds are overwritten with the pickers' dates; otherwise
        ' they stay as they are. If the stored value is missing or not a date, both names are
        ' inserted as new rows.
        contrato = LanzarSQL_String("Select vvalorf from Variables where vnombre='FechaDiscoConsejoFinal'", "cn")

        If IsDate(contrato) = True Then
            If G_FechaServidor_S > contrato Then
                contrato = Format(DateTimePicker1.Value, "dd/MM/yyyy")
                SQL = "UPDATE   variables SET vvalorf='" & contrato & "' where vnombre='FechaDiscoConsejoInicial'"
                LanzarSQL(SQL, "cn")
                contrato = Format(DateTimePicker2.Value, "dd/MM/yyyy")
                SQL = "UPDATE   variables SET vvalorf='" & contrato & "' where vnombre='FechaDiscoConsejoFinal'"
                LanzarSQL(SQL, "cn")
            End If
        Else
            contrato = Format(DateTimePicker1.Value, "dd/MM/yyyy")
            SQL = "INSERT INTO variables (vvalorf,vnombre) VALUES ('" & contrato & "' ,'FechaDiscoConsejoInicial')"
            LanzarSQL(SQL, "cn")
            contrato = Format(DateTimePicker2.Value, "dd/MM/yyyy")
            SQL = "INSERT INTO variables (vvalorf,vnombre) VALUES ('" & contrato & "' ,'FechaDiscoConsejoFinal')"
            LanzarSQL(SQL, "cn")
        End If

        ' Files are written only when they hold more than the placeholder entry, so a run with no
        ' records creates no disc file.
        If LineasErrores.Count > 1 Then F_VolcadoValores(FicheroError, LineasErrores, OpenMode.Output, 0)
        If Lineas.Count > 1 Then F_VolcadoValores(fichSal, Lineas, OpenMode.Output, 1)


        ' hayerrores is set together with every message, including intercolegial notices, so one
        ' such contract alone leads here. The error file and the folder are then opened with their
        ' default programs.
        If hayerrores = True Then
            MsgBox("Proceso Finalizado: Vea los Errores encontrados en el disco (DiscoConsejoError.txt)" & vbCrLf & "Procesadas " & cuantasLineas & " lineas", MsgBoxStyle.YesNo, "Error de creacion de disco")
            Process.Start(FicheroError)
            Process.Start(carpetaHistoricos)
        Else
            ' With no errors, any error file left from an earlier run is removed; File.Delete does
            ' not fail when the file is absent.
            If cuantasLineas > 0 Then
                System.IO.File.Delete(FicheroError)
                MsgBox("Proceso Finalizado Correctamente" & vbCrLf & "Procesadas " & cuantasLineas & " lineas")
                Process.Start(carpetaHistoricos)
            Else
                System.IO.File.Delete(FicheroError)
                MsgBox("Ninguna linea procesada")
            End If

        End If

        Me.Cursor = Cursors.Default
    End Sub

End Class

' Lets a user list, create and delete registration rows in the DORTENO_REGISTROS table for one
' contract. CargarGridDorteno loads the contract's rows into GridDorteno and stores the contract
' number in L_ncontrato, which the create and delete handlers later reuse to reload the grid. On
' load, the form fills its lookup combos and defaults from shared globals and from the fCONTRATOS
' instance held in formcontratos. cmdNuevo is gated by L_ContratoVisado and runs
' DortenoCrearVisado_v2. That method reads the contract's members, statistics and owners, builds
' one row per member and owner from that data plus the form's inputs, and saves each row through a
' SqlDataAdapter. All queries run on the shared connection cn.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Globalization
Public Class Dorteno

    ''' <summary>
    ''' Source of the contract dates: the load handler reads FechaCertificado, and
    ''' DortenoCrearVisado_v2 reads FechaContrato and FechaVisado from this instance's text boxes,
    ''' so its values decide the default final-work date and whether creation may go ahead.
    ''' </summary>
    Public formcontratos As New fCONTRATOS
    ''' <summary>
    ''' Contract number, set only by CargarGridDorteno; cmdNuevo and the delete handler reuse it, so
    ''' it stays 0 until the grid has been loaded once.
    ''' </summary>
    Private L_ncontrato As Long

    ''' <summary>
    ''' Appends every DORTENO_REGISTROS row of the contract to GridDorteno without clearing it
    ''' first, so callers that reload must call Rows.Clear beforehand, as the create and delete
    ''' paths do.
    ''' </summary>
    Public Sub CargarGridDorteno(ncontrato As Long)
        Dim tabla As New DataTable
        Try
            L_ncontrato = ncontrato
            ' Sorting by ZUR_CLAVE descending puts the highest key, normally the latest row
            ' created, at the top of the grid.
            Dim consulta As String = "SELECT * FROM DORTENO_REGISTROS WHERE ZUR_ncontrato= " & ncontrato & " Order by ZUR_CLAVE DESC"
            Dim cmd As New SqlCommand(consulta, cn)
            tabla = New DataTable
            tabla.Load(cmd.ExecuteReader())
            tabla.TableName = "TABLALECTURA"
            Dim registro As DataRow
            For Each registro In tabla.Rows
                ' The thirteen values must follow the grid's column order; column 0 holds
                ' ZUR_clave, which the delete handler reads back as the key to remove.
                Me.GridDorteno.Rows.Add(registro.Item("ZUR_clave"), registro.Item("DATA_FITXER"), registro.Item("VOR_T"),
                                       registro.Item("CColegiadoOficial"), registro.Item("COLE_NOM"), registro.Item("COLE_PAR"),
                                       registro.Item("PROM_NIF"), registro.Item("PROM_NOM"), registro.Item("CFO_DATA"),
                                       registro.Item("CFO_PER"), registro.Item("REN_DATA"), registro.Item("REN_PER"),
                                       registro.Item("SIN_DATA"))
            Next
            ' Only the local references are dropped here; the reader is consumed by Load and the
            ' rows already copied into the grid remain.
            tabla = Nothing
            cmd = Nothing
            GridDorteno.RowHeadersWidth = 20
        Catch ex As Exception
            ' Any failure is only logged, with the flag False, and is not rethrown, so the grid
            ' can be left partly filled.
            AlmacenarERROR("Incidencia-XX", ex.Message, "AB_Dorteno_Contratos - CargarGridDorteno", False)
        End Try
    End Sub

    Private Sub AB_Dorteno_Contratos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabla As New DataTable
        Try
            ' Rows with an empty CODIGO are skipped, and the list is ordered by province name
            ' rather than by code.
            Dim consulta As String = "Select * from MINORACIONES WHERE CODIGO<>'' order by provincia"
            Dim cmd As New SqlCommand(consulta, cn)
            tabla = New DataTable
            tabla.Load(cmd.ExecuteReader())
            tabla.TableName = "TABLALECTURA"
            Dim registro As DataRow
            For Each registro In tabla.Rows
                ' Each item reads "CODE - Province"; only the first two characters of the chosen
                ' text are later saved as COLEG_CZ.
                cmbDemarcacionVisado.Items.Add(registro.Item("CODIGO") & " - " & registro.Item("Provincia"))
            Next
            tabla = Nothing
            cmd = Nothing
            ' Both combo and colegio box default to the college's own province; for Alicante the
            ' text is fixed as "A - ALICANTE", whose first two characters "A " (letter plus space)
            ' become COLEG_VR and COLEG_CZ when saving.
            Select Case UCase(G_ProvinciaColegio)
                Case "ALICANTE"
                    cmbDemarcacionVisado.Text = "A - ALICANTE"
                    txtColegioVisado.Text = "A - ALICANTE"
                Case Else
                    ' For other provinces the text is built as prefix, " - ", province, matching
                    ' the combo item format so the two-character slice at save time yields the
                    ' prefix.
                    cmbDemarcacionVisado.Text = G_ProvinciaColegio_Prefijo & " - " & G_ProvinciaColegio
                    txtColegioVisado.Text = G_ProvinciaColegio_Prefijo & " - " & G_ProvinciaColegio
            End Select

            ' Only the first letter of the chosen text is saved, as VOR_T, so the default "A-Alta"
            ' stores "A" and each added item begins with a distinct letter.
            cmbTipoGestion.Items.Add("A-Alta")
            cmbTipoGestion.Text = "A-Alta"
            cmbTipoGestion.Items.Add("M-Modificación")
            cmbTipoGestion.Items.Add("F-Final de obra")
            cmbTipoGestion.Items.Add("R-Renuncia")
            cmbTipoGestion.Items.Add("X-Anulación")
            cmbTipoGestion.Items.Add("S-Siniestro")
            ' The first letter, T or P, is saved as CFO_TP; no default is set, and an empty choice
            ' leaves CFO_TP unset.
            cmbTipoCertificado.Items.Add("T-Total")
            cmbTipoCertificado.Items.Add("P-Parcial")

            ' Only a parseable certificate date is copied, reformatted as dd/MM/yyyy with the
            ' es-ES culture so that the save step's fixed character positions 1-2, 4-5 and 7-10
            ' pick out day, month and year.
            If IsDate(formcontratos.FechaCertificado.Text) Then
                Dim fecha As Date = formcontratos.FechaCertificado.Text
                txtFechaFinalObra.Text = fecha.ToString("dd/MM/yyyy", CultureInfo.CreateSpecificCulture("es-ES"))
            End If
            ' Takes characters 4-5 and 7-10 of G_FechaServidor_S; if that string is in dd/mm/aaaa
            ' form this gives month and year as six characters, which is the length the save step
            ' requires for DATA_FITXER.
            txtDataFitxer.Text = Mid(G_FechaServidor_S, 4, 2) & Mid(G_FechaServidor_S, 7, 4)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "AB_Dorteno_Contratos - AB_Dorteno_Contratos_Load", False)
        End Try
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Warns when the renuncia date is not exactly ten characters of a valid date; it only shows a
    ''' message and keeps the text, which the save step still slices by position.
    ''' </summary>
    Private Sub txtFecha_Renuncia_LostFocus(sender As Object, e As EventArgs) Handles txtFecha_Renuncia.LostFocus
        Dim DateOK As Boolean = True
        If Not IsDate(txtFecha_Renuncia.Text) Then
            DateOK = False
        End If
        ' IsDate alone would accept forms such as d/m/aaaa, but those shift the fixed positions
        ' used to build REN_DATA, hence the length check; an empty box fails both checks and also
        ' triggers the warning.
        If Not Len(txtFecha_Renuncia.Text) = 10 Then
            DateOK = False
        End If
        If Not DateOK Then
            MsgBox("¡La Fecha Renuncia no es válida!, Repásela." & vbNewLine & "Formato válido (dd/mm/aaaa)", vbExclamation)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the renuncia check, applied to the siniestro date that becomes SIN_DATA.
    ''' </summary>
    Private Sub txtFechaSiniestro_LostFocus(sender As Object, e As EventArgs) Handles txtFechaSiniestro.LostFocus
        Dim DateOK As Boolean = True
        If Not IsDate(txtFechaSiniestro.Text) Then
            DateOK = False
        End If
        If Not Len(txtFechaSiniestro.Text) = 10 Then
            DateOK = False
        End If
        If Not DateOK Then
            MsgBox("¡La Fecha Siniestro no es válida!, Repásela." & vbNewLine & "Formato válido (dd/mm/aaaa)", vbExclamation)
        End If
    End Sub

    ''' <summary>
    ''' Creation is allowed only while this is True; nothing in this class sets it, so it stays
    ''' False unless set through this public field.
    ''' </summary>
    Public L_ContratoVisado As Boolean = False

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        If L_ContratoVisado Then
            ' Uses the contract number stored by the last CargarGridDorteno call.
            DortenoCrearVisado_v2(L_ncontrato)
        Else
            MsgBox("Contrato NO VISADO, no se puede registrar en CATALANA OCCIDENTE", vbInformation, "Registrar CATALANA OCCIDENTE")
        End If
    End Sub


    ''' <summary>
    ''' Builds one DORTENO_REGISTROS row per contract member and per owner, using the contract,
    ''' statistics and owner data plus the values typed on this form.
    ''' </summary>
    Private Sub DortenoCrearVisado_v2(codContrato As Long)
        Dim tabla As New DataTable
        Dim tablaOK As New DataTable
        Dim ColegiadosTABLAcontrato As New DataTable
        Dim consulta As String
        Dim cmd, cmd2 As SqlCommand
        Dim data_Adapter As New SqlDataAdapter
        Dim dataset As New DataSet
        Dim message As String = ""
        Dim GrabadoCorrecto As Boolean = False
        Dim YaExiste As Boolean = False
        Dim comentarioMensaje As String
        Dim codColegiado As Long
        Dim codCOLEGIADOOFICIAL As String
        Dim cif As String
        Dim nombre As String

        Try

            ' Only for the Alicante college: contracts dated before a fixed cutoff ask for
            ' confirmation, because their registration line may already exist; Cancel stops, OK
            ' continues.
            Select Case UCase(G_ProvinciaColegio)
                Case "ALICANTE"
                    If IsDate(formcontratos.FechaContrato.Text) Then
                        Dim fechaCompara As Date = CDate(formcontratos.FechaContrato.Text)
                        ' The text date is compared with a string literal, relying on implicit
                        ' conversion of that literal to a Date under the current culture.
                        If fechaCompara < "01/07/2015" Then
                            If MsgBoxResult.Cancel = MsgBox("¡¡¡¡¡ Atención !!!!, este contrato es anterior a la entrada de galvaTor, probablemente la línea  de ALTA en Catalana Occidente ya se creó con SICA. NO SE DEBE VOLVER A DAR DE ALTA." & vbNewLine &
                                                            "¿Desea continuar CREANDO la línea  de todas formas?", vbOKCancel) Then
                                Exit Sub
                            End If
                        End If
                    End If
            End Select

            ' A contract without a parseable visado date is rejected before any query runs, since
            ' VOR_DATA is built from that date.
            If Not IsDate(formcontratos.FechaVisado.Text) Then
                MsgBox("El contrato no tiene FECHA DE VISADO")
                Exit Sub
            End If

            '---Verificamos si ya se creo previamente.
            consulta = "Select * from DORTENO_REGISTROS WHERE ZUR_ncontrato=" & codContrato
            cmd = New SqlCommand(consulta, cn)
            tablaOK = New DataTable
            tablaOK.Load(cmd.ExecuteReader())
            tablaOK.TableName = "TABLALECTURA2"
            If tablaOK.Rows.Count > 0 Then
                YaExiste = True
            End If
            tablaOK = Nothing
            cmd = Nothing

            '-----Coshe llegir els colegiats del contracte
            Dim sqlcon1, sqlcon2, sqlcon3, sqlcon4, sqlcon5 As String
            ' Each contract member gets one row here, with cparcial and pparcial fixed at '0'.
            ' Rows with SOCIEDAD = 1 are left out of this branch. Members without a
            ' COLEGIADOS_DORTENO row drop out of every branch, because all the joins are inner
            ' joins.
            sqlcon1 = "SELECT CCCOLEGIADO,Porcentage as pTotal, '0' as cparcial,'0' as pparcial,"
            ' The three-table FROM with WHERE equalities acts as inner joins between contract
            ' members, colegiados and COLEGIADOS_DORTENO.
            sqlcon2 = " nombre, colegiados.ccolegiadooficial, Sociedad, dni,conmusat, musaatplus, COLEGIADOS_DORTENO.* FROM CONTRATOSCOLEGIADOS,colegiados,COLEGIADOS_DORTENO"
            sqlcon3 = " WHERE  SOCIEDAD<>1  AND cccolegiado=COLEGIADOS.ccolegiado and  COLEGIADOS.CCOLEGIADO=COLEGIADOS_DORTENO.CCOLEGIADO and CNCONTRATO="
            ' The numeric contract number is concatenated straight into the SQL text through
            ' implicit conversion to String.
            sqlcon4 = codContrato
            ' Five more branches, one per sub-member slot 1 to 5: each yields a row per filled
            ' slot, with name, DNI and COLEGIADOS_DORTENO data of the slot's member, and cparcial
            ' and pparcial taken from that slot's code and percentage; these branches do not
            ' filter on SOCIEDAD.
            sqlcon5 = " UNION " &
                      " SELECT CCCOLEGIADO,Porcentage as pTotal, ccolegiado1 as cparcial,cporcentaje1 as pparcial," &
                      " nombre, colegiados.ccolegiadooficial, Sociedad, dni,conmusat, musaatplus, COLEGIADOS_DORTENO.* FROM CONTRATOSCOLEGIADOS,colegiados,COLEGIADOS_DORTENO" &
                      " WHERE ccolegiado1=COLEGIADOS.ccolegiado and  ccolegiado1=COLEGIADOS_DORTENO.CCOLEGIADO and CNCONTRATO=" & codContrato &
                      " UNION" &
                      " SELECT CCCOLEGIADO,Porcentage as pTotal, ccolegiado2 as cparcial,cporcentaje2 as pparcial," &
                      " nombre, colegiados.ccolegiadooficial, Sociedad, dni,conmusat, musaatplus, COLEGIADOS_DORTENO.* FROM CONTRATOSCOLEGIADOS,colegiados,COLEGIADOS_DORTENO" &
                      " WHERE ccolegiado2=COLEGIADOS.ccolegiado and  ccolegiado2=COLEGIADOS_DORTENO.CCOLEGIADO and CNCONTRATO=" & codContrato &
                      " UNION" &
                      " SELECT CCCOLEGIADO,Porcentage as pTotal, ccolegiado3 as cparcial,cporcentaje3 as pparcial," &
                      " nombre, colegiados.ccolegiadooficial, Sociedad, dni,conmusat, musaatplus, COLEGIADOS_DORTENO.* FROM CONTRATOSCOLEGIADOS,colegiados,COLEGIADOS_DORTENO" &
                      " WHERE ccolegiado3=COLEGIADOS.ccolegiado and  ccolegiado3=COLEGIADOS_DORTENO.CCOLEGIADO and CNCONTRATO=" & codContrato &
                      " UNION" &
                      " SELECT CCCOLEGIADO,Porcentage as pTotal, ccolegiado4 as cparcial,cporcentaje4 as pparcial," &
                      " nombre, colegiados.ccolegiadooficial, Sociedad, dni,conmusat, musaatplus, COLEGIADOS_DORTENO.* FROM CONTRATOSCOLEGIADOS,colegiados,COLEGIADOS_DORTENO" &
                      " WHERE ccolegiado4=COLEGIADOS.ccolegiado and  ccolegiado4=COLEGIADOS_DORTENO.CCOLEGIADO and CNCONTRATO=" & codContrato &
                      " UNION" &
                      " SELECT CCCOLEGIADO,Porcentage as pTotal, ccolegiado5 as cparcial,cporcentaje5 as pparcial," &
                      " nombre, colegiados.ccolegiadooficial, Sociedad, dni,conmusat, musaatplus, COLEGIADOS_DORTENO.* FROM CONTRATOSCOLEGIADOS,colegiados,COLEGIADOS_DORTENO" &
                      " WHERE ccolegiado5=COLEGIADOS.ccolegiado and  ccolegiado5=COLEGIADOS_DORTENO.CCOLEGIADO and CNCONTRATO=" & codContrato


            ' UNION drops rows that are identical across branches, so the same member appearing
            ' twice with the same values produces a single row.
            consulta = sqlcon1 & sqlcon2 & sqlcon3 & sqlcon4 & sqlcon5

            cmd2 = New SqlCommand(consulta, cn)
            ColegiadosTABLAcontrato = New DataTable
            ColegiadosTABLAcontrato.Load(cmd2.ExecuteReader())
            ColegiadosTABLAcontrato.TableName = "COLEGIADOS"
            ' With no member rows, nothing is written and only the warning in the Else branch is
            ' shown.
            If ColegiadosTABLAcontrato.Rows.Count > 0 Then
                Dim valorSINO As Boolean = False
                ' When rows already exist the user confirms; Cancel sets valorSINO, which skips
                ' filling and saving for every member in this run.
                If YaExiste Then '---hay ya hay un registro
                    comentarioMensaje = "¿Desea añadir OTRO registro para el contrato actual?"
                    If MsgBoxResult.Ok = MsgBox(comentarioMensaje, MsgBoxStyle.OkCancel) Then
                        valorSINO = False
                    Else
                        valorSINO = True
                    End If
                End If
                '------Recorremos los colegiados
                For Each reg_colegiado As DataRow In ColegiadosTABLAcontrato.Rows
                    Dim estePorCentage As Double
                    Dim porcentageCalculado As Double
                    Dim porcentageCalculadoTXT As String
                    ' For slot rows these values belong to the slot's member, because colegiados
                    ' was joined on the slot code.
                    codCOLEGIADOOFICIAL = reg_colegiado.Item("cColegiadoOficial")
                    nombre = reg_colegiado.Item("nombre")
                    cif = reg_colegiado.Item("dni")
                    ' The stored member code is the slot member when cparcial is non-zero,
                    ' otherwise the contract member; base-branch rows carry '0' and so always take
                    ' cccolegiado.
                    If reg_colegiado.Item("cparcial") <> 0 Then
                        codColegiado = reg_colegiado.Item("cparcial")
                    Else
                        codColegiado = reg_colegiado.Item("cccolegiado")
                    End If
                    '----------Si es sociedad ponemos el porcentaje de participación
                    '-----SOLO LO PONEMOS AQUI -----AFECTADO
                    If IsNumeric(reg_colegiado.Item("ptotal")) Then
                        estePorCentage = Math.Round(reg_colegiado.Item("ptotal"), 2)
                    End If
                    '---En porcentageCalculado ponemos participación colegiado
                    If reg_colegiado.Item("pparcial") <> 0 Then
                        porcentageCalculado = Math.Round(reg_colegiado.Item("pparcial"), 2)
                        porcentageCalculado = (porcentageCalculado * estePorCentage) / 100
                        porcentageCalculadoTXT = Format(porcentageCalculado, "####0.00")
                    Else
                        porcentageCalculado = Math.Round(reg_colegiado.Item("ptotal"), 2)
                        porcentageCalculadoTXT = Format(porcentageCalculado, "####0.00")
                    End If
                    Dim porcentageFinalTXT As String = porcentageCalculadoTXT
                    '----- PARTICIPACION decidir si es total
                    Dim consultaX As String
                    '---- Solo lo PONEMOS AQUI *****AFECTADO*****
                    consultaX = " SELECT ESTADISTICA.TipoIntervencionProfesional,ESTADISTICA.TipoObra,ESTADISTICA.DestinoPrincipal,ESTADISTICA.ClasePromotor, " &
                               " ESTADISTICA.NEdificios,ESTADISTICA.NViviendas,ESTADISTICA.SuperTotal,ESTADISTICA.SuperDestVivienda," &
                               "ESTADISTICA.SuperDestGaraje,  ESTADISTICA.SuperDestOtrosUsos, ESTADISTICA.EdifSobreNPlantas," &
                               " ESTADISTICA.EdifSobreSuperficie, ESTADISTICA.EdifSobreAltura,  ESTADISTICA.EdifBajoNPlantas," &
                               " ESTADISTICA.EdifBajoSuperficie, ESTADISTICA.EdifEntreMedianeras, ESTADISTICA.UsoEdificio," &
                               " ESTADISTICA.EstudioGeotecnico,  ESTADISTICA.ControlCalidad, ESTADISTICA.NivelControl, ESTADISTICA.E_EdificiosColindantes," &
                               " ESTADISTICA.REF_Catastral, " &
                               " CONTRATOS.Ncontrato, CONTRATOS.CodExpediente, CONTRATOS.CodVisado, CONTRATOS.Tipo, CONTRATOS.FechaVisado, CONTRATOS.Volumen," &
                               " CONTRATOS.Presupuesto, " &
                               " CONTRATOS.CNewVia, CONTRATOS.CNewDireccion, CONTRATOS.CNewNumero, CONTRATOS.CodPos, CONTRATOS.Cctp, CONTRATOS.Cvctp, " &
                               " PROPIETARIOS.*, contratos.municipio as conMunicipio, " &
                               " Propietarios.municipio as propMunicipio, " &
                               " Propietarios.cp as propcp " &
                               " FROM CONTRATOS, ESTADISTICA, CONTRATADOPOR, PROPIETARIOS " &
                               " WHERE NCONTRATO = " & codContrato & " AND NCONTRATO=ENCONTRATO AND NCONTRATO=CPORCONTRATO AND CPORPROPIETARIO=CODPROPIETARIO " & vbTab & vbTab
                    ' This query is repeated for every member row even though it depends only on
                    ' the contract.
                    cmd = New SqlCommand(consultaX, cn)
                    tabla = New DataTable
                    tabla.Load(cmd.ExecuteReader())
                    tabla.TableName = "TABLALECTURA"
                    consulta = "Select * from DORTENO_REGISTROS"
                    ' The whole DORTENO_REGISTROS table is filled into the dataset table "TABLA"
                    ' on each member pass; the adapter keeps that SELECT so the command builder
                    ' can derive insert and update commands from it.
                    data_Adapter = New SqlClient.SqlDataAdapter(consulta, cn)
                    data_Adapter.Fill(dataset, "TABLA")
                    ' The builder generates the INSERT and UPDATE from the adapter's SELECT, which
                    ' needs a key column to be returned by that query.
                    Dim cmdB As New SqlCommandBuilder(data_Adapter)
                    data_Adapter.InsertCommand = cmdB.GetInsertCommand
                    data_Adapter.UpdateCommand = cmdB.GetUpdateCommand

                    For Each reg As DataRow In tabla.Rows
                        ' The new row is attached to "TABLA" before valorSINO is checked, so every
                        ' owner row adds a row to the dataset.
                        Dim NuevaFila As DataRow = dataset.Tables("TABLA").Rows.Add
                        If valorSINO = False Then
                            ' The row links contract, member and owner: one saved row per member
                            ' and owner pair.
                            NuevaFila("Zur_ncontrato") = reg.Item("Ncontrato")
                            NuevaFila("Zur_CodColegiado") = codColegiado
                            NuevaFila("Zur_CodPropietario") = reg.Item("CodPropietario")
                            ' DATA_FITXER must be exactly six characters; otherwise only a warning
                            ' is shown, the field stays unset and the row can still be saved.
                            If Len(Trim(txtDataFitxer.Text)) = 6 Then
                                NuevaFila("DATA_FITXER") = Trim(txtDataFitxer.Text)
                            Else
                                MsgBox("La fecha para el fichero no es correcta, elimine este registro si se ha creado.", MsgBoxStyle.Critical)
                            End If
                            ' Both college codes are the first two characters of the form's texts,
                            ' e.g. "A - ALICANTE" gives "A ".
                            NuevaFila("COLEG_VR") = Strings.Left(txtColegioVisado.Text, 2)
                            NuevaFila("COLEG_CZ") = Strings.Left(cmbDemarcacionVisado.Text, 2)
                            ' VOR is "V" when either CCTP or CVCTP is true, otherwise "R"; null
                            ' values are treated as false.
                            Dim letraVor As String = "R"
                            If Not IsDBNull(reg.Item("CCTP")) Then
                                If reg.Item("CCTP") Then letraVor = "V"
                            End If
                            If Not IsDBNull(reg.Item("CVCTP")) Then
                                If reg.Item("CVCTP") Then letraVor = "V"
                            End If
                            NuevaFila("VOR") = letraVor
                            NuevaFila("VOR_T") = Strings.Left(cmbTipoGestion.Text, 1)
                            NuevaFila("CodExpediente") = reg.Item("CodExpediente")
                            NuevaFila("codvisado") = reg.Item("CodVisado")
                            ' Characters 1-2, 4-5 and 7-10 of the visado date's text form give
                            ' ddMMyyyy when that text reads dd/MM/yyyy.
                            NuevaFila("VOR_DATA") = Mid(reg.Item("FechaVisado"), 1, 2) & Mid(reg.Item("FechaVisado"), 4, 2) & Mid(reg.Item("FechaVisado"), 7, 4)
                            NuevaFila("cColegiadoOficial") = codCOLEGIADOOFICIAL
                            NuevaFila("COLE_NOM") = nombre
                            NuevaFila("COLE_PAR") = porcentageFinalTXT
                            NuevaFila("DNI") = cif
                            ' Street type and name are joined with a space and cut to 100
                            ' characters.
                            NuevaFila("OBR_ADR") = Strings.Left(reg.Item("CNewVia") & " " & reg.Item("CNewDireccion"), 100)
                            Dim nuevoNumero As String = ""
                            '----Comprobación de que es numérico el NÚMERO del OBRA
                            If Not IsNumeric(reg.Item("CnewNumero")) Then
                                MsgBox("No es un número válido el del emplazamiento: ", MsgBoxStyle.Information)
                                nuevoNumero = "0"
                            Else
                                ' Val drops leading zeros, so "0012" becomes "12".
                                nuevoNumero = Val(reg.Item("CnewNumero"))
                            End If
                            ' Numbers longer than four digits, e.g. 12345, add an error to
                            ' message, which later stops this row from being saved; the field
                            ' itself keeps the first four characters.
                            If Len(nuevoNumero) > 4 Then
                                message = message + vbNewLine + "Número muy alto del emplazamiento, máximo 4 caracteres: " & reg.Item("CnewNumero")
                            End If
                            NuevaFila("OBR_NUM") = Strings.Left(nuevoNumero, 4)

                            ' A null postcode or one not exactly five characters long blocks the
                            ' save through message.
                            If Not IsDBNull(reg.Item("CodPos")) AndAlso Len(reg.Item("CodPos")) = 5 Then
                                NuevaFila("OBR_CP") = reg.Item("CodPos")
                            Else
                                message = message + vbNewLine + "Código Postal del expediente erroneo"
                            End If
                            NuevaFila("OBR_POB") = reg.Item("conMunicipio")
                            NuevaFila("OBR_CAT") = reg.Item("REF_Catastral")
                            Dim numerodecimal As Double = 0
                            ' A null budget is stored as 0 formatted with two decimals.
                            If Not IsDBNull(reg.Item("Presupuesto")) Then numerodecimal = Math.Round(reg.Item("Presupuesto"), 2)
                            Dim presupuestoFinalTXT As String = Format(numerodecimal, "####0.00")
                            NuevaFila("OBR_PEM") = presupuestoFinalTXT
                            Dim tipoIni As String = ""
                            ' A missing intervention type only shows a box; the row is still saved
                            ' with an empty OBR_TI.
                            If Not IsDBNull(reg.Item("TipoIntervencionProfesional")) Then
                                tipoIni = reg.Item("TipoIntervencionProfesional")
                            Else
                                MsgBox("Falta el Tipo de Intervención Profesional", MsgBoxStyle.Critical)
                            End If
                            ' Types 77 and 78 are both stored as 76.
                            If tipoIni = "77" Or tipoIni = "78" Then tipoIni = "76"
                            NuevaFila("OBR_TI") = tipoIni
                            NuevaFila("OBR_TO") = reg.Item("TipoObra")
                            NuevaFila("OBR_TD") = reg.Item("DestinoPrincipal")
                            ' OBR_OFI is "S" only for the exact value "Oficial", "N" for anything
                            ' else, and unset when Tipo is null.
                            If Not IsDBNull(reg.Item("Tipo")) Then
                                If reg.Item("Tipo") <> "Oficial" Then
                                    NuevaFila("OBR_OFI") = "N"
                                Else
                                    NuevaFila("OBR_OFI") = "S"
                                End If
                            End If
                            '-------Ponemos el volumen 
                            Dim numerodecimalV As Double = 0
                            ' Volume follows the same rounding and null-to-zero rule as the
                            ' budget.
                            If Not IsDBNull(reg.Item("Volumen")) Then numerodecimalV = Math.Round(reg.Item("Volumen"), 2)
                            Dim presupuestoFinalV As String = Format(numerodecimalV, "####0.00")
                            NuevaFila("OBR_VOL") = presupuestoFinalV
                            ' "S" only when E_EdificiosColindantes equals 1; null or any other
                            ' value keeps "N".
                            NuevaFila("OBR_COL") = "N"
                            If Not IsDBNull(reg.Item("E_EdificiosColindantes")) Then
                                If reg.Item("E_EdificiosColindantes") = 1 Then NuevaFila("OBR_COL") = "S"
                            End If
                            NuevaFila("OBR_NE") = reg.Item("NEdificios")
                            NuevaFila("OBR_NH") = reg.Item("NViviendas")
                            ' numerodecimal is reused across fields, so it is reset before each
                            ' surface value is computed.
                            numerodecimal = 0
                            If Not IsDBNull(reg.Item("SuperTotal")) Then numerodecimal = Math.Round(reg.Item("SuperTotal"), 2)
                            presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                            NuevaFila("OBR_ST") = presupuestoFinalTXT
                            ' Non-numeric or null surfaces are stored as 0 with two decimals.
                            If IsNumeric(reg.Item("SuperDestVivienda")) Then numerodecimal = Math.Round(reg.Item("SuperDestVivienda"), 2) Else numerodecimal = 0
                            presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                            NuevaFila("OBR_SH") = presupuestoFinalTXT
                            If IsNumeric(reg.Item("SuperDestGaraje")) Then numerodecimal = Math.Round(reg.Item("SuperDestGaraje"), 2) Else numerodecimal = 0
                            presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                            NuevaFila("OBR_SG") = presupuestoFinalTXT
                            If IsNumeric(reg.Item("SuperDestOtrosUsos")) Then numerodecimal = Math.Round(reg.Item("SuperDestOtrosUsos"), 2) Else numerodecimal = 0
                            presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                            NuevaFila("OBR_SA") = presupuestoFinalTXT
                            ' The above-grade floor count is set only when numeric; otherwise
                            ' OBR_PSR stays unset.
                            If IsNumeric(reg.Item("EdifSobreNPlantas")) Then NuevaFila("OBR_PSR") = reg.Item("EdifSobreNPlantas")
                            If IsNumeric(reg.Item("EdifSobreSuperficie")) Then numerodecimal = Math.Round(reg.Item("EdifSobreSuperficie"), 2) Else numerodecimal = 0
                            presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                            NuevaFila("OBR_SSR") = presupuestoFinalTXT
                            ' The below-grade floor count must be numeric and under 999; otherwise
                            ' a box is shown and OBR_PBR stays unset, without blocking the save.
                            If IsNumeric(reg.Item("EdifBajoNPlantas")) AndAlso reg.Item("EdifBajoNPlantas") < 999 Then
                                NuevaFila("OBR_PBR") = reg.Item("EdifBajoNPlantas")
                            Else
                                MsgBox("Número de plantas bajo rasante no válido o demasiado grande, máximo (999): " & reg.Item("EdifBajoNPlantas"), MsgBoxStyle.Critical)
                            End If
                            If IsNumeric(reg.Item("EdifBajoSuperficie")) Then numerodecimal = Math.Round(reg.Item("EdifBajoSuperficie"), 2) Else numerodecimal = 0
                            presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                            NuevaFila("OBR_SBR") = presupuestoFinalTXT
                            ' The formatted height must fit six characters: 123.45 fits, while
                            ' 1234.5 formats to seven characters, shows a box and leaves OBR_ALT
                            ' unset.
                            If IsNumeric(reg.Item("EdifSobreAltura")) Then numerodecimal = Math.Round(reg.Item("EdifSobreAltura"), 2) Else numerodecimal = 0
                            presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                            If Len(presupuestoFinalTXT) <= 6 Then
                                NuevaFila("OBR_ALT") = presupuestoFinalTXT
                            Else
                                MsgBox("Altura Sobre Rasante demasiado grande: " & presupuestoFinalTXT, MsgBoxStyle.Critical)
                            End If

                            ' Flag defaults to "0" and becomes "1" only when EdifEntreMedianeras
                            ' is true.
                            NuevaFila("OBR_MTG") = "0"
                            If Not IsDBNull(reg.Item("EdifEntreMedianeras")) Then
                                If reg.Item("EdifEntreMedianeras") Then NuevaFila("OBR_MTG") = "1"
                            End If
                            ' All three usage flags start at "0"; only the one matching
                            ' UsoEdificio exactly becomes "1", and any other value leaves all
                            ' three at "0".
                            NuevaFila("OBR_LLG") = "0"
                            NuevaFila("OBR_VDA") = "0"
                            NuevaFila("OBR_AU") = "0"
                            If Not IsDBNull(reg.Item("UsoEdificio")) Then
                                Select Case reg.Item("UsoEdificio")
                                    Case "Alquiler"
                                        NuevaFila("OBR_LLG") = "1"
                                    Case "Venta"
                                        NuevaFila("OBR_VDA") = "1"
                                    Case "Autouso"
                                        NuevaFila("OBR_AU") = "1"
                                End Select
                            End If
                            ' Geotechnical study and quality control are stored as "S" when true
                            ' and "N" when false or null.
                            NuevaFila("OBR_EG") = "N"
                            If Not IsDBNull(reg.Item("EstudioGeotecnico")) Then
                                If reg.Item("EstudioGeotecnico") Then NuevaFila("OBR_EG") = "S"
                            End If
                            NuevaFila("OBR_CQ") = "N"
                            If Not IsDBNull(reg.Item("ControlCalidad")) Then
                                If reg.Item("ControlCalidad") Then NuevaFila("OBR_CQ") = "S"
                            End If
                            ' Only the first character of a non-empty control level is stored.
                            If Not IsDBNull(reg.Item("NivelControl")) Then
                                If reg.Item("NivelControl") <> "" Then NuevaFila("OBR_NCQ") = Strings.Left(reg.Item("NivelControl"), 1)
                            End If
                            If cmbTipoCertificado.Text <> "" Then NuevaFila("CFO_TP") = Strings.Left(cmbTipoCertificado.Text, 1)
                            ' Final-work date rebuilt as ddMMyyyy from fixed positions; an empty
                            ' text box stores an empty string.
                            NuevaFila("CFO_DATA") = Mid(txtFechaFinalObra.Text, 1, 2) & Mid(txtFechaFinalObra.Text, 4, 2) & Mid(txtFechaFinalObra.Text, 7, 4)
                            If txtFO_Porcentaje.Text <> "" Then
                                ' The text is converted to Double; non-numeric input throws, which
                                ' jumps to the Catch below and ends the whole run, while rows
                                ' already saved stay saved.
                                numerodecimal = txtFO_Porcentaje.Text
                                numerodecimal = Math.Round(numerodecimal, 2)
                                presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                                NuevaFila("CFO_PER") = presupuestoFinalTXT
                            End If
                            ' Same ddMMyyyy slicing for the renuncia date, relying on the
                            ' ten-character format the LostFocus check asks for.
                            NuevaFila("REN_DATA") = Mid(txtFecha_Renuncia.Text, 1, 2) & Mid(txtFecha_Renuncia.Text, 4, 2) & Mid(txtFecha_Renuncia.Text, 7, 4)
                            ' Same conversion rule as the final-work percentage: a non-numeric
                            ' value throws and ends the run.
                            If txtFR_Porcentaje.Text <> "" Then
                                numerodecimal = txtFR_Porcentaje.Text
                                numerodecimal = Math.Round(numerodecimal, 2)
                                presupuestoFinalTXT = Format(numerodecimal, "####0.00")
                                NuevaFila("REN_PER") = presupuestoFinalTXT
                            End If
                            ' Same slicing for the siniestro date.
                            NuevaFila("SIN_DATA") = Mid(txtFechaSiniestro.Text, 1, 2) & Mid(txtFechaSiniestro.Text, 4, 2) & Mid(txtFechaSiniestro.Text, 7, 4)
                            NuevaFila("PROM_TIP") = reg.Item("ClasePromotor")
                            ' Missing owner NIF, name, address, postcode or municipality each add
                            ' an error to message and so block this row; present values are cut to
                            ' 10, 75, 100, 5 and 25 characters.
                            If Not IsDBNull(reg.Item("CIF")) Then
                                NuevaFila("PROM_NIF") = Strings.Left(reg.Item("CIF"), 10)
                            Else
                                message = message + vbNewLine + "Falta el DNI/CIF del PROPIETARIO"
                            End If
                            If Not IsDBNull(reg.Item("Nombre")) Then
                                NuevaFila("PROM_NOM") = Strings.Left(reg.Item("Nombre"), 75)
                            Else
                                message = message + vbNewLine + "Falta la NOMBRE del PROPIETARIO"
                            End If
                            If Not IsDBNull(reg.Item("Direccion")) Then
                                NuevaFila("PROM_ADR") = Strings.Left(reg.Item("Direccion"), 100)
                            Else
                                message = message + vbNewLine + "Falta la Dirección del PROPIETARIO"
                            End If
                            ' The owner postcode is trimmed and must be five characters; a wrong
                            ' length blocks the save, yet the field is still filled before the
                            ' check result is applied.
                            If Not IsDBNull(reg.Item("propCP")) Then
                                Dim CPProp As String
                                CPProp = Trim(reg.Item("propCP"))
                                If Not Len(CPProp) = 5 Then
                                    message = message & vbNewLine & "El código Postal es erroneo: " & CPProp
                                End If
                                NuevaFila("PROM_CP") = Strings.Left(CPProp, 5)
                            Else
                                message = message + vbNewLine + " Falta el Código Postal"
                            End If
                            If Not IsDBNull(reg.Item("propMunicipio")) Then
                                NuevaFila("PROM_POB") = Strings.Left(reg.Item("propMunicipio"), 25)
                            Else
                                message = message + vbNewLine + " Falta el Municipio "
                            End If
                            ' Line feeds and carriage returns become spaces so the observations
                            ' are stored as one line.
                            Dim OBSERVACIONES As String = Replace(Replace(txtObservaciones.Text, Chr(10), " "), Chr(13), " ")
                            NuevaFila("Observaciones") = OBSERVACIONES
                            ' The policy fields come from the member's COLEGIADOS_DORTENO row and
                            ' are left unset when null.
                            If Not IsDBNull(reg_colegiado("ZUR_CER")) Then
                                NuevaFila("ZUR_CER") = reg_colegiado.Item("ZUR_CER")
                            End If
                            If Not IsDBNull(reg_colegiado("ZUR_POL")) Then
                                NuevaFila("ZUR_POL") = reg_colegiado.Item("ZUR_POL")
                            End If
                            If Not IsDBNull(reg_colegiado("ZUR_COB")) Then
                                NuevaFila("ZUR_COB") = reg_colegiado.Item("ZUR_COB")
                            End If
                            If Not IsDBNull(reg_colegiado("ZUR_TRAM")) Then
                                NuevaFila("ZUR_TRAM") = reg_colegiado.Item("ZUR_TRAM")
                            End If
                            ' Any collected error discards this row: Delete on a newly added row
                            ' removes it from the table, so a later Update will not insert it, and
                            ' message is cleared for the next owner.
                            If message <> "" Then
                                MsgBox("Error encontrados, No se grabó el registro" & vbNewLine & message, MsgBoxStyle.Critical)
                                message = ""
                                NuevaFila.Delete()
                            Else
                                ' Update writes the dataset's pending changes to DORTENO_REGISTROS
                                ' through the adapter's InsertCommand.
                                data_Adapter.Update(dataset, "TABLA")
                            End If
                            ' Set after either branch, including a discarded row, and never reset,
                            ' so the warning below appears only while no owner row has been
                            ' processed in this run.
                            GrabadoCorrecto = True
                        End If
                    Next    '---Fin de contratos. 
                    ' Reached when the owner query returned no rows or valorSINO skipped them.
                    If GrabadoCorrecto = False Then MsgBox("No se creó el registro Catalana Occidente correspondiente. " & vbNewLine &
                                                           "- Compruebe si tiene asignado un propietario este expediente." & vbNewLine &
                                                           "- ¿El colegiado tiene su ficha correctamente dada de alta?", MsgBoxStyle.Exclamation)
                    ' The grid is cleared and reloaded after each member, because CargarGridDorteno
                    ' only appends rows.
                    GridDorteno.Rows.Clear()
                    ' The grid is reloaded after every member, so it shows rows saved so far even
                    ' if a later member fails.
                    CargarGridDorteno(L_ncontrato)

                Next     ' DORTENO_CESTA
            Else
                ' The member query returned no rows, which happens when no member of the contract
                ' has a COLEGIADOS_DORTENO row.
                MsgBox("No se creó el registro Catalana Occidente correspondiente. Compruebe lo siguiente: " & vbNewLine &
                       "- ¿Tiene asignado un propietario este expediente?" & vbNewLine &
                       "- ¿El colegiado tiene su ficha correctamente dada de alta?", MsgBoxStyle.Exclamation)
            End If

        Catch ex As Exception
            ' Errors are logged as Incidencia-401 and reported; rows already written by earlier
            ' Update calls are not rolled back.
            AlmacenarERROR("Incidencia-401", ex.Message, "DortenoCrearVisado-v2", False)
            MsgBox("Incidencia al grabar contrato")
        End Try
        cmd = Nothing
        tabla = Nothing

    End Sub

    Private Sub GridDorteno_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridDorteno.CellClick
        ' Delete is enabled only after a cell click and disabled again after each attempt, so
        ' every deletion needs a fresh selection.
        Me.CmdEliminar.Enabled = True
    End Sub

    Private Sub CmdEliminar_Click(sender As Object, e As EventArgs) Handles CmdEliminar.Click
        Try

            ' Nothing happens unless the user confirms with OK.
            If MsgBox("¿Está seguro que desea eliminar el registro seleccionado?", MsgBoxStyle.OkCancel, "Eliminar") = MsgBoxResult.Ok Then
                ' Column 0 holds ZUR_clave, per the column order used in CargarGridDorteno; with
                ' no current row, the access throws and the Catch shows the failure label.
                Dim consulta As String = "DELETE FROM DORTENO_REGISTROS WHERE ZUR_CLAVE=" & GridDorteno.CurrentRow.Cells(0).Value
                ' The connection is passed by its name "cn" rather than as the object.
                LanzarSQL(consulta, "cn")

                'Cargamos el Grid
                Me.GridDorteno.Rows.Clear()
                ' The grid is cleared first because CargarGridDorteno only appends rows.
                CargarGridDorteno(L_ncontrato)

                'Mensajes 
                Me.LblMensajes.Text = "REGISTRO ELIMINADO CORRECTAMENTE"
                Me.LblMensajes.Visible = True
            End If

        Catch ex As Exception
            Me.LblMensajes.Text = "No se ha podido eliminar"
            Me.LblMensajes.Visible = True
            AlmacenarERROR("Incidencia-XX", ex.Message, "AB_Dorteno_Contratos CmdEliminar_Click", False)
            Beep()
        End Try
        ' Runs whether the delete succeeded, failed or was cancelled.
        Me.CmdEliminar.Enabled = False
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ' Opens the help page with the system's default handler for the address.
        System.Diagnostics.Process.Start("http://ayuda.example/c02-02-06-01-dorteno/")
    End Sub

End Class

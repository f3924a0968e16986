' Handles several actions of the internal contract form. It opens a shared search form filtered by
' the contract's address, and opens a company dialog for the selected collegiate row. It writes a
' fee breakdown into lblTarifas1 and lblTarifas2, with rules that depend on the college's
' province. It also computes a minimum fee for Alicante from coefficients and tiered lookup
' tables, using BusquedaTablaMayorQue for each tier. All of it reads form controls and globals
' such as G_ProvinciaColegio, G_IVA and G_CIT. Queries run on cnColegio, which none of these
' methods opens, so it must already be open. Failures are logged with AlmacenarERROR and not
' rethrown.
Imports System.Data.SqlClient
Imports ClosedXML.Excel


Partial Public Class fCONTRATOSInterno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the search query from the address fields typed on this form and hands it to the
    ''' shared search form. Any alternative OR clauses go to that form as a separate argument, not
    ''' inside SQL.
    ''' </summary>
    Private Sub cmdEmplazamiento_Click(sender As Object, e As EventArgs) Handles cmdEmplazamiento.Click
        ' abre formulario de búsqueda

        Dim SQL As String
        ' Stays empty when neither a work code nor a Tenerife Texto1 is given, so only the address
        ' filter is passed.
        Dim vWhere_ As String = ""

        Try
            ' The number and street filters are wrapped in % on both sides, so an empty box
            ' matches any value. CodPos uses equality, so an empty box matches only contracts with
            ' an empty postal code. The LEFT JOINs keep contracts that have no collegiate, owner
            ' or statistics row, but a contract with several collegiates appears once per
            ' collegiate. Single quotes are doubled so typed text cannot end the literal.
            SQL = " SELECT  colegiados.nombre as Colg, ccolegiadooficial, propietarios.nombre as Prop, ccodigoobra, Ncontrato, CodExpediente, codvisado, FECHACONTRATO, CNcontratoExportacion,CNcontratoExportacion2, Norma,  Presupuesto, clasetrabajo, Emplazamiento, Contratos.Municipio, cchkurgente, cestadodigital,  TipoIntervencionprofesional, TipoObra,usuario,CONTRATOS.fechamodificacion as MIfechaanexo, fechavisado,ayuntamiento,fechafin,cchkREDAP,CCTP  FROM contratos  LEFT JOIN ContratosColegiados ON NContrato=CNContrato  left join contratadopor on ncontrato=CPorContrato   left join  colegiados on ccolegiado= CCColegiado  left join  propietarios on CPorPropietario = CodPropietario  left join  ESTADISTICA on NCONTRATO = ENCONTRATO  WHERE (CONTRATOS.CnewNumero LIKE '%" + Replace(CnewNumero.Text, "'", "''") + "%' AND CONTRATOS.CNEWDIRECCION LIKE '%" + Replace(CnewDireccion.Text, "'", "''") + "%' AND CONTRATOS.CODPOS='" + Replace(CodPos.Text, "'", "''") + "')"

            If txtcodObra.Text <> "" Then
                vWhere_ = " OR cCodigoObra = '" & Replace(txtcodObra.Text, "'", "''") & "'"
            End If
            ' The Texto1 alternative is offered only when the college province is Tenerife;
            ' trailing spaces are trimmed before the comparison.
            If UCase(G_ProvinciaColegio) = "TENERIFE" Then
                If Trim(txtTexto1.Text) <> "" Then
                    vWhere_ = vWhere_ & " OR Texto1 = '" & Replace(Trim(txtTexto1.Text), "'", "''") & "' "
                End If
            End If
            ' One search form instance is kept in a public variable, created on first use and
            ' reused on later clicks.
            If Public_form_fBusquedasContratosInternos Is Nothing Then
                Public_form_fBusquedasContratosInternos = New fbusquedaconInterno
            End If
            Public_form_fBusquedasContratosInternos.BringToFront()
            Public_form_fBusquedasContratosInternos.fcontratoOrigen = Me
            ' Index 2 selects the third tab of the search form.
            Public_form_fBusquedasContratosInternos.TabControl1.SelectedIndex = 2
            Public_form_fBusquedasContratosInternos.rellenar_flexgrid_Busquedas_2(SQL, vWhere_, "", "", "", "")
            Public_form_fBusquedasContratosInternos.Show()


        Catch ex As ArgumentException

        Catch ex As Exception
            ' An ArgumentException is ignored above; any other exception is logged here, and the
            ' form is not shown if the failure happened before Show.
            AlmacenarERROR("Incidencia-265-2", ex.Message, "fContratos - emplazamiento", False)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the Sociedad dialog for the collegiate row that holds the first selected grid cell.
    ''' </summary>
    Private Sub cmdSociedad_Click(sender As Object, e As EventArgs) Handles cmdSociedad.Click
        Dim vCCclave As Long = 0
        Dim vSQl As String
        Dim vSoc As Sociedad

        If GridColegiados.Rows.Count > 0 AndAlso GridColegiados.SelectedCells.Count > 0 Then
            ' Uses the row of the first selected cell, and cc_clave is read only when it is
            ' numeric.
            If IsNumeric(GridColegiados.Rows(GridColegiados.SelectedCells(0).RowIndex).Cells("cc_clave").Value) Then vCCclave = CLng(GridColegiados.Rows(GridColegiados.SelectedCells(0).RowIndex).Cells("cc_clave").Value)
            ' vCCclave stays 0 when nothing is selected or the key is not numeric, and then no
            ' dialog opens.
            If vCCclave > 0 Then
                ' The key is a Long, so it is appended without quotes. The query returns the
                ' collegiate's assignment row together with its five partner and percentage
                ' columns.
                vSQl = "SELECT cc_clave, NOMBRE, CCOLEGIADOOFICIAL, conmusat, musaatplus, importecobertura,ctipopoliza, SOCIEDAD, " &
                    " CNContrato, CCColegiado, Porcentage, " &
                    " cColegiado1, cPorcentaje1, cColegiado2, cPorcentaje2, cColegiado3, cPorcentaje3, cColegiado4, cPorcentaje4, cColegiado5, cPorcentaje5" &
                    " FROM            CONTRATOSCOLEGIADOS  " &
                    " LEFT JOIN COLEGIADOS ON CCCOLEGIADO=CCOLEGIADO " &
                    " WHERE CC_CLAVE = " & vCCclave

                vSoc = New Sociedad
                vSoc.EstablecerConexion("cnColegio")
                ' The dialog is shown only when Mostrar reports success, but the instance is
                ' disposed in both cases.
                If vSoc.Mostrar(vSQl) = True Then
                    vSoc.ShowDialog()
                End If
                vSoc.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the Ciudad Real and Granada branches write anything; for any other province both labels
    ''' keep their current text. The Tarifa argument is read only by Granada, while Ciudad Real
    ''' works from Norma.Text and the checkboxes.
    ''' </summary>
    Public Sub Escribir_Definicion_Tarifa(Tarifa As String)
        ' Muestra en el formulario de contrato la definición de la tarifa obtenida, de la base de datos. (la tabla varía en función de las provincias).

        Dim TotImporteRedap As Double
        Dim TotImporteVisado As Double
        Dim TotImporteCIT As Double
        Dim TotImporteVV As Double
        Dim TotImporteVO As Double
        Dim TotImporteAddito As Double
        Dim TotImporteGR As Double
        Dim ImporteTotal As Double
        Dim Dias As Double

        Select Case UCase(G_ProvinciaColegio)
            Case "CIUDAD REAL"
                Dim i As Integer
                Dim ISN As Integer
                Dim Campo_Tarifa As String
                Dim mLinea As String
                Dim mSeparador As String
                Dim Ip5 As Double
                Dim LaTarifa As Double
                Dim ImportePresupuesto As Double
                Dim ImporteSuperficie As Double
                Dim ImporteVolumen As Double
                '
                TotImporteRedap = 0
                TotImporteVisado = 0
                TotImporteCIT = 0
                TotImporteVV = 0
                TotImporteVO = 0
                TotImporteAddito = 0
                TotImporteGR = 0

                ' Cctp wins over cchkRedap. If neither is checked, Campo_Tarifa stays Nothing,
                ' which VB compares as equal to "", so the whole calculation below is skipped and
                ' the labels are left untouched.
                If Cctp.Checked = True Then
                    Campo_Tarifa = "Visado"
                ElseIf cchkRedap.Checked = True Then
                    Campo_Tarifa = "Redap"
                End If
                '
                If Campo_Tarifa <> "" Then
                    '
                    ImportePresupuesto = 0
                    ImporteSuperficie = 0
                    ImporteVolumen = 0

                    ' A box that is not numeric counts as 0 in the tariff call instead of raising
                    ' an error.
                    If IsNumeric(PRESUPUESTO.Text) = True Then ImportePresupuesto = CDbl(PRESUPUESTO.Text)
                    If IsNumeric(SUPERFICIE.Text) = True Then ImporteSuperficie = CDbl(SUPERFICIE.Text)
                    If IsNumeric(VOLUMEN.Text) = True Then ImporteVolumen = CDbl(VOLUMEN.Text)

                    ' A norm starting with A032 gets a flat CIT of 30; any other norm gets G_CIT.
                    ' VV and VO, when ticked, are each also charged G_CIT.
                    If CIT.Checked = True Then
                        If Mid(Norma.Text, 1, 4) = "A032" Then
                            TotImporteCIT = 30
                        Else
                            TotImporteCIT = G_CIT
                        End If
                    End If

                    If CVCTP.Checked = True Then
                        TotImporteVV = G_CIT
                    End If

                    If cchkvo.Checked = True Then
                        TotImporteVO = G_CIT
                    End If

                    If cchkUrgente.Checked = True Then
                        TotImporteGR = G_GestionesUrgentes
                    End If

                    ' Both branches make the same tariff call and differ only in which total
                    ' receives it. Format then CDbl rounds to two decimals, e.g. 123.456 becomes
                    ' 123.46. On the Redap side CIT and the urgent fee are cleared, but VV and VO
                    ' are kept.
                    If Campo_Tarifa = "Visado" Then
                        LaTarifa = DevolverTarifa_CR_v2(Norma.Text, ImportePresupuesto, ImporteSuperficie, ImporteVolumen, "")
                        TotImporteVisado = CDbl(Format(LaTarifa, "##0.00"))
                    Else
                        LaTarifa = DevolverTarifa_CR_v2(Norma.Text, ImportePresupuesto, ImporteSuperficie, ImporteVolumen, "")
                        TotImporteRedap = CDbl(Format(LaTarifa, "##0.00"))

                        'Si Redap no cal·culem els "Add"
                        TotImporteCIT = 0
                        TotImporteGR = 0
                    End If
                    '
                    If EsDigital Then
                        ' Applies the same percentage discount to every component. For example,
                        ' with G_DescuentoDigital = 10 a visado of 200 becomes 180 and a CIT of 30
                        ' becomes 27.
                        TotImporteCIT = TotImporteCIT - (TotImporteCIT * G_DescuentoDigital / 100)
                        TotImporteVV = TotImporteVV - (TotImporteVV * G_DescuentoDigital / 100)
                        TotImporteVO = TotImporteVO - (TotImporteVO * G_DescuentoDigital / 100)
                        TotImporteGR = TotImporteGR - (TotImporteGR * G_DescuentoDigital / 100)

                        TotImporteVisado = TotImporteVisado - (TotImporteVisado * G_DescuentoDigital / 100)

                        TotImporteRedap = TotImporteRedap - (TotImporteRedap * G_DescuentoDigital / 100)

                    End If


                    'Si no es REDAP, no lleva "Add" y "CIT"
                    If Strings.Left(Norma.Text, 3) = "A10" Or Strings.Left(Norma.Text, 3) = "A11" Or Strings.Left(Norma.Text, 3) = "A12" Then
                        TotImporteCIT = 0
                        TotImporteVV = 0
                        TotImporteVO = 0
                    End If

                    ' Each positive component is added to ImporteTotal and appended to the line,
                    ' with " + " placed only before the second and later items. For example,
                    ' visado 180 and CIT 27 give "VISADO digt.: 180 € + CIT: 27 € ". On the Redap
                    ' side ImporteTotal stays 0, so the total label is cleared.
                    ImporteTotal = 0
                    mLinea = ""
                    mSeparador = ""

                    If EsDigital Then
                        If Campo_Tarifa = "Visado" Then
                            If TotImporteVisado > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteVisado
                                mLinea = mLinea & mSeparador & "VISADO" & " " & " digt.: " & TotImporteVisado & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteCIT > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteCIT
                                mLinea = mLinea & mSeparador & "CIT: " & TotImporteCIT & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteVV > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteVV
                                mLinea = mLinea & mSeparador & "VV: " & TotImporteVV & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteVO > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteVO
                                mLinea = mLinea & mSeparador & "VO: " & TotImporteVO & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteGR > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteGR
                                mLinea = mLinea & mSeparador & "Urgt.: " & TotImporteGR & " €"
                                mSeparador = " + "
                            End If
                        Else
                            mLinea = "REDAP digt.: " & TotImporteRedap & " €"
                        End If
                    Else
                        If Campo_Tarifa = "Visado" Then
                            If TotImporteVisado > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteVisado
                                mLinea = mLinea & mSeparador & "VISADO" & "" & ": " & TotImporteVisado & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteCIT > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteCIT
                                mLinea = mLinea & mSeparador & "CIT: " & TotImporteCIT & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteVV > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteVV
                                mLinea = mLinea & mSeparador & "VV: " & TotImporteVV & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteVO > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteVO
                                mLinea = mLinea & mSeparador & "VO: " & TotImporteVO & " €"
                                mSeparador = " + "
                            End If
                            If TotImporteGR > 0 Then
                                ImporteTotal = ImporteTotal + TotImporteGR
                                mLinea = mLinea & mSeparador & "Urgt.: " & TotImporteGR & " €"
                                mSeparador = " + "
                            End If
                        Else
                            mLinea = "REDAP: " & TotImporteRedap & " €"
                        End If
                    End If

                    ' The label is made visible even when the line is empty, as happens when every
                    ' visado component is 0.
                    lblTarifas1.Text = mLinea
                    lblTarifas1.Visible = True
                    '
                    If ImporteTotal > 0 Then
                        lblTarifas2.Text = "TOTAL: " & ImporteTotal & " €"
                        lblTarifas2.Visible = True
                    Else
                        ' Only the text is cleared here; the label keeps whatever visibility it
                        ' had.
                        lblTarifas2.Text = ""
                    End If
                    '
                End If

            ' Granada reads the registration and visado fees of the given norm from a yearly table
            ' and shows each one with and without IVA.
            Case "GRANADA"
                Dim mTablaNormas As String
                Dim vSQL As String
                Dim mGrupo As String
                Dim mDescripcion As String
                Dim mIvaTasaRegistro As Double
                Dim mIvaTasaVisado As Double

                ' The table name follows the server year after 2015. For example, 2024 gives
                ' Normas2024, while 2015 and earlier use Normas.
                If Year(G_FechaServidor_S) > 2015 Then mTablaNormas = "Normas" & CStr(Year(G_FechaServidor_S)) Else mTablaNormas = "Normas"

                ' Both labels are cleared and shown first, so an empty Tarifa or a norm with no
                ' row leaves them visible but blank.
                lblTarifas1.Text = ""
                lblTarifas1.Visible = True

                lblTarifas2.Text = ""
                lblTarifas2.Visible = True

                If Tarifa <> "" Then
                    vSQL = "Select * From " & mTablaNormas & " Where Norma=@Norma"
                    mGrupo = ""
                    mDescripcion = ""
                    mIvaTasaRegistro = 0.0
                    mIvaTasaVisado = 0.0
                    '
                    Try
                        Dim myCommand1 As New SqlCommand()
                        Dim SqlTableLinea As New DataTable()
                        Dim row As DataRow
                        myCommand1 = New SqlCommand(vSQL, cnColegio)
                        myCommand1.Parameters.AddWithValue("@Norma", Tarifa)
                        ' The norm is passed as a parameter and not concatenated, so quotes in it
                        ' need no doubling.
                        SqlTableLinea.Load(myCommand1.ExecuteReader())

                        ' If several rows match, each pass rebuilds both texts, so the last row's
                        ' fees are the ones shown. The IVA figure is not formatted. For example, a
                        ' registration fee of 50 with G_IVA 21 shows 60.5.
                        For Each row In SqlTableLinea.Rows
                            If Not IsDBNull(row("TarifaRegistro")) Then mIvaTasaRegistro = CDbl(row("TarifaRegistro"))
                            If Not IsDBNull(row("TarifaVisado")) Then mIvaTasaVisado = CDbl(row("TarifaVisado"))
                            If Not IsDBNull(row("Grupo")) Then mGrupo = CStr(row("Grupo"))
                            If Not IsDBNull(row("Descripcion")) Then mDescripcion = CStr(row("Descripcion"))
                            mGrupo = "Trf Registr: " & Format(mIvaTasaRegistro, "##0.00") & "  - (con IVA incluid: " & CDbl(mIvaTasaRegistro + mIvaTasaRegistro * G_IVA / 100) & ") " & mGrupo
                            mDescripcion = "Trf Visado: " & Format(mIvaTasaVisado, "##0.00") & "  - (con IVA incluid: " & CDbl(mIvaTasaVisado + mIvaTasaVisado * G_IVA / 100) & ") " & mDescripcion
                        Next row
                        SqlTableLinea = Nothing
                        myCommand1 = Nothing

                        lblTarifas1.Text = mGrupo
                        ' The tooltip carries the same text as the label.
                        ToolTip1.SetToolTip(lblTarifas1, lblTarifas1.Text)

                        lblTarifas2.Text = mDescripcion
                        ToolTip1.SetToolTip(lblTarifas2, lblTarifas2.Text)

                    Catch ex As Exception
                        ' A failed query is logged, and the labels keep the blank text set above.
                        AlmacenarERROR("Incidencia-149", ex.Message, "fContratos - tarifas", False)
                    End Try
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Returns the Alicante minimum fee for a registration (vTramite "REGISTRO") or a visado. The
    ''' work type and intervention codes pick one of three calculation paths: works 90–95,
    ''' interventions 01–05, or the C_MUSAAT table. Reductions and a floor are then applied, and
    ''' intervention 78 overrides the result at the end.
    ''' </summary>
    Public Function CalcularDIP_Alicante(vTramite As String) As Double
        'CUADRO RETRIBUCIONES MINIMAS ANDALUCIA (BOE 217) Page 67342 (11/09/2016)
        'Varia el coeficiente para el cálculo de la tarifa mínima en base a al art.14.2 Directrices.

        Dim mTarifa As Double
        Dim Tarifa As String
        Dim sql As String
        Dim Cmd1 As New SqlCommand()
        Dim row As DataRow
        Dim SqlTableImpDip As New DataTable()
        Dim mTarifaD As Double
        Dim mTarifaMin As Double
        Dim Coeficiente As Double         'Coeficiente que varía según si es visado/registro, trabajos de rehabilitación o no, etc.
        Dim Coef_Rehab As Double
        Dim Coef_Registro As Double
        Dim Coef_Visado As Double
        Dim Coef_Rehab_Registro As Double
        Dim Coef_Rehab_Visado As Double
        Dim ImportePresupuesto As Double
        Dim ImporteSuperficie As Double
        Dim ImporteVolumen As Double
        Dim C As Double
        Dim mCharSeparador As String
        Dim mVariosG_Where As String
        Dim mVariosPais_Where As String
        Dim mExiste As Boolean
        '
        Dim EdificioExistente As Boolean
        Dim IValores As Double
        Dim tramite As Double
        Dim ImporteMinimo As Double

        mTarifa = 0
        ImporteMinimo = 0

        ' Fixed coefficients for visado, registration, and rehabilitation registration and visado.
        Coef_Visado = 0.8063
        Coef_Registro = 0.7638
        Coef_Rehab_Registro = 0.5347
        Coef_Rehab_Visado = 0.5644

        Tarifa = "" : C = 0 : mTarifaD = 0
        '
        If IsNumeric(PRESUPUESTO.Text) = True Then ImportePresupuesto = CDbl(PRESUPUESTO.Text)
        If IsNumeric(SUPERFICIE.Text) = True Then ImporteSuperficie = CDbl(SUPERFICIE.Text)
        If IsNumeric(VOLUMEN.Text) = True Then ImporteVolumen = CDbl(VOLUMEN.Text)
        mVariosPais_Where = ""
        mVariosG_Where = ""
        mCharSeparador = ""


        ' Stays True while no path has produced the fee; each path that handles the case sets it
        ' to False so the later paths are skipped.
        Dim Exit_ As Boolean = True

        Try

            Coeficiente = 0
            '
            ImporteMinimo = G_DIP_Min

            If vTramite = "REGISTRO" Then
                ImporteMinimo = Math.Round((G_DIP_Min * 0.7), 2)
            End If

            'si la obra está recogida en la TABLA II. ANEXO n° 1 - CUADRO RETRIBUCIONES MINIMAS (supone el 65% del precio mínimo)
            If L_TipoOBRA = "90" Or L_TipoOBRA = "91" Or L_TipoOBRA = "92" Or L_TipoOBRA = "93" Or L_TipoOBRA = "94" Or L_TipoOBRA = "95" Then
                ' Works 90–95 ignore the lookup tables. A budget up to 10,000 takes the minimum
                ' directly. A larger budget takes 40 × coefficient, e.g. 40 × 0.8063 = 32.25,
                ' which the floor further down raises to ImporteMinimo whenever it is lower.
                If vTramite = "VISADO" Then
                    Coeficiente = Coef_Registro
                    If L_TipoIntervencion = "11" Or L_TipoIntervencion = "12" Or L_TipoIntervencion = "15" Then Coeficiente = Coef_Visado 'los descritos en la Tabla II como IP
                Else
                    Coeficiente = Coef_Rehab_Registro
                    If L_TipoIntervencion = "11" Or L_TipoIntervencion = "12" Or L_TipoIntervencion = "15" Then Coeficiente = Coef_Rehab_Visado 'los descritos en la Tabla II como IP
                End If
                'Si el presupuesto ejecución material no supera los 10.000,00 €
                If ImportePresupuesto <= 10000 Then 'El presupuesto de ejecución material no puede ser grande, la tabla no lo contempla
                    mTarifa = ImporteMinimo
                Else 'el importe minimo es para presupuestos de hasta 10000 €, si es mayor el Presupuesto, entonces se calcula el minimo por el CUADRO RD
                    mTarifa = 40 * Coeficiente  'Son 40 € mínimo para los libros de obra que no superan 10.000 €
                End If
                Exit_ = False
            End If

            If Exit_ = True Then
                'si la obra no es gran obra...
                If L_TipoIntervencion = "01" Or L_TipoIntervencion = "02" Or L_TipoIntervencion = "03" Or L_TipoIntervencion = "04" Or L_TipoIntervencion = "05" Then
                    ' Interventions 01–05 take the KRDS percentage for the budget tier and the
                    ' CRDS factor for the intervention. For example, a budget of 100,000 with KRDS
                    ' 1.2, C 1 and coefficient 0.7638 gives 100000 × 0.012 × 1 × 0.7638 = 916.56.
                    If vTramite = "VISADO" Then
                        Coeficiente = Coef_Registro
                    Else
                        Coeficiente = Coef_Rehab_Registro
                    End If
                    '
                    sql = "Select KRDS,PEM from KRDS_MUSAAT order by PEM Asc"
                    mTarifaD = BusquedaTablaMayorQue(sql, ImportePresupuesto)
                    '
                    sql = "Select CRDS,IP from CRDS_MUSAAT order by IP Asc"
                    ' The code is converted to a number for the tier search, so "03" is looked up
                    ' as 3.
                    C = BusquedaTablaMayorQue(sql, CDbl(L_TipoIntervencion))
                    '
                    mTarifa = ImportePresupuesto * (mTarifaD / 100) * (C) * Coeficiente
                    Exit_ = False
                End If
            End If 'si la obra es edificación existente..
            If Exit_ = True Then

                ' Builds the C_MUSAAT filter from whichever of IP and TO are set, treating "", "0"
                ' and "00" as unset. IP 31, 32 and 33 are searched as 14.
                If Not L_TipoIntervencion = "" And Not L_TipoIntervencion = "0" And Not L_TipoIntervencion = "00" Then
                    mVariosG_Where = " IP='" & Replace(L_TipoIntervencion, "'", "''") & "'"
                    mCharSeparador = " AND "
                    'debemos buscar si phi es 1.5 o no, si es 1.5 el IP tiene la misma C. En este caso tratamos el valor 31, 32 y 33 de IP para forzar el 14 (todos con phi 1.5). De esta manera tienen el mismo tratamiento
                    If L_TipoIntervencion = "31" Or L_TipoIntervencion = "32" Or L_TipoIntervencion = "33" Then
                        mVariosG_Where = " IP='14'"
                        mCharSeparador = " AND "
                    End If
                End If
                If Not L_TipoOBRA = "" And Not L_TipoOBRA = "0" And Not L_TipoOBRA = "00" Then
                    ' The separator adds " AND " only when an IP clause comes before it, so a
                    ' filter with only TO starts directly with [TO].
                    mVariosPais_Where = mCharSeparador & " [TO]='" & Replace(L_TipoOBRA, "'", "''") & "'"
                    mCharSeparador = " AND "
                End If


                ' With neither code set, the user is warned and no fee is computed, so mTarifa
                ' stays 0 and the floor below returns the minimum.
                If mCharSeparador <> "" Then
                    Tarifa = "select * from C_MUSAAT WHERE " & mVariosG_Where & mVariosPais_Where
                    Cmd1 = New SqlCommand(Tarifa, cnColegio)
                    SqlTableImpDip.Load(Cmd1.ExecuteReader())

                    Dim contador As Integer
                    contador = 0

                    ' Each matching row overwrites the tariff letter, C and coefficient, and
                    ' contador counts the rows. With no rows, Tarifa still holds the query text
                    ' and C stays 0, so the formula below gives 0 and the minimum applies.
                    For Each row In SqlTableImpDip.Rows
                        Tarifa = CStr(row("Tarifa")) 'a
                        C = CDbl(row("C")) '1.5
                        If vTramite = "REGISTRO" Then
                            Coeficiente = CDbl(row("CoeficienteRedap")) '0.6175
                        Else
                            Coeficiente = CDbl(row("CoeficienteVisado")) '0.6175
                        End If

                        contador = contador + 1
                    Next row
                    SqlTableImpDip = Nothing
                    Cmd1 = Nothing

                    If contador < 1 Then
                    Else
                        ' More than one row means IP and TO were not specific enough; the fee is
                        ' left at 0 and the floor supplies the minimum.
                        If contador > 1 Then


                            MsgBox("Más de una tarifa encontrada, especifique IP y TO, ambas.", MsgBoxStyle.Exclamation)
                            Exit_ = False


                        End If
                    End If

                Else
                    Exit_ = False
                    MsgBox("Necesarios IP y/o TO para calcular la Tarifa", MsgBoxStyle.Exclamation)

                End If

            End If


            If Exit_ = True Then
                'calculo
                If Tarifa = "a" Then
                    ' Tariff "a" takes its percentage from the surface tier, except that works
                    ' 31–33 with no surface use a fixed 0.097. The result is still applied to the
                    ' budget in the formula below.
                    sql = "Select Ka, Superficie from KA_MUSAAT order by Superficie Asc"
                    If ImporteSuperficie = 0 And (L_TipoOBRA = "31" Or L_TipoOBRA = "32" Or L_TipoOBRA = "33") Then
                        mTarifaD = 0.097
                    Else
                        mTarifaD = BusquedaTablaMayorQue(sql, ImporteSuperficie)
                    End If
                End If

                If Tarifa = "b" Then
                    sql = "Select Kb,PEM from KB_MUSAAT order by PEM Asc"
                    mTarifaD = BusquedaTablaMayorQue(sql, ImportePresupuesto)
                End If

                ' For example, a budget of 200,000 with Kb 0.5, C 1.5 and coefficient 0.6175 gives
                ' 200000 × 0.005 × 1.5 × 0.6175 = 926.25.
                mTarifa = ImportePresupuesto * (mTarifaD / 100) * (C) * Coeficiente
            End If

            ' Interventions 31–33 keep 20% for registration. Otherwise the fee is divided by 0.95
            ' and multiplied by 0.9 and 0.2, so 1000 becomes about 189.47. This runs on every
            ' path, after the paths above.
            If L_TipoIntervencion = "31" Or L_TipoIntervencion = "32" Or L_TipoIntervencion = "33" Then
                If vTramite = "REGISTRO" Then
                    mTarifa = mTarifa * 0.2
                Else
                    mTarifa = mTarifa / 0.95 * 0.9 * 0.2
                End If
            End If

            ' A checked Tipo halves the fee before the floor is applied.
            If Tipo.Checked = True Then
                mTarifa = mTarifa * 0.5
            End If

            ' Raises any result below the floor, including the 0 left by the paths that stopped
            ' early.
            If mTarifa < ImporteMinimo Then mTarifa = ImporteMinimo


            Dim redondeo As Double
            ' The 300 threshold is checked on the fee including IVA. For example, a fee of 300
            ' with IVA 21 gives 363, so with Tipo and DirecEjec both checked it becomes 60, which
            ' can be below the floor applied above.
            redondeo = mTarifa + (mTarifa * G_IVA) / 100
            If redondeo < 300 Then
            Else
                If Tipo.Checked Then
                    If DirecEjec.Checked = True Then
                        mTarifa = mTarifa * 0.2
                    End If
                End If
            End If

            'Cambios DIP simplificados
            If L_TipoIntervencion = "78" Then
                If vTramite = "REGISTRO" Then
                    mTarifa = 5
                Else
                    mTarifa = 10
                End If
            End If
            '
        Catch ex As Exception
            ' On failure the error is logged and the user warned, and the function returns
            ' whatever mTarifa held when the exception happened.
            AlmacenarERROR("Incidencia-155-1", ex.Message, "fContratos", False)
            Exit_ = False
            MsgBox("Incidencia al calcular Tarifa")
        End Try

        CalcularDIP_Alicante = mTarifa

    End Function

    ''' <summary>
    ''' Runs a query whose first column is the value and second column the upper bound, ordered
    ''' ascending. It returns the value of the first row whose bound is at or above the input. For
    ''' example, with bounds 100, 500 and 1000 and values 3, 2 and 1, an input of 500 gives 2 and
    ''' 600 gives 1. An input above every bound gets the last row's value, and an empty result gives
    ''' 0.
    ''' </summary>
    Public Function BusquedaTablaMayorQue(query As String, sup_o_pres As Double) As Double
        Dim sqltable As New DataTable()
        Dim Cmd2 As New SqlCommand()
        Dim row As DataRow
        Dim m_ As Double
        Dim mIp As Double
        Dim porcentaje_invi As Double
        Dim importe_max_pct As Double

        m_ = 0
        mIp = 0 'valor de busqueda
        porcentaje_invi = 0 'valor a buscar
        importe_max_pct = 0 'campo donde buscar

        Try
            Cmd2 = New SqlCommand(query, cnColegio)
            sqltable.Load(Cmd2.ExecuteReader())

            For Each row In sqltable.Rows
                porcentaje_invi = CDbl(row(0))
                importe_max_pct = CDbl(row(1))

                If sup_o_pres <= importe_max_pct Then
                    Exit For
                End If
            Next row

        Catch ex As Exception
            AlmacenarERROR("Incidencia-156", ex.Message, "fContratos", False)
        End Try

        ' After an error this returns the value from the last row read before the failure, or 0 if
        ' none was read.
        Return porcentaje_invi

    End Function
End Class

' Event handlers and helpers of the contract form that pass contract data on to other forms and
' documents. A location search builds a SELECT from the address fields. It widens the search with
' OR clauses for the cadastral reference, the work code and, in Tenerife, Texto1, and hands the
' pieces to the shared search form. Other buttons open the partnership, DORTENO and movements
' dialogs, each getting this form or the contract number. Escribir_Definicion_Tarifa writes fee
' breakdowns into lblTarifas1 and lblTarifas2: Ciudad Real computes them from form fields, Granada
' reads them from a norms table. The town-hall letter saves the contract first, then picks a
' target path and either fills a template or prints a PDF, depending on the colegio.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a search for contracts at the same location and opens it in the shared search form.
    ''' User text is put into the SQL with single quotes doubled, so O'Donnell becomes O''Donnell
    ''' and stays inside the literal.
    ''' </summary>
    Private Sub cmdEmplazamiento_Click(sender As Object, e As EventArgs) Handles cmdEmplazamiento.Click
        Dim strSQLwhere As String
        Dim strSQL_objeto As String = ""
        Dim strOR As String = ""
        Dim strREFCATASTRAL As String

        Try
            ' The CR prefix matches the free-text EMPLAZAMIENTO column against the address box.
            ' Every other prefix matches the number and new-address columns. Both require an exact
            ' postal code and use the same joins.
            Select Case G_ProvinciaColegio_Prefijo
                Case "CR"
                    strSQLwhere = " FROM contratos  LEFT JOIN ContratosColegiados ON NContrato=CNContrato  left join contratadopor on ncontrato=CPorContrato   left join  colegiados on ccolegiado= CCColegiado  left join  propietarios on CPorPropietario = CodPropietario  left join  ESTADISTICA on NCONTRATO = ENCONTRATO  WHERE (CONTRATOS.EMPLAZAMIENTO LIKE '%" & Replace(Me.CnewDireccion.Text, "'", "''") & "%' AND CONTRATOS.CODPOS='" & Replace(Me.CodPos.Text, "'", "''") & "')"

                Case Else
                    strSQLwhere = "   FROM contratos  LEFT JOIN ContratosColegiados ON NContrato=CNContrato  left join contratadopor on ncontrato=CPorContrato   left join  colegiados on ccolegiado= CCColegiado  left join  propietarios on CPorPropietario = CodPropietario  left join  ESTADISTICA on NCONTRATO = ENCONTRATO  WHERE (CONTRATOS.CnewNumero LIKE '%" & Replace(Me.CnewNumero.Text, "'", "''") & "%' AND CONTRATOS.CNEWDIRECCION LIKE '%" & Replace(Me.CnewDireccion.Text, "'", "''") & "%' AND CONTRATOS.CODPOS='" & Replace(Me.CodPos.Text, "'", "''") & "')"
            End Select

            ' Reads the cadastral reference of the current contract. An empty result or the text
            ' NULL leaves the OR clause out; any other value becomes a LIKE match, so contracts
            ' sharing the reference are also found.
            strREFCATASTRAL = funcionesGenerales.LanzarSQL_String("Select ref_catastral from estadistica where encontrato=" & L_ncontrato, "cn")
            Dim intRefCatastral As Integer
            If strREFCATASTRAL = "NULL" Or strREFCATASTRAL = "" Then
                intRefCatastral = 0
            Else
                intRefCatastral = 1
            End If

            If intRefCatastral Then
                strOR = " or ref_catastral like '%" & Replace(strREFCATASTRAL, "'", "''") & "%' "
            End If

            ' Only the FROM/WHERE part was built above. The field list is prefixed here, so
            ' strSQLwhere holds a full SELECT when it is passed on.
            strSQLwhere = "select " & funcionesContratos.fCAMPOS_BUSQUEDA_CONTRATOS & strSQLwhere
            ' An empty work code adds nothing; otherwise contracts with the same cCodigoObra are
            ' also included.
            If Me.txtcodObra.Text <> "" Then
                strSQL_objeto = " OR cCodigoObra = '" & Replace(Me.txtcodObra.Text, "'", "''") & "'"
            End If

            ' This check uses the province name, not the prefix tested above.
            Select Case UCase(VARIABLES.G_ProvinciaColegio)
                Case "TENERIFE"
                    If Trim(Me.txtTexto1.Text) <> "" Then
                        strSQL_objeto = strSQL_objeto & " OR Texto1 = '" & Replace(Trim(Me.txtTexto1.Text), "'", "''") & "' "
                    End If
            End Select

            ' One search form instance is kept in VARIABLES and reused; it is created only when
            ' none exists yet.
            If VARIABLES.Public_form_fBusquedasContratos Is Nothing Then
                VARIABLES.Public_form_fBusquedasContratos = New fbusquedacon
            End If
            VARIABLES.Public_form_fBusquedasContratos.BringToFront()
            ' Gives the search form this form plus the origin contract's expediente, work code and
            ' cadastral reference, so it can show them next to the results.
            VARIABLES.Public_form_fBusquedasContratos.fcontratoOrigen = Me
            VARIABLES.Public_form_fBusquedasContratos.TabControl1.SelectedIndex = 2
            VARIABLES.Public_form_fBusquedasContratos.lblExpediente.Text = Me.CodExpediente.Text
            VARIABLES.Public_form_fBusquedasContratos.txtCodObra_Origen.Text = Me.txtcodObra.Text
            VARIABLES.Public_form_fBusquedasContratos.txtCodObra_Nuevo.Text = Me.txtcodObra.Text
            VARIABLES.Public_form_fBusquedasContratos.lblRefCatastral_origen.Text = Me.lblRef_Catastral.Text

            ' The WHERE query, the work-code/Texto1 OR clause and the reference OR clause are
            ' passed separately; the three empty strings fill the remaining arguments.
            VARIABLES.Public_form_fBusquedasContratos.rellenar_flexgrid_Busquedas_2(strSQLwhere, strSQL_objeto, strOR, "", "", "")
            VARIABLES.Public_form_fBusquedasContratos.EjecutarEvento_comboEstado_SelectedIndexChanged = False
            VARIABLES.Public_form_fBusquedasContratos.Show()
            ' After the form is shown, TabPage3 is inserted at index 2, then TabPage1 and TabPage2
            ' are removed.
            VARIABLES.Public_form_fBusquedasContratos.TabControl1.TabPages.Insert(2, VARIABLES.Public_form_fBusquedasContratos.TabPage3)
            VARIABLES.Public_form_fBusquedasContratos.TabControl1.TabPages.Remove(VARIABLES.Public_form_fBusquedasContratos.TabPage1)
            VARIABLES.Public_form_fBusquedasContratos.TabControl1.TabPages.Remove(VARIABLES.Public_form_fBusquedasContratos.TabPage2)

        Catch ex As ArgumentException

        Catch ex As Exception
            ' Any other failure is logged with its incident code and no message box.
            ' ArgumentException is dropped silently by the empty catch above.
            funcionesGenerales.AlmacenarERROR("Incidencia-265-2", ex.Message, "fContratos - emplazamiento", False)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the partnership dialog for the colegiado row holding the first selected cell.
    ''' </summary>
    Private Sub cmdSociedad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSociedad.Click
        Dim cc_clave As Long = 0
        Dim StrSql As String

        If Me.GridColegiados.Rows.Count > 0 AndAlso Me.GridColegiados.SelectedCells.Count > 0 Then
            Dim valorClave As Object = Me.GridColegiados.Rows.Item(Me.GridColegiados.SelectedCells(0).RowIndex).Cells("cc_clave").Value
            ' A null or non-numeric cc_clave leaves the key at 0, and a key of 0 or less opens
            ' nothing.
            If IsNumeric(valorClave) Then cc_clave = valorClave
            If cc_clave > 0 Then
                StrSql = "SELECT cc_clave, NOMBRE, CCOLEGIADOOFICIAL, conmusat, musaatplus, importecobertura,ctipopoliza, SOCIEDAD,  CNContrato, CCColegiado, Porcentage,  cColegiado1, cPorcentaje1, cColegiado2, cPorcentaje2, cColegiado3, cPorcentaje3, cColegiado4, cPorcentaje4, cColegiado5, cPorcentaje5 FROM            CONTRATOSCOLEGIADOS   LEFT JOIN COLEGIADOS ON CCCOLEGIADO=CCOLEGIADO  WHERE CC_CLAVE = " & cc_clave
                Dim frm As New Sociedad
                ' Mostrar runs the query and returns whether to show the dialog; when it returns
                ' False, no dialog appears.
                If frm.Mostrar(StrSql) Then frm.ShowDialog()

            End If
        End If
    End Sub


    Private Sub cmdObservaciones_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdObservaciones.Click
        Abrir_Movimientos()
    End Sub

    ''' <summary>
    ''' Opens the DORTENO dialog only for contracts that Pertenece_a_DORTENO accepts. Others get an
    ''' information message, and any exception is shown in a message box.
    ''' </summary>
    Private Sub cmdDorteno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDorteno.Click
        Try
            If funcionesContratos.Pertenece_a_DORTENO(L_ncontrato) Then
                Dim fz As New Dorteno
                ' The Dorteno form gets the visado state before its grid is loaded.
                fz.L_ContratoVisado = L_ContratoVisado
                fz.CargarGridDorteno(L_ncontrato)
                ' Gives the dialog a reference back to this form before it opens modally.
                fz.formcontratos = Me
                fz.ShowDialog()

            Else
                MsgBox("El colegiado seleccionado no pertenece a DORTENO", MsgBoxStyle.Information, "Mutua")

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Mutua")

        End Try
    End Sub

    Private Sub cmbcEstadoDigital_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbcEstadoDigital.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Opens the movements dialog modally for the current contract, titled with the expediente
    ''' code. Any failure is shown as a plain message.
    ''' </summary>
    Private Sub Abrir_Movimientos()
        Try
            Dim Fmovs As New C_Movimientos
            Fmovs.FormContrato = Me
            Fmovs.L_ncontrato = L_ncontrato
            Fmovs.lblTitulo.Text = "Expediente " & Me.CodExpediente.Text
            Fmovs.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the fee breakdown in lblTarifas1 and lblTarifas2 by province; provinces other than
    ''' Ciudad Real and Granada leave the labels untouched. Tarifa is used only by Granada; Ciudad
    ''' Real reads the norm from Norma.Text.
    ''' </summary>
    Sub Escribir_Definicion_Tarifa(Tarifa As String)

        Select Case UCase(VARIABLES.G_ProvinciaColegio)

            Case "CIUDAD REAL"

                Dim Trf_Visado As Double = 0
                Dim Trf_Redap As Double = 0
                Dim Trf_Urgencia As Double = 0
                Dim Trf_CIT As Double = 0
                Dim trf_vv As Double = 0
                Dim trf_vo As Double = 0

                Dim trf_VCTP As Double = 0
                Dim Trf_Calculada As Double = 0

                Dim strTipo As String

                ' Visado wins when both boxes are checked. With neither checked, strTipo stays
                ' unset and nothing is written.
                If Cctp.Checked Then
                    strTipo = "Visado"
                ElseIf Me.cchkRedap.Checked Then
                    strTipo = "Redap"
                End If

                If strTipo <> "" Then
                    Dim dblPresupuesto As Double = 0
                    ' Budget, surface or volume text that is not numeric counts as 0.
                    If IsNumeric(Me.PRESUPUESTO.Text) Then dblPresupuesto = Me.PRESUPUESTO.Text
                    Dim dblSuperficie As Double = 0
                    If IsNumeric(Me.SUPERFICIE.Text) Then dblSuperficie = Me.SUPERFICIE.Text
                    Dim dblVolumen As Double = 0
                    If IsNumeric(Me.VOLUMEN.Text) Then dblVolumen = Me.VOLUMEN.Text

                    If CIT.Checked Then
                        ' Norms beginning A032 get a fixed CIT of 30; all others use the global
                        ' G_CIT, which VV and VO also use.
                        If Mid(Norma.Text, 1, 4) = "A032" Then
                            Trf_CIT = 30
                        Else
                            Trf_CIT = G_CIT
                        End If
                    End If
                    If CVCTP.Checked Then
                        trf_VCTP = G_CIT
                    End If

                    If cchkvo.Checked Then
                        trf_vo = G_CIT
                    End If

                    If cchkUrgente.Checked Then
                        Trf_Urgencia = G_GestionesUrgentes
                    End If

                    If strTipo = "Visado" Then
                        Trf_Calculada = DevolverTarifa_CR_v2(Norma.Text, dblPresupuesto, dblSuperficie, dblVolumen, "")
                        ' Format rounds to two decimals and the string is converted back to
                        ' Double, so 1234.567 becomes 1234.57.
                        Trf_Visado = Format(Trf_Calculada, "##0.00")

                    Else
                        Trf_Calculada = DevolverTarifa_CR_v2(Norma.Text, dblPresupuesto, dblSuperficie, dblVolumen, "")
                        Trf_Redap = Format(Trf_Calculada, "##0.00")

                        ' REDAP drops the CIT and urgency charges. VV and VO are still computed,
                        ' but the REDAP label shows only the REDAP amount.
                        Trf_CIT = 0
                        Trf_Urgencia = 0

                    End If

                    ' Digital files get G_DescuentoDigital percent off every component; with 10, a
                    ' CIT of 30 becomes 27. The discount comes after the rounding, so results can
                    ' have more than two decimals.
                    If EsDigital Then
                        Trf_CIT = Trf_CIT - Trf_CIT * G_DescuentoDigital / 100
                        Trf_Redap = Trf_Redap - Trf_Redap * G_DescuentoDigital / 100
                        Trf_Urgencia = Trf_Urgencia - Trf_Urgencia * G_DescuentoDigital / 100
                        trf_VCTP = trf_VCTP - trf_VCTP * G_DescuentoDigital / 100
                        trf_vo = trf_vo - trf_vo * G_DescuentoDigital / 100
                        Trf_Visado = Trf_Visado - Trf_Visado * G_DescuentoDigital / 100

                    End If

                    ' Norms beginning A10, A11 or A12 get no CIT, VV or VO. This runs after the
                    ' discount, so those components end at zero while urgency stays.
                    If Microsoft.VisualBasic.Left(Norma.Text, 3) = "A10" Or Microsoft.VisualBasic.Left(Norma.Text, 3) = "A11" Or Microsoft.VisualBasic.Left(Norma.Text, 3) = "A12" Then
                        Trf_CIT = 0
                        trf_VCTP = 0
                        trf_vo = 0
                    End If

                    ' Each positive component is added to Total and appended to the text. The
                    ' delimiter is empty for the first item and " + " after it, so visado 100 and
                    ' CIT 30 give "VISADO: 100 € + CIT: 30 €" and a total of 130.
                    Dim Total As Double = 0
                    Dim Trfs1 As String = ""
                    Dim delimiter As String = ""

                    ' The digital and non-digital branches differ only in the wording of the
                    ' VISADO and REDAP labels.
                    If EsDigital Then


                        If strTipo = "Visado" Then

                            If Trf_Visado > 0 Then
                                Total += Trf_Visado
                                Trfs1 &= delimiter & "VISADO  digt.: " & Trf_Visado & " €"
                                delimiter = " + "
                            End If

                            If Trf_CIT > 0 Then
                                Total += Trf_CIT
                                Trfs1 &= delimiter & "CIT: " & Trf_CIT & " €"
                                delimiter = " + "
                            End If
                            If trf_VCTP > 0 Then
                                Total += trf_VCTP
                                Trfs1 &= delimiter & "VV: " & trf_VCTP & " €"
                                delimiter = " + "
                            End If

                            If trf_vo > 0 Then
                                Total += trf_vo
                                Trfs1 &= delimiter & "VO: " & trf_vo & " €"
                                delimiter = " + "
                            End If

                            If Trf_Urgencia > 0 Then
                                Total += Trf_Urgencia
                                Trfs1 &= delimiter & "Urgt.: " & Trf_Urgencia & " €"
                                delimiter = " + "
                            End If
                        Else
                            ' REDAP leaves Total at 0, so lblTarifas2 is not written in this case.
                            Trfs1 = "REDAP digt.: " & Trf_Redap & " €"
                        End If

                    Else

                        If strTipo = "Visado" Then

                            If Trf_Visado > 0 Then
                                Total += Trf_Visado
                                Trfs1 &= delimiter & "VISADO: " & Trf_Visado & " €"
                                delimiter = " + "
                            End If

                            If Trf_CIT > 0 Then
                                Total += Trf_CIT
                                Trfs1 &= delimiter & "CIT: " & Trf_CIT & " €"
                                delimiter = " + "
                            End If
                            If trf_VCTP > 0 Then
                                Total += trf_VCTP
                                Trfs1 &= delimiter & "VV: " & trf_VCTP & " €"
                                delimiter = " + "
                            End If

                            If trf_vo > 0 Then
                                Total += trf_vo
                                Trfs1 &= delimiter & "VO: " & trf_vo & " €"
                                delimiter = " + "
                            End If

                            If Trf_Urgencia > 0 Then
                                Total += Trf_Urgencia
                                Trfs1 &= delimiter & "Urgt.: " & Trf_Urgencia & " €"
                                delimiter = " + "
                            End If


                        Else
                            Trfs1 = "REDAP: " & Trf_Redap & " €"
                        End If


                    End If

                    Me.lblTarifas1.Text = Trfs1
                    Me.lblTarifas1.Visible = True
                    ' lblTarifas2 is set only when some component was added; otherwise it keeps
                    ' its earlier text and visibility.
                    If Total > 0 Then
                        Me.lblTarifas2.Text = "TOTAL: " & Total & " €"
                        Me.lblTarifas2.Visible = True
                    End If

                End If
            Case "GRANADA"
                '05/08/2014 - Situamos las tarifas con y sin IVA
                Dim strTablaNormas As String

                ' Server years after 2015 read a per-year table named Normas plus the four-digit
                ' year; earlier years read Normas.
                If Year(G_FechaServidor_S) > 2015 Then
                    strTablaNormas = "Normas" & Year(G_FechaServidor_S)
                Else
                    strTablaNormas = "Normas"
                End If

                ' Both labels are cleared and shown first, so an empty Tarifa or a failed query
                ' leaves them visible and blank.
                Me.lblTarifas1.Text = ""
                Me.lblTarifas1.Visible = True
                Me.lblTarifas2.Text = ""
                Me.lblTarifas2.Visible = True


                If Tarifa <> "" Then

                    Dim strSQLtarifa As String

                    ' The table name is concatenated into the SQL, but the norm value goes in as
                    ' the @Norma parameter.
                    strSQLtarifa = "Select * From " & strTablaNormas & " Where Norma=@Norma"

                    Dim Trfs1 As String = ""
                    Dim Trfs2 As String = ""

                    Dim TarifaRegistro As Double = 0
                    Dim TarifaVisado As Double = 0
                    Try
                        Dim cms As New SqlCommand, dt As New DataTable
                        Dim dr As DataRow

                        cms = New SqlCommand(strSQLtarifa, cn)
                        cms.Parameters.AddWithValue("@Norma", Tarifa)
                        dt.Load(cms.ExecuteReader())

                        ' Each row overwrites the texts of the row before, so with several
                        ' matching rows the last one wins. A null Grupo or Descripcion re-prefixes
                        ' the text built for the previous row, and no rows leaves both labels
                        ' empty.
                        For Each dr In dt.Rows
                            If Not IsDBNull(dr("TarifaRegistro")) Then
                                TarifaRegistro = dr("TarifaRegistro")
                            End If
                            If Not IsDBNull(dr("TarifaVisado")) Then
                                TarifaVisado = dr("TarifaVisado")
                            End If
                            If Not IsDBNull(dr("Grupo")) Then
                                Trfs1 = dr("Grupo")
                            End If
                            If Not IsDBNull(dr("Descripcion")) Then
                                Trfs2 = dr("Descripcion")
                            End If
                            ' Shows each fee without and with IVA: a registration fee of 100 with
                            ' G_IVA 21 shows 100 to two decimals, then 121 as the IVA-inclusive
                            ' amount, then the group. The IVA figure is not formatted and can show
                            ' more decimals.
                            Trfs1 = "Trf Registr: " & Format(TarifaRegistro, "##0.00") & "  - (con IVA incluid: " & TarifaRegistro + TarifaRegistro * G_IVA / 100 & ") " & Trfs1
                            Trfs2 = "Trf Visado: " & Format(TarifaVisado, "##0.00") & "  - (con IVA incluid: " & TarifaVisado + TarifaVisado * G_IVA / 100 & ") " & Trfs2

                        Next
                        dt = Nothing
                        cms = Nothing

                        Me.lblTarifas1.Text = Trfs1
                        ' Each tooltip repeats its label's text, so a line cut off by the label
                        ' width can still be read in full.
                        ToolTip1.SetToolTip(Me.lblTarifas1, Me.lblTarifas1.Text)
                        Me.lblTarifas2.Text = Trfs2
                        ToolTip1.SetToolTip(Me.lblTarifas2, Me.lblTarifas2.Text)

                    Catch ex As Exception
                        funcionesGenerales.AlmacenarERROR("Incidencia-149", ex.Message, "fContratos - tarifas", False)

                    End Try

                End If

        End Select


    End Sub
    ''' <summary>
    ''' Generates the town-hall letter for the contract. Almacenar runs first so the document
    ''' generators read the saved contract.
    ''' </summary>
    Private Sub OficioAyuntamientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OficioAyuntamientoToolStripMenuItem.Click


        Try
            Almacenar()

            Dim strRutaArchivo As String

            ' A temporary .doc is the fallback. When the expediente has a cloud path (digital) or
            ' a desktop path (paper), the file goes in that path's otros subfolder instead, which
            ' is created if missing.
            strRutaArchivo = funcionesGenerales.NuevoFicheroTemporal("doc")

            If EsDigital Then
                If L_RutaExpediente_Cloud <> "" Then
                    strRutaArchivo = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(strRutaArchivo & "\otros") Then
                        Directory.CreateDirectory(strRutaArchivo & "\otros")
                    End If
                    strRutaArchivo = strRutaArchivo & "\otros\OficioAyto.doc"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    strRutaArchivo = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not Directory.Exists(strRutaArchivo & "\otros") Then
                        Directory.CreateDirectory(strRutaArchivo & "\otros")
                    End If
                    strRutaArchivo = strRutaArchivo & "\otros\OficioAyto.doc"
                End If

            End If

            ' Word-template colegios copy the template to the chosen path and fill it in place.
            ' Huesca, Albacete and Ciudad Real instead rebuild the path with a .pdf name and
            ' generate a PDF.
            Select Case UCase(VARIABLES.G_ProvinciaColegio)
                Case "TENERIFE"
                    FileCopy(VARIABLES.G_PathReportsNET & "OficioAyto.doc", strRutaArchivo)
                    OficioNotificacionTE(strRutaArchivo)

                Case "GRANADA"
                    FileCopy(VARIABLES.G_PathReportsNET & "oficio_ayto.doc", strRutaArchivo)
                    oficio_ayto_GR(strRutaArchivo, "Oficio_Ayuntamiento")

                Case "BURGOS"
                    FileCopy(VARIABLES.G_PathReportsNET & "oficio_ayto.doc", strRutaArchivo)
                    oficio_ayto_BU(strRutaArchivo)
                ' Huesca and Albacete use imprimirNotaEncargoHU with False as the second argument,
                ' writing to the PDF path.
                Case "HUESCA", "ALBACETE"
                    strRutaArchivo = funcionesGenerales.NuevoFicheroTemporal("pdf")

                    If EsDigital Then
                        If L_RutaExpediente_Cloud <> "" Then
                            strRutaArchivo = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                            If Not Directory.Exists(strRutaArchivo & "\otros") Then
                                Directory.CreateDirectory(strRutaArchivo & "\otros")
                            End If
                            strRutaArchivo = strRutaArchivo & "\otros\OficioAyto.pdf"
                        End If
                    Else
                        If L_RutaExpediente_Desktop <> "" Then
                            strRutaArchivo = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                            If Not Directory.Exists(strRutaArchivo & "\otros") Then
                                Directory.CreateDirectory(strRutaArchivo & "\otros")
                            End If
                            strRutaArchivo = strRutaArchivo & "\otros\OficioAyto.pdf"
                        End If

                    End If

                    cont_funciones.imprimirNotaEncargoHU(L_ncontrato, False, strRutaArchivo)

                Case "ALAVA"
                    ' Alava repeats the default path choice for a .doc, then fills the template
                    ' with its own routine.
                    strRutaArchivo = funcionesGenerales.NuevoFicheroTemporal("doc")

                    If EsDigital Then
                        If L_RutaExpediente_Cloud <> "" Then
                            strRutaArchivo = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                            If Not Directory.Exists(strRutaArchivo & "\otros") Then
                                Directory.CreateDirectory(strRutaArchivo & "\otros")
                            End If
                            strRutaArchivo = strRutaArchivo & "\otros\OficioAyto.doc"
                        End If
                    Else
                        If L_RutaExpediente_Desktop <> "" Then
                            strRutaArchivo = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                            If Not Directory.Exists(strRutaArchivo & "\otros") Then
                                Directory.CreateDirectory(strRutaArchivo & "\otros")
                            End If
                            strRutaArchivo = strRutaArchivo & "\otros\OficioAyto.doc"
                        End If

                    End If

                    FileCopy(VARIABLES.G_PathReportsNET & "oficio_ayto.doc", strRutaArchivo)
                    oficio_ayto_VI(strRutaArchivo)

                Case "CIUDAD REAL"
                    strRutaArchivo = funcionesGenerales.NuevoFicheroTemporal("pdf")

                    If EsDigital Then
                        If L_RutaExpediente_Cloud <> "" Then
                            strRutaArchivo = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                            ' No backslash is added before otros here, so the stored base and
                            ' relative path must end with a separator; a path ending in 12\ gives
                            ' 12\otros\OficioAyto.pdf.
                            If Not Directory.Exists(strRutaArchivo & "otros") Then
                                Directory.CreateDirectory(strRutaArchivo & "otros")
                            End If
                            strRutaArchivo = strRutaArchivo & "otros\OficioAyto.pdf"
                        End If
                    Else
                        If L_RutaExpediente_Desktop <> "" Then
                            strRutaArchivo = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                            If Not Directory.Exists(strRutaArchivo & "otros") Then
                                Directory.CreateDirectory(strRutaArchivo & "otros")
                            End If
                            strRutaArchivo = strRutaArchivo & "otros\OficioAyto.pdf"
                        End If
                    End If

                    cont_funciones.Ayto_NotaEncargoCR(L_ncontrato, strRutaArchivo)

                ' Any other colegio fills the generic oficio_ayto.doc template with
                ' oficio_ayto_NA.
                Case Else
                    FileCopy(VARIABLES.G_PathReportsNET & "oficio_ayto.doc", strRutaArchivo)
                    oficio_ayto_NA(strRutaArchivo)

            End Select

        Catch ex As Exception
            ' Failures are logged and also shown to the user, unlike the silent logging in the
            ' location search.
            funcionesGenerales.AlmacenarERROR("Incidencia-137", ex.Message, "fContratos - CartaAyuntamientoNavarra", False)
            MsgBox(ex.Message)
        End Try

    End Sub

End Class

Imports System.Data.SqlClient
Partial Public Class fbusquedaconInterno
    Inherits System.Windows.Forms.Form

#Region "GRID_CONTRATOS"
    Public Sub rellenar_flexgrid_Busquedas_2(ByVal vSQL1 As String, ByVal VSQL2 As String, ByVal vSQL3 As String, ByVal vSQL4 As String, ByVal vSQL5 As String, ByVal vSQL6 As String)
        Dim dtgf As New DataTable
        Dim dtgf2 As New DataTable
        Dim SQLGestor As SqlClient.SqlCommand
        Dim SQLGestor_2 As SqlClient.SqlCommand
        Dim vfecha_visado As Nullable(Of Date) = Nothing
        ' Unlike the nullable dates around it, a plain Date set to Nothing holds Date.MinValue, so
        ' that is the value the FechaAnexo column receives for rows with no annex date.
        Dim vfechaanexo As Date
        Dim vfecha_fin As Nullable(Of Date) = Nothing
        Dim vDIGITAl As Nullable(Of Date)
        Dim VFecha As Nullable(Of Date)
        ' Separator put before each new colegiado or Prop entry: ", " once a row repeats the
        ' previous expediente, and empty again after each flush; before the first repeat it is
        ' still Nothing, which concatenates as an empty string.
        Dim vCOMA As String
        Dim vProp As String
        Dim VCC_PARA As String
        Dim usuario As String
        Dim codigocontrato As String = ""
        Dim CodVisado As String = ""
        Dim Obra As String = ""
        Dim Ncontrato_CS As String = ""
        Dim Urgente As String = ""
        Dim VEstado As String = ""
        Dim Vnorma As String = ""
        Dim Vpre As String = ""
        Dim vClase As String = ""
        Dim Vmun As String = ""
        Dim vEmplazamiento As String = ""
        Dim VEmplaz As String = ""
        Dim TipoObra As String = ""
        Dim Ayuntamiento As String = ""
        Dim vEstadoDigital As String = ""
        ' Number of grid rows written, one per expediente, shown in LblResultados at the end.
        Dim Vcod As Integer = 0
        Dim VMSG As String
        ' CodExpediente of the previous row, compared with the current one to find where a group
        ' ends.
        Dim valor_anterior As String
        Try
            LimpiarGrid()
            ' The FechaAnexo column is shown only when the state filter is ANEXOS; its value is
            ' filled for every row either way.
            Select Case cmbEstados.Text
                Case "ANEXOS"
                    fxg_busqueda.Columns("FechaAnexo").Visible = True
                Case Else
                    fxg_busqueda.Columns("FechaAnexo").Visible = False
            End Select

            ' The six fragments are joined with no separator, so each must carry its own spacing;
            ' the same joined text is logged if the search fails.
            Dim iSQLTEMP As String = vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6
            SQLGestor = New SqlClient.SqlCommand(iSQLTEMP, cnColegio)
            SQLGestor.CommandTimeout = G_TimeOut
            dtgf.Load(SQLGestor.ExecuteReader())
            dtgf.TableName = "TABLALECTURA"
            Vcod = 0
            valor_anterior = ""
            ' False until the first row has been read, so that the first row does not flush a
            ' group that holds nothing yet.
            Dim iniciado As Boolean = False


            ' Flush-on-change: a row with a new CodExpediente first writes the group held in the
            ' variables, then the variables are refilled from that row. For rows A, A, B, the
            ' second A only switches the separator and adds to the lists, B writes the A row, and
            ' the B row is written after the loop.
            For Each uGrid2 As DataRow In dtgf.Rows
                If iniciado = True Then
                    If uGrid2("CodExpediente") = valor_anterior Then
                        vCOMA = ", "
                    Else
                        ' The variables still hold the previous group, because the per-row reset
                        ' below runs only after this call.
                        fxg_busqueda.Rows.Add(VFecha, codigocontrato, Obra, CodVisado, vfecha_visado, Ncontrato_CS, vfecha_fin, Urgente, VEstado, vfechaanexo, Vnorma, Vpre, vProp, VCC_PARA, vClase, TipoObra, VEmplaz, Vmun, Ayuntamiento, vEmplazamiento, usuario)
                        ' Only the accumulated lists, the separator and the count change here; the
                        ' scalar fields are reset for every row just below.
                        vProp = ""
                        VCC_PARA = ""
                        vCOMA = ""
                        Vcod = Vcod + 1
                    End If
                Else
                    iniciado = True
                End If

                ' Reset on every row, so each scalar column of a group ends with the last row's
                ' value, or empty when that row has none; only vProp and VCC_PARA carry over
                ' within a group.
                codigocontrato = ""
                CodVisado = ""
                Obra = ""
                Ncontrato_CS = ""
                Urgente = ""
                VEstado = ""
                vEstadoDigital = ""
                Vnorma = ""
                Vpre = ""
                vClase = ""
                Vmun = ""
                vEmplazamiento = ""
                TipoObra = ""
                VEmplaz = ""
                usuario = ""
                vfechaanexo = Nothing
                Ayuntamiento = ""
                vfecha_visado = Nothing
                vfecha_fin = Nothing
                VFecha = Nothing
                If Not IsDBNull(uGrid2("Fechacontrato")) Then
                    ' The date is formatted as day/month/year text and converted back to a date on
                    ' assignment.
                    VFecha = Format(uGrid2("Fechacontrato"), "dd/MM/yyyy")
                End If
                ' IsDate rather than IsDBNull, so any value that is not a date also leaves the
                ' visado date empty.
                If IsDate(uGrid2("FechaVISADO")) Then
                    vfecha_visado = Format(uGrid2("FechaVISADO"), "dd/MM/yyyy")
                End If
                If Not IsDBNull(uGrid2("FechaFin")) Then
                    vfecha_fin = Format(uGrid2("FechaFin"), "dd/MM/yyyy")
                End If
                If Not IsDBNull(uGrid2("MIfechaanexo")) Then
                    vfechaanexo = Format(uGrid2("MIfechaanexo"), "dd/MM/yyyy")
                End If
                If Not IsDBNull(uGrid2("CodExpediente")) Then
                    codigocontrato = uGrid2("CodExpediente")
                End If
                ' The check uses "codvisado" and the read uses "CodVisado"; DataRow lookup by
                ' column name ignores case when no two columns differ only by case, so both reach
                ' the same column.
                If Not IsDBNull(uGrid2("codvisado")) Then
                    CodVisado = uGrid2("CodVisado")
                End If
                If Not IsDBNull(uGrid2("cCodigoObra")) Then
                    Obra = uGrid2("cCodigoObra")
                End If
                Ncontrato_CS = ""
                ' A CNcontratoExportacion2 value is used as it stands; otherwise a number is built
                ' from "TD-", the year of FECHACONTRATO and CNcontratoExportacion passed through
                ' PonerrellenocadIzq with 5 and "0".
                If Not IsDBNull(uGrid2("CNcontratoExportacion2")) Then
                    Ncontrato_CS = uGrid2("CNcontratoExportacion2")
                ElseIf Not IsDBNull(uGrid2("CNcontratoExportacion")) Then
                    ' The trimmed text is compared with 0 as a number, so "0" and " 0 " both count
                    ' as zero and leave the column empty.
                    If Trim(uGrid2("CNcontratoExportacion")) <> 0 Then
                        Ncontrato_CS = "TD-" & Year(uGrid2("FECHACONTRATO")) & "/" _
                            & PonerrellenocadIzq(uGrid2("CNcontratoExportacion"), 5, "0")
                    End If
                End If
                If Not IsDBNull(uGrid2("cchkUrgente")) Then
                    ' A true value gives "Urgente"; false leaves the column empty.
                    If uGrid2("cchkUrgente") Then
                        Urgente = "Urgente"
                    End If
                End If
                If Not IsDBNull(uGrid2("cestadodigital")) Then
                    ' Codes 0 to 16 map to state labels; any other code leaves vEstadoDigital
                    ' empty, so VEstado stays empty too.
                    Select Case uGrid2("cestadodigital")
                        Case 0
                            vEstadoDigital = "ALTA"
                        Case 1
                            vEstadoDigital = "RECEPCIONADO"
                        Case 2
                            vEstadoDigital = "REGISTRADO"
                        Case 3
                            vEstadoDigital = "RETENIDO"
                        Case 4
                            vEstadoDigital = "REQUERIDO"
                        Case 5
                            vEstadoDigital = "VISADO"
                        Case 6
                            vEstadoDigital = "ANULADO"
                        Case 7
                            vEstadoDigital = "RENUNCIADO"
                        Case 8
                            vEstadoDigital = "DENEGADO"
                        Case 9
                            vEstadoDigital = "SUSPENDIDO"
                        Case 10
                            vEstadoDigital = "¡¡ ANEXOS !!"
                        Case 11
                            vEstadoDigital = "¡¡ CORREGIDO !!"
                        Case 12
                            vEstadoDigital = "REVISADO"
                        Case 13
                            vEstadoDigital = "VISADOR-Pend"
                        Case 14
                            vEstadoDigital = "VISADOR-Ok"
                        Case 15
                            vEstadoDigital = "FINALIZADO"
                        Case 16
                            vEstadoDigital = "PARALIZADO"
                    End Select
                    VEstado = vEstadoDigital
                End If
                If Not IsDBNull(uGrid2("norma")) Then
                    If Trim(uGrid2("norma")) <> "" Then
                        Vnorma = Trim(uGrid2("norma"))
                    End If
                End If
                If Not IsDBNull(uGrid2("presupuesto")) Then
                    ' Thousands grouping and two decimals with the current culture's separators:
                    ' 1234.5 shows as 1,234.50 where the decimal mark is a period, or 1.234,50
                    ' where it is a comma.
                    Vpre = Format(uGrid2("Presupuesto"), "#,###0.00")
                End If
                If Not IsDBNull(uGrid2("Colg")) Then
                    If Trim(uGrid2("Colg")) <> "" Then
                        ' Both the list and the candidate are wrapped in ", " so only a whole
                        ' entry matches: with vProp "(12) X, (7) Y", the text ", (7) Y, " is found
                        ' and the entry is not added again, while "(7) Yz" would not match. The
                        ' empty Then branch is what leaves a found entry out.
                        If InStr(", " & vProp & ", ", ", (" & Trim(uGrid2("ccolegiadooficial")) & ") " & Trim(uGrid2("Colg")) & ", ") > 0 Then
                        Else
                            vProp = vProp & vCOMA & "(" & Trim(uGrid2("ccolegiadooficial")) & ") " & Trim(uGrid2("Colg"))
                        End If

                    End If
                End If
                If Not IsDBNull(uGrid2("Prop")) Then
                    If Trim(uGrid2("Prop")) <> "" Then
                        ' Same whole-entry check as above, for the distinct Prop values collected
                        ' into VCC_PARA.
                        If InStr(", " & VCC_PARA & ", ", ", " & Trim(uGrid2("Prop")) & ", ") > 0 Then
                        Else
                            VCC_PARA = VCC_PARA & vCOMA & Trim(uGrid2("Prop"))
                        End If

                    End If
                End If
                If Not IsDBNull(uGrid2("clasetrabajo")) Then
                    If Trim(uGrid2("clasetrabajo")) <> "" Then
                        vClase = Trim(uGrid2("clasetrabajo"))
                    End If
                End If
                If Not IsDBNull(uGrid2("municipio")) Then
                    If Trim(uGrid2("municipio")) <> "" Then
                        Vmun = Trim(uGrid2("municipio"))
                    End If
                End If
                If Not IsDBNull(uGrid2("Emplazamiento")) Then
                    If Trim(uGrid2("Emplazamiento")) <> "" Then
                        vEmplazamiento = Trim(uGrid2("Emplazamiento"))
                    End If
                End If
                If Not IsDBNull(uGrid2("Ayuntamiento")) Then
                    If Trim(uGrid2("Ayuntamiento")) <> "" Then
                        Ayuntamiento = Trim(uGrid2("Ayuntamiento"))
                    End If
                End If
                ' The TipoIntervencionprofesional column fills TipoObra while the TipoObra column
                ' fills VEmplaz; each lands in the grid column matching its position in Rows.Add.
                If Not IsDBNull(uGrid2("TipoIntervencionprofesional")) Then
                    If Trim(uGrid2("TipoIntervencionprofesional")) <> "" Then
                        TipoObra = Trim(uGrid2("TipoIntervencionprofesional"))
                    End If
                End If
                If Not IsDBNull(uGrid2("TipoObra")) Then
                    If Trim(uGrid2("TipoObra")) <> "" Then
                        VEmplaz = Trim(uGrid2("TipoObra"))
                    End If
                End If
                If Not IsDBNull(uGrid2("usuario")) Then
                    If Trim(uGrid2("usuario")) <> "" Then
                        usuario = Trim(uGrid2("usuario"))
                    End If
                End If
                ' Stored only after all fields are read, so the next row is compared with this
                ' one.
                valor_anterior = codigocontrato
            Next
            ' Writes the last group, which the loop never flushes; it is skipped when the table
            ' had no rows or the last row had no CodExpediente.
            If codigocontrato <> "" Then
                fxg_busqueda.Rows.Add(VFecha, codigocontrato, Obra, CodVisado, vfecha_visado, Ncontrato_CS, vfecha_fin, Urgente, VEstado, vfechaanexo, Vnorma, Vpre, vProp, VCC_PARA, vClase, TipoObra, VEmplaz, Vmun, Ayuntamiento, vEmplazamiento, usuario)
                Vcod = Vcod + 1
            End If
            LblResultados.Visible = True
            ' Counts only rows written through Rows.Add.
            LblResultados.Text = "Exp: " & Vcod
            dtgf = Nothing
            SQLGestor = Nothing

        Catch ex As Exception
            ' Shows the error, then logs it twice, once with the message and once with the full
            ' SQL text; rows already added stay in the grid.
            VMSG = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(VMSG, vbCritical, "GESCOAAT")
            AlmacenarERROR("Incidencia-87", VMSG, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
            AlmacenarERROR("Incidencia-87-BIS", vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the query result straight to fxg_busqueda as its DataSource, one grid row per returned
    ''' row, with no grouping or formatting. Failures are only logged, never shown, and the cursor
    ''' is reset after the Try, so it comes back either way.
    ''' </summary>
    Public Sub LlenarGrid(ByVal vSQL1 As String, ByVal VSQL2 As String, ByVal vSQL3 As String, ByVal vSQL4 As String, ByVal vSQL5 As String, ByVal vSQL6 As String)
        Me.Cursor = Cursors.WaitCursor
        Dim DA As SqlDataAdapter
        Dim dsstock As DataSet
        Try
            fxg_busqueda.Visible = True
            DA = New SqlDataAdapter
            dsstock = New DataSet
            ' Fill opens the connection itself when it is closed and closes it again afterwards.
            DA = New SqlDataAdapter(vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, cnColegio)
            DA.Fill(dsstock)
            ' Only the first table of the filled DataSet is shown.
            fxg_busqueda.DataSource = dsstock.Tables(0)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-11", ex.Message, "fbusquedascol_LlenarGrid", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' While chk20 is checked, TxtUltimos is empty and disabled; unchecking enables it again, still
    ''' empty.
    ''' </summary>
    Private Sub chk20_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk20.CheckedChanged
        TxtUltimos.Text = ""
        If chk20.Checked = True Then
            TxtUltimos.Enabled = False
        Else
            TxtUltimos.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter starts BuscarRegistros2, the search used by the numbered boxes; other keys pass
    ''' through untouched.
    ''' </summary>
    Private Sub DIGITAL(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) Then 'Si el usuario presiono la tecla Enter...
            BuscarRegistros2()
            e.Handled = True 'Se ignora la tecla Enter
        End If
    End Sub
    ''' <summary>
    ''' LimpiarOtros also handles this event, so every key typed here also clears the other three
    ''' "2" boxes.
    ''' </summary>
    Private Sub TNumContrato2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TNumContrato2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then 'Si el usuario presiono la tecla Enter...
            BuscarRegistros2()
            e.Handled = True 'Se ignora la tecla Enter
        End If
    End Sub

    Private Sub TnumVisado2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TnumVisado2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then 'Si el usuario presiono la tecla Enter...
            BuscarRegistros2()
            e.Handled = True 'Se ignora la tecla Enter
        End If
    End Sub

    Private Sub TNumObra2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TNumObra2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then 'Si el usuario presiono la tecla Enter...
            BuscarRegistros2()
            e.Handled = True 'Se ignora la tecla Enter
        End If
    End Sub

    ''' <summary>
    ''' Enter in any txt_busqueda box or in TxtUltimos runs BuscarRegistros, not BuscarRegistros2.
    ''' </summary>
    Private Sub txt_busqueda0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda0.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda3.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda4.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub txt_busqueda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda5.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub

    Private Sub TxtUltimos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtUltimos.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub


    Private Sub cmdBuscar_CoV0_Click(sender As Object, e As EventArgs)
        BuscarRegistros2()
    End Sub

    ''' <summary>
    ''' Each selection change reruns BuscarRegistros straight away, with no Enter or button needed.
    ''' </summary>
    Private Sub cmbEstados_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEstados.SelectedIndexChanged
        BuscarRegistros()
    End Sub

    ''' <summary>
    ''' Cells(1) holds the expediente code, the second value passed to Rows.Add. A header
    ''' double-click has RowIndex -1, so Rows(-1) raises and the Catch drops it without logging;
    ''' only failures on real rows are logged.
    ''' </summary>
    Private Sub fxg_busqueda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles fxg_busqueda.CellDoubleClick
        Try
            Me.Cursor = Cursors.WaitCursor
            AbrirFormularioDatos(fxg_busqueda.Rows(e.RowIndex).Cells(1).Value)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If e.RowIndex >= 0 Then
                AlmacenarERROR("Incidencia-11", ex.Message, "fbusquedaconInterno_CellDoubleClick", False)
            End If
        End Try
    End Sub
    Private Sub AbrirFormularioDatos(ByVal indice As String)
        Dim VF_priD As New fCONTRATOSInterno
        VF_priD.MdiParent = FORM_PRINCIPAL

        ' Quotes in the code are doubled before it goes into the literal, so A'1 becomes A''1; the
        ' form is shown only when MostrarContrato returns True.
        If VF_priD.MostrarContrato("Select * from contratos WHERE codexpediente='" & Replace(indice, "'", "''") & "'") Then
            VF_priD.Show()
        End If
    End Sub
    ''' <summary>
    ''' Opens a new contract form as an MDI child of FORM_PRINCIPAL and calls NuevoContrato on it
    ''' before showing it.
    ''' </summary>
    Private Sub MostrarContrato(ByVal vsql As String)
        Dim VF_primerC As New fCONTRATOSInterno
        VF_primerC.MdiParent = FORM_PRINCIPAL
        VF_primerC.NuevoContrato()
        VF_primerC.Show()

    End Sub
    ''' <summary>
    ''' Typing in one of the four "2" boxes empties the other three, so only one criterion is
    ''' present when Enter starts the search. The box is picked by its Name, so a renamed control
    ''' would fall through the Select Case.
    ''' </summary>
    Private Sub LimpiarOtros(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TNumDigital2.KeyPress, TNumContrato2.KeyPress, TNumObra2.KeyPress, TnumVisado2.KeyPress
        Dim caja As TextBox = sender
        Select Case caja.Name
            Case "TNumContrato2"
                TnumVisado2.Text = ""
                TNumObra2.Text = "" : TNumDigital2.Text = ""
            Case "TnumVisado2"
                TNumContrato2.Text = ""
                TNumObra2.Text = "" : TNumDigital2.Text = ""
            Case "TNumObra2"
                TNumContrato2.Text = "" : TnumVisado2.Text = ""
                TNumDigital2.Text = ""
            Case "TNumDigital2"
                TNumContrato2.Text = "" : TnumVisado2.Text = ""

                TNumObra2.Text = ""
        End Select
    End Sub


    ''' <summary>
    ''' Process.Start hands the address to the shell, so the help page opens in the default browser.
    ''' </summary>
    Private Sub AyudaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AyudaToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-01-00-contratos/")
    End Sub

    Private Sub fxg_busqueda_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles fxg_busqueda.CellContentClick

    End Sub
    Private Sub cmdBuscar_CoV0_Click_1(sender As Object, e As EventArgs) Handles cmdBuscar_CoV0.Click
        BuscarRegistros2()
    End Sub

    ''' <summary>
    ''' The four "1" boxes share one Enter handler that runs BuscarRegistros2.
    ''' </summary>
    Private Sub Anio_pulsarEnter(sender As Object, e As KeyPressEventArgs) Handles TNumDigital1.KeyPress, TNumObra1.KeyPress, TNumContrato1.KeyPress, TnumVisado1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then 'Si el usuario presiono la tecla Enter...
            BuscarRegistros2()
            e.Handled = True 'Se ignora la tecla Enter
        End If
    End Sub


    Private Sub EliminarBloqueoDeContratos()
        ' Removes every row of CONTRATOS_BLOQUEO through LanzarSQL on the connection named
        ' "cnColegio".
        LanzarSQL("DELETE FROM CONTRATOS_BLOQUEO", "cnColegio")
    End Sub
    Private Sub EliminarBloqueoDeVisados()
        ' Sets the CalculandoCodigoVisado entry of variables back to 0.
        LanzarSQL("UPDATE   variables SET vvalori=0 where vnombre='CalculandoCodigoVisado'", "cnColegio")
    End Sub

    Private Sub fbusquedaconInteron_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared reference on close, so it no longer points at this closed form.
        Public_form_fBusquedasContratosInternos = Nothing
    End Sub
#End Region
End Class

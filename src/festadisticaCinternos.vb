' Loads one statistics record for a contract into a Windows form and keeps the form's surface
' totals consistent. MostrarEstadistica runs a caller-supplied query on cnColegio and copies each
' row's columns into text boxes, radio buttons and combo boxes. When a column is null or not
' numeric, most controls get a placeholder value. After each row it calls SumarSuperficie.
' SumarSuperficie re-reads the surface boxes, adds the surfaces by use and by above/below ground,
' and colours both totals red when the two sums differ.
Imports System.Data.SqlClient

Partial Public Class festadisticaCinternos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set before MostrarEstadistica runs when the province is TENERIFE, because its
    ''' L_Delegacion is read there. If it is Nothing, the exception is caught and logged like any
    ''' other load error.
    ''' </summary>
    Public FormContrato As fCONTRATOSInterno
    Public L_NContrato As Long
    ''' <summary>
    ''' Whole-number copies of the surface columns, taken while a row is loaded. Each row resets
    ''' them to zero before reading, and vTotal1 and vTotal2 are reset a second time before the
    ''' above/below-ground columns. Only the last value assigned survives.
    ''' </summary>
    Dim vTotal1 As Double, vTotal4 As Double, vTotal5 As Double, vTotal6 As Double
    Dim vTotal2 As Double
    Dim vTotal3 As Double

    Friend WithEvents TColegiado37 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado38 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado46 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado45 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado47 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado48 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado49 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado50 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado52 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado51 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado65 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado55 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado54 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado57 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado56 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado58 As System.Windows.Forms.TextBox
    Friend WithEvents optmedianera10 As System.Windows.Forms.RadioButton
    Friend WithEvents optmedianera11 As System.Windows.Forms.RadioButton
    Friend WithEvents optExisteColindante0 As System.Windows.Forms.RadioButton
    Friend WithEvents optExisteColindante1 As System.Windows.Forms.RadioButton
    Friend WithEvents TColegiado5 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Runs the given SQL text as-is and fills the controls from every returned row in turn. With
    ''' several rows, the last row wins for each column it has a value for. A null column leaves the
    ''' earlier row's value in place, and the same holds for the radio buttons. Any failure is shown
    ''' in LblMensaje and logged, and the loop stops at the failing row.
    ''' </summary>
    Sub MostrarEstadistica(ByVal vsqlestadistica)
        Dim Rs_Local As DataTable
        Dim rs_foco As DataTable
        Dim cmd As SqlCommand
        Dim fila As DataRow
        Dim RSSELECT As SqlCommand
        Try
            TColegiado66.Enabled = False 'prevengo de que se metan datos en TColegiado66 sin indicar tipo inntervencion

            Rs_Local = New DataTable
            cmd = New SqlClient.SqlCommand
            rs_foco = New DataTable
            Rs_Local.TableName = "tablalectura"

            RSSELECT = New SqlClient.SqlCommand(vsqlestadistica, cnColegio)
            ' ExecuteReader needs cnColegio to be open already. DataTable.Load reads the whole
            ' result before the loop starts.
            Rs_Local.Load(RSSELECT.ExecuteReader())
            For Each fila In Rs_Local.Rows
                Dim vClase As String

                If IsDBNull(fila("TipoIntervencionProfesional")) = False Then
                    TColegiado37.Text = fila!TipoIntervencionProfesional
                    vClase = TColegiado37.Text
                    ' Only codes 01 to 05 unlock TColegiado66, and any other code locks it again.
                    ' A null type skips this block, so the box keeps the disabled state set above.
                    Select Case vClase
                        Case "01", "02", "03", "04", "05"
                            TColegiado66.Enabled = True
                        Case Else
                            TColegiado66.Enabled = False
                    End Select
                End If
                If Not IsDBNull(fila("TipoObra")) Then
                    TColegiado38.Text = fila!TipoObra
                End If
                If Not IsDBNull(fila("DestinoPrincipal")) Then
                    TColegiado45.Text = fila!DestinoPrincipal
                End If
                If Not IsDBNull(fila("ClasePromotor")) Then
                    TColegiado46.Text = fila!ClasePromotor
                End If

                If Not IsDBNull(fila("NEdificios")) Then
                    TColegiado47.Text = fila!NEdificios
                End If

                If Not IsDBNull(fila("NViviendas")) Then
                    TColegiado48.Text = fila!NViviendas
                End If
                vTotal1 = 0
                vTotal2 = 0
                vTotal3 = 0
                ' IsNumeric is False for DBNull and for text, so missing surfaces show 0 and
                ' SumarSuperficie can still parse the box. Format "##0.00" keeps two decimals, so
                ' 123.456 displays as 123.46.
                If IsNumeric(fila("SuperDestVivienda")) Then
                    TColegiado50.Text = Format(fila!SuperDestVivienda, "##0.00")
                    ' Format returns text such as "124" for 123.6, which is converted back to
                    ' Double on assignment. The rounded whole value is stored, not the exact one.
                    vTotal1 = Format(fila!SuperDestVivienda, "##0")
                Else
                    TColegiado50.Text = 0
                End If

                If IsNumeric(fila("SuperDestGaraje")) Then
                    TColegiado51.Text = Format(fila!SuperDestGaraje, "##0.00")
                    vTotal2 = Format(fila!SuperDestGaraje, "##0")
                Else
                    TColegiado51.Text = 0
                End If

                If IsNumeric(fila("SuperDestOtrosUsos")) Then
                    TColegiado52.Text = Format(fila!SuperDestOtrosUsos, "##0.00")
                    vTotal3 = Format(fila!SuperDestOtrosUsos, "##0")
                Else
                    TColegiado52.Text = 0
                End If

                If Not IsDBNull(fila("EObservaciones")) Then
                    TColegiado65.Text = fila!EObservaciones
                End If
                vTotal1 = 0
                vTotal2 = 0

                ' The above- and below-ground values are copied unformatted, unlike the surfaces
                ' by use, so they show as many decimals as the column returns.
                If IsNumeric(fila("EdifSobreNPlantas")) Then
                    TColegiado54.Text = fila!EdifSobreNPlantas
                Else
                    TColegiado54.Text = 0
                End If
                If IsNumeric(fila("EdifSobreSuperficie")) Then
                    TColegiado55.Text = fila!EdifSobreSuperficie
                    vTotal1 = Format(fila!EdifSobreSuperficie, "##0")
                Else
                    TColegiado55.Text = 0
                End If
                If IsNumeric(fila("EdifSobreAltura")) Then
                    TColegiado58.Text = fila!EdifSobreAltura
                Else
                    TColegiado58.Text = 0
                End If

                If IsNumeric(fila("EdifBajoNPlantas")) Then
                    TColegiado56.Text = fila!EdifBajoNPlantas
                Else
                    TColegiado56.Text = 0
                End If
                If IsNumeric(fila("EdifBajoSuperficie")) Then
                    TColegiado57.Text = fila!EdifBajoSuperficie
                    vTotal2 = Format(fila!EdifBajoSuperficie, "##0")
                Else
                    TColegiado57.Text = 0
                End If


                ' The combo has three states. Index 1 means a true or nonzero value, 2 means false
                ' or zero, and 0 means missing or not numeric.
                If IsNumeric(fila("EdifEntreMedianeras")) Then
                    If fila!EdifEntreMedianeras Then
                        CmbMedianeras.SelectedIndex = 1
                    Else
                        CmbMedianeras.SelectedIndex = 2
                    End If
                Else
                    CmbMedianeras.SelectedIndex = 0
                End If

                ' The radio pairs are set only when the column has a value. Otherwise both buttons
                ' keep their current state, and there is no "unknown" option.
                If Not IsDBNull(fila("EdifEntreMasUnLado")) Then
                    If fila!EdifEntreMasUnLado Then
                        optmedianera11.Checked = True
                    Else
                        optmedianera10.Checked = True
                    End If
                End If

                If Not IsDBNull(fila("E_EdificiosColindantes")) Then
                    If fila!E_EdificiosColindantes Then
                        optExisteColindante1.Checked = True
                    Else
                        optExisteColindante0.Checked = True
                    End If
                End If

                If Not IsDBNull(fila("UsoEdificio")) Then

                    ' The comparison ignores case through UCase. Text that is present but matches
                    ' no case leaves the previous selection untouched, while null selects index 0.
                    ' NivelControl and Ejecucion below follow the same rule.
                    Select Case UCase(fila!UsoEdificio)

                        Case "VENTA"
                            CmbUsoEdificio.SelectedIndex = 1
                        Case "ALQUILER"
                            CmbUsoEdificio.SelectedIndex = 2
                        Case "AUTOUSO"
                            CmbUsoEdificio.SelectedIndex = 3
                    End Select
                Else
                    CmbUsoEdificio.SelectedIndex = 0
                End If

                If Not IsDBNull(fila("EstudioGeotecnico")) Then
                    If fila!EstudioGeotecnico Then
                        CmbGeotecnico.SelectedIndex = 1
                    Else
                        CmbGeotecnico.SelectedIndex = 2
                    End If
                Else
                    CmbGeotecnico.SelectedIndex = 0
                End If

                If Not IsDBNull(fila("ControlCalidad")) Then
                    If fila!ControlCalidad Then
                        CmbCalidad.SelectedIndex = 1
                    Else
                        CmbCalidad.SelectedIndex = 2
                    End If
                Else
                    CmbCalidad.SelectedIndex = 0
                End If

                If Not IsDBNull(fila("NivelControl")) Then
                    Select Case UCase(fila!NivelControl)
                        Case "REDUCIDO"
                            CmbNivel.SelectedIndex = 1
                        Case "NORMAL"
                            CmbNivel.SelectedIndex = 2
                        Case "ALTO"
                            CmbNivel.SelectedIndex = 3
                    End Select
                Else
                    CmbNivel.SelectedIndex = 0
                End If

                If Not IsDBNull(fila("Ejecucion")) Then
                    ' Ejecucion is compared as text, so a stored value of 1 matches "1". Any other
                    ' value keeps the current selection.
                    Select Case UCase(fila!Ejecucion)
                        Case "1"
                            CmbEjecucion.SelectedIndex = 1
                        Case "2"
                            CmbEjecucion.SelectedIndex = 2
                        Case "3"
                            CmbEjecucion.SelectedIndex = 3
                    End Select
                Else
                    CmbEjecucion.SelectedIndex = 0
                End If


                If Not IsDBNull(fila("ECodigoBarras")) Then
                    TColegiado5.Text = Trim(fila!ECodigoBarras)
                End If
                If Not IsDBNull(fila("REF_Catastral")) Then
                    TColegiado60.Text = fila!REF_Catastral
                End If
                If Not IsDBNull(fila("AseguraPromotor")) Then
                    TColegiado62.Text = fila!AseguraPromotor
                End If
                Dim vprovincia As String

                vprovincia = UCase(G_ProvinciaColegio)
                ' The delegation is filled only when the colegio's province is TENERIFE, using the
                ' contract form's delegation code. It is refreshed on every row.
                If vprovincia = "TENERIFE" Then
                    cmbDelegacion.Text = F_delegacion_1(FormContrato.L_Delegacion)
                End If

                ' Recomputes the totals from the boxes just filled. Those boxes hold either the
                ' row's values or the 0 placeholders.
                SumarSuperficie()
            Next

        Catch ex As Exception
            ' The user sees the raw exception text. AlmacenarERROR records it under its own
            ' incident code.
            LblMensaje.Text = ex.Message
            LblMensaje.Visible = True
            AlmacenarERROR("Incidencia-322", ex.Message, "ESTADISTICAS ", False)
        End Try
    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cross-checks two ways of measuring the same built area. One is the sum by use (dwelling,
    ''' garage, other uses). The other is above-ground plus below-ground surface. For example, 100 +
    ''' 20 + 0 = 120 against 90 + 30 = 120 gives SteelBlue, while 120 against 119.5 turns both
    ''' totals red.
    ''' </summary>
    Private Sub SumarSuperficie()
        Dim vdblPresupuestoContratado As Double = 0
        vdblPresupuestoContratado = 0
        Dim vdbleEDIFICABILIDAD As Double
        vdbleEDIFICABILIDAD = 0
        Dim vOtrosusos As Double
        vOtrosusos = 0

        Dim vdblPresupuestoContratado1 As Double = 0
        Try

            'Vienda
            If IsNumeric(TColegiado50.Text) Then
                ' Rounds to two decimals and writes the value back, so the box shows exactly what
                ' is summed.
                vdblPresupuestoContratado1 = CDbl(TColegiado50.Text)
                vdblPresupuestoContratado1 = Math.Round(vdblPresupuestoContratado1, 2)
                TColegiado50.Text = Format(vdblPresupuestoContratado1, "##0.00")
                vdblPresupuestoContratado = vdblPresupuestoContratado1
            Else
                vdblPresupuestoContratado = 0
            End If
            If IsNumeric(TColegiado51.Text) Then
                vdblPresupuestoContratado1 = CDbl(TColegiado51.Text)
                vdblPresupuestoContratado1 = Math.Round(vdblPresupuestoContratado1, 2)
                TColegiado51.Text = Format(vdblPresupuestoContratado1, "##0.00")
                vdbleEDIFICABILIDAD = vdblPresupuestoContratado1
            Else
                vdbleEDIFICABILIDAD = 0
            End If
            If IsNumeric(TColegiado52.Text) Then
                vdblPresupuestoContratado1 = CDbl(TColegiado52.Text)
                vdblPresupuestoContratado1 = Math.Round(vdblPresupuestoContratado1, 2)
                TColegiado52.Text = Format(vdblPresupuestoContratado1, "##0.00")
                vOtrosusos = vdblPresupuestoContratado1
            Else
                vOtrosusos = 0
            End If


            Dim vTotal As Double = vdblPresupuestoContratado + vdbleEDIFICABILIDAD + vOtrosusos


            ' Non-numeric boxes are replaced with 0 first, so the CDbl calls below cannot throw on
            ' empty or typed text.
            If Not (IsNumeric(TColegiado55.Text)) Then TColegiado55.Text = 0
            If Not (IsNumeric(TColegiado57.Text)) Then TColegiado57.Text = 0

            Dim vbajo As Double
            Dim vSobre As Double
            If Not (IsNumeric(TColegiado55.Text)) Then TColegiado55.Text = 0
            vSobre = CDbl(TColegiado55.Text)
            vbajo = CDbl(TColegiado57.Text)

            ' With no surfaces by use, the label shows TColegiado49's text instead. vTotal stays 0
            ' for the comparison, though, so any nonzero above/below total still turns both labels
            ' red.
            If vTotal <> 0 Then
                ' Format produces text that converts back to Double, which rounds the sum to two
                ' decimals before display and comparison.
                vTotal = Format(vTotal, "##0.00")
                txtTotal1.Text = "Total Superficies= " & vTotal

            Else
                txtTotal1.Text = "Total Superficies= " & TColegiado49.Text
            End If

            Dim vTotal_2 As Double
            vTotal_2 = vSobre + vbajo
            vTotal_2 = Format(vTotal_2, "##0.00")
            txtTotal2.Text = "Total Superficies= " & vTotal_2
            ' This is an exact Double comparison. Both sides were rounded to two decimals first,
            ' so tiny floating-point leftovers from the additions do not flag a mismatch.
            If vTotal <> vTotal_2 Then
                txtTotal1.ForeColor = Color.Red
                txtTotal2.ForeColor = Color.Red
            Else
                txtTotal1.ForeColor = Color.SteelBlue
                txtTotal2.ForeColor = Color.SteelBlue
            End If

        Catch ex As Exception
            ' Errors here are only logged, unlike MostrarEstadistica, which also shows them in
            ' LblMensaje. The colours and labels keep whatever was set before the failure.
            AlmacenarERROR("Incidencia-105-3", ex.Message, "ESTADISTICAS - SumarSuperficie", False)
        End Try

    End Sub


End Class

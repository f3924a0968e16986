Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color

Partial Public Class festadistica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unsaved-changes flag read by Salir. SumarSuperficie sets it True after every run, and
    ''' MostrarEstadistica saves and restores it around its own SumarSuperficie call, so only user
    ''' actions leave it raised.
    ''' </summary>
    Public L_Modificacion As Boolean
    ''' <summary>
    ''' Read by MostrarEstadistica for its L_Delegacion when the college province is Tenerife, so it
    ''' must be assigned before a record is shown.
    ''' </summary>
    Public FormContrato As fCONTRATOS
    Public L_NContrato As Long
    ''' <summary>
    ''' MostrarEstadistica fills these with whole-number values. Format with "##0" returns text that
    ''' is converted back to Double, so a surface of 1234.7 is stored as 1235.
    ''' </summary>
    Dim vTotal1 As Double, vTotal2 As Double, vTotal3 As Double, vTotal4 As Double, vTotal5 As Double, vTotal6 As Double

    ''' <summary>
    ''' TColegiado50, 51 and 52 hold the three use surfaces that SumarSuperficie adds into
    ''' TColegiado49. TColegiado55 and 57 hold the above-ground and below-ground surfaces whose sum
    ''' is checked against it.
    ''' </summary>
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
    Friend WithEvents TColegiado60 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado62 As System.Windows.Forms.TextBox
    Friend WithEvents CmbMedianeras As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' CmbUsoEdificio, CmbNivel and CmbEjecucion use index 0 for no value and 1 to 3 for the three
    ''' values matched in MostrarEstadistica.
    ''' </summary>
    Friend WithEvents CmbUsoEdificio As System.Windows.Forms.ComboBox
    Friend WithEvents CmbNivel As System.Windows.Forms.ComboBox
    Friend WithEvents CmbEjecucion As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGeotecnico As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCalidad As System.Windows.Forms.ComboBox
    Friend WithEvents LblMensaje As System.Windows.Forms.Label
    ''' <summary>
    ''' SumarSuperficie writes the two totals here and colours both the same, SteelBlue when they
    ''' agree and red when they differ.
    ''' </summary>
    Friend WithEvents txtTotal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTotal1 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado66 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDelegacion As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Runs the given SQL text on the shared connection cn and fills the controls from the result.
    ''' Each row overwrites the same controls, so with several rows the last one wins. With no rows
    ''' the controls keep what they held. Any failure is shown on LblMensaje and logged, leaving the
    ''' controls filled up to that point.
    ''' </summary>
    Public Sub MostrarEstadistica(ByVal vsqlestadistica As Object)
        ' The shared connection cn must already be open. ExecuteReader fails on a closed
        ' connection, and that failure ends up in the Catch below.
        Try

            ' Starts disabled; only a non-null intervention type from "01" to "05" enables it
            ' again.
            Me.TColegiado66.Enabled = False

            Dim RegistroPe As DataTable = New DataTable
            Dim cmdPersonas As New SqlCommand
            Dim dttableperso As DataTable = New DataTable
            RegistroPe.TableName = "tablalectura"

            ' The Object argument is converted to String and run as given. A value that is not SQL
            ' text fails here or at execution.
            Dim cmsql As New SqlCommand(CType(vsqlestadistica, String), cn)

            ' Every row is loaded into the table before the loop, so the loop reads only from
            ' memory.
            RegistroPe.Load(cmsql.ExecuteReader)

            For Each row As DataRow In RegistroPe.Rows
                ' The match is exact text. "1" or " 01" leaves TColegiado66 disabled, and so does
                ' "06".
                If Not IsDBNull(row("TipoIntervencionProfesional")) Then
                    Me.TColegiado37.Text = CType(row("TipoIntervencionProfesional"), String)

                    If Me.TColegiado37.Text = "01" Or Me.TColegiado37.Text = "02" Or Me.TColegiado37.Text = "03" Or Me.TColegiado37.Text = "04" Or Me.TColegiado37.Text = "05" Then Me.TColegiado66.Enabled = True Else Me.TColegiado66.Enabled = False

                End If


                If Not IsDBNull(row("TipoObra")) Then
                    Me.TColegiado38.Text = CType(row("TipoObra"), String)
                End If

                If Not IsDBNull(row("DestinoPrincipal")) Then
                    Me.TColegiado45.Text = CType(row("DestinoPrincipal"), String)
                End If

                If Not IsDBNull(row("ClasePromotor")) Then
                    Me.TColegiado46.Text = CType(row("ClasePromotor"), String)
                End If

                If Not IsDBNull(row("NEdificios")) Then
                    Me.TColegiado47.Text = CType(row("NEdificios"), String)
                End If

                If Not IsDBNull(row("NViviendas")) Then
                    Me.TColegiado48.Text = CType(row("NViviendas"), String)
                End If

                ' These are reset for each row, so a non-numeric surface leaves its total at 0 and
                ' does not keep the previous row's value.
                vTotal1 = 0
                vTotal2 = 0
                vTotal3 = 0
                ' Non-numeric values, DBNull included, show as 0. Numbers get two decimals, e.g.
                ' 1234.5 shows as "1234.50".
                If IsNumeric(row("SuperDestVivienda")) = True Then
                    Me.TColegiado50.Text = Format(row("SuperDestVivienda"), "##0.00")
                    vTotal1 = Format(row("SuperDestVivienda"), "##0")
                Else
                    ' The integer 0 becomes the text "0" through implicit conversion.
                    Me.TColegiado50.Text = 0
                End If

                If IsNumeric(row("SuperDestGaraje")) = True Then
                    Me.TColegiado51.Text = Format(row("SuperDestGaraje"), "##0.00")
                    vTotal2 = Format(row("SuperDestGaraje"), "##0")
                Else
                    Me.TColegiado51.Text = 0
                End If

                If IsNumeric(row("SuperDestOtrosUsos")) = True Then
                    Me.TColegiado52.Text = Format(row("SuperDestOtrosUsos"), "##0.00")
                    vTotal3 = Format(row("SuperDestOtrosUsos"), "##0")
                Else
                    Me.TColegiado52.Text = 0
                End If

                '' observaciones
                If Not IsDBNull(row("EObservaciones")) Then Me.TColegiado65.Text = CType(row("EObservaciones"), String)

                ' These are reset again, so from here vTotal1 and vTotal2 hold the above-ground
                ' and below-ground surfaces, while vTotal3 still holds the other-uses surface.
                vTotal1 = 0
                vTotal2 = 0

                If IsNumeric(row("EdifSobreNPlantas")) = True Then
                    ' Unlike the use surfaces, these fields are copied as text without two-decimal
                    ' formatting. SumarSuperficie later reads them as they are.
                    Me.TColegiado54.Text = CType(row("EdifSobreNPlantas"), String)
                Else
                    Me.TColegiado54.Text = 0
                End If

                If IsNumeric(row("EdifSobreSuperficie")) = True Then
                    Me.TColegiado55.Text = CType(row("EdifSobreSuperficie"), String)
                    vTotal1 = Format(row("EdifSobreSuperficie"), "##0")
                Else
                    Me.TColegiado55.Text = 0
                End If

                If IsNumeric(row("EdifSobreAltura")) = True Then
                    Me.TColegiado58.Text = CType(row("EdifSobreAltura"), String)
                Else
                    Me.TColegiado58.Text = 0
                End If

                If IsNumeric(row("EdifBajoNPlantas")) = True Then
                    Me.TColegiado56.Text = CType(row("EdifBajoNPlantas"), String)
                Else
                    Me.TColegiado56.Text = 0
                End If

                If IsNumeric(row("EdifBajoSuperficie")) = True Then
                    Me.TColegiado57.Text = CType(row("EdifBajoSuperficie"), String)
                    vTotal2 = Format(row("EdifBajoSuperficie"), "##0")
                Else
                    Me.TColegiado57.Text = 0
                End If

                ' Combo index 0 means no value, 1 true and 2 false. Geotecnico and calidad below
                ' use the same scheme.
                If IsNumeric(row("EdifEntreMedianeras")) = True Then
                    Dim v9 As Boolean
                    v9 = CType(row("EdifEntreMedianeras"), Boolean)
                    If v9 = True Then Me.CmbMedianeras.SelectedIndex = 1 Else Me.CmbMedianeras.SelectedIndex = 2
                Else
                    Me.CmbMedianeras.SelectedIndex = 0
                End If

                ' A null value leaves both radio buttons as they were.
                If Not IsDBNull(row("EdifEntreMasUnLado")) Then
                    Dim v9 As Boolean
                    v9 = CType(row("EdifEntreMasUnLado"), Boolean)
                    ' True checks optmedianera11 and False checks optmedianera10. Checking one
                    ' radio button clears the other only if both share a container.
                    If v9 = True Then Me.optmedianera11.Checked = True Else Me.optmedianera10.Checked = True
                End If

                If Not IsDBNull(row("E_EdificiosColindantes")) Then
                    Dim v9 As Boolean
                    v9 = CType(row("E_EdificiosColindantes"), Boolean)
                    If v9 = True Then Me.optExisteColindante1.Checked = True Else Me.optExisteColindante0.Checked = True
                End If

                If Not IsDBNull(row("UsoEdificio")) Then
                    '' UsoEdificio
                    Select Case VB.UCase(row("UsoEdificio"))
                        Case "VENTA"
                            Me.CmbUsoEdificio.SelectedIndex = 1
                        Case "ALQUILER"
                            Me.CmbUsoEdificio.SelectedIndex = 2
                        Case "AUTOUSO"
                            Me.CmbUsoEdificio.SelectedIndex = 3
                    End Select

                Else
                    Me.CmbUsoEdificio.SelectedIndex = 0
                End If

                If Not IsDBNull(row("EstudioGeotecnico")) Then
                    Dim v9 As Boolean
                    v9 = CType(row("EstudioGeotecnico"), Boolean)
                    If v9 = True Then Me.CmbGeotecnico.SelectedIndex = 1 Else Me.CmbGeotecnico.SelectedIndex = 2
                Else
                    Me.CmbGeotecnico.SelectedIndex = 0
                End If

                If Not IsDBNull(row("ControlCalidad")) Then
                    Dim v10 As Boolean
                    v10 = CType(row("ControlCalidad"), Boolean)
                    If v10 = True Then Me.CmbCalidad.SelectedIndex = 1 Else Me.CmbCalidad.SelectedIndex = 2
                Else
                    Me.CmbCalidad.SelectedIndex = 0
                End If

                If Not IsDBNull(row("NivelControl")) Then

                    '' Nivelcontrol
                    Select Case VB.UCase(row("NivelControl"))
                        Case "REDUCIDO"
                            Me.CmbNivel.SelectedIndex = 1
                        Case "NORMAL"
                            Me.CmbNivel.SelectedIndex = 2
                        Case "ALTO"
                            Me.CmbNivel.SelectedIndex = 3
                    End Select

                Else
                    Me.CmbNivel.SelectedIndex = 0
                End If


                If Not IsDBNull(row("Ejecucion")) Then
                    '' Ejecucion
                    Select Case VB.UCase(row("Ejecucion"))
                        Case "1"
                            Me.CmbEjecucion.SelectedIndex = 1
                        Case "2"
                            Me.CmbEjecucion.SelectedIndex = 2
                        Case "3"
                            Me.CmbEjecucion.SelectedIndex = 3
                    End Select

                Else
                    Me.CmbEjecucion.SelectedIndex = 0
                End If

                ' Spaces are trimmed from the barcode, while the other text fields are copied
                ' untrimmed.
                If Not IsDBNull(row("ECodigoBarras")) Then Me.TColegiado5.Text = Trim(CType(row("ECodigoBarras"), String))

                If Not IsDBNull(row("REF_Catastral")) Then Me.TColegiado60.Text = CType(row("REF_Catastral"), String)

                If Not IsDBNull(row("AseguraPromotor")) Then Me.TColegiado62.Text = CType(row("AseguraPromotor"), String)


                ' Applies only to Tenerife. FormContrato must be set before this call, or the
                ' lookup throws and ends in the Catch below.
                Dim G_ColegioProvincia As String = UCase(G_ProvinciaColegio)
                If G_ColegioProvincia = "TENERIFE" Then
                    Me.cmbDelegacion.Text = F_delegacion_1(Me.FormContrato.L_Delegacion)
                End If

                '' Suma total superficies
                Dim vModificado As Boolean = L_Modificacion
                ' This runs once per row after that row's boxes are filled. With several rows, the
                ' totals and colours reflect the last one.
                SumarSuperficie()
                L_Modificacion = vModificado

            Next

        Catch ex As Exception
            ' Errors raised inside SumarSuperficie are caught and logged there, so they never
            ' reach this handler or the label.
            Me.LblMensaje.Text = ex.Message
            Me.LblMensaje.Visible = True
            ' The fixed code "Incidencia-322" identifies this routine in the error log.
            AlmacenarERROR("Incidencia-322", ex.Message, "ESTADISTICAS ", False)
        End Try

    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Salir()
    End Sub
    ''' <summary>
    ''' Closes only when nothing changed, when the user cancels the prompt (discarding the changes),
    ''' or when GuardarEstadistica returns True. A failed save keeps the form open.
    ''' </summary>
    Private Sub Salir()
        ' Stays False only when the save is attempted and GuardarEstadistica returns False.
        Dim vcierre As Boolean = False
        If Me.L_Modificacion = True Then
            ' Ok saves and closes only if the save succeeds. Cancel closes and loses the changes.
            If VB.MsgBoxResult.Ok = VB.MsgBox("Desea guardar los cambios", MsgBoxStyle.OkCancel) Then
                vcierre = GuardarEstadistica()
            Else
                vcierre = True
            End If
        Else
            vcierre = True
        End If

        If vcierre = True Then Me.Close()

    End Sub

    ''' <summary>
    ''' Recomputing the totals also marks the form as modified, so closing afterwards asks to save.
    ''' </summary>
    Private Sub CmdSuma_Click(sender As Object, e As EventArgs) Handles CmdSuma.Click
        SumarSuperficie()
    End Sub
    ''' <summary>
    ''' Rounds the three use surfaces to two decimals, writes them back and puts their sum in
    ''' TColegiado49. It then compares that sum with the above-ground plus below-ground surface.
    ''' Example: 100.456 + 20 + 0 gives 120.46. With 100 above and 20.46 below the totals agree and
    ''' show SteelBlue; otherwise both show red.
    ''' </summary>
    Private Sub SumarSuperficie()
        ' vsuma first holds the sum of the three use surfaces, and later the same sum reduced to
        ' two decimals.
        Dim vsuma As Double = 0
        Dim vsuma1 As Double = 0
        Dim vsuma2 As Double = 0
        Dim vsuma3 As Double = 0
        Dim superficie As Double = 0
        Dim vnumero1, vnumero2, vnumero3 As Double
        Try

            ' A blank or non-numeric box counts as 0 and is left as typed. Parsing and formatting
            ' follow the current culture's decimal separator.
            If IsNumeric(Me.TColegiado50.Text) = True Then
                ' The text is parsed with the current culture, so "12,5" means 12.5 only where the
                ' comma is the decimal separator.
                superficie = CType(Me.TColegiado50.Text, Double)
                superficie = Math.Round(superficie, 2)
                Me.TColegiado50.Text = Format(superficie, "##0.00")
                vsuma1 = superficie
            Else
                vsuma1 = 0
            End If

            If IsNumeric(Me.TColegiado51.Text) = True Then
                superficie = CType(Me.TColegiado51.Text, Double)
                superficie = Math.Round(superficie, 2)
                Me.TColegiado51.Text = Format(superficie, "##0.00")
                vsuma2 = superficie
            Else
                vsuma2 = 0
            End If

            If IsNumeric(Me.TColegiado52.Text) = True Then
                superficie = CType(Me.TColegiado52.Text, Double)
                superficie = Math.Round(superficie, 2)
                Me.TColegiado52.Text = Format(superficie, "##0.00")
                vsuma3 = superficie
            Else
                vsuma3 = 0
            End If

            ' For example, 12.3 + 0 + 5.25 gives 17.55, which is shown as "17.55".
            vsuma = vsuma1 + vsuma2 + vsuma3
            Me.TColegiado49.Text = Format(vsuma, "##0.00")


            ' Non-numeric boxes are replaced by 0 so the conversions below cannot throw on them.
            If Not IsNumeric(Me.TColegiado55.Text) Then Me.TColegiado55.Text = 0
            If Not IsNumeric(Me.TColegiado57.Text) Then Me.TColegiado57.Text = 0

            If Not IsNumeric(Me.TColegiado55.Text) Then Me.TColegiado55.Text = 0

            ' By this point both boxes hold numeric text, so these conversions succeed.
            vnumero1 = CType(Me.TColegiado55.Text, Double)
            vnumero2 = CType(Me.TColegiado57.Text, Double)

            ' Both totals are cut to two decimals before comparing, so floating-point noise such
            ' as 0.1 + 0.2 does not turn equal totals red.
            vsuma = CDbl(Format(vsuma, "##0.00"))
            ' Joining a Double to text uses its default form, so 120.50 shows as "120.5" and a
            ' whole 120 shows as "120".
            Me.txtTotal1.Text = "Total Superficies= " & vsuma


            ' The two surfaces are added unrounded. For example, 100.004 + 20 gives 120.004.
            vnumero3 = vnumero1 + vnumero2

            ' Format returns text that is converted back to Double, so 120.004 becomes 120 before
            ' the comparison.
            vnumero3 = Format(vnumero3, "##0.00")


            Me.txtTotal2.Text = "Total Superficies= " & vnumero3

            ' For example, uses totalling 120.46 against 100 above ground plus 20.46 below ground
            ' are equal, so both totals turn SteelBlue. A difference of even 0.01 turns them red.
            If vsuma <> vnumero3 Then
                Me.txtTotal1.ForeColor = Color.Red
                Me.txtTotal2.ForeColor = Color.Red
            Else
                Me.txtTotal1.ForeColor = Color.SteelBlue
                Me.txtTotal2.ForeColor = Color.SteelBlue

            End If

        Catch ex As Exception
            ' Errors are only logged. No message is shown, and the colours and totals stay as the
            ' last successful run left them.
            AlmacenarERROR("Incidencia-105-3", ex.Message, "ESTADISTICAS - SumarSuperficie", False)
        End Try
        ' Set after every run, on error too. MostrarEstadistica restores the previous value, so just
        ' showing a record does not make Salir ask to save.
        L_Modificacion = True
    End Sub

    ''' <summary>
    ''' The return value is ignored here, so the form stays open whether or not the save succeeds.
    ''' </summary>
    Private Sub CmdGuardar_Click(sender As Object, e As EventArgs) Handles CmdGuardar.Click
        GuardarEstadistica()
    End Sub

End Class

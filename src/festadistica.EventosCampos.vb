' Event handlers for a statistics data-entry form. They filter keystrokes in numeric and code
' boxes, normalise decimals to two places, colour the cadastral reference box by its length, open
' lookup dialogs from four buttons and recalculate a surface total through SumarSuperficie. Most
' change events on text boxes, combos and option buttons set the shared L_Modificacion flag. Load
' clears that flag as its last step, after it may have filled the delegation combo, so any changes
' raised during that setup are not counted as edits.
Partial Public Class festadistica
    Inherits System.Windows.Forms.Form

    Friend WithEvents TColegiado53 As System.Windows.Forms.TextBox
    Friend WithEvents lblRefCatastral As System.Windows.Forms.Label
    Friend WithEvents CmdTipo0 As System.Windows.Forms.Button
    Friend WithEvents CmdTipo1 As System.Windows.Forms.Button
    Friend WithEvents CmdTipo2 As System.Windows.Forms.Button
    Friend WithEvents CmdTipo3 As System.Windows.Forms.Button
    Friend WithEvents Volumen As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' This KeyPress handler is shared by sixteen boxes. TColegiado38, 45, 47 and 48 match no Case,
    ''' so for them it only resets the background to white, which clears any red marking.
    ''' </summary>
    Private Sub TColegiado50_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TColegiado38.KeyPress, TColegiado46.KeyPress, TColegiado45.KeyPress, TColegiado47.KeyPress, TColegiado48.KeyPress, TColegiado50.KeyPress, TColegiado52.KeyPress, TColegiado51.KeyPress, TColegiado53.KeyPress, TColegiado55.KeyPress, TColegiado54.KeyPress, TColegiado57.KeyPress, TColegiado56.KeyPress, TColegiado58.KeyPress, Volumen.KeyPress, TColegiado66.KeyPress

        Dim miTextbox As TextBox
        Dim InputDecimales As Double
        Dim StrASC As String


        miTextbox = CType(sender, TextBox)

        miTextbox.BackColor = Color.White

        Select Case miTextbox.Name

            Case "TColegiado50", "TColegiado51", "TColegiado52", "TColegiado53", "TColegiado66", "TColegiado55", "TColegiado57", "Volumen", "TColegiado54", "TColegiado58", "TColegiado56"

                ' A typed period is swallowed and a comma keystroke is sent in its place, so these
                ' fields hold comma decimals. The comma that SendKeys sends comes back through
                ' this handler and passes unchanged, because it is not a period.
                If e.KeyChar = "."c Then

                    SendKeys.Send("{,}")

                    e.Handled = True

                ElseIf e.KeyChar = ChrW(Keys.Enter) Then
                    ' Enter moves focus forward by sending TAB, and is then marked handled so it
                    ' is not processed further.
                    SendKeys.Send("{TAB}")


                    ' For the three surface boxes, a numeric value is rounded to two decimals
                    ' before the total is recalculated, so 12,3456 becomes 12,35. Non-numeric text
                    ' is left as it is, but SumarSuperficie still runs.
                    If miTextbox.Name = "TColegiado50" Or _
                       miTextbox.Name = "TColegiado51" Or _
                       miTextbox.Name = "TColegiado52" Then

                        If IsNumeric(miTextbox.Text) Then
                            InputDecimales = miTextbox.Text
                            InputDecimales = System.Math.Round(InputDecimales, 2)
                            miTextbox.Text = InputDecimales
                        End If

                        SumarSuperficie()

                    End If

                    e.Handled = True

                End If

            ' The box keeps at most one character: an allowed letter, upper-cased, replaces the
            ' whole text. Any other key, Backspace included, empties the box. For example, "b"
            ' gives "B" and "1" gives "".
            Case "TColegiado46"

                StrASC = e.KeyChar.ToString.ToUpper

                Select Case StrASC

                    Case "A", "B", "C", "D", "E", "F", "G", "H", "P", "Q", "S", "X"

                    Case Else

                        StrASC = ""

                End Select

                miTextbox.Text = StrASC
                e.Handled = True

        End Select

    End Sub


    ''' <summary>
    ''' The length rule matches the tooltip set in Load: 14 or 20 characters turn the box white, and
    ''' any other length turns it red. The edit is flagged whether the value is valid or not.
    ''' </summary>
    Private Sub TColegiado60_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado60.TextChanged


        If Len(TColegiado60.Text) = 14 Or _
           Len(TColegiado60.Text) = 20 Then

            TColegiado60.BackColor = Color.White

        Else

            TColegiado60.BackColor = Color.Red

        End If


        L_Modificacion = True


    End Sub

    ''' <summary>
    ''' Each of the four buttons opens the same modal dialog. It passes a query that returns COD,
    ''' CLASE and DESCRIPCION columns from a different view, plus the name of the clicked button and
    ''' a reference to this form. Any exception shows only a generic error box.
    ''' </summary>
    Private Sub CmdTipo0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdTipo0.Click, CmdTipo1.Click, CmdTipo2.Click, CmdTipo3.Click

        Dim myBoton As Button
        Dim ssql As String

        Try

            myBoton = CType(sender, Button)

            ssql = ""

            Dim FrmTrabajos As New fTrabajosProfesionales

            FrmTrabajos.FormEstadistica = Me

            Select Case myBoton.Name

                Case "CmdTipo0"

                    ssql = "SELECT IdTiposIntervenciones as COD, clase as CLASE, descripcion as DESCRIPCION FROM vTiposIntervenciones"


                Case "CmdTipo1"

                    ssql = "SELECT IdTiposObras as COD, clase as CLASE, descripcion as DESCRIPCION FROM vTiposObras"

                Case "CmdTipo2"

                    ssql = "SELECT IdTiposDestinos as COD, clase as CLASE, descripcion as DESCRIPCION FROM vTiposDestino"



                Case "CmdTipo3"

                    ssql = "SELECT IdTiposClasePromotor as COD, clase as CLASE, descripcion as DESCRIPCION FROM vTiposClasePromotor"

            End Select

            FrmTrabajos.MostrarTrabajosProfesionales(ssql)
            FrmTrabajos.L_Boton = myBoton.Name

            FrmTrabajos.ShowDialog()


        Catch ex As Exception
            MsgBox("ERROR", MsgBoxStyle.Critical, "festadistica - CmdTipo0.click")
        End Try


    End Sub


    ''' <summary>
    ''' Leave and LostFocus both fire when focus leaves one of these boxes, so the total is
    ''' recalculated twice.
    ''' </summary>
    Private Sub TColegiado50_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado50.Leave, TColegiado52.Leave, TColegiado51.Leave

        SumarSuperficie()

    End Sub

    Private Sub TColegiado50_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado50.LostFocus, TColegiado52.LostFocus, TColegiado51.LostFocus

        SumarSuperficie()

    End Sub

    Private Sub GuardarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripMenuItem.Click

        GuardarEstadistica()

    End Sub

    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The implicit String-to-Double conversion throws on empty or non-numeric text. The empty
    ''' Catch then leaves the text unchanged. Valid input is shown with exactly two decimals and at
    ''' least one integer digit, so 0,5 becomes 0,50.
    ''' </summary>
    Private Sub Volumen_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Volumen.LostFocus

        Try
            Dim myValor As Double

            myValor = Volumen.Text

            myValor = Math.Round(myValor, 2)

            Volumen.Text = Format(myValor, "##0.00")

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' This handler uses the same rounding and formatting as Volumen, and also ignores text that
    ''' cannot be converted.
    ''' </summary>
    Private Sub TColegiado53_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado53.LostFocus

        Try
            Dim myValor As Double

            myValor = TColegiado53.Text

            myValor = Math.Round(myValor, 2)

            TColegiado53.Text = Format(myValor, "##0.00")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This handler uses the same rounding and formatting as Volumen. It runs even when the box is
    ''' disabled by the TColegiado37 rule.
    ''' </summary>
    Private Sub TColegiado66_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado66.LostFocus
        Try
            Dim myValor As Double

            myValor = TColegiado66.Text

            myValor = Math.Round(myValor, 2)

            TColegiado66.Text = Format(myValor, "##0.00")

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The delegation combo is filled and shown only when the college province, compared in upper
    ''' case, is TENERIFE. Otherwise it stays hidden.
    ''' </summary>
    Private Sub festadistica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmbDelegacion.Visible = False

        ToolTip1.SetToolTip(TColegiado60, "Referencia Catastral, 14 o 20 caracteres")
        ToolTip1.SetToolTip(lblRefCatastral, "Referencia Catastral, 14 o 20 caracteres")


        Select Case UCase(G_ProvinciaColegio)

            Case "TENERIFE"

                RellenarComboDelegaciones(cmbDelegacion)

                cmbDelegacion.Visible = True

        End Select

        L_Modificacion = False

    End Sub

    ''' <summary>
    ''' TColegiado66 is enabled only for the exact texts "01" to "05". Text such as "1" or " 01"
    ''' disables it.
    ''' </summary>
    Private Sub TColegiado37_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado37.LostFocus


        Select Case TColegiado37.Text

            Case "01", "02", "03", "04", "05"

                TColegiado66.Enabled = True

            Case Else

                TColegiado66.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' This handler repeats the LostFocus rule on every keystroke, so the dependent box switches
    ''' while the user types, and it also flags the edit.
    ''' </summary>
    Private Sub TColegiado37_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado37.TextChanged

        Select Case TColegiado37.Text

            Case "01", "02", "03", "04", "05"

                TColegiado66.Enabled = True

            Case Else

                TColegiado66.Enabled = False

        End Select

        L_Modificacion = True
    End Sub

    ''' <summary>
    ''' Any text change in the data boxes marks the form as modified.
    ''' </summary>
    Private Sub HuboModificacion(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado38.TextChanged, TColegiado46.TextChanged, TColegiado45.TextChanged, TColegiado47.TextChanged, TColegiado48.TextChanged, TColegiado50.TextChanged, TColegiado52.TextChanged, TColegiado51.TextChanged, TColegiado53.TextChanged, TColegiado55.TextChanged, TColegiado54.TextChanged, TColegiado57.TextChanged, TColegiado56.TextChanged, TColegiado58.TextChanged, Volumen.TextChanged, TColegiado66.TextChanged


        L_Modificacion = True

    End Sub


    ''' <summary>
    ''' Changing the selection in any of these combos, including the delegation combo, marks the
    ''' form as modified.
    ''' </summary>
    Private Sub HuboModificacion_Combos(ByVal sender As Object, ByVal e As EventArgs) Handles CmbCalidad.SelectedIndexChanged, CmbEjecucion.SelectedIndexChanged, CmbGeotecnico.SelectedIndexChanged, CmbMedianeras.SelectedIndexChanged, CmbNivel.SelectedIndexChanged, CmbUsoEdificio.SelectedIndexChanged, cmbDelegacion.SelectedIndexChanged

        L_Modificacion = True

    End Sub

    ''' <summary>
    ''' Toggling either pair of option buttons marks the form as modified.
    ''' </summary>
    Private Sub HuboModificacion_optionbutton(ByVal sender As Object, ByVal e As EventArgs) Handles optExisteColindante0.CheckedChanged, optExisteColindante1.CheckedChanged, optmedianera10.CheckedChanged, optmedianera11.CheckedChanged

        L_Modificacion = True

    End Sub

End Class

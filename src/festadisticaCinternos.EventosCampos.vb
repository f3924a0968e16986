' Input handling for a form's data-entry boxes: it filters keystrokes, rounds numeric entries to
' two decimals, flags a reference field by its length and enables one box from another box's code.
' A shared KeyPress handler turns a typed period into a comma and Enter into Tab. For three of the
' boxes, Enter, Leave and LostFocus all round the value and call SumarSuperficie. Load decides
' whether cmbDelegacion is shown, based on G_ProvinciaColegio.
Partial Public Class festadisticaCinternos
    Inherits System.Windows.Forms.Form

    Friend WithEvents TColegiado53 As System.Windows.Forms.TextBox
    Friend WithEvents lblRefCatastral As System.Windows.Forms.Label

    ''' <summary>
    ''' Any key resets the sender's colour to white. Only the boxes named in the two Case lists are
    ''' filtered, so TColegiado38, 45, 47 and 48 take every key unchanged.
    ''' </summary>
    Private Sub TColegiado50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TColegiado38.KeyPress, TColegiado46.KeyPress, TColegiado45.KeyPress, TColegiado47.KeyPress, TColegiado48.KeyPress, TColegiado50.KeyPress, TColegiado52.KeyPress, TColegiado51.KeyPress, TColegiado53.KeyPress, TColegiado55.KeyPress, TColegiado54.KeyPress, TColegiado57.KeyPress, TColegiado56.KeyPress, TColegiado58.KeyPress, Volumen.KeyPress, TColegiado66.KeyPress
        Dim AsciiChar As Char, ValuePressed As String
        Dim n1 As Double
        Dim txtbox As TextBox
        txtbox = DirectCast(sender, TextBox)
        txtbox.BackColor = Color.White
        Select Case txtbox.Name
            Case "TColegiado50", "TColegiado51", "TColegiado52", "TColegiado53", "TColegiado66", "TColegiado55", "TColegiado57", "Volumen", "TColegiado54", "TColegiado58", "TColegiado56"
                AsciiChar = e.KeyChar
                Select Case AsciiChar
                    ' The period is swallowed and a comma is sent instead. That comma arrives as a
                    ' new KeyPress, matches neither case here and is typed normally, so decimals
                    ' are entered with a comma.
                    Case "."c
                        SendKeys.Send("{,}")
                        e.Handled = True
                    ' Enter becomes a Tab to move focus. For TColegiado50-52, numeric text is
                    ' rounded to two places first, so "7,126" becomes 7.13. SumarSuperficie runs
                    ' even when the text is not numeric.
                    Case ControlChars.Cr
                        SendKeys.Send("{TAB}")
                        If txtbox.Name = "TColegiado50" Or txtbox.Name = "TColegiado51" Or txtbox.Name = "TColegiado52" Then
                            If IsNumeric(txtbox.Text) Then
                                n1 = CDbl(txtbox.Text)
                                n1 = Math.Round(n1, 2)
                                txtbox.Text = n1
                            End If
                            SumarSuperficie()
                        End If
                        e.Handled = True
                End Select
            ' Keeps this box to one uppercase letter from the allowed set, whatever it held
            ' before. Typing "b" gives "B", while a digit or Backspace empties it.
            Case "TColegiado46"
                AsciiChar = e.KeyChar
                ValuePressed = AsciiChar.ToString.ToUpper
                Select Case ValuePressed
                    Case "A", "B", "C", "D", "E", "F", "G", "H", "P", "Q", "S", "X"
                    Case Else
                        ValuePressed = ""
                End Select
                txtbox.Text = ValuePressed
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Turns red unless the length is exactly 14 or 20, the same limits shown in the Load tooltip.
    ''' Empty text is therefore red as well.
    ''' </summary>
    Private Sub TColegiado60_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TColegiado60.TextChanged
        If Not (Len(TColegiado60.Text) = 14 Or Len(TColegiado60.Text) = 20) Then
            TColegiado60.BackColor = Color.Red
        Else
            TColegiado60.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Leave and LostFocus both fire when focus leaves, so SumarSuperficie can run more than once
    ''' for a single exit.
    ''' </summary>
    Private Sub TColegiado50_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado50.Leave, TColegiado52.Leave, TColegiado51.Leave
        SumarSuperficie()
    End Sub

    Private Sub TColegiado50_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado50.LostFocus, TColegiado52.LostFocus, TColegiado51.LostFocus
        SumarSuperficie()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub TColegiado50_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado50.TextChanged

    End Sub

    Private Sub TColegiado52_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado52.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the value with two decimals, so 3.5 becomes "3.50" in the current decimal format. If
    ''' the text is empty or not a number, CDbl throws and the empty Catch leaves the text as it
    ''' was.
    ''' </summary>
    Private Sub Volumen_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volumen.LostFocus
        Try
            Dim n1 As Double
            n1 = CDbl(Volumen.Text)
            n1 = Math.Round(n1, 2)
            Volumen.Text = Format(n1, "##0.00")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Volumen_TextChanged(sender As System.Object, e As System.EventArgs) Handles Volumen.TextChanged

    End Sub

    ''' <summary>
    ''' Uses the same round-and-format pattern as Volumen, and non-numeric text is likewise left
    ''' unchanged.
    ''' </summary>
    Private Sub TColegiado53_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado53.LostFocus
        Try
            Dim n1 As Double
            n1 = CDbl(TColegiado53.Text)
            n1 = Math.Round(n1, 2)
            TColegiado53.Text = Format(n1, "##0.00")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The same two-decimal formatting applies here, with the same fallback for text that cannot be
    ''' converted.
    ''' </summary>
    Private Sub TColegiado66_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado66.LostFocus
        Try
            Dim n1 As Double
            n1 = CDbl(TColegiado66.Text)
            n1 = Math.Round(n1, 2)
            TColegiado66.Text = Format(n1, "##0.00")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' cmbDelegacion starts hidden. It is filled and shown only when G_ProvinciaColegio is
    ''' "TENERIFE", in any letter case.
    ''' </summary>
    Private Sub festadistica_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        cmbDelegacion.Visible = False
        ToolTip1.SetToolTip(TColegiado60, "Referencia Catastral, 14 o 20 caracteres")
        ToolTip1.SetToolTip(lblRefCatastral, "Referencia Catastral, 14 o 20 caracteres")
        Select Case UCase(G_ProvinciaColegio)
            Case "TENERIFE"
                RellenarComboDelegaciones(cmbDelegacion)
                cmbDelegacion.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' TColegiado66 is enabled only for the exact texts "01" to "05". Text such as "1" or " 01"
    ''' disables it.
    ''' </summary>
    Private Sub TColegiado37_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado37.LostFocus
        Select Case TColegiado37.Text
            Case "01", "02", "03", "04", "05"
                TColegiado66.Enabled = True
            Case Else
                TColegiado66.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Repeats the LostFocus rule on every edit, so TColegiado66 follows the code as it is typed.
    ''' </summary>
    Private Sub TColegiado37_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TColegiado37.TextChanged
        Select Case TColegiado37.Text
            Case "01", "02", "03", "04", "05"
                TColegiado66.Enabled = True
            Case Else
                TColegiado66.Enabled = False
        End Select
    End Sub


End Class

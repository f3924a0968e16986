' Works out a debtor accounting account for the member shown on the form, and handles the menu
' option that issues a professional certificate as a PDF with signature. CALCULAR_CUENTA_CONTABLE
' picks a rule from the college's province and, in most provinces, from the member's category in
' cboAcreditado. It then writes one value into both tcolegiado31 and txtacreedor, marks the form
' as modified and enables saving. The certificate handler reads the member number and a purpose,
' then passes both to CartaCertProfesional_v1.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Deployment.Application
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    '---GLOBALES---


    '-------CALCULO DE LA CUENTA CONTABLE-------------
    Private Sub CALCULAR_CUENTA_CONTABLE()
        ' cc1 and cc31 start empty because some branches assign nothing. Cáceres and Granada test
        ' for that empty value to choose their fallback account. In every branch the two values
        ' are built the same way.
        Dim cc1, cc31, q, q1 As String
        cc1 = "" : cc31 = ""
        Try
            ' The calculation refuses to run unless both account boxes are empty, so an account
            ' that is already stored is never overwritten from here.
            If tcolegiado31.Text <> "" Or txtacreedor.Text <> "" Then
                MsgBox("No se puede recalcular las cuentas contables si actualmente tienen datos.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Upper-casing the global province name makes the ElseIf chain case-insensitive. Any
            ' province not listed falls to the final Else.
            Dim G_provincia As String = UCase(G_ProvinciaColegio)
            If G_provincia = "ALAVA" Then
                ' Only the last four characters of the member code are used; Right returns the
                ' whole text when it is shorter.
                cc1 = "4300" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 4), 4, "0")
                cc31 = "4300" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 4), 4, "0")



            ElseIf G_provincia = "ALBACETE" Then

                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Then
                    cc1 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                    cc31 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                Else
                    ' For categories without a fixed pattern, the next account is the highest
                    ' CuentaContableDeudor already used in the same category plus one. Quotes in
                    ' the category are doubled so it can sit inside the SQL literal.
                    q = LanzarSQL_String("select max(CuentaContableDeudor) from colegiados where acreditado='" & Replace(cboAcreditado.Text, "'", "''") & "'", "cn")

                    ' If the returned text is not numeric, CDbl throws and the Catch shows the
                    ' "write it manually" message. The Double result is converted back to text,
                    ' e.g. "43000012" becomes 43000013.
                    q = CDbl(q) + 1
                    cc1 = q
                    cc31 = q
                End If

            ElseIf G_provincia = "ASTURIAS" Then
                cc1 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 7, "0")
                cc31 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 7, "0")
            ElseIf G_provincia = "BADAJOZ" Then
                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Then
                    cc1 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                    cc31 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                Else
                    q = LanzarSQL_String("select max(CuentaContableDeudor) from colegiados where acreditado='" & Replace(cboAcreditado.Text, "'", "''") & "'", "cn")
                    q = CDbl(q) + 1
                    cc1 = q
                    cc31 = q
                End If
            ElseIf G_provincia = "CACERES" Then
                ' Cáceres needs both the member code and the postal code. Otherwise it only shows
                ' a message, cc1 stays empty, and the empty text is still written to the boxes
                ' below.
                If Trim(tcolegiado1.Text) <> "" And Trim(cbocp1.Text) <> "" Then
                    Dim G_acreditado As String = UCase(cboAcreditado.Text)
                    If G_acreditado = "ACREDITADO" Then
                        ' Accredited members get "430", the first two characters of the postal
                        ' code, and the last five characters of the member code.
                        cc1 = "430" & Microsoft.VisualBasic.Left(Trim(cbocp1.Text), 2) & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 5), 5, "0")
                        cc31 = "430" & Microsoft.VisualBasic.Left(Trim(cbocp1.Text), 2) & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 5), 5, "0")
                    ElseIf G_acreditado = "NO RESIDENTE" Or G_acreditado = "RESIDENTE" Then
                        ' Residents are only given an account when the member code is numeric;
                        ' otherwise the fallback on the following lines applies.
                        If IsNumeric(tcolegiado1.Text) = True Then
                            cc1 = "430" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 7), 7, "0")
                            cc31 = "430" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 7), 7, "0")
                        End If
                    ElseIf G_acreditado = "PRECOLEGIACIÓN" Or G_acreditado = "PRECOLEGIACION" Or G_acreditado = "PRECOLEGIADO" Then
                        If Trim(tcolegiado1.Text) <> "" Then
                            cc1 = "43010" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 3), 5, "0")
                            cc31 = "43010" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 3), 5, "0")
                        End If
                    End If
                    ' This fallback covers an unmatched category, a non-numeric resident code, or
                    ' any other case that left cc1 empty.
                    If cc1 = "" Then cc1 = "4000000001" : cc31 = "4000000001"
                Else
                    MsgBox("Rellene el código de colegiado y el código postal")

                End If

            ElseIf G_provincia = "CORDOBA" Then
                If Trim(tcolegiado1.Text) <> "" And Trim(cbocp1.Text) <> "" Then
                    Dim G_acreditado As String = UCase(cboAcreditado.Text)
                    If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Then
                        cc1 = "43014" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                        cc31 = "43014" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                    Else
                        ' The length check uses the untrimmed postal code, while the next line
                        ' trims it before taking its first two characters.
                        If Len(cbocp1.Text) = 5 Then
                            q = Microsoft.VisualBasic.Left(Trim(cbocp1.Text), 2)
                            q1 = Microsoft.VisualBasic.Left(tcolegiado1.Text, 2)

                            ' The member code must begin with the postal-code prefix. Example:
                            ' postal code "14005" and code "14123" give q = "14". The remainder
                            ' "123" is then formatted to six characters after "430" and "14".
                            If q = q1 Then
                                q1 = Microsoft.VisualBasic.Right(tcolegiado1.Text, Len(tcolegiado1.Text) - 2)
                                cc1 = "430" & q & PonerrellenocadIzq(q1, 6, "0")
                                cc31 = "430" & q & PonerrellenocadIzq(q1, 6, "0")
                            Else
                                ' On a mismatch only a warning is shown; cc1 stays empty and the
                                ' empty text is still written to the boxes.
                                MsgBox("CÓDIGO DE COLEGIADO NO COINCIDE CON EL CÓDIGO POSTAL, REPÁSELO.", MsgBoxStyle.Exclamation)

                            End If

                        Else
                            MsgBox("CÓDIGO POSTAL INCORRECTO", MsgBoxStyle.Exclamation)
                        End If

                    End If

                Else
                    MsgBox("Rellene el código de colegiado y el código postal")
                End If


            ElseIf G_provincia = "GRANADA" Then

                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "ACREDITADO" Then
                    ' Every Granada rule needs an eight-character member code. Example: "12345678"
                    ' becomes "430" & "12" & "45678", which is "43012345678".
                    If Len(tcolegiado1.Text) = 8 Then
                        cc1 = "430" & Microsoft.VisualBasic.Left(tcolegiado1.Text, 2) & Microsoft.VisualBasic.Right(tcolegiado1.Text, 5)
                        cc31 = "430" & Microsoft.VisualBasic.Left(tcolegiado1.Text, 2) & Microsoft.VisualBasic.Right(tcolegiado1.Text, 5)
                    End If
                ElseIf G_acreditado = "NO RESIDENTE" Or G_acreditado = "RESIDENTE" Then
                    If Len(tcolegiado1.Text) = 8 Then
                        cc1 = "430" & Microsoft.VisualBasic.Left(tcolegiado1.Text, 2) & Microsoft.VisualBasic.Right(tcolegiado1.Text, 5)
                        cc31 = "430" & Microsoft.VisualBasic.Left(tcolegiado1.Text, 2) & Microsoft.VisualBasic.Right(tcolegiado1.Text, 5)
                    End If
                ElseIf G_acreditado = "PRECOLEGIACIÓN" Or G_acreditado = "PRECOLEGIACION" Then
                    If Len(tcolegiado1.Text) = 8 Then
                        ' For pre-registration the code "12345678" gives "4307" & "345678".
                        cc1 = "4307" & Microsoft.VisualBasic.Right(tcolegiado1.Text, 6)
                        cc31 = "4307" & Microsoft.VisualBasic.Right(tcolegiado1.Text, 6)
                    End If
                End If
                ' This fallback runs whenever no rule produced a value, for example with a wrong
                ' code length or an unlisted category.
                If cc1 = "" Then cc1 = "4300000001" : cc31 = "4300000001"

            ElseIf G_provincia = "BALEARES" Then
                cc1 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                cc31 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
            ElseIf G_provincia = "NAVARRA" Then
                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                ' In Navarra, companies get prefix "4438" built from only the last four characters
                ' of the code. Every other category gets "4439" built from the full code.
                If G_acreditado = "SOCIEDAD" Then
                    cc1 = "4438" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 4), 5, "0")
                    cc31 = "4438" & PonerrellenocadIzq(Microsoft.VisualBasic.Right(tcolegiado1.Text, 4), 5, "0")
                Else
                    cc1 = "4439" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                    cc31 = "4439" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                End If
            ElseIf G_provincia = "BURGOS" Then
                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Or G_acreditado = "ACREDITADO" Then
                    cc1 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                    cc31 = "430" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                Else
                    q = LanzarSQL_String("select max(CuentaContableDeudor) from colegiados where acreditado='" & Replace(cboAcreditado.Text, "'", "''") & "'", "cn")
                    q = CDbl(q) + 1
                    cc1 = q
                    cc31 = q
                End If
            ElseIf G_provincia = "HUESCA" Then
                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Or G_acreditado = "ACREDITADO" Then
                    cc1 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                    cc31 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                Else
                    q = LanzarSQL_String("select max(CuentaContableDeudor) from colegiados where acreditado='" & Replace(cboAcreditado.Text, "'", "''") & "'", "cn")
                    q = CDbl(q) + 1
                    cc1 = q
                    cc31 = q
                End If

            ElseIf G_provincia = "LEON" Then
                cc1 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                cc31 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")


            ElseIf G_provincia = "ALICANTE" Then
                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Then
                    cc1 = "442" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                    cc31 = "442" & PonerrellenocadIzq(tcolegiado1.Text, 6, "0")
                ElseIf G_acreditado = "SOCIEDAD" Then
                    ' Sociedad codes drop their first character, so "S123" becomes "123". An empty
                    ' code makes Right receive a length of -1, which throws and is handled by the
                    ' Catch.
                    q = Microsoft.VisualBasic.Right(tcolegiado1.Text, Len(tcolegiado1.Text) - 1)
                    cc1 = "442" & PonerrellenocadIzq(q, 6, "0")
                    cc31 = "442" & PonerrellenocadIzq(q, 6, "0")
                Else
                    q = LanzarSQL_String("select max(CuentaContableDeudor) from colegiados where acreditado='" & Replace(cboAcreditado.Text, "'", "''") & "'", "cn")
                    q = CDbl(q) + 1
                    cc1 = q
                    cc31 = q
                End If
            ElseIf G_provincia = "LA RIOJA" Then
                cc1 = "4300" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                cc31 = "4300" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
            ElseIf G_provincia = "TENERIFE" Then
                ' Tenerife's defaults are prefix "433" and delegation part "00". Only residents
                ' and non-residents switch to "430" and a delegation-specific part.
                q = "433"
                q1 = "00"
                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Then
                    q = "430"
                    If cmbDelegacion.Text <> "" Then
                        q1 = F_delegacion_2(cmbDelegacion.Text)

                    Else
                        ' Without a delegation the warning is shown, but the account is still
                        ' built with the default "00".
                        MsgBox("Atención debe asignar correctamente al colegiado en alguna delegación para calcular bien la cuenta contable")
                    End If

                Else ' en el resto de estados Ejerciente-no res, ejerciente-soc
                End If
                cc1 = q & q1 & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                cc31 = q & q1 & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
            Else
                ' Unlisted provinces use "43" plus the member code for residents and
                ' non-residents, and the max-plus-one query for every other category.
                Dim G_acreditado As String = UCase(cboAcreditado.Text)
                If G_acreditado = "RESIDENTE" Or G_acreditado = "NO RESIDENTE" Then
                    cc1 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                    cc31 = "43" & PonerrellenocadIzq(tcolegiado1.Text, 5, "0")
                Else
                    q = LanzarSQL_String("select max(CuentaContableDeudor) from colegiados where acreditado='" & Replace(cboAcreditado.Text, "'", "''") & "'", "cn")
                    q = CDbl(q) + 1
                    cc1 = q
                    cc31 = q
                End If

            End If

            ' The boxes are only written after every branch has succeeded. An exception leaves
            ' them as they were.
            tcolegiado31.Text = cc1

            txtacreedor.Text = cc31

            ' Setting Modificacion and enabling the save button leaves the new values unsaved
            ' until the user saves.
            Modificacion = True
            btn_guardar.Enabled = True
        Catch ex As Exception
            ' Any failure, including a non-numeric query result or an invalid string length, ends
            ' here with a request to type the account by hand.
            MsgBox("No se ha podido calcular automáticamente la cuenta contable, escríbala manualmente.")

        End Try

    End Sub

    ''' <summary>
    ''' The certificate is only produced for a member whose OSituacion0 option is checked. The
    ''' purpose typed by the user is passed unchanged along with the member number.
    ''' </summary>
    Private Sub CertificadoEnPdfConFirmaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadoEnPdfConFirmaToolStripMenuItem.Click
        Dim NumColegiado, fin As String
        NumColegiado = tcolegiado1.Text
        If OSituacion0.Checked = True Then
            fin = InputBox("El fin para el que se expone: ", "Certificado Profesional", "")
            ' InputBox returns an empty string both when the user cancels and when nothing is
            ' typed, so in either case no document is generated and an error message is shown.
            If fin <> "" Then
                CartaCertProfesional_v1(NumColegiado, fin)
            Else
                MsgBox("No se ha generado el documento." & vbNewLine & "Debes introducir el fin para que se expone", MsgBoxStyle.Critical, "Certificado Profesional")
            End If
        Else
            MsgBox("¡¡¡El colegiado no está de ALTA!!!", MsgBoxStyle.Exclamation, "Certificado de colegiación")
        End If
    End Sub

End Class

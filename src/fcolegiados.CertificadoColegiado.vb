' Builds a membership certificate in Word for the member shown on the form, and opens several
' related dialogs for that member. The certificate routine checks three things in order: the
' accreditation combo holds one of three accepted values, the start date field parses as a date,
' and OSituacion0 is checked. It then opens a Word template and writes text into its bookmarks,
' with wording that varies by member type, sex, and the college's province and prefix. The button
' handlers pass the member code from tcolegiado0 to a dialog shown modally.
Imports System.Globalization

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tipo is joined to G_ProvinciaColegio_Prefijo to pick the template. Prefix "AL" with tipo
    ''' "INFORME" gives "ALINFORME" and opens certificado_v1_2.docx; any other pair, including the
    ''' default empty tipo, opens certificado_v1.docx. Each failed check shows a warning before any
    ''' Word instance is created.
    ''' </summary>
    Private Sub ImprimirCertificadoColegiado(Optional tipo As String = "")
        ' Declared outside Try so the Catch block can hand CerrarWord whatever Word instance
        ' exists, or Nothing if creation never happened.
        Dim Xaplication As Object = Nothing
        Try

            Dim ftitulacion As String = ""
            Dim fnombre As String = ""
            Dim fdni As String = ""
            Dim Xregistro As String = ""

            ' Default masculine forms; the Osexo1 branch swaps them for feminine ones, and the
            ' CSocio branch clears the member label.
            Dim Xdado As String = "dado"
            Dim Xcolegiado As String = "Colegiado"
            Dim Xtitulacion As String = ""
            Dim XCapacitado As String = "capacitado"
            Dim Xmusaat As String = ""

            Dim FrasefinXpie As String = ""

            'COMPROBAR ACREDITACIÓN
            If (cboAcreditado.Text = "Residente" Or cboAcreditado.Text = "No Residente" Or cboAcreditado.Text = "Sociedad") = True Then
                Dim Xfalta As Date
                'COMPROBAR FECHA DE ALTA
                If IsDate(tcolegiado53.Text) Then
                    Xfalta = tcolegiado53.Text
                    If OSituacion0.Checked = True Then
                        Dim Xapdocument

                        Dim fichero As String

                        Xaplication = CreateObject("Word.Application")

                        fichero = G_ProvinciaColegio_Prefijo & tipo
                        If fichero = "ALINFORME" Then
                            Xapdocument = Xaplication.Documents.Add(G_PathReportsNET & "certificado_v1_2.docx")
                        Else
                            Xapdocument = Xaplication.Documents.Add(G_PathReportsNET & "certificado_v1.docx")
                        End If


                        ftitulacion = f_TitulacionColegiado(tcolegiado0.Text, False)

                        ' Each bookmark write is guarded by Exists, so a template without that
                        ' bookmark is left untouched instead of raising an error.
                        If Xapdocument.Bookmarks.Exists("hoy") Then
                            Xapdocument.Bookmarks.Item("hoy").Range.Text = G_FechaServidor_S_larga
                        End If
                        If Xapdocument.Bookmarks.Exists("dni") Then
                            Xapdocument.Bookmarks.Item("dni").Range.Text = MDngalvaTordo.Text
                        End If

                        ' Name and surnames are split from the single tcolegiado2 field. For a
                        ' society, the whole field becomes the name, and the surname, title prefix
                        ' and qualification are all dropped.
                        fnombre = SacarNombre(tcolegiado2.Text)
                        Dim fapellido As String = SacarApellidos(tcolegiado2.Text)


                        If CSocio.Checked = True Then
                            fnombre = tcolegiado2.Text : fapellido = "" : fdni = "" : Xcolegiado = "" : ftitulacion = "" : FrasefinXpie = "Y para que así conste y a petición del interesado, expido la presente certificación en"
                        ElseIf Osexo1.Checked = True Then
                            fdni = "Dña. " : Xdado = "dada" : Xcolegiado = "Colegiada" : XCapacitado = "capacitada" : FrasefinXpie = "Y para que así conste y a petición de la interesada, expido la presente certificación en"
                        Else
                            fdni = "D. " : FrasefinXpie = "Y para que así conste y a petición del interesado, expido la presente certificación en"
                        End If
                        ' For a woman this yields "Dña. " followed by name, a space and surnames;
                        ' for a society it is the full field plus a trailing space.
                        fdni = fdni & fnombre & " " & fapellido

                        'Segun el colegio, colocamos la profesión
                        Select Case G_ProvinciaColegio_Prefijo
                            Case "AL"
                                Xregistro = fdni
                                If Xapdocument.Bookmarks.Exists("titulo") Then
                                    Xapdocument.Bookmarks.Item("titulo").Range.Text = ftitulacion
                                End If
                            Case "GR", "CO"
                                ' A society gets no profession. Otherwise only Osexo0 gives the masculine
                                ' one; any other state, including neither checked, gives "Arquitecta Técnica".
                                If CSocio.Checked = True Then
                                    Xregistro = fdni
                                ElseIf Osexo0.Checked = True Then
                                    Xregistro = fdni & " (Arquitecto Técnico)"
                                Else
                                    Xregistro = fdni & " (Arquitecta Técnica)"
                                End If

                            Case Else
                                Xregistro = fdni & " (" & ftitulacion & ") "
                        End Select
                        If Xapdocument.Bookmarks.Exists("nombre") Then
                            Xapdocument.Bookmarks.Item("nombre").Range.Text = Xregistro
                        End If
                        If Xapdocument.Bookmarks.Exists("ccolegiadooficial") Then
                            Xapdocument.Bookmarks.Item("ccolegiadooficial").Range.Text = tcolegiado1.Text
                        End If

                        ' ALICANTE writes nothing here, so its capacitado and residente bookmarks
                        ' keep their template text and Xmusaat stays empty. FrasefinXpie reaches
                        ' the document only in the NAVARRA case.
                        Select Case UCase(G_ProvinciaColegio)
                            Case "ALICANTE"
                            Case "ALBACETE", "LEON"
                                ' The insurance phrase is built only when CMusaat is checked and
                                ' the combo has text. "Básica" or "Plus" get the full insurance
                                ' name before the option; any other entry is appended alone.
                                ' Example: a woman with "Plus" gives " dada de alta en Seguro de
                                ' Responsabilidad Civil Profesional M.U.S.A.A.T. Plus".
                                If CMusaat.Checked = True Then
                                    If cmbMUSAATPLUS.Text <> "" Then
                                        Select Case cmbMUSAATPLUS.Text
                                            Case "Básica", "Plus"
                                                Xmusaat = " " & Xdado & " de alta en Seguro de Responsabilidad Civil Profesional M.U.S.A.A.T. " & cmbMUSAATPLUS.Text
                                            Case Else
                                                Xmusaat = " " & Xdado & " de alta en " & cmbMUSAATPLUS.Text
                                        End Select

                                    End If
                                End If
                            Case "NAVARRA"
                                ' For a female resident this gives "Colegiada Residente".
                                Xcolegiado = Xcolegiado & " " & cboAcreditado.Text
                                If Xapdocument.Bookmarks.Exists("residente") Then
                                    Xapdocument.Bookmarks.Item("residente").Range.Text = Xcolegiado
                                End If
                                If Xapdocument.Bookmarks.Exists("capacitado") Then
                                    Xapdocument.Bookmarks.Item("capacitado").Range.Text = XCapacitado
                                End If
                                If Xapdocument.Bookmarks.Exists("asiconste") Then
                                    Xapdocument.Bookmarks.Item("asiconste").Range.Text = FrasefinXpie
                                End If

                            Case Else
                                If Xapdocument.Bookmarks.Exists("capacitado") Then
                                    Xapdocument.Bookmarks.Item("capacitado").Range.Text = XCapacitado
                                End If
                                Xcolegiado = Xcolegiado & " " & cboAcreditado.Text
                                If Xapdocument.Bookmarks.Exists("residente") Then
                                    Xapdocument.Bookmarks.Item("residente").Range.Text = Xcolegiado
                                End If
                        End Select
                        ' fdni is reused to hold the formatted start date. The backslashes make
                        ' each "d" of "de" literal rather than a day specifier, and es-ES supplies
                        ' Spanish month names. The result is a two-digit day, "de", the month
                        ' name, "de", and a four-digit year, followed by the insurance phrase.
                        fdni = Xfalta.ToString("dd \de MMMM \de yyyy", CultureInfo.CreateSpecificCulture("es-ES"))
                        If Xapdocument.Bookmarks.Exists("fechaalta") Then
                            Xapdocument.Bookmarks.Item("fechaalta").Range.Text = fdni & Xmusaat
                        End If
                        ' Word is shown only after all bookmarks are filled, leaving the document
                        ' open for the user. Nothing is saved here.
                        Xaplication.Visible = True
                    Else 'si está de ALTA
                        MsgBox("¡¡¡El colegiado no está de ALTA!!!", MsgBoxStyle.Exclamation, "Certificado de colegiación")
                    End If
                Else
                    MsgBox("¡¡¡El colegiado no tiene una fecha de ALTA válida!!!", MsgBoxStyle.Exclamation, "Certificado de colegiación")
                End If
            Else 'está Colegiado
                MsgBox("¡¡¡No está Colegiado!!!", MsgBoxStyle.Exclamation, "Certificado de colegiación")
            End If
        Catch ex As Exception
            ' On any failure during automation, the Word instance is passed to CerrarWord before
            ' the error is reported and logged.
            CerrarWord(Xaplication)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "certificado_v1.docx")
            AlmacenarERROR("Incidencia-65", ex.Message, "fcolegiados - ImprimirCertificadoColegiado", False)
        End Try
    End Sub
    Private Sub cmbIBAN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIBAN.SelectedIndexChanged

    End Sub

    Private Sub cmdColegiados_movColegiados_Click(sender As Object, e As EventArgs) Handles cmdColegiados_movColegiados.Click

        Try

            ' Modificacion flags unsaved edits on this form; the history dialog stays blocked
            ' until they are saved.
            If Modificacion = True Then
                MsgBox("Debe guardar cambios antes de continuar, o se perderan", MsgBoxStyle.Information)
            Else
                ' The dialog gets the member code and a reference back to this form, and its grid
                ' is loaded before it is shown modally.
                Dim f As New Colg_Historico
                f.L_ccolegiado = tcolegiado0.Text
                f.FormOrigenColegiado = Me
                f.CargarGrid_HistoricoAltasBajascolegiado(tcolegiado0.Text)
                f.ShowDialog()
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-255", ex.Message, "cmdColegiados_movColegiados_Click", False)
        End Try


    End Sub

    Private Sub cmdHistoricoPremaat_Click(sender As Object, e As EventArgs) Handles cmdHistoricoPremaat.Click
        Dim t As Long = 0

        ' An empty code leaves t at 0, and a code that converts to 0 is treated the same, so no
        ' dialog opens. A non-empty code is converted implicitly to Long.
        If tcolegiado0.Text <> "" Then t = tcolegiado0.Text
        If t <> 0 Then
            Dim f As New Colg_Observaciones
            f.form_Colegiados = Me
            ' Accion is set before CargarGrid, so the dialog is configured before its grid loads.
            ' The notes handler below uses the same dialog with "COLEGIADOS_NOTAS".
            f.Accion = "PREMAATAPUNTES"
            f.CargarGrid(t)
            f.ShowDialog()
        End If

    End Sub
    Private Sub cmdRegistroTitulo_click(sender As Object, e As EventArgs) Handles cmdRegistroTitulo.Click
        MostrarRegistroTitulo()
    End Sub
    Private Sub MostrarRegistroTitulo()
        Dim f As New Colg_titulo
        ' The member code is passed as text without checks, so an empty field still reaches
        ' Mostrar and the dialog still opens.
        f.Mostrar(tcolegiado0.Text)
        f.ShowDialog()
    End Sub
    Private Sub cmdNotasHistorico_Click(sender As Object, e As EventArgs) Handles cmdNotasHistorico.Click

        Dim t As Long = 0

        If tcolegiado0.Text <> "" Then t = tcolegiado0.Text
        If t <> 0 Then
            Dim f As New Colg_Observaciones
            f.form_Colegiados = Me
            ' Same flow as the PREMAAT history button, differing only in the Accion value.
            f.Accion = "COLEGIADOS_NOTAS"
            f.CargarGrid(t)
            f.ShowDialog()
        End If

    End Sub
    Private Sub cmdCalculoAcreditado_CuentaContable_Click(sender As Object, e As EventArgs) Handles cmdCalculoAcreditado_CuentaContable.Click
        CALCULAR_CUENTA_CONTABLE()
    End Sub
End Class

' Runs the SQL text passed in against the form's connection cn, loads the result into a DataTable
' and copies the columns of each returned row into the colegiado form's text boxes, combo boxes,
' checkable controls and panels. Columns are read by name, so the query must return every column
' named here, or the lookup throws and the catch reports it. A NULL column mostly leaves its
' control as it was, while a few fields are cleared or given a default instead. Helper functions
' supply the text for txtTitulacion, lblEdad and cmbDelegacion and adjust panels.
' Pertenece_a_Sociedad runs once after the loop, when a row reached the sociedad section.
Imports System.Data.SqlClient


Partial Public Class fcolegiados
    Inherits Form

    ''' <summary>
    ''' With several rows, each row overwrites the controls in turn, so the last row's non-NULL
    ''' values stay visible. With no rows, nothing on the form changes.
    ''' </summary>
    Sub Mostrarcolegiado(vsqlcolegiados)
        ' Set inside the loop just before the sociedad check. It stays False when the query
        ' returns no rows or an exception stops the first row earlier, and then
        ' Pertenece_a_Sociedad is skipped at the end.
        Dim cn_SociedadYaMostrada As Boolean = False

        Dim sqlcmd As New SqlCommand
        Dim tabla As New DataTable

        Try

            ' ExecuteReader needs cn to be open; a closed connection or a failing query raises an
            ' exception that ends in the catch block below.
            sqlcmd = New SqlCommand(vsqlcolegiados, cn)
            tabla.TableName = "Tabla"
            ' Load consumes the reader into the table. A later row.Item with a column name missing
            ' from the result throws ArgumentException, which also lands in the catch.
            tabla.Load(sqlcmd.ExecuteReader)


            For Each row As DataRow In tabla.Rows
                ' Called with the raw ccolegiado value before the DBNull check below, so it
                ' receives DBNull.Value when the column is NULL; its result replaces txtTitulacion
                ' on every row.
                txtTitulacion.Text = F_TitulacionColegiado(row.Item("ccolegiado"), False)

                If Not IsDBNull(row.Item("ccolegiado")) Then
                    ' The trimmed code also becomes the tooltip of lblccolegiado, so both show the
                    ' same text.
                    tcolegiado0.Text = Trim(row.Item("ccolegiado"))
                    ToolTip1.SetToolTip(lblccolegiado, tcolegiado0.Text)

                End If

                If Not IsDBNull(row.Item("ccolegiadoOficial")) Then
                    tcolegiado1.Text = Trim(row.Item("ccolegiadoOficial"))
                End If

                If Not IsDBNull(row.Item("Acreditado")) Then
                    cboAcreditado.Text = Trim(row.Item("Acreditado"))
                End If

                If Not IsDBNull(row.Item("dni")) Then
                    MDngalvaTordo.Text = Trim(row.Item("dni"))
                End If

                If Not IsDBNull(row.Item("nombre")) Then
                    tcolegiado2.Text = Trim(row.Item("nombre"))
                End If
                If Not IsDBNull(row.Item("direccion")) Then
                    tcolegiado3.Text = Trim(row.Item("direccion"))
                End If
                If Not IsDBNull(row.Item("cp")) Then
                    cbocp1.Text = Trim(row.Item("cp"))
                End If
                If Not IsDBNull(row.Item("poblacion")) Then
                    Cbpoblacion1.Text = Trim(row.Item("poblacion"))
                End If
                If Not IsDBNull(row.Item("provincia")) Then
                    CboProvincia_Principal.Text = Trim(row.Item("provincia"))
                End If
                If Not IsDBNull(row.Item("Particular")) Then
                    ' These contact and web fields are copied without Trim, unlike the identity
                    ' fields above, so any padding stored in the column is kept.
                    tcolegiado7.Text = row.Item("Particular")
                End If
                If Not IsDBNull(row.Item("Oficina")) Then
                    tcolegiado8.Text = row.Item("Oficina")
                End If
                If Not IsDBNull(row.Item("movil")) Then
                    tcolegiado10.Text = row.Item("movil")
                End If
                If Not IsDBNull(row.Item("fax")) Then
                    tcolegiado11.Text = row.Item("fax")
                End If
                If Not IsDBNull(row.Item("e-mail")) Then
                    tcolegiado12.Text = row.Item("e-mail")
                End If
                If Not IsDBNull(row.Item("paginaweb")) Then
                    tweb.Text = row.Item("paginaweb")
                End If
                If Not IsDBNull(row.Item("facebook")) Then
                    tfacebook.Text = row.Item("facebook")
                End If
                If Not IsDBNull(row.Item("linkedin")) Then
                    tlinkedin.Text = row.Item("linkedin")
                End If
                If Not IsDBNull(row.Item("twitter")) Then
                    ttwitter.Text = row.Item("twitter")
                End If
                If Not IsDBNull(row.Item("fechanacimiento")) Then
                    tcolegiado17.Text = Trim(row.Item("fechanacimiento"))
                End If
                If Not IsDBNull(row.Item("SEXO")) Then
                    ' Only these four literal values are recognised; any other non-NULL text
                    ' leaves Osexo0 and Osexo1 unchanged.
                    If row.Item("SEXO") = "Hombre" Or row.Item("SEXO") = "M" Then Osexo0.Checked = True
                    If row.Item("SEXO") = "Mujer" Or row.Item("SEXO") = "F" Then Osexo1.Checked = True
                End If

                ' The layout with the birth-date panel shown, the sociedad panel hidden and CSocio
                ' unchecked is applied to every row first, and a NULL or False sociedad column
                ' keeps it.
                CSocio.Checked = False
                PanelFechaNacimiento.Visible = True
                PanelSociedad.Visible = False

                cn_SociedadYaMostrada = True

                If Not IsDBNull(row.Item("sociedad")) Then
                    If row.Item("sociedad") = True Then
                        ' When sociedad is True, MostrarPaneldeSociedad runs first and the
                        ' visibility of the two panels is set after that call, so these settings
                        ' are the ones that remain.
                        CSocio.Checked = True
                        MostrarPaneldeSociedad()
                        PanelFechaNacimiento.Visible = False
                        PanelSociedad.Visible = True
                    Else
                        CSocio.Checked = False
                    End If
                End If

                If Not IsDBNull(row.Item("ccabonos")) Then
                    tcolegiado18.Text = row.Item("ccabonos")
                End If
                If Not IsDBNull(row.Item("cccargos")) Then
                    tcolegiado19.Text = row.Item("cccargos")
                End If
                If Not IsDBNull(row.Item("cIBANagenciaAbonos")) Then
                    cIBANagenciaAbonos.Text = row.Item("cIBANagenciaAbonos")
                End If
                If Not IsDBNull(row.Item("cIBANagenciaCargos")) Then
                    cIBANagenciaCargos.Text = row.Item("cIBANagenciaCargos")
                End If
                If Not IsDBNull(row.Item("cpdDireccion")) Then
                    ' The column value is assigned straight to Checked, so it is converted to
                    ' Boolean implicitly; a value that cannot convert throws and ends the loop in
                    ' the catch.
                    ProteccionDatos0.Checked = row.Item("cpdDireccion")
                End If
                If Not IsDBNull(row.Item("cpdTP")) Then
                    ProteccionDatos1.Checked = row.Item("cpdTP")
                End If
                If Not IsDBNull(row.Item("cpdTO")) Then
                    ProteccionDatos2.Checked = row.Item("cpdTO")
                End If
                If Not IsDBNull(row.Item("cpdTM")) Then
                    ProteccionDatos3.Checked = row.Item("cpdTM")
                End If
                If Not IsDBNull(row.Item("cpdemail")) Then
                    ProteccionDatos4.Checked = row.Item("cpdemail")
                End If
                ' Cleared first so that a NULL rgpd1 leaves the combo empty instead of keeping the
                ' previous record's text.
                cmbRGPD1.Text = ""
                If Not IsDBNull(row.Item("rgpd1")) Then
                    cmbRGPD1.Text = row.Item("rgpd1")
                End If
                If Not IsDBNull(row.Item("situacion")) Then
                    ' Compared after Trim and case-sensitively. Alta gives a light steel blue
                    ' Panel1 and hides PanelCausaBaja; Baja turns Panel1 red and shows the panel;
                    ' any other value changes neither.
                    If Trim(row.Item("situacion")) = "Alta" Then
                        OSituacion0.Checked = True
                        PanelCausaBaja.Visible = False
                        Panel1.BackColor = Color.LightSteelBlue
                    ElseIf Trim(row.Item("situacion")) = "Baja" Then
                        OSituacion1.Checked = True
                        PanelCausaBaja.Visible = True
                        Panel1.BackColor = Color.Red
                    End If
                End If
                If Not IsDBNull(row.Item("cSituacion")) Then
                    cmbcSituacion.Text = row.Item("cSituacion")


                    ' Lower-casing makes the test case-insensitive: a cSituacion of "Fallecido"
                    ' becomes "fallecido", contains "falleci" and blanks lblEdad. Otherwise F_Edad
                    ' gets tcolegiado17.Text, which holds this row's birth date only because
                    ' fechanacimiento was copied earlier in the loop. When cSituacion is NULL,
                    ' lblEdad is not touched.
                    Dim vmot As String = cmbcSituacion.Text.ToLower
                    If vmot.Contains("falleci") Then
                        lblEdad.Text = ""
                    Else
                        lblEdad.Text = F_Edad(tcolegiado17.Text)
                    End If
                End If


                If Not IsDBNull(row.Item("cuentacontabledeudor")) Then
                    tcolegiado31.Text = row.Item("cuentacontabledeudor")
                End If


                If Not IsDBNull(row.Item("cuentacontableacreedor")) Then
                    txtacreedor.Text = row.Item("cuentacontableacreedor")
                End If

                If Not IsDBNull(row.Item("fechacolegiado")) Then
                    ' Format on a date value pads the day and the month to two digits and uses a
                    ' four-digit year, separated by slashes.
                    tcolegiado53.Text = Format(row.Item("fechacolegiado"), "dd/MM/yyyy")
                End If
                If Not IsDBNull(row.Item("fechabaja")) Then
                    tcolegiado46.Text = Format(row.Item("fechabaja"), "dd/MM/yyyy")
                End If

                If Not IsDBNull(row.Item("causabaja")) Then
                    tcolegiado47.Text = row.Item("causabaja")
                End If

                If Not IsDBNull(row.Item("cFechaCaducidad")) Then
                    txtFechaCaducidad.Text = Format(row.Item("cFechaCaducidad"), "dd/MM/yyyy")
                End If

                ' Unlike most fields, both cuota fields fall back to "0" when NULL, so they never
                ' keep an earlier record's amount.
                If Not IsDBNull(row.Item("cuotacolegial")) Then
                    Tcolegiado20.Text = row.Item("cuotacolegial")
                Else
                    Tcolegiado20.Text = "0"
                End If
                If Not IsDBNull(row.Item("cuotacolegial2")) Then
                    CuotaColegial2.Text = row.Item("cuotacolegial2")
                Else
                    CuotaColegial2.Text = "0"
                End If
                If Not IsDBNull(row.Item("delegacion")) Then
                    ' Mid takes the first two characters of delegacion, e.g. "0815" gives "08",
                    ' and only that prefix is passed to F_delegacion_1; a shorter value is passed
                    ' whole.
                    cmbDelegacion.Text = F_delegacion_1(Mid(row.Item("delegacion"), 1, 2))
                End If


                If Not IsDBNull(row.Item("NoRemesar")) Then
                    chkNoRemesar.Checked = row.Item("NoRemesar")
                End If

                ' This flag and the three that follow are set from the column value; a NULL
                ' value leaves the checkbox as it was.
                If Not IsDBNull(row.Item("cColegiadoConSaldo")) Then
                    If row.Item("cColegiadoConSaldo") Then
                        cColegiadoConSaldo.Checked = True
                    Else
                        cColegiadoConSaldo.Checked = False
                    End If
                End If

                ' The check uses bonovisado and the read uses BonoVisado. A DataRow lookup by name
                ' falls back to a case-insensitive match, so both reach the same column when only
                ' one such column exists.
                If Not IsDBNull(row.Item("bonovisado")) Then
                    If row.Item("BonoVisado") Then
                        chkBonoVisado.Checked = True
                    Else
                        chkBonoVisado.Checked = False
                    End If
                End If


                If Not IsDBNull(row.Item("cconfiscal")) Then
                    If row.Item("cconfiscal") Then
                        cconfiscal.Checked = True
                    Else
                        cconfiscal.Checked = False
                    End If
                End If

                If Not IsDBNull(row.Item("cporreferencia")) Then
                    If row.Item("cporreferencia") Then
                        cporreferencia.Checked = True
                    Else
                        cporreferencia.Checked = False
                    End If
                End If


                If Not IsDBNull(row.Item("Incom_Activo")) Then
                    If row.Item("Incom_Activo") Then
                        Incom_Activo.Checked = True
                    Else
                        Incom_Activo.Checked = False
                    End If

                End If

                If Not IsDBNull(row.Item("Inhab_Activo")) Then
                    If row.Item("Inhab_Activo") Then
                        Inhab_Activo.Checked = True
                    Else
                        Inhab_Activo.Checked = False
                    End If

                End If


                If Not IsDBNull(row.Item("numconsejo")) Then
                    tcolegiado56.Text = row.Item("numconsejo")
                End If

                If Not IsDBNull(row.Item("cEscuelaUniversitaria")) Then
                    tColegiado52.Text = row.Item("cEscuelaUniversitaria")
                End If

                If Not IsDBNull(row.Item("fechaterminocarrera")) Then
                    tcolegiado44.Text = row.Item("fechaterminocarrera")
                End If


                If Not IsDBNull(row.Item("procedencia")) Then
                    tcolegiado45.Text = row.Item("procedencia")
                End If


                ' When both fechamutualpas1 and cFechaPrimeraColegiacion are non-NULL, the second
                ' assignment wins because it runs last. fechamutualpas1 shows only when
                ' cFechaPrimeraColegiacion is NULL.
                If Not IsDBNull(row.Item("fechamutualpas1")) Then
                    cFechaPrimeraColegiacion.Text = row.Item("fechamutualpas1")
                End If

                If Not IsDBNull(row.Item("cFechaPrimeraColegiacion")) Then
                    cFechaPrimeraColegiacion.Text = row.Item("cFechaPrimeraColegiacion")
                End If

                If Not IsDBNull(row.Item("regtitulo")) Then
                    regtitulo.Text = row.Item("regtitulo")
                End If

                If Not IsDBNull(row.Item("cejerciente")) Then
                    cmbEjerciente.Text = row.Item("cejerciente")
                End If


                ' Each of ONatJur0 to ONatJur3 is driven by its own column, independently of the
                ' other three; a NULL column leaves that control untouched.
                If Not IsDBNull(row.Item("CFUNCIONARIO")) Then
                    If row.Item("CFUNCIONARIO") Then
                        ONatJur0.Checked = True
                    Else
                        ONatJur0.Checked = False
                    End If
                End If

                If Not IsDBNull(row.Item("CASALARIADO")) Then
                    If row.Item("CASALARIADO") Then
                        ONatJur1.Checked = True
                    Else
                        ONatJur1.Checked = False
                    End If
                End If

                If Not IsDBNull(row.Item("CLIBERAL")) Then
                    If row.Item("CLIBERAL") Then
                        ONatJur2.Checked = True
                    Else
                        ONatJur2.Checked = False
                    End If
                End If

                If Not IsDBNull(row.Item("COTROS")) Then
                    If row.Item("COTROS") Then
                        ONatJur3.Checked = True
                    Else
                        ONatJur3.Checked = False
                    End If
                End If

                If Not IsDBNull(row.Item("TRABAJOADMINISTRACION")) Then
                    ' Matched against the strings "1" to "4". Any other value checks no otadmin
                    ' control, and no branch unchecks one.
                    Select Case row.Item("TRABAJOADMINISTRACION")
                        Case "1"
                            otadmin1.Checked = True
                        Case "2"
                            otadmin2.Checked = True
                        Case "3"
                            otadmin3.Checked = True
                        Case "4"
                            otadmin4.Checked = True
                    End Select

                End If
                If Not IsDBNull(row.Item("cOrganismo")) Then
                    tcolegiado100.Text = row.Item("cOrganismo")
                End If

                If Not IsDBNull(row.Item("conPREMAAT")) Then
                    If row.Item("conPREMAAT") Then
                        conPREMAAT.Checked = True
                    Else
                        conPREMAAT.Checked = False
                    End If
                End If

                If Not IsDBNull(row.Item("npremaat")) Then
                    tcolegiado33.Text = row.Item("npremaat")
                End If

                If Not IsDBNull(row.Item("NoRemesarPREMAAT")) Then
                    NoRemesarPREMAAT.Checked = row.Item("NoRemesarPREMAAT")
                End If

                If Not IsDBNull(row.Item("fechaAltaMutua1")) Then
                    tcolegiado58.Text = row.Item("fechaAltaMutua1")
                End If

                If Not IsDBNull(row.Item("fechaMutualPas2")) Then
                    tcolegiado62.Text = row.Item("fechaMutualPas2")
                End If

                If Not IsDBNull(row.Item("fechaAltaMutua2")) Then
                    tcolegiado61.Text = row.Item("fechaAltaMutua2")
                End If
                ' PREMAAT_SITUACION clears the combo on NULL. MostrarPanelCuotasPREMAAT is called
                ' only after every PREMAAT-related control for this row has been filled.
                If Not IsDBNull(row.Item("PREMAAT_SITUACION")) Then
                    cmbPREMAAT.Text = row.Item("PREMAAT_SITUACION")
                Else
                    cmbPREMAAT.Text = ""
                End If

                MostrarPanelCuotasPREMAAT()
                ' pnlSRCDorteno is hidden for every row and is shown again only when musaatPLUS,
                ' after UCase, equals one of the two names tested below.
                pnlSRCDorteno.Visible = False


                If Not IsDBNull(row.Item("musaatPLUS")) Then
                    cmbMUSAATPLUS.Text = row.Item("musaatPLUS")

                    If UCase(row.Item("musaatPLUS")) = "DORTENO" Or UCase(row.Item("musaatPLUS")) = "CATALANA OCCIDENTE" Then
                        pnlSRCDorteno.Visible = True
                    End If
                Else
                    cmbMUSAATPLUS.Text = ""
                End If

                If Not IsDBNull(row.Item("NoRemesarSRC")) Then
                    NoRemesarSRC.Checked = row.Item("NoRemesarSRC")
                End If


                If Not IsDBNull(row.Item("conmusat")) Then
                    If row.Item("conmusat") Then
                        CMusaat.Checked = True
                    Else
                        CMusaat.Checked = False
                    End If
                End If
                If Not IsDBNull(row.Item("ctipopoliza")) Then
                    cTipoPoliza.Text = row.Item("ctipopoliza")
                End If
                ' nmusaat falls back to "0,00" when NULL, as do the amount fields below, so none
                ' of them keeps a previous record's figure.
                If Not IsDBNull(row.Item("nmusaat")) Then
                    tcolegiado32.Text = row.Item("nmusaat")
                Else
                    tcolegiado32.Text = "0,00"
                End If
                If Not IsDBNull(row.Item("npoliza")) Then
                    tcolegiado34.Text = row.Item("npoliza")
                End If
                If Not IsDBNull(row.Item("importecobertura")) Then
                    ' In these format strings the comma groups thousands and the dot marks
                    ' decimals, both rendered with the current culture's separators. For example,
                    ' 1234.5 with "##,##0.00" shows "1.234,50" under a culture with dot grouping
                    ' and comma decimals. importecobertura uses "##,##0", so 1500.75 is rounded to
                    ' "1.501" there.
                    cboPrimaComplementaria.Text = Format(row.Item("importecobertura"), "##,##0")
                Else
                    cboPrimaComplementaria.Text = "0,00"
                End If
                If Not IsDBNull(row.Item("responsabilidadcivil")) Then
                    tcolegiado29.Text = Format(row.Item("responsabilidadcivil"), "##,##0.00")
                Else
                    tcolegiado29.Text = "0,00"
                End If
                If Not IsDBNull(row.Item("SRC1")) Then
                    tcolegiado41.Text = Format(row.Item("SRC1"), "##,##0.00")
                Else
                    tcolegiado41.Text = "0,00"
                End If
                If Not IsDBNull(row.Item("SRC2")) Then
                    tcolegiado42.Text = Format(row.Item("SRC2"), "##,##0.00")
                Else
                    tcolegiado42.Text = "0,00"
                End If
                If Not IsDBNull(row.Item("cfechasrcefecto")) Then
                    txtfechaefectosrc.Text = row.Item("cfechasrcefecto")
                End If
                If Not IsDBNull(row.Item("cfechaSRCbaja")) Then
                    txtfechabajasrc.Text = row.Item("cfechaSRCbaja")
                End If
                If Not IsDBNull(row.Item("complementoG1")) Then
                    complementoG1.Text = row.Item("complementoG1")
                End If
                If Not IsDBNull(row.Item("claveSeguridadSocial")) Then
                    claveSeguridadSocial.Text = row.Item("claveSeguridadSocial")
                End If

                If Not IsDBNull(row.Item("Observaciones")) Then
                    tcolegiado63.Text = row.Item("Observaciones")
                End If

                ' Focus moves to tcolegiado1 at the end of each row.
                tcolegiado1.Focus()
            Next


        Catch ex As Exception
            ' An exception stops the loop where it happened, so controls already filled keep their
            ' new values. The message is shown in label with the "Incidencia-1" prefix and passed
            ' to AlmacenarERROR together with the method tag.
            label.Text = "Incidencia-1 " & ex.Message
            label.Visible = True
            AlmacenarERROR("Incidencia-1", ex.Message, "fcolegiados-MostrarColegiados", False)
        End Try


        ' Both references are dropped after the Try, whether or not it failed.
        sqlcmd = Nothing
        tabla = Nothing

        ' Runs once, after the loop and even after an exception, provided some row reached the
        ' sociedad section.
        If cn_SociedadYaMostrada = True Then Pertenece_a_Sociedad()
    End Sub

End Class

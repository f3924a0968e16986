' Checks the statistics inputs on this form, collects every problem into one warning box, and then
' saves the data of the current contract (L_NContrato) over the shared connection cnColegio. The
' save first writes the existing `estadistica` row through a data adapter, and then writes
' surface, budget, volume, safety budget and delegation into the `contratos` row with a separate
' command. It then copies the saved values back into FormContrato and asks that form to reload its
' statistics. The warnings do not stop the save. Any exception during the save is caught, logged
' and shown in LblMensaje.
Imports System.Data.SqlClient


Partial Public Class festadisticaCinternos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs validation, display totals and persistence in one pass. Several invalid boxes are
    ''' rewritten to 0 or 1 during validation, so the later writes and conversions always find a
    ''' number in them.
    ''' </summary>
    Private Sub GuardarEstadistica()
        Dim Extension As String
        Dim Errormensaje As String
        Dim RsAux As New SqlDataAdapter
        Dim DS_AUX As New DataSet
        Dim ok As Boolean = True
        Dim importe As Double = 0

        Dim ncolindante, nviviendas, sobrerasante, superficieviv, alturaviv As Double
        Dim plantassobre As Integer = 0

        ncolindante = 0
        nviviendas = 0
        sobrerasante = 0
        superficieviv = 0
        alturaviv = 0

        Me.Cursor = Cursors.WaitCursor
        Errormensaje = ""
        ' The vTotal fields are shared with the rest of the class and are cleared on each call, so
        ' totals from an earlier save never leak into this one.
        vTotal1 = 0
        vTotal2 = 0
        vTotal3 = 0
        vTotal4 = 0
        vTotal5 = 0
        vTotal6 = 0

        Dim Presupuesto, Pemseguridad, Consulta_sql, superficie As String
        Dim totalredidencial, bajorasante As Double
        Dim superficies As Double
        Dim cb As SqlCommandBuilder
        Dim ComandSqlOrder As SqlCommand
        Dim Rowff As DataRow
        Dim Consulta_Update, consulta_delegar As String
        Dim Saux As String

        ' Each surface box that is not numeric is rewritten to 0. This lets the later row writes
        ' store "0" instead of failing on text.
        If IsNumeric(TColegiado50.Text) = True Then
            ncolindante = CDbl(TColegiado50.Text)
            vTotal2 = ncolindante
        Else
            TColegiado50.Text = 0
        End If
        If IsNumeric(TColegiado51.Text) = True Then
            nviviendas = CDbl(TColegiado51.Text)
            vTotal3 = nviviendas
        Else
            TColegiado51.Text = 0
        End If
        If IsNumeric(TColegiado52.Text) = True Then
            sobrerasante = CDbl(TColegiado52.Text)
            vTotal4 = sobrerasante
        Else
            TColegiado52.Text = 0
        End If
        If IsNumeric(TColegiado55.Text) = True Then
            superficieviv = CDbl(TColegiado55.Text)
            vTotal5 = superficieviv
        Else
            TColegiado55.Text = 0
        End If
        If IsNumeric(TColegiado57.Text) = True Then
            alturaviv = CDbl(TColegiado57.Text)
            vTotal6 = alturaviv
        Else
            TColegiado57.Text = 0
        End If

        ' Format returns a string, and assigning it back to a Double rounds to two decimals. For
        ' example, 12.346 becomes 12.35.
        vTotal2 = Format(vTotal2, "##0.00")
        vTotal3 = Format(vTotal3, "##0.00")
        vTotal4 = Format(vTotal4, "##0.00")
        vTotal5 = Format(vTotal5, "##0.00")
        vTotal6 = Format(vTotal6, "##0.00")

        ' Compares the sum of the three destination surfaces (50, 51 and 52) with the sum of the
        ' above-ground and below-ground surfaces (55 and 57). For example, 100 + 20 + 30 = 150
        ' against 120 + 30 = 150 keeps both labels blue. Any difference turns both red and adds a
        ' warning.
        totalredidencial = vTotal2 + vTotal3 + vTotal4
        totalredidencial = Format(totalredidencial, "##0.00")
        txtTotal1.Text = "Total Superficies= " & totalredidencial

        bajorasante = vTotal5 + vTotal6

        bajorasante = Format(bajorasante, "##0.00")
        txtTotal2.Text = "Total Superficies= " & bajorasante
        If totalredidencial <> bajorasante Then


            txtTotal1.ForeColor = Color.Red
            txtTotal2.ForeColor = Color.Red

            Errormensaje = Errormensaje & vbCrLf & "Revisar las cantidades de superficie, no coincide con Superficie Sobre Rasante y Bajo Rasante"
        Else
            txtTotal1.ForeColor = Color.SteelBlue
            txtTotal2.ForeColor = Color.SteelBlue
        End If

        ' Recomputes the destination total from the raw parsed values and checks it against the
        ' declared total in TColegiado49. For example, 80.5 + 40 + 10 = 130.5 matches a box
        ' holding 130.5. AndAlso keeps CDbl from running on non-numeric text.
        totalredidencial = ncolindante + nviviendas + sobrerasante
        totalredidencial = Math.Round(totalredidencial, 2)

        If IsNumeric(TColegiado49.Text) AndAlso totalredidencial <> CDbl(TColegiado49.Text) Then
            ok = False
            Errormensaje = Errormensaje & vbCrLf & "Revisar las cantidades de superficie, no coincide su total"
        End If
        If IsNumeric(TColegiado49.Text) = False Then
            ok = False
            Errormensaje = Errormensaje & vbCrLf & "El valor introducido de Superficie debe ser numérico"
        Else
            If CDbl(TColegiado49.Text) = 0 Then
                ' A zero total surface is accepted without a warning only for the intervention
                ' codes listed here (71 to 83 and 90 to 96).
                Select Case TColegiado37.Text

                    Case "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "90", "91", "92", "93", "94", "95", "96"

                    Case Else
                        Errormensaje = Errormensaje & vbCrLf & "El valor introducido de Superficie no puede ser CERO"


                End Select
            End If
        End If

        If IsNumeric(TColegiado53.Text) = False Then
            ok = False
            Errormensaje = Errormensaje & vbCrLf & "El valor introducido de Presupuesto debe ser numérico"
        Else
            If CDbl(TColegiado53.Text) = 0 Then
                ' A zero budget is accepted only for intervention codes 11 to 17.
                Select Case TColegiado37.Text

                    Case "11", "12", "13", "14", "15", "16", "17"

                    Case Else
                        Errormensaje = Errormensaje & vbCrLf & "El valor introducido de Presupuesto no puede ser CERO"

                End Select
            End If
        End If

        If IsNumeric(Volumen.Text) = False Then
            ok = False
            Errormensaje = Errormensaje & vbCrLf & "El valor introducido de Volumen debe ser numérico"
        End If

        If IsNumeric(TColegiado54.Text) = False Then
            ok = False

            ' A non-numeric or zero floor count is replaced by 1. This guarantees that the later
            ' CInt on TColegiado54 always succeeds.
            TColegiado54.Text = 1
            Errormensaje = Errormensaje & vbCrLf & "El valor introducido de Plantas Sobre superficie debe ser numérico"
        Else
            If CDbl(TColegiado54.Text) = 0 Then
                Errormensaje = Errormensaje & vbCrLf & "El valor introducido de Plantas Sobre superficie no puede ser CERO"
                TColegiado54.Text = 1
            End If
        End If

        If IsNumeric(TColegiado47.Text) = False Then
            ok = False
            TColegiado47.Text = 1
            Errormensaje = Errormensaje & vbCrLf & "El valor introducido de EDIFICIOS numérico"
        Else
            If CDbl(TColegiado47.Text) = 0 Then

                ' A zero building count resets both the building count and the above-ground floor
                ' count to 1.
                TColegiado47.Text = 1
                Errormensaje = Errormensaje & vbCrLf & "El valor introducido de EDIFICIOS no puede ser CERO"
                TColegiado54.Text = 1
            End If
        End If

        If Not TColegiado46.Text = "" Then
        Else
            ok = False
            Errormensaje = Errormensaje & vbCrLf & "Obligatorio la clase de Promotor  "
        End If

        If IsNumeric(TColegiado37.Text) = False Then
            ok = False
            Errormensaje = Errormensaje & vbCrLf & "No es un valor válido introducido en Destino Principal  "

        Else
            ' For intervention codes 11 to 17, the work type is required. Work types 11 to 13 also
            ' need a numeric main destination, and work types 11 to 14 need a numeric number of
            ' dwellings. For example, intervention 12 with work type 14 checks only the dwellings
            ' box.
            Select Case TColegiado37.Text
                Case "11", "12", "13", "14", "15", "16", "17"

                    If IsNumeric(TColegiado38.Text) = False Then
                        ok = False
                        Errormensaje = Errormensaje & vbCrLf & "No es un valor válido introducido en Tipo de Obra  " _
                        & vbCrLf & "Para esta intervención, obligatorio el Tipo de Obra"
                    Else
                        Select Case TColegiado38.Text
                            Case "11", "12", "13"
                                If IsNumeric(TColegiado45.Text) = False Then
                                    ok = False
                                    Errormensaje = Errormensaje & vbCrLf & "No es un valor válido introducido en Destino Principal  " _
                                    & vbCrLf & "Para esta intervención y tipo de obra, obligatorio el Destino Principal"

                                End If

                        End Select

                        Select Case TColegiado38.Text
                            Case "11", "12", "13", "14"
                                If IsNumeric(TColegiado48.Text) = False Then
                                    ok = False
                                    Errormensaje = Errormensaje & vbCrLf & "No es un valor válido introducido en Viviendas." _
                                    & vbCrLf & "Para esta intervención y tipo de obra, obligatorio el nº de viviendas"

                                End If

                        End Select


                    End If

            End Select
        End If

        ' All collected messages are shown together in one box, each on its own line.
        If Not Errormensaje = "" Then
            MsgBox(Errormensaje, MsgBoxStyle.Exclamation, "Estadística")
        End If
        ok = True
        If ok = True Then
            Try

                ' Loads the statistics row for the contract with a parameter. SqlCommandBuilder
                ' derives the insert and update commands from this SELECT, which requires the
                ' table to return a primary key.
                Consulta_sql = "SELECT * FROM estadistica where ENContrato=@NContrato"
                RsAux = New SqlDataAdapter(Consulta_sql, cnColegio)
                RsAux.SelectCommand.Parameters.AddWithValue("@NContrato", L_NContrato)
                RsAux.Fill(DS_AUX, "TABLA")
                cb = New SqlCommandBuilder(RsAux)

                RsAux.InsertCommand = cb.GetInsertCommand()
                RsAux.UpdateCommand = cb.GetUpdateCommand()

                ' Edits the first existing row in place. If the contract has no statistics row,
                ' this throws, the catch reports the failure, and nothing is written.
                Rowff = DS_AUX.Tables("TABLA").Rows(0)

                ' Empty text fields become DBNull. Counts and surfaces instead get a default: 1
                ' for the building count and 0 for the rest.
                If Not TColegiado37.Text = "" Then
                    Rowff("TipoIntervencionProfesional") = Trim(TColegiado37.Text)
                Else
                    Rowff("TipoIntervencionProfesional") = System.DBNull.Value
                End If


                If Not TColegiado38.Text = "" Then
                    Rowff("TipoObra") = Trim(TColegiado38.Text)
                Else
                    Rowff("TipoObra") = System.DBNull.Value
                End If

                If Not TColegiado45.Text = "" Then
                    Rowff("DestinoPrincipal") = Trim(TColegiado45.Text)
                Else
                    Rowff("DestinoPrincipal") = System.DBNull.Value
                End If
                If Not TColegiado46.Text = "" Then
                    Rowff("ClasePromotor") = Trim(TColegiado46.Text)
                Else
                    Rowff("ClasePromotor") = System.DBNull.Value
                End If


                If Not TColegiado47.Text = "" Then
                    Rowff("NEdificios") = Trim(TColegiado47.Text)
                Else
                    Rowff("NEdificios") = 1

                End If

                If Not TColegiado48.Text = "" Then
                    Rowff("NViviendas") = Trim(TColegiado48.Text)
                Else
                    Rowff("NViviendas") = 0
                End If

                If Not TColegiado50.Text = "" Then
                    Rowff("SuperDestVivienda") = Trim(TColegiado50.Text)
                Else
                    Rowff("SuperDestVivienda") = 0
                End If
                If Not TColegiado51.Text = "" Then
                    Rowff("SuperDestGaraje") = Trim(TColegiado51.Text)
                Else
                    Rowff("SuperDestGaraje") = 0
                End If
                If Not TColegiado52.Text = "" Then
                    Rowff("SuperDestOtrosUsos") = Trim(TColegiado52.Text)
                Else
                    Rowff("SuperDestOtrosUsos") = 0
                End If
                If Not TColegiado49.Text = "" Then
                    Rowff("SuperTotal") = Trim(TColegiado49.Text)
                Else
                    Rowff("SuperTotal") = 0
                End If
                'observaciones
                If Not TColegiado65.Text = "" Then
                    ' Remarks and the later text fields store an empty string rather than DBNull
                    ' when their box is blank.
                    Rowff("EObservaciones") = TColegiado65.Text
                Else
                    Rowff("EObservaciones") = ""
                End If
                plantassobre = 0

                ' TColegiado54 is numeric by this point because validation reset it. The rounded
                ' integer is written back to the box so the form shows what was stored.
                If Not TColegiado54.Text = "" Then
                    plantassobre = CInt(TColegiado54.Text)
                    plantassobre = Convert.ToInt32(Math.Round(CDec(plantassobre), 0))
                End If
                Rowff("EdifSobreNPlantas") = plantassobre
                TColegiado54.Text = plantassobre

                importe = 0
                ' TColegiado55 and TColegiado57 were reset to 0 during validation if they were not
                ' numeric, so CDbl here can only see numbers. Values are stored with two decimals.
                If Not TColegiado55.Text = "" Then
                    importe = CDbl(TColegiado55.Text)
                    importe = Format(importe, "##0.00")
                End If
                Rowff("EdifSobreSuperficie") = importe
                TColegiado55.Text = importe
                plantassobre = 0
                ' TColegiado58 and TColegiado56 are not validated above. Non-numeric text here
                ' makes CInt throw before the row is saved, so nothing reaches the database.
                If Not TColegiado58.Text = "" Then
                    plantassobre = CInt(TColegiado58.Text)
                    plantassobre = Convert.ToInt32(Math.Round(CDec(plantassobre), 0))
                End If
                Rowff("EdifSobreAltura") = plantassobre
                TColegiado58.Text = plantassobre

                plantassobre = 0
                If Not TColegiado56.Text = "" Then
                    plantassobre = CInt(TColegiado56.Text)
                    plantassobre = Convert.ToInt32(Math.Round(CDec(plantassobre), 0))
                End If
                Rowff("EdifBajoNPlantas") = plantassobre
                TColegiado56.Text = plantassobre

                importe = 0
                If Not TColegiado57.Text = "" Then
                    importe = CDbl(TColegiado57.Text)
                    importe = Format(importe, "##0.00")
                End If
                Rowff("EdifBajoSuperficie") = importe
                TColegiado57.Text = importe

                ' UCase makes the SI/NO comparison case-insensitive. Any other text, blank
                ' included, is stored as DBNull.
                Saux = UCase(CmbMedianeras.Text)
                Select Case Saux
                    Case "SI"
                        Rowff("EdifEntreMedianeras") = True
                    Case "NO"
                        Rowff("EdifEntreMedianeras") = False
                    Case Else
                        Rowff("EdifEntreMedianeras") = System.DBNull.Value

                End Select


                'EdifEntreMasUnLado
                If optmedianera11.Checked = True Then
                    Rowff("EdifEntreMasUnLado") = True
                Else
                    If optmedianera10.Checked = True Then
                        Rowff("EdifEntreMasUnLado") = False
                    Else
                        Rowff("EdifEntreMasUnLado") = System.DBNull.Value
                    End If
                End If


                ' This one is two-state only, so an unchecked first option always stores False.
                If optExisteColindante1.Checked = True Then
                    Rowff("E_EdificiosColindantes") = True
                Else
                    Rowff("E_EdificiosColindantes") = False
                End If


                If Not CmbUsoEdificio.Text = "" Then
                    Rowff("UsoEdificio") = CmbUsoEdificio.Text
                Else
                    Rowff("UsoEdificio") = System.DBNull.Value
                End If
                'EstudioGeotecnico
                Saux = UCase(CmbGeotecnico.Text)
                ' Geotechnical study and quality control store 1 or 0 instead of True or False,
                ' with DBNull for any other text.
                Select Case Saux
                    Case "SI"
                        Rowff("EstudioGeotecnico") = 1
                    Case "NO"
                        Rowff("EstudioGeotecnico") = 0
                    Case Else
                        Rowff("EstudioGeotecnico") = System.DBNull.Value
                End Select

                'ControlCalidad

                Saux = UCase(CmbCalidad.Text)
                Select Case Saux
                    Case "SI"
                        Rowff("ControlCalidad") = 1
                    Case "NO"
                        Rowff("ControlCalidad") = 0
                    Case Else
                        Rowff("ControlCalidad") = System.DBNull.Value
                End Select
                'Control Calidad
                If Not CmbNivel.Text = "" Then
                    Rowff("NivelControl") = CmbNivel.Text
                Else
                    Rowff("NivelControl") = System.DBNull.Value
                End If

                ' Maps the execution combo text to codes "1", "2" and "3". Unmatched text becomes
                ' DBNull.
                Saux = UCase(CmbEjecucion.Text)
                Select Case Saux
                    Case "1 FASE"
                        Rowff("Ejecucion") = "1"
                    Case "VARIAS FASES"
                        Rowff("Ejecucion") = "2"
                    Case "PARCIALMENTE"
                        Rowff("Ejecucion") = "3"
                    Case Else
                        Rowff("Ejecucion") = System.DBNull.Value
                End Select
                'EOCodigoBarras
                If Not Trim(TColegiado5.Text) = "" Then
                    Rowff("ECodigoBarras") = Trim(TColegiado5.Text)
                Else
                    Rowff("ECodigoBarras") = ""
                End If
                'REF_Catastral
                If Not TColegiado60.Text = "" Then
                    Rowff("REF_Catastral") = TColegiado60.Text
                Else
                    Rowff("REF_Catastral") = ""
                End If

                If Not TColegiado62.Text = "" Then
                    Rowff("AseguraPromotor") = TColegiado62.Text
                Else
                    Rowff("AseguraPromotor") = System.DBNull.Value
                End If

                ' Sends the modified row through the generated UPDATE. A failure after this point
                ' leaves `estadistica` saved but `contratos` unchanged.
                RsAux.Update(DS_AUX, "TABLA")

                superficies = 0
                ' Assigning the text to a Double makes an implicit conversion, which throws on
                ' non-numeric text. The round trip through CStr uses the current culture, so a
                ' comma decimal is replaced with a dot for the SQL literal. For example, 130,5
                ' becomes "130.5".
                superficies = TColegiado49.Text

                'convertir el numero
                superficie = CStr(superficies)
                superficie = superficie.Replace(",", ".")

                superficies = TColegiado53.Text

                'convertir el numero
                Presupuesto = CStr(superficies)
                Presupuesto = Presupuesto.Replace(",", ".")
                ' TColegiado66 is not checked above, so a non-numeric safety budget, an empty box
                ' included, is saved as 0 and the box is reset to match, as the volume below.
                If IsNumeric(TColegiado66.Text) Then
                    superficies = TColegiado66.Text

                    'convertir el numero
                    Pemseguridad = CStr(superficies)
                    Pemseguridad = Pemseguridad.Replace(",", ".")
                Else
                    TColegiado66.Text = 0
                    Pemseguridad = "0"
                End If

                ' Volume follows the same rule as the safety budget. Non-numeric text is saved as
                ' 0, and the box is reset to 0 to match.
                If IsNumeric(Volumen.Text) Then
                    superficies = CDbl(Volumen.Text)
                    'convertir el numero
                    Extension = CStr(superficies)
                    Extension = Extension.Replace(",", ".")
                Else
                    superficies = 0
                    Volumen.Text = 0
                    Extension = "0"
                End If
                ' With no delegation chosen, "0" is stored. Otherwise the value is the
                ' F_delegacion_2 result, a space, and the combo text. For example, "3" and "Norte"
                ' give "3 Norte".
                consulta_delegar = "0"
                If Not cmbDelegacion.Text = "" Then
                    consulta_delegar = F_delegacion_2(cmbDelegacion.Text) & " " & cmbDelegacion.Text
                End If

                ' Surface, budget, volume and safety budget are joined into the SQL text as
                ' dot-decimal literals. Only the delegation and the contract number go through
                ' parameters.
                Consulta_Update = "UPDATE contratos SET Superficie=" & superficie & ",Presupuesto=" & Presupuesto _
                & ",Volumen=" & Extension & ",PEMSeguridad=" & Pemseguridad & ",delegacion=@delegacion  WHERE NContrato =@NContrato"

                ComandSqlOrder = New SqlCommand(Consulta_Update, cnColegio)
                ComandSqlOrder.Parameters.AddWithValue("@delegacion", consulta_delegar)
                ComandSqlOrder.Parameters.AddWithValue("@NContrato", L_NContrato)
                ' ExecuteNonQuery needs cnColegio to be open already. Fill above reopens a closed
                ' connection by itself, but this call does not.
                ComandSqlOrder.ExecuteNonQuery()


                ' datosproyecto
                FormContrato.SUPERFICIE.Text = TColegiado49.Text
                ' Copies the box texts, including any values reset to 0 above, so the contract
                ' form shows exactly what was written.
                FormContrato.PRESUPUESTO.Text = TColegiado53.Text

                FormContrato.PEMseguridad.Text = TColegiado66.Text
                FormContrato.VOLUMEN.Text = Volumen.Text


                FormContrato.L_TipoIntervencion = Trim(TColegiado37.Text)
                FormContrato.L_TipoOBRA = Trim(TColegiado38.Text)

                'datos personales
                FormContrato.L_Delegacion = consulta_delegar
                ' lblUsuario on the contract form is updated with the delegation name only when
                ' the college's province is Tenerife.
                Select Case UCase(G_ProvinciaColegio)
                    Case "TENERIFE"
                        FormContrato.lblUsuario.Text = cmbDelegacion.Text

                End Select

                ' Called last, after every FormContrato field and property above has been set.
                FormContrato.CargarDatosEstadistica()


                LblMensaje.Text = "Guardado Correctamente"
                LblMensaje.Visible = True


            Catch ex As Exception
                ' Any exception in the save path ends here. The label tells the user, and the
                ' message is logged under the code "Incidencia-5-1".
                LblMensaje.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"
                LblMensaje.Visible = True
                AlmacenarERROR("Incidencia-5-1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "festadistica.GuardarEstadistica", False)

            End Try

        End If

        ' Reached on both success and failure because the exception is caught above, so the wait
        ' cursor is always cleared.
        Me.Cursor = Cursors.Default

    End Sub


End Class

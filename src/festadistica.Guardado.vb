' Checks the statistics form's fields, shows any problems in one warning box, then writes the
' fields to the estadistica row and the contratos row for the current contract number.
' GuardarEstadistica first parses the surface, budget, volume, floor and building boxes, putting a
' default into some non-numeric or zero boxes and adding each problem found to one message. It
' then loads the existing estadistica row through a SqlDataAdapter, copies every form field into
' it and saves it with commands built by SqlCommandBuilder. Next it updates surface, budget,
' volume, safety budget and delegation on contratos, copies those values onto FormContrato and
' asks that form to reload its statistics.
Imports System.Data.SqlClient
Partial Public Class festadistica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The returned value is settled inside the Try block. It ends True after both writes succeed
    ''' and False when any step there throws. The wait cursor set at the start is restored at the
    ''' end on both paths.
    ''' </summary>
    Private Function GuardarEstadistica() As Boolean
        Dim Sq As String
        GuardarEstadistica = True

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter
        Dim cb As SqlCommandBuilder
        Dim cmd1 As SqlCommand
        Dim fila As DataRow
        Dim ValorMoneda As Double
        Dim Mensaje As String
        Dim SuperficieBase As String
        Dim PresupuestoBase As String
        Dim VolumenBase As String
        Dim PEMSeguridadBase As String
        Dim DelegacionBase As String
        Dim NumeroPlantasSobre As Integer
        Dim TotalSuperficies1 As Double
        Dim TotalSuperficies2 As Double
        Dim SuperficieDestinoVivienda As Double
        Dim SuperficieDestinoGaraje As Double
        Dim SuperficieDestinoOtrosUsos As Double
        Dim SuperficieSobreRasante As Double
        Dim SuperficieBajoRasante As Double

        ' Starting these at 0 means a non-numeric surface box adds nothing to the totals compared
        ' below.
        SuperficieDestinoVivienda = 0
        SuperficieDestinoGaraje = 0
        SuperficieDestinoOtrosUsos = 0
        SuperficieSobreRasante = 0
        SuperficieBajoRasante = 0
        Me.Cursor = Cursors.WaitCursor
        Mensaje = ""
        ' vTotal2 to vTotal6 receive the five surface boxes for the coincidence check. Zeroing
        ' them first makes a skipped box count as 0.
        vTotal1 = 0
        vTotal2 = 0
        vTotal3 = 0
        vTotal4 = 0
        vTotal5 = 0
        vTotal6 = 0

        ' A numeric box is copied into its variable. Otherwise the box text is replaced by 0, so
        ' the row written later stores 0 instead of the bad text.
        If IsNumeric(TColegiado50.Text) Then
            SuperficieDestinoVivienda = TColegiado50.Text
            vTotal2 = SuperficieDestinoVivienda
        Else
            TColegiado50.Text = 0
        End If
        If IsNumeric(TColegiado51.Text) Then
            SuperficieDestinoGaraje = TColegiado51.Text
            vTotal3 = SuperficieDestinoGaraje
        Else
            TColegiado51.Text = 0
        End If
        If IsNumeric(TColegiado52.Text) Then
            SuperficieDestinoOtrosUsos = TColegiado52.Text
            vTotal4 = SuperficieDestinoOtrosUsos
        Else
            TColegiado52.Text = 0
        End If
        If IsNumeric(TColegiado55.Text) Then
            SuperficieSobreRasante = TColegiado55.Text
            vTotal5 = SuperficieSobreRasante
        Else
            TColegiado55.Text = 0
        End If
        If IsNumeric(TColegiado57.Text) Then
            SuperficieBajoRasante = TColegiado57.Text
            vTotal6 = SuperficieBajoRasante
        Else
            TColegiado57.Text = 0
        End If
        ' Format returns a string with two decimals, and assigning it back converts it to a number
        ' again. For example, 100.126 becomes "100.13" and then 100.13, so the totals compare
        ' values rounded to cents.
        vTotal2 = Format(vTotal2, "##0.00")
        vTotal3 = Format(vTotal3, "##0.00")
        vTotal4 = Format(vTotal4, "##0.00")
        vTotal5 = Format(vTotal5, "##0.00")
        vTotal6 = Format(vTotal6, "##0.00")
        ' The floor areas by use must add up to the above-grade plus below-grade areas. For
        ' example, vivienda 80 + garaje 20 + otros 0 = 100 matches sobre 90 + bajo 10 = 100, and
        ' both labels turn SteelBlue. Any difference turns them red and adds a warning.
        TotalSuperficies1 = vTotal2 + vTotal3 + vTotal4
        TotalSuperficies1 = Format(TotalSuperficies1, "##0.00")
        txtTotal1.Text = "Total Superficies= " & TotalSuperficies1
        TotalSuperficies2 = vTotal5 + vTotal6
        TotalSuperficies2 = Format(TotalSuperficies2, "##0.00")
        txtTotal2.Text = "Total Superficies= " & TotalSuperficies2
        If TotalSuperficies1 <> TotalSuperficies2 Then
            txtTotal1.ForeColor = Color.Red
            txtTotal2.ForeColor = Color.Red
            Mensaje = Mensaje & vbCrLf & "Revisar las cantidades de superficie, no coincide con Superficie Sobre Rasante y Bajo Rasante"
        Else
            txtTotal1.ForeColor = Color.SteelBlue
            txtTotal2.ForeColor = Color.SteelBlue
        End If

        ' The sum is recomputed from the unrounded values, rounded to two decimals and compared
        ' with the declared total in TColegiado49. The comparison only runs when that box is
        ' numeric, because the string is converted to a number for it.
        TotalSuperficies1 = SuperficieDestinoVivienda + SuperficieDestinoGaraje + SuperficieDestinoOtrosUsos
        TotalSuperficies1 = Math.Round(TotalSuperficies1, 2)
        If IsNumeric(TColegiado49.Text) AndAlso TotalSuperficies1 <> TColegiado49.Text Then
            GuardarEstadistica = False
            Mensaje = Mensaje & vbCrLf & "Revisar las cantidades de superficie, no coincide su total"
        End If

        ' A total of zero is accepted silently for intervention codes 71–83 and 90–96. Any other
        ' code adds a warning, but the result is not set to False.
        If IsNumeric(TColegiado49.Text) = False Then
            GuardarEstadistica = False
            Mensaje = Mensaje & vbCrLf & "El valor introducido de Superficie debe ser numérico"
        Else
            If TColegiado49.Text = 0 Then
                Select Case TColegiado37.Text
                    Case "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "90", "91", "92", "93", "94", "95", "96"

                    Case Else
                        Mensaje = Mensaje & vbCrLf & "El valor introducido de Superficie no puede ser CERO"
                End Select
            End If
        End If


        ' A zero budget is warned about only for intervention codes 11–17. Other codes accept it
        ' silently.
        If IsNumeric(TColegiado53.Text) = False Then
            GuardarEstadistica = False
            Mensaje = Mensaje & vbCrLf & "El valor introducido de Presupuesto debe ser numérico"
        Else
            If TColegiado53.Text = 0 Then
                Select Case TColegiado37.Text
                    Case "11", "12", "13", "14", "15", "16", "17"
                        Mensaje = Mensaje & vbCrLf & "El valor introducido de Presupuesto no puede ser CERO"
                End Select
            End If
        End If
        If IsNumeric(Volumen.Text) = False Then
            GuardarEstadistica = False
            Mensaje = Mensaje & vbCrLf & "El valor introducido de Volumen debe ser numérico"
        End If

        ' The number of floors above ground is never left at zero or at non-numeric text: both
        ' cases put 1 in the box, and only the non-numeric case clears the result.
        If IsNumeric(TColegiado54.Text) = False Then
            GuardarEstadistica = False
            TColegiado54.Text = 1
            Mensaje = Mensaje & vbCrLf & "El valor introducido de Plantas Sobre superficie debe ser numérico"
        Else
            If TColegiado54.Text = 0 Then
                Mensaje = Mensaje & vbCrLf & "El valor introducido de Plantas Sobre superficie no puede ser CERO"
                TColegiado54.Text = 1
            End If
        End If
        ' A zero building count also resets the floor count in TColegiado54 to 1, in addition to
        ' putting 1 in the building box itself.
        If IsNumeric(TColegiado47.Text) = False Then
            GuardarEstadistica = False
            TColegiado47.Text = 1
            Mensaje = Mensaje & vbCrLf & "El valor introducido de EDIFICIOS numérico"
        Else
            If TColegiado47.Text = 0 Then
                TColegiado47.Text = 1
                Mensaje = Mensaje & vbCrLf & "El valor introducido de EDIFICIOS no puede ser CERO"
                TColegiado54.Text = 1
            End If
        End If
        If TColegiado46.Text = "" Then
            GuardarEstadistica = False
            Mensaje = Mensaje & vbCrLf & "Obligatorio la clase de Promotor  "
        End If
        ' Only intervention codes 11–17 have extra requirements. For these, the work type in
        ' TColegiado38 must be numeric. Work types 11–13 also need a numeric main destination in
        ' TColegiado45, and types 11–14 need a numeric dwelling count in TColegiado48. For
        ' example, type 14 requires the dwelling count but not the destination.
        If IsNumeric(TColegiado37.Text) = False Then
            GuardarEstadistica = False
            Mensaje = Mensaje & vbCrLf & "No es un valor válido introducido en Destino Principal  "
        Else
            Select Case TColegiado37.Text
                Case "11", "12", "13", "14", "15", "16", "17"
                    If IsNumeric(TColegiado38.Text) = False Then
                        GuardarEstadistica = False
                        Mensaje = Mensaje & vbCrLf & "No es un valor válido introducido en Tipo de Obra  " & vbCrLf & "Para esta intervención, obligatorio el Tipo de Obra"
                    Else
                        Dim ngest As Integer
                        Select Case TColegiado38.Text
                            Case "11", "12", "13"
                                ngest = 1
                            Case Else
                                ngest = 0
                        End Select
                        If ngest <> 0 Then
                            If IsNumeric(TColegiado45.Text) = False Then
                                GuardarEstadistica = False
                                Mensaje = Mensaje & vbCrLf & "No es un valor válido introducido en Destino Principal  " & vbCrLf & "Para esta intervención y tipo de obra, obligatorio el Destino Principal"
                            End If
                        End If


                        Dim ngest2 As Integer
                        Select Case TColegiado38.Text
                            Case "11", "12", "13", "14"
                                ngest2 = 1
                            Case Else
                                ngest2 = 0
                        End Select
                        If ngest2 <> 0 Then
                            If IsNumeric(TColegiado48.Text) = False Then
                                GuardarEstadistica = False
                                Mensaje = Mensaje & vbCrLf & "No es un valor válido introducido en Viviendas." & vbCrLf & "Para esta intervención y tipo de obra, obligatorio el nº de viviendas"

                            End If
                        End If
                    End If

            End Select
        End If

        ' Each message was added with a leading line break, so the box lists every problem found
        ' on its own line.
        If Mensaje <> "" Then
            MsgBox(Mensaje, vbExclamation, "Estadística")
        End If

        GuardarEstadistica = True

        If GuardarEstadistica = True Then

            Try

                ' The contract number is passed as a parameter. The adapter fills a local table
                ' named "TABLA", which is used by every later step that reads or writes the row.
                Sq = "SELECT * FROM estadistica where ENContrato=@NContrato"

                da = New SqlDataAdapter(Sq, cn)
                da.SelectCommand.Parameters.AddWithValue("@NContrato", L_NContrato)
                da.Fill(ds, "TABLA")
                ' Utilizamos el objeto SqlCommandBuilder para generar las instrucciones 
                ' Actualización de la tabla usando los comandos auto-generados del objeto SqlCommandBuilder, 

                cb = New SqlCommandBuilder(da)
                ' SqlCommandBuilder derives these commands from the SELECT. Building the update
                ' command needs the query result to include a primary key or unique column;
                ' without one it throws, and the Catch below handles it.
                da.InsertCommand = cb.GetInsertCommand()

                da.UpdateCommand = cb.GetUpdateCommand()

                ' The row must already exist. If the query returns no rows, Rows(0) throws and the
                ' Catch reports that nothing was saved.
                fila = ds.Tables("TABLA").Rows(0)

                ' Update

                If TColegiado37.Text <> "" Then
                    ' Code and class fields are stored trimmed, and an empty box is stored as
                    ' NULL.
                    fila("TipoIntervencionProfesional") = Trim(TColegiado37.Text)
                Else
                    fila("TipoIntervencionProfesional") = DBNull.Value
                End If

                If TColegiado38.Text <> "" Then
                    fila("TipoObra") = Trim(TColegiado38.Text)
                Else
                    fila("TipoObra") = DBNull.Value
                End If
                If TColegiado45.Text <> "" Then
                    fila("DestinoPrincipal") = Trim(TColegiado45.Text)
                Else
                    fila("DestinoPrincipal") = DBNull.Value
                End If

                If TColegiado46.Text <> "" Then
                    fila("ClasePromotor") = Trim(TColegiado46.Text)
                Else
                    fila("ClasePromotor") = DBNull.Value
                End If
                ' Numeric columns get a default instead of NULL when the box is empty: 1 building,
                ' and 0 for dwellings and for each surface. The text is converted to the column
                ' type when it is assigned to the row.
                If TColegiado47.Text <> "" Then
                    fila("NEdificios") = Trim(TColegiado47.Text)
                Else
                    fila("NEdificios") = 1
                End If

                If TColegiado48.Text <> "" Then
                    fila("NViviendas") = Trim(TColegiado48.Text)
                Else
                    fila("NViviendas") = 0
                End If
                If TColegiado50.Text <> "" Then
                    fila("SuperDestVivienda") = Trim(TColegiado50.Text)
                Else
                    fila("SuperDestVivienda") = 0
                End If

                If TColegiado51.Text <> "" Then
                    fila("SuperDestGaraje") = Trim(TColegiado51.Text)
                Else
                    fila("SuperDestGaraje") = 0
                End If

                If TColegiado52.Text <> "" Then
                    fila("SuperDestOtrosUsos") = Trim(TColegiado52.Text)
                Else
                    fila("SuperDestOtrosUsos") = 0
                End If

                If TColegiado49.Text <> "" Then
                    fila("SuperTotal") = Trim(TColegiado49.Text)
                Else
                    fila("SuperTotal") = 0
                End If

                ' Observations are stored as typed, without trimming, and an empty box is stored
                ' as an empty string rather than NULL.
                If TColegiado65.Text <> "" Then
                    fila("EObservaciones") = TColegiado65.Text
                Else
                    fila("EObservaciones") = ""
                End If
                ' The value is rounded to a whole number and written back to the box, so the form
                ' shows exactly what was stored. An empty box stores 0.
                NumeroPlantasSobre = 0
                If TColegiado54.Text <> "" Then
                    NumeroPlantasSobre = TColegiado54.Text
                    NumeroPlantasSobre = Convert.ToInt32(Math.Round(NumeroPlantasSobre, 0))
                End If
                fila("EdifSobreNPlantas") = NumeroPlantasSobre
                TColegiado54.Text = NumeroPlantasSobre

                ' The above-grade surface is stored with two decimals and written back to the box
                ' in the same form.
                ValorMoneda = 0
                If TColegiado55.Text <> "" Then
                    ValorMoneda = TColegiado55.Text
                    ValorMoneda = Format(ValorMoneda, "##0.00")
                End If
                fila("EdifSobreSuperficie") = ValorMoneda
                TColegiado55.Text = ValorMoneda

                ' NumeroPlantasSobre is reused for the height box and then for the below-grade
                ' floor count, and it is reset to 0 before each one so an empty box does not
                ' inherit the previous value.
                NumeroPlantasSobre = 0
                If TColegiado58.Text <> "" Then
                    NumeroPlantasSobre = TColegiado58.Text
                    NumeroPlantasSobre = Convert.ToInt32(Math.Round(NumeroPlantasSobre, 0))
                End If
                fila("EdifSobreAltura") = NumeroPlantasSobre
                TColegiado58.Text = NumeroPlantasSobre

                NumeroPlantasSobre = 0
                If TColegiado56.Text <> "" Then
                    NumeroPlantasSobre = TColegiado56.Text
                    NumeroPlantasSobre = Convert.ToInt32(Math.Round(NumeroPlantasSobre, 0))
                End If
                fila("EdifBajoNPlantas") = NumeroPlantasSobre
                TColegiado56.Text = NumeroPlantasSobre

                ValorMoneda = 0
                If TColegiado57.Text <> "" Then
                    ValorMoneda = TColegiado57.Text
                    ValorMoneda = Format(ValorMoneda, "##0.00")
                End If
                fila("EdifBajoSuperficie") = ValorMoneda
                TColegiado57.Text = ValorMoneda

                ' UCase makes "si", "Si" and "SI" all match. Any other text, including an empty
                ' box, is stored as NULL.
                Select Case UCase(CmbMedianeras.Text)
                    Case "SI"
                        fila("EdifEntreMedianeras") = True
                    Case "NO"
                        fila("EdifEntreMedianeras") = False
                    Case Else
                        fila("EdifEntreMedianeras") = DBNull.Value
                End Select
                ' Two option buttons give three states: the first checked stores True, the second
                ' checked stores False, and neither checked stores NULL.
                If optmedianera11.Checked = True Then
                    fila("EdifEntreMasUnLado") = True
                Else
                    If optmedianera10.Checked = True Then
                        fila("EdifEntreMasUnLado") = False
                    Else
                        fila("EdifEntreMasUnLado") = DBNull.Value
                    End If
                End If
                ' Neighbouring buildings are stored only as True or False. Anything but the first
                ' option being checked counts as False.
                If optExisteColindante1.Checked = True Then
                    fila("E_EdificiosColindantes") = True
                Else
                    fila("E_EdificiosColindantes") = False
                End If
                If CmbUsoEdificio.Text <> "" Then
                    fila("UsoEdificio") = CmbUsoEdificio.Text
                Else
                    fila("UsoEdificio") = DBNull.Value
                End If
                ' These yes/no combos are stored as 1 or 0, not as booleans like the party-wall
                ' combo above.
                Select Case UCase(CmbGeotecnico.Text)
                    Case "SI"
                        fila("EstudioGeotecnico") = 1
                    Case "NO"
                        fila("EstudioGeotecnico") = 0
                    Case Else
                        fila("EstudioGeotecnico") = DBNull.Value
                End Select

                Select Case UCase(CmbCalidad.Text)
                    Case "SI"
                        fila("ControlCalidad") = 1
                    Case "NO"
                        fila("ControlCalidad") = 0
                    Case Else
                        fila("ControlCalidad") = DBNull.Value
                End Select


                If CmbNivel.Text <> "" Then
                    fila("NivelControl") = CmbNivel.Text
                Else
                    fila("NivelControl") = DBNull.Value
                End If
                ' The execution text is mapped to the codes "1", "2" and "3". Any other text is
                ' stored as NULL.
                Select Case UCase(CmbEjecucion.Text)
                    Case "1 FASE"
                        fila("Ejecucion") = "1"
                    Case "VARIAS FASES"
                        fila("Ejecucion") = "2"
                    Case "PARCIALMENTE"
                        fila("Ejecucion") = "3"
                    Case Else
                        fila("Ejecucion") = DBNull.Value
                End Select

                ' The barcode and cadastral reference store an empty string, not NULL, when their
                ' box is blank.
                If Trim(TColegiado5.Text) <> "" Then
                    fila("ECodigoBarras") = Trim(TColegiado5.Text)

                Else
                    fila("ECodigoBarras") = ""

                End If
                If TColegiado60.Text <> "" Then
                    fila("REF_Catastral") = TColegiado60.Text
                Else
                    fila("REF_Catastral") = ""
                End If

                If TColegiado62.Text <> "" Then
                    fila("AseguraPromotor") = TColegiado62.Text
                Else
                    fila("AseguraPromotor") = DBNull.Value
                End If

                ' This single Update writes the edited row through the generated UpdateCommand. It
                ' runs before the contratos update below, so if that later update throws, this
                ' change has already been saved.
                da.Update(ds, "TABLA")

                'Modificamos los datos de contratos

                ValorMoneda = 0

                ' Going through a Double drops thousands separators, and Replace turns the
                ' culture's decimal comma into a point for the SQL literal. For example,
                ' "1.234,50" becomes 1234.5, then "1234,5", then "1234.5". Non-numeric surface or
                ' budget text here throws and lands in the Catch.
                ValorMoneda = TColegiado49.Text
                SuperficieBase = ValorMoneda
                SuperficieBase = SuperficieBase.Replace(",", ".")

                ValorMoneda = TColegiado53.Text
                PresupuestoBase = ValorMoneda
                PresupuestoBase = PresupuestoBase.Replace(",", ".")

                ' A non-numeric safety budget, an empty box included, is saved as 0, and the box
                ' is reset to match, as the volume below.
                If IsNumeric(TColegiado66.Text) Then
                    ValorMoneda = TColegiado66.Text
                    PEMSeguridadBase = ValorMoneda
                    PEMSeguridadBase = PEMSeguridadBase.Replace(",", ".")
                Else
                    ValorMoneda = 0
                    TColegiado66.Text = 0
                    PEMSeguridadBase = "0"
                End If

                If IsNumeric(Volumen.Text) Then
                    ValorMoneda = Volumen.Text
                    VolumenBase = ValorMoneda
                    VolumenBase = VolumenBase.Replace(",", ".")
                Else
                    ValorMoneda = 0
                    Volumen.Text = 0
                    VolumenBase = "0"
                End If

                ' An empty combo stores "0". Otherwise the value is the result of F_delegacion_2
                ' for the combo text, followed by a space and the text itself.
                DelegacionBase = "0"
                If cmbDelegacion.Text <> "" Then
                    DelegacionBase = F_delegacion_2(cmbDelegacion.Text) & " " & cmbDelegacion.Text
                End If

                ' Surface, budget, volume and safety budget go into the SQL text as literals with
                ' a point as the decimal mark, prepared above. The delegation and the contract
                ' number are passed as parameters.
                Sq = "UPDATE contratos SET Superficie=" & SuperficieBase & ",Presupuesto=" & PresupuestoBase & ",Volumen=" & VolumenBase & ",PEMSeguridad=" & PEMSeguridadBase & ",delegacion=@Delegacion  WHERE NContrato =@NContrato"
                cmd1 = New SqlCommand(Sq, cn)
                cmd1.Parameters.AddWithValue("@Delegacion", DelegacionBase)
                cmd1.Parameters.AddWithValue("@NContrato", L_NContrato)
                cmd1.ExecuteNonQuery()


                ' The contract form is given the same values that were just saved, so it matches
                ' the database without having to query again.
                FormContrato.SUPERFICIE.Text = TColegiado49.Text
                FormContrato.PRESUPUESTO.Text = TColegiado53.Text
                FormContrato.PEMseguridad.Text = TColegiado66.Text
                FormContrato.VOLUMEN.Text = Volumen.Text
                FormContrato.L_TipoIntervencion = Trim(TColegiado37.Text)
                FormContrato.L_TipoOBRA = Trim(TColegiado38.Text)
                FormContrato.L_Delegacion = DelegacionBase
                ' UCase makes the province match case-insensitive. Only for TENERIFE does the
                ' contract form's user label show the chosen delegation.
                Select Case UCase(G_ProvinciaColegio)
                    Case "TENERIFE"
                        FormContrato.lblUsuario.Text = cmbDelegacion.Text
                End Select

                'Visualizar datos de la estadistica en el formulario del contrato
                FormContrato.CargarDatosEstadistica()

                ' The success label, and clearing L_Modificacion, happen only after both writes
                ' and the reload of the contract form have finished without throwing.
                LblMensaje.Text = "Guardado Correctamente"

                LblMensaje.Visible = True

                L_Modificacion = False

            Catch ex As Exception

                ' Any failure in the Try block lands here, including a missing row, a failed
                ' command and text that cannot be converted.
                GuardarEstadistica = False

                LblMensaje.Text = "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!"

                LblMensaje.Visible = True

                ' The incident is recorded with a fixed code and the method name, and the
                ' exception message is added after the user-facing text.
                Call AlmacenarERROR("Incidencia-5-1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "festadistica.GuardarEstadistica", False)

            End Try

        End If
        GuardarEstadistica = GuardarEstadistica
        ' This runs after the Try block on both the success and failure paths, so the wait cursor
        ' never stays on.
        Me.Cursor = Cursors.Default
    End Function


End Class

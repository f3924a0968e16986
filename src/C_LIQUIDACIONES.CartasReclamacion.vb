Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds five claim letters, models 1 to 5, for the liquidation whose table and invoice number
    ''' ActualizarPropietarioAfacturar put in lblTablaLiquidacion and lblNumeroFactura. All five
    ''' rows share one ACNumAviso. Emission dates are the server date, then +30, +60, +60 and +75
    ''' days. Each letter's previous date is the emission date of the letter before it. No rows are
    ''' written when letters already exist for that table and invoice.
    ''' </summary>
    Private Sub GENERAR_CARTAS_RECLAMACION_SIN_FACTURA_PROPIETARIOS_LARIOJA() Handles CrearFacturasPropiedad2.Click

        ' GRIDPROPIEDAD is filled by ActualizarPropietarioAfacturar, so an empty grid means no
        ' owner liquidation has been loaded and nothing is written.
        If GRIDPROPIEDAD.Rows.Count > 0 Then
            Dim cmd As New SqlClient.SqlCommand
            Dim ds As New DataTable
            Dim cadena As String
            Dim numCarta As String
            Dim codPropietario As Long
            Dim codColegiado As Long
            Dim FECHAANTERIOR As String
            Dim fechaEmision As Date
            Dim fechaAcalcular As Date
            Dim fechasql As String
            Dim Resultado As Long
            Dim Ncontrato As Long = L_ncontrato
            Dim importeTotal As Double
            Dim sentencia As String
            Dim Cadena2 As String
            Dim strimporte As String
            Dim strirpf As String
            Dim dblirpf As Double
            Dim dblIVA As Double
            Dim strIVA As String
            Dim Hono As String
            Dim VarIRPF As String
            Dim StrHoco1 As String
            Dim tabla As String
            Dim Facturaorigen As Long
            Dim error1 As String
            Dim lngNumAviso As Long

            ' Transaccion turns False when letters already exist or an insert reports no rows. It
            ' is not checked between the inserts below, so a failure on one model does not stop
            ' the later models from being attempted.
            Dim Transaccion As Boolean
            Transaccion = True
            Try

                tabla = lblTablaLiquidacion.Text
                ' The label holds the NumIntger1 value of the selected liquidation row. VB
                ' converts the text to Long here, so text that is not numeric raises an error that
                ' the Catch block logs.
                Facturaorigen = lblNumeroFactura.Text
                cadena = "INSERT INTO [AvisosCartas]([ACCodPropietario]," _
                + "[ACCColegiado],[ACNContrato],[ACImporte],[ACFechaAnterior],[ACFechaEmision],[ACModelo],[ACImpreso],ACFacturaOrigen,ACFacturaOrigenTabla,aciva,acirpf_vi,ACCANTIDADHONORARIOS1,ACConceptosHonorarios1,acnumaviso,acirpf)" _
                + "    VALUES ("
                ' One notice number is taken for the whole series: the highest ACNumAviso in the
                ' table plus one. All five inserts reuse it, so it groups the letters of one
                ' claim.
                lngNumAviso = LanzarSQL_Long("select max(ACNumAviso) from AvisosCartas", "cn") + 1

                dblIVA = G_IVA
                ' Comma decimals become dot decimals so the value can be pasted into the SQL text
                ' as a number, e.g. 21,5 becomes 21.5. The same is done for IRPF and the fee
                ' below.
                strIVA = Replace(dblIVA, ",", ".")
                dblirpf = NFpro_cmbirpf.Text
                strirpf = Replace(dblirpf, ",", ".")
                ' A fee that is not numeric is written as 0, which makes both the fee and the
                ' computed total 0.
                If IsNumeric(NFpro_honorarios.Text) Then
                    strimporte = NFpro_honorarios.Text
                Else
                    strimporte = "0"
                End If
                Hono = Replace(strimporte, ",", ".")
                StrHoco1 = Hono
                ' Worked example: a fee of 1000 with IVA 21 and IRPF 15 gives 1000 + 210 - 150 =
                ' 1060.
                importeTotal = strimporte + ((strimporte * dblIVA) / 100) - (strimporte * dblirpf) / 100.0
                ' StrHoco1 now holds the total and goes to ACImporte. Hono keeps the bare fee and
                ' goes to ACCANTIDADHONORARIOS1.
                StrHoco1 = Replace(importeTotal, ",", ".")

                fechaEmision = G_FechaServidor_S
                codPropietario = codPropiedad.Text
                codColegiado = NFpro_ccolegiado.Text




                ' Finding any AvisosCartas row with the same source table and invoice number marks
                ' the series as already generated, so running this twice does not duplicate
                ' letters.
                If LanzarSQL_Long("Select ACFacturaOrigen from [AvisosCartas] WHERE ACFacturaOrigenTabla='" & tabla & "' and  ACFacturaOrigen = " & Facturaorigen, "cn") > 0 Then
                    Transaccion = False
                End If

                If Transaccion = True Then
                    FECHAANTERIOR = "NULL"
                    ' The first letter has no previous date (SQL NULL). Its emission date is the
                    ' server date, quoted in dd/MM/yyyy form.
                    fechasql = "'" & Format(fechaEmision, "dd/MM/yyyy") & "'"

                    numCarta = "1"
                    ' The values follow the column order in cadena: ACImpreso is 0, the strirpf
                    ' value goes to acirpf_vi, the concept is fixed to 'HONORARIOS', and the
                    ' trailing 0 fills acirpf.
                    sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & StrHoco1 & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & Hono & ",'HONORARIOS'," & lngNumAviso & ",0)"

                    Resultado = LanzarSQL(cadena & sentencia, "cn")
                    If Resultado <= 0 Then
                        MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                        Transaccion = False
                    End If


                    ' From here on, each letter's previous date is the emission date of the letter
                    ' just inserted, which chains the letters in sequence.
                    FECHAANTERIOR = fechasql
                    fechaAcalcular = DateAdd("d", 30, fechaEmision)
                    fechasql = "'" & Format(fechaAcalcular, "dd/MM/yyyy") & "'"

                    numCarta = "2"
                    sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & StrHoco1 & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & Hono & ",'HONORARIOS'," & lngNumAviso & ",0)"

                    Resultado = LanzarSQL(cadena & sentencia, "cn")
                    If Resultado <= 0 Then
                        MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                        Transaccion = False
                    End If

                    FECHAANTERIOR = fechasql
                    fechaAcalcular = DateAdd("d", 60, fechaEmision)
                    fechasql = "'" & Format(fechaAcalcular, "dd/MM/yyyy") & "'"

                    numCarta = "3"
                    sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & StrHoco1 & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & Hono & ",'HONORARIOS'," & lngNumAviso & ",0)"

                    Resultado = LanzarSQL(cadena & sentencia, "cn")
                    If Resultado <= 0 Then
                        MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                        Transaccion = False
                    End If

                    ' No new date is computed for model 4, so it carries the same emission date
                    ' (+60) and previous date (+30) as model 3.
                    numCarta = "4"
                    sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & StrHoco1 & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & Hono & ",'HONORARIOS'," & lngNumAviso & ",0)"

                    Resultado = LanzarSQL(cadena & sentencia, "cn")
                    If Resultado <= 0 Then
                        MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                        Transaccion = False
                    End If

                    ' Model 5 falls at +75 days. Its previous date is the +60 date shared by
                    ' models 3 and 4.
                    FECHAANTERIOR = fechasql
                    fechaAcalcular = DateAdd("d", 75, fechaEmision)
                    fechasql = "'" & Format(fechaAcalcular, "dd/MM/yyyy") & "'"

                    numCarta = "5"
                    sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & StrHoco1 & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & Hono & ",'HONORARIOS'," & lngNumAviso & ",0)"

                    Resultado = LanzarSQL(cadena & sentencia, "cn")
                    If Resultado <= 0 Then
                        MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                        Transaccion = False
                    End If
                Else
                    MsgBox("Modelos de carta ya fueron generadas", MsgBoxStyle.Information)

                End If


            Catch ex As Exception
                ' Rows inserted before an exception stay in AvisosCartas. Only the message is
                ' logged.
                AlmacenarERROR("Incidencia-180", ex.Message, "liquidaciones - cmdReclamaciones", False)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' VER_RECLAMACIONES calls this only for the HUESCA province. It reads the table name (Texto4)
    ''' and key (NumIntger2) of the selected row in gridFactVisadosPropietarios, loads the matching
    ''' invoice rows, and writes four letters whose model numbers and day offsets depend on
    ''' G_ProvinciaColegio.
    ''' </summary>
    Private Sub GENERAR_CARTAS_RECLAMACION()


        If gridFactVisadosPropietarios.Rows.Count > 0 Then
            Dim cmd As New SqlClient.SqlCommand
            Dim ds As New DataTable
            Dim cadena As String
            Dim numCarta As String
            Dim codPropietario As Long
            Dim codColegiado As Long
            Dim FECHAANTERIOR As String
            Dim fechaEmision As Date
            Dim fechaAcalcular As Date
            Dim fechasql As String
            Dim Resultado As Long
            Dim Ncontrato As Long = L_ncontrato
            Dim importeTotal As Double
            Dim sentencia As String
            Dim Cadena2 As String
            Dim strimporte As String
            Dim strirpf As String
            Dim dblirpf As Double
            Dim dblIVA As Double
            Dim strIVA As String
            Dim Hono As String
            Dim VarIRPF As String
            Dim tabla As String
            Dim Facturaorigen As Long
            Dim Transaccion As Boolean
            Transaccion = True
            Try
                Dim dtrow As Data.DataRow

                tabla = gridFactVisadosPropietarios.Rows(gridFactVisadosPropietarios.SelectedCells(0).RowIndex).Cells("Texto4").Value
                Facturaorigen = gridFactVisadosPropietarios.Rows(gridFactVisadosPropietarios.SelectedCells(0).RowIndex).Cells("NumIntger2").Value
                ' The table name comes from the grid cell, so the key column FVPclave must exist
                ' in every table that the grid can point to.
                cadena = "Select * from " & tabla & " WHERE [FVPclave] =" & Facturaorigen
                cmd = New SqlClient.SqlCommand(cadena, cn)
                ds.Load(cmd.ExecuteReader)

                cadena = "INSERT INTO [AvisosCartas]([ACCodPropietario]," _
                + "[ACCColegiado],[ACNContrato],[ACImporte],[ACFechaAnterior],[ACFechaEmision],[ACModelo],[ACImpreso],ACFacturaOrigen,ACFacturaOrigenTabla,aciva,acirpf,ACCANTIDADHONORARIOS1)" _
                + "    VALUES ("

                ' The duplicate check uses the same table and key for every row, and Transaccion
                ' is never reset inside the loop. Once one row has written its letters, the check
                ' stops any further row.
                For Each dtrow In ds.Rows
                    dblIVA = dtrow.Item("IVA")
                    strIVA = Replace(dblIVA, ",", ".")
                    dblirpf = dtrow.Item("IRPF")
                    strirpf = Replace(dblirpf, ",", ".")
                    strimporte = Replace(dtrow.Item("Importe"), ",", ".")
                    ' Example: Importe 500 with IVA 21 and IRPF 15 gives 500 + 105 - 75 = 530.
                    ' Unlike the previous method, Hono here holds this total and goes to
                    ' ACImporte, while strimporte keeps the bare amount for ACCANTIDADHONORARIOS1.
                    importeTotal = dtrow.Item("Importe") + ((dtrow.Item("Importe") * dblIVA) / 100) - ((dtrow.Item("Importe") * dblirpf) / 100)
                    Hono = Replace(importeTotal, ",", ".")
                    fechaEmision = dtrow.Item("Fecha")
                    codPropietario = dtrow.Item("CodPropietario")
                    codColegiado = dtrow.Item("CodColegiado")

                    If LanzarSQL_Long("Select ACFacturaOrigen from [AvisosCartas] WHERE ACFacturaOrigenTabla='" & tabla & "' and  ACFacturaOrigen = " & Facturaorigen, "cn") > 0 Then
                        Transaccion = False
                    End If

                    If Transaccion = True Then

                        FECHAANTERIOR = "NULL"
                        fechasql = "'" & Format(fechaEmision, "dd/MM/yyyy") & "'"

                        ' Model numbering starts at 0, except in BADAJOZ, where it starts at 1 and
                        ' each later letter is shifted up by one.
                        numCarta = "0"

                        Select Case UCase(G_ProvinciaColegio)
                            Case "BADAJOZ"
                                numCarta = "1"
                        End Select

                        sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & Hono & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & strimporte & ")"

                        Resultado = LanzarSQL(cadena & sentencia, "cn")
                        If Resultado <= 0 Then
                            MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                            Transaccion = False
                        End If

                        FECHAANTERIOR = fechasql

                        numCarta = "1"

                        ' Second letter: BADAJOZ model 2 at +20 days, HUESCA and NAVARRA model 1
                        ' at +30, LEON model 1 at +45, all counted from the invoice date.
                        Select Case UCase(G_ProvinciaColegio)

                            Case "BADAJOZ"
                                fechaAcalcular = DateAdd("d", 20, fechaEmision)
                                numCarta = "2"
                            Case "HUESCA", "NAVARRA"
                                fechaAcalcular = DateAdd("d", 30, fechaEmision)
                            Case "LEON"
                                fechaAcalcular = DateAdd("d", 45, fechaEmision)
                        End Select

                        fechasql = "'" & Format(fechaAcalcular, "dd/MM/yyyy") & "'"

                        sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & Hono & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & strimporte & ")"

                        Resultado = LanzarSQL(cadena & sentencia, "cn")
                        If Resultado <= 0 Then
                            MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                            Transaccion = False
                        End If

                        FECHAANTERIOR = fechasql
                        numCarta = "2"
                        ' Third letter: BADAJOZ model 3 at +40, HUESCA and NAVARRA model 2 at +45,
                        ' LEON model 2 at +75.
                        Select Case UCase(G_ProvinciaColegio)

                            Case "BADAJOZ"
                                fechaAcalcular = DateAdd("d", 40, fechaEmision)
                                numCarta = "3"
                            Case "HUESCA", "NAVARRA"
                                fechaAcalcular = DateAdd("d", 45, fechaEmision)
                            Case "LEON"
                                fechaAcalcular = DateAdd("d", 75, fechaEmision)
                        End Select

                        fechasql = "'" & Format(fechaAcalcular, "dd/MM/yyyy") & "'"

                        sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & Hono & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & strimporte & ")"

                        Resultado = LanzarSQL(cadena & sentencia, "cn")
                        If Resultado <= 0 Then
                            MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                            Transaccion = False
                        End If

                        FECHAANTERIOR = fechasql

                        numCarta = "3"

                        ' Fourth letter: BADAJOZ model 4 at +40, HUESCA model 3 at +60, NAVARRA
                        ' model 3 at +45, LEON model 3 at +75. For HUESCA the chain is the invoice
                        ' date, then +30, +45 and +60.
                        Select Case UCase(G_ProvinciaColegio)

                            Case "BADAJOZ"
                                fechaAcalcular = DateAdd("d", 40, fechaEmision)
                                numCarta = "4"
                            Case "HUESCA"
                                fechaAcalcular = DateAdd("d", 60, fechaEmision)
                            Case "NAVARRA"
                                fechaAcalcular = DateAdd("d", 45, fechaEmision)
                            Case "LEON"
                                fechaAcalcular = DateAdd("d", 75, fechaEmision)
                        End Select

                        fechasql = "'" & Format(fechaAcalcular, "dd/MM/yyyy") & "'"

                        sentencia = codPropietario & ", " & codColegiado & ", " & Ncontrato & ", " & Hono & ", " & FECHAANTERIOR & ", " & fechasql & ", " & numCarta & ",0," & Facturaorigen & ",'" & tabla & "'," & strIVA & "," & strirpf & "," & strimporte & ")"

                        Resultado = LanzarSQL(cadena & sentencia, "cn")
                        If Resultado <= 0 Then
                            MsgBox("Revisar las cartas de reclamación, ocurrió un problema en modelo " & numCarta, MsgBoxStyle.Exclamation)
                            Transaccion = False
                        End If

                        ' This message appears only when the series was new and all four inserts
                        ' reported rows.
                        If Transaccion = True Then
                            MsgBox("Cartas de Reclamación generadas correctamente", MsgBoxStyle.Information)
                        End If
                    End If
                Next


                ds = Nothing
                cmd = Nothing
            Catch ex As Exception

                AlmacenarERROR("Incidencia-180", ex.Message, "liquidaciones - cmdReclamaciones", False)
            End Try
        End If


    End Sub


    Private Sub GridLiquidacion_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridLiquidacion.CellContentClick

    End Sub
    ''' <summary>
    ''' Ticking the Booleano1 box on a liquidation row asks for confirmation. OK sets
    ''' FlTransferenciaElectronica = 1 in the table named by Texto4, for FLNumFact equal to
    ''' NumIntger1. Cancel or unticking the box writes nothing.
    ''' </summary>
    Private Sub GridLiquidacion_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridLiquidacion.CellValueChanged
        Dim Sentencia As String = ""

        ' The flag is set while the grid is being filled in code, so loading values does not
        ' trigger the prompt or the update.
        If L_llenandoGrid_Liquidacion = True Then Exit Sub
        Dim FacturaMadre As String
        Try
            ' The row is taken from the first selected cell, not from e.RowIndex. This only
            ' matches the edited row when the edited cell is the selected one.
            FacturaMadre = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto4").Value
            Dim numLiquidacion As String = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
            Dim BandTrans As Boolean
            BandTrans = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Booleano1").Value
            If BandTrans = True Then

                If MsgBoxResult.Ok = MsgBox("¿Desea Ordenar la creación de la Transferencia? (Si no se ha hecho esta anteriormente)" & vbNewLine & "" & vbNewLine & "¡¡¡¡ RECUERDE HACER LA FACTURA DE GASTOS AL COLEGIADO !!!!", MsgBoxStyle.OkCancel) Then
                    Sentencia = "FlTransferenciaElectronica =1"
                End If
                If Sentencia <> "" Then
                    ' A result greater than 0 counts as success and nothing is shown. Any other
                    ' result shows a warning.
                    If LanzarSQL("UPDATE " & FacturaMadre & " SET " & Sentencia & " where   FLNumFact=" & numLiquidacion, "cn") > 0 Then

                    Else
                        MsgBox("No se grabó correctamente la acción")
                    End If
                End If



            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-181", ex.Message, "liquidaciones - cmdReclamaciones", False)
        End Try


    End Sub

    ''' <summary>
    ''' Checkbox edits are committed at once, so CellValueChanged fires on the click itself rather
    ''' than when the cell loses focus.
    ''' </summary>
    Private Sub GridLiquidacion_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridLiquidacion.CurrentCellDirtyStateChanged
        If GridLiquidacion.IsCurrentCellDirty Then
            GridLiquidacion.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
End Class

' Builds expense invoices and a fee breakdown from the liquidation row selected in
' GridLiquidacion, and opens the claim letters form. NuevaFacturadeGastos and
' ActualizarPropietarioAfacturar both take NumIntger1 of that row as an invoice key and Texto4 as
' a table name, then load the rows of that table whose flnumfact matches the key.
' NuevaFacturadeGastos opens one econ_NuevaFactura_v2 form per loaded row and fills its
' TablaTemporal from five numbered line slots. ActualizarPropietarioAfacturar fills GRIDPROPIEDAD
' from five numbered fee slots. A click on gridClientes reruns that breakdown before it shows the
' clicked client, and errors raised while loading are logged through AlmacenarERROR instead of
' being rethrown.
Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

#Region "LIQUIDACIONES"

    ''' <summary>
    ''' Does nothing unless NumIntger1 of the selected row is numeric, so a row without an invoice
    ''' key produces no forms.
    ''' </summary>
    Private Sub NuevaFacturadeGastos()
        Dim codcliente As Long = 0
        Dim NombreTabla As String = ""
        Dim incluir As String = "True"
        Dim codDept As String = "0"
        Dim codProyecto As String = "0"

        Dim codColegiado As Long = 0
        Dim codPropietario As Long = 0
        Dim esCliente As Boolean
        Dim esColegiado As Boolean

        ' Slot counter from 1 to 5, appended to column names such as FLCantidad3 and
        ' FLCuentaContable3.
        Dim fLinea As Long = 1

        NFpro_fecha.Text = G_FechaServidor_S

        ' Reading SelectedCells(0) requires at least one selected cell in GridLiquidacion.
        esCliente = IsNumeric(GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger1").Value)
        If esCliente = True Then
            codcliente = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
            NombreTabla = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto4").Value
            Dim dCmdFAC As New SqlClient.SqlCommand
            Dim dTbl As New DataTable
            Try
                Dim sSQL As String = "Select * from " & NombreTabla & " WHERE flnumfact=" & codcliente

                dCmdFAC = New SqlClient.SqlCommand(sSQL, cn)
                dTbl.Load(dCmdFAC.ExecuteReader)

                Dim F_Numfact As String
                Dim F_Alfabetico As String
                Dim F_Numero As String
                Dim F_Concepto As String

                ' The number is computed once, before the loop, so every line of every form opened
                ' for this table carries the same NumFact.
                F_Numfact = CalcularNumeroFactura()

                'Rellenar GridFacturación

                For Each miDataRow As DataRow In dTbl.Rows
                    'Rellenamos los datos de los colegiados y propietarios
                    'Propietario
                    codPropietario = 0
                    ' Both codes are reset for each row so a previous row's code cannot carry
                    ' over. When cCLIENTE is present it becomes the owner, and the collegiate code
                    ' is only taken when no owner was found, so at most one of the two is
                    ' non-zero.
                    codColegiado = 0
                    esColegiado = Not IsDBNull(miDataRow("cCLIENTE"))

                    If esColegiado = True Then
                        codPropietario = miDataRow("cCLIENTE")
                    End If

                    'Colegiado
                    esColegiado = codPropietario = 0 AndAlso Not IsDBNull(miDataRow("FLCodColegiado"))
                    If esColegiado = True Then
                        codColegiado = miDataRow("FLCodColegiado")
                    End If

                    F_Alfabetico = Year(G_FechaServidor_S)
                    ' The contract number is cut from the file code: the last 5 characters and the
                    ' 4 characters starting at position 3. For example, a code "XX2024012345"
                    ' gives concept "2024" and number "12345".
                    F_Numero = Strings.Right(FormContrato.CodExpediente.Text, 5)
                    F_Concepto = Mid(FormContrato.CodExpediente.Text, 3, 4)
                    'llamarFactura
                    Dim LlamarFF As New econ_NuevaFactura_v2

                    ' Each table row opens its own non-modal form, and the form is shown before
                    ' its fields are filled.
                    LlamarFF.Show()

                    LlamarFF.cboLineaFacturacion.Text = LineaF

                    LlamarFF.TnumContrato1.Text = F_Concepto
                    LlamarFF.TnumContrato2.Text = F_Numero
                    LlamarFF.chkPagado.Checked = True
                    LlamarFF.liquidacion.Text = "Liquidación"
                    LlamarFF.txttotalvenci.Visible = False
                    LlamarFF.AsignarContrato()
                    LlamarFF.priv_Empresa = "COAAT"

                    For fLinea = 1 To 5

                        incluir = "True"
                        codDept = "0"
                        codProyecto = "0"

                        ' A slot becomes an invoice line only when its amount is numeric and
                        ' non-zero, and DBNull fails IsNumeric. The amount is compared to 0 only
                        ' after that test passes.
                        If IsNumeric(miDataRow("FLCantidad" & fLinea)) = True Then
                            If miDataRow("FLCantidad" & fLinea) <> 0 Then

                                incluir = "True"
                                codDept = "0"
                                codProyecto = "0"

                                Dim fila As DataRow = LlamarFF.myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                                fila("NumFact") = F_Numfact

                                fila("FVCCuentaContable") = miDataRow("FLCuentaContable" & fLinea)
                                ' Department and project come from conceptos, matched on the
                                ' line's account with single quotes doubled. A "NULL" result from
                                ' LanzarSQL_String is stored as "0".
                                codDept = LanzarSQL_String("select departamento from conceptos where cuentacontable='" & Replace(miDataRow("FLCuentaContable" & fLinea).ToString(), "'", "''") & "'", "cn")
                                If codDept = "NULL" Then
                                    codDept = "0"
                                End If
                                codProyecto = LanzarSQL_String("select proyecto from conceptos where cuentacontable='" & Replace(miDataRow("FLCuentaContable" & fLinea).ToString(), "'", "''") & "'", "cn")
                                If codProyecto = "NULL" Then
                                    codProyecto = "0"
                                End If
                                fila("incluir347") = incluir
                                fila("departamento") = codDept
                                fila("proyecto") = codProyecto
                                fila("Fecha") = G_FechaServidor_S
                                fila("Concepto") = miDataRow("FLConcepto" & fLinea)
                                fila("Importe") = miDataRow("FLCantidad" & fLinea)
                                fila("iva") = G_IVA
                                ' Adds VAT at G_IVA percent. For example, Importe 200 with G_IVA
                                ' 21 gives 200 + 200*21/100 = 242.
                                fila("TOTAL") = fila("Importe") + (fila("Importe") * (G_IVA) / 100)

                            End If
                        End If

                    Next 'Siguiente Línea
                    ' Totals are recomputed once, after all five slots have been added.
                    LlamarFF.TotalFactura()

                    'Aquí llamamos para rellenar el colegiado y el propietario
                    G_Temp_codCliente = codPropietario
                    ' These are assigned just before Cargar_Colegiado_cliente. Both are reset
                    ' per row, so a row with no code passes 0.
                    G_Temp_codColegiado = codColegiado
                    LlamarFF.Cargar_Colegiado_cliente()

                Next

                dTbl = Nothing
                dCmdFAC = Nothing
            Catch ex As Exception

                ' An exception ends processing of the remaining table rows, and forms already
                ' shown for earlier rows stay open.
                AlmacenarERROR("Incidencia-148-9", ex.Message, "fContratos - AcreditacionCFO", False)
            End Try


        End If
    End Sub

    Private Sub gridClientes_CellMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridClientes.CellMouseClick

        ' The owner breakdown is rebuilt on every click, even on header clicks where RowIndex is
        ' -1, before the client row is read.
        ActualizarPropietarioAfacturar()

        Dim miNombre As String = ""

        ' The values are read from the first selected cell's row, not from e.RowIndex.
        If e.RowIndex >= 0 Then
            miNombre = ""
            ' The label is built as "cif - Nombre". When cif is null it starts with " - ", and
            ' when Nombre is null it holds only the cif.
            If IsDBNull(gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("cif").Value) = False Then
                miNombre = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("cif").Value
            End If
            If IsDBNull(gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("Nombre").Value) = False Then
                miNombre = miNombre & " - " & gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("Nombre").Value
            End If

            ' A null code or percentage leaves the previous text in codPropietarioTEMP or
            ' txtPorcentajePro.
            If IsDBNull(gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("CcodPropietario").Value) = False Then
                codPropietarioTEMP.Text = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("CcodPropietario").Value
            End If

            If IsDBNull(gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("porcentaje").Value) = False Then
                txtPorcentajePro.Text = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("porcentaje").Value
            End If

            lblPromotor.Text = miNombre

        End If
    End Sub

    ''' <summary>
    ''' Fills the owner panel and GRIDPROPIEDAD with the fee concepts of the selected liquidation's
    ''' table rows.
    ''' </summary>
    Private Sub ActualizarPropietarioAfacturar()
        Dim codPropiedad As Long = 0
        Dim codTabla As String = ""
        Dim porcentajePropiedad As Double = 100
        Dim cantidad As Double

        If GridLiquidacion.Rows.Count > 0 Then

            ' Texto5 and NumIntger2 are both required. If either is null, the method shows a
            ' message and exits before GRIDPROPIEDAD is cleared, so the old breakdown stays
            ' visible.
            If IsDBNull(GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto5").Value) Then
                MsgBox("Debe rehacer el documento de liquidación y escoger un propietario")
                Exit Sub
            End If

            If IsDBNull(GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger2").Value) Then
                MsgBox("Debe rehacer el documento de liquidación y escoger un propietario")
                Exit Sub
            End If

            Dim fila As Integer = 1

            codPropiedad = 0
            codTabla = ""
            ' The percentage is fixed at 100 here, so scaling leaves amounts unchanged. For
            ' example, 350 * 100 / 100 = 350.
            porcentajePropiedad = 100

            GRIDPROPIEDAD.Rows.Clear()

            NFpro_fecha.Text = G_FechaServidor_S
            'NumIntger1
            'Texto2
            'Texto4
            If IsNumeric(GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger1").Value) = True Then
                codPropiedad = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
                codTabla = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto4").Value
                NFpro_Colegiado.Text = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto2").Value

                lblNumeroFactura.Text = codPropiedad
                lblTablaLiquidacion.Text = codTabla
                lblPropiedadNombre.Text = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto5").Value
                Me.codPropiedad.Text = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger2").Value
                txtPorcentajePropiedad.Text = porcentajePropiedad

                Dim dCmdFAC As New SqlClient.SqlCommand
                Dim dTbl As New DataTable

                Try
                    Dim sSQL As String = "Select * from " & codTabla & " WHERE flnumfact=" & codPropiedad

                    dCmdFAC = New SqlClient.SqlCommand(sSQL, cn)
                    dTbl.Load(dCmdFAC.ExecuteReader)

                    For Each miDataRow As DataRow In dTbl.Rows

                        For fila = 1 To 5

                            cantidad = 0

                            ' Amount and concept are read independently. A slot with a concept but
                            ' a null amount adds a row with 0, and a fifth non-null amount warns
                            ' but is still scaled and added.
                            If IsDBNull(miDataRow("FLCantidadHonorarios" & fila)) = False Then
                                cantidad = miDataRow("FLCantidadHonorarios" & fila)

                                If fila = 5 Then
                                    MsgBox("Demasiados conceptos, máximo 4 debe agruparlos", MsgBoxStyle.Exclamation)
                                End If
                            End If


                            cantidad = cantidad * (porcentajePropiedad) / 100

                            If IsDBNull(miDataRow("FLConceptosHonorarios" & fila)) = False Then
                                GRIDPROPIEDAD.Rows.Add(miDataRow("FLConceptosHonorarios" & fila), cantidad)
                            End If

                        Next

                        ' These header fields are overwritten for each loaded row, so with several
                        ' rows the last one's values remain. A null in any of these columns raises
                        ' an error, which is logged.
                        NFpro_ccolegiado.Text = miDataRow("FLCodColegiado")
                        NFpro_cmbirpf.Text = miDataRow("FLPorcentajeIRPF")
                        Me.cmbivapropietarios.Text = miDataRow("FLIVA")
                        cantidad = miDataRow("FLHonorarios")

                        NFpro_honorarios.Text = cantidad * (porcentajePropiedad) / 100
                        ' The total label shows the unscaled FLHonorarios, while NFpro_honorarios
                        ' shows the scaled value.
                        lblTotalPropiedad.Text = "TOTAL: " & miDataRow("FLHonorarios")
                        NFpro_Concepto.Text = miDataRow("FLConcepto")

                    Next

                    dTbl = Nothing
                    dCmdFAC = Nothing
                Catch ex As Exception

                    AlmacenarERROR("Incidencia-148-10", ex.Message, "fContratos - AcreditacionCFO", False)
                End Try

            End If
        End If
    End Sub

    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles cmdReclamaciones.Click


        VER_RECLAMACIONES()

    End Sub

    Private Sub VER_RECLAMACIONES()

        'MIRAR SI ES HUESCA PARA GENERAR CARTAS:
        Select Case UCase(G_ProvinciaColegio)
            Case "HUESCA"
                GENERAR_CARTAS_RECLAMACION()
        End Select


        Dim F_VerReclamacion As New C_Reclamacion_Cartas
        F_VerReclamacion.TxtCodExpediente.Text = lblExpediente.Text
        F_VerReclamacion.CmbImpreso.Text = "Todos"
        Dim Fecha As Date
        Fecha = G_FechaServidor_S
        Fecha = Fecha.AddDays(360)
        F_VerReclamacion.DtpFfin.Text = Fecha
        F_VerReclamacion.ShowDialog()


    End Sub

#End Region
End Class

' Handles the liquidation screen's actions: validating and saving a new liquidation invoice row
' into a per-year table, writing PDFs of liquidation invoices, owner invoices and notices, and
' maintaining the owners linked to the contract. Saving builds one DataRow through a data adapter
' and command builder over the current year's table, fills numbered concept and fee slots from the
' temporary table, and pushes it with Update. Each PDF handler reads a table name and document
' number from the selected grid row, builds a SELECT and hands it to a printing routine with a
' target path. Owner maintenance inserts or deletes CONTRATOSPROPIETARIOS rows with parameterized
' commands and then reloads gridClientes with the same join query, so the grid shows the database
' state after each change. Shared state includes the connection cn, the contract number
' L_ncontrato and the folder L_RutaCarpeta.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validation checks run in order and each failure overwrites lblMensajes, so the label shows
    ''' the last failing check; with no colegiado and a bad date, the date message is the one shown.
    ''' </summary>
    Private Sub Guardar_Factura(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        ' The concept panel is hidden and the result grid shown before validating, so the view
        ' changes even when the save is refused.
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True


        Dim SeguirOperacion As Boolean = True

        If IsNumeric(ccolegiadoTEMP.Text) = False Then SeguirOperacion = False : lblMensajes.Text = "Falta el colegiado"
        ' Between 1 and 5 rows are allowed, matching the five numbered FLCantidad columns that are
        ' zeroed and filled below.
        If datagrid_busqueda.RowCount < 1 Then SeguirOperacion = False : lblMensajes.Text = "No hay conceptos"
        If datagrid_busqueda.RowCount > 5 Then SeguirOperacion = False : lblMensajes.Text = "Demasiados conceptos"

        If IsDate(txtFechaFactura.Text) = False Then SeguirOperacion = False : lblMensajes.Text = "La fecha Aviso no es correcta"
        If IsNumeric(cmbIRPF.Text) = False Then SeguirOperacion = False : lblMensajes.Text = "IRPF no es correcto"
        If IsNumeric(codPropietarioTEMP.Text) = False Then SeguirOperacion = False : lblMensajes.Text = "No se escogio un propietario"

        ' Accumulates only the fee amounts from the loop and ends up in FLHonorarios.
        Dim G_Temporal As Double = 0

        If SeguirOperacion = True Then

            Dim G_ANO_ACTUAL As String = Year(G_FechaServidor_S)
            Dim C_expediente, C_numExpediente As String
            C_expediente = Strings.Right(FormContrato.CodExpediente.Text, 5)
            C_numExpediente = Mid(FormContrato.CodExpediente.Text, 3, 4)

            ' Val reads the leading numeric part of the text; the result lands in a shared field
            ' that other code on the form can read.
            G_Temp_codColegiado = Val(ccolegiadoTEMP.Text)

            Dim cmdBusquedaDatatable As SqlDataAdapter
            Dim Midataset As DataSet
            Midataset = New DataSet
            'creamos nuevo registro en la tabla FactLiquidacion

            Dim aux_sql As String = "Select * from FactLiquidacion" & Year(G_FechaServidor_S)
            Try
                ' The table name is FactLiquidacion followed by the server date's year, so each
                ' year's invoices live in their own table; Fill loads it to get the schema the new
                ' row needs.
                cmdBusquedaDatatable = New SqlDataAdapter(aux_sql, cn)
                cmdBusquedaDatatable.Fill(Midataset, "NuevoRegistro")

                ' The command builder derives the INSERT from the single-table SELECT above, which
                ' is why the adapter must be created first.
                Dim comandBuilder As New SqlCommandBuilder(cmdBusquedaDatatable)

                ' se crea  una nuevo registro 
                ' y rellenamos con el nombre 
                ' la tabla debe de ser la destino a rellenar 
                cmdBusquedaDatatable.InsertCommand = comandBuilder.GetInsertCommand()

                Dim Mi_NuevoRegistro As DataRow
                ' Rows.Add with no values creates a row with column defaults already attached in
                ' Added state, so the later Update inserts it.
                Mi_NuevoRegistro = Midataset.Tables("NuevoRegistro").Rows.Add()
                ' Flags and the five plain amounts start at 0 so slots not filled by the loop hold
                ' zero rather than DBNull.
                Mi_NuevoRegistro.Item("FlContabilizada") = 0
                Mi_NuevoRegistro.Item("ccliente") = 0
                Mi_NuevoRegistro.Item("FLPCClave") = 0
                Mi_NuevoRegistro.Item("FLirpf") = 0
                Mi_NuevoRegistro.Item("FLdip") = 0
                Mi_NuevoRegistro.Item("FLsrc") = 0
                Mi_NuevoRegistro.Item("FLtramitadoexpediente") = 0


                Mi_NuevoRegistro.Item("FLCantidad1") = 0
                Mi_NuevoRegistro.Item("FLCantidad2") = 0
                Mi_NuevoRegistro.Item("FLCantidad3") = 0
                Mi_NuevoRegistro.Item("FLCantidad4") = 0
                Mi_NuevoRegistro.Item("FLCantidad5") = 0

                Mi_NuevoRegistro.Item("FLTransferenciaElectronica") = 0
                ' New liquidations are marked pending remittance and paid by transfer by default.
                Mi_NuevoRegistro.Item("PendienteRemesar") = 1
                Mi_NuevoRegistro.Item("FLFormaPago") = "Transferencia"

                Mi_NuevoRegistro.Item("RefContabilidad") = "L"


                '--------------------------------------------------------------------------------
                ' Asignamos el numerador en el codigo de NumFact
                '------------------------------------------------------------------
                Mi_NuevoRegistro.Item("FLNumFact") = CalcularNumeroFacturaLiquidacion("FactLiquidacion" & Year(G_FechaServidor_S))

                Mi_NuevoRegistro.Item("FLCodColegiado") = ccolegiadoTEMP.Text
                Mi_NuevoRegistro.Item("FLNumContrato") = L_ncontrato
                Mi_NuevoRegistro.Item("FLFecha") = txtFechaFactura.Text
                ' This is only the fallback value; each concept row overwrites FLiva inside the
                ' loop, so with rows present the last row's iva is stored.
                Mi_NuevoRegistro.Item("FLiva") = G_IVA
                Mi_NuevoRegistro.Item("FLPorcentajeIRPF") = cmbIRPF.Text
                Mi_NuevoRegistro.Item("FLllevaIRPF") = 0
                Mi_NuevoRegistro.Item("FLPropietario") = codPropietarioTEMP.Text


                ' The text is compared as a number, relying on the numeric check above; "15" sets
                ' the flag to 1 and "0" leaves it at 0.
                If cmbIRPF.Text <> 0 Then Mi_NuevoRegistro.Item("FLllevaIRPF") = 1


                ' Two independent counters number the fee slots and the other slots separately
                ' from 1; rows fee, expense, fee fill Honorarios1, Concepto1, Honorarios2.
                Dim AUX_INCREMENTO_CONCEPTO, AUX_INCREMENTO_CONCEPTO_HONORARIO As Integer
                AUX_INCREMENTO_CONCEPTO = 0 : AUX_INCREMENTO_CONCEPTO_HONORARIO = 0

                For Each Row As DataRow In myDatasetGENERICO.Tables("TablaTemporal").Rows

                    ' A row is a fee when its trimmed account equals G_Honorarios_CuentaContable;
                    ' every other row goes to the plain concept slots together with its account.
                    If G_Honorarios_CuentaContable = Trim(Row.Item("FVCCuentaContable")) Then
                        AUX_INCREMENTO_CONCEPTO_HONORARIO += 1
                        Mi_NuevoRegistro.Item("FLConceptosHonorarios" & AUX_INCREMENTO_CONCEPTO_HONORARIO) = Row.Item("Concepto")
                        Mi_NuevoRegistro.Item("FLCantidadHonorarios" & AUX_INCREMENTO_CONCEPTO_HONORARIO) = Row.Item("Importe")
                        ' Fees of 100 and 50 give FLHonorarios 150; plain concepts are not added
                        ' here.
                        G_Temporal = G_Temporal + Row.Item("Importe")
                    Else
                        AUX_INCREMENTO_CONCEPTO += 1
                        Mi_NuevoRegistro.Item("FLConcepto" & AUX_INCREMENTO_CONCEPTO) = Row.Item("Concepto")
                        Mi_NuevoRegistro.Item("FLCantidad" & AUX_INCREMENTO_CONCEPTO) = Row.Item("Importe")
                        Mi_NuevoRegistro.Item("FLCuentaContable" & AUX_INCREMENTO_CONCEPTO) = Row.Item("FVCCuentaContable")
                    End If


                    Mi_NuevoRegistro.Item("FLiva") = Row.Item("iva")
                    ' The mismatch only raises a warning; the loop and the save continue with the
                    ' last row's iva.
                    If G_IVA <> Row.Item("iva") Then MsgBox("¡ Atención ! el IVA/IGIC debe ser igual en todas las lineas de esta liquidación." & vbCrLf & "Si hay gastos asociados no pueden ser creados desde esta linea de liquidación con distinto IVA/IGIC, deben ser independientes.")
                Next

                '--------------------------------------
                ' Concepto a mostrar en el listado
                '--------------------------------------

                ' Si ha escrito un concepto estático entonces lo asignamos
                ' sino ponemos un HONORARIOS POR

                If txtConceptoHonorarios.Text <> "" Then
                    Mi_NuevoRegistro.Item("FLConcepto") = txtConceptoHonorarios.Text
                Else
                    Mi_NuevoRegistro.Item("FLConcepto") = "HONORARIOS"
                End If

                ' Stores the fee total built in the loop.
                Mi_NuevoRegistro.Item("FLHonorarios") = G_Temporal


                '----FIN-------------------
                cmdBusquedaDatatable.Update(Midataset, "NuevoRegistro")

            Catch ex As Exception
                ' The exception is logged and shown, and the panel stays open.
                AlmacenarERROR("Incidencia-216", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
                MsgBox("Incidencia " & ex.Message)
                Exit Sub
            End Try

        End If

        ' This runs whether validation failed or the save succeeded.
        CERRAR_CREACION_AVISO()

    End Sub


    ''' <summary>
    ''' Prints the liquidation invoice of the row holding the first selected cell, taking the table
    ''' name from Texto4 and the number from NumIntger1; any failure, including no selected cell, is
    ''' only logged.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimirFactura.Click

        Try

            Dim PTR_TablaLiquidacion, PTR_CodigoFactura, PTR_Prefijo As String

            If GridLiquidacion.RowCount > 0 Then
                PTR_TablaLiquidacion = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto4").Value
                PTR_CodigoFactura = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

                Dim RUTA_PDF As String
                ' By default the PDF goes to a new temporary file; only with prefix HU is it
                ' replaced by a named file in the contract folder, e.g. number 37 gives
                ' otros\Liquidacion_37.pdf.
                RUTA_PDF = NuevoFicheroTemporal("pdf")

                PTR_Prefijo = G_ProvinciaColegio_Prefijo
                If PTR_Prefijo = "HU" Then
                    ' Con prefijo HU se guarda la factura con su versión pdf generada
                    ' en la carpeta \otros dentro de su documentación
                    ' sería la factura electrónica a través de la Unión Europea.
                    RUTA_PDF = L_RutaCarpeta & "\otros\Liquidacion_" & PTR_CodigoFactura & ".pdf"
                End If


                ' The number is placed unquoted in the WHERE, so it must be numeric for the query
                ' to run.
                imprimir_factliquidacion_v2("SELECT * FROM " & PTR_TablaLiquidacion & " WHERE FLNumFact=" & PTR_CodigoFactura, RUTA_PDF, "Factura_NORRAVIA_v1.png", True)
            End If


        Catch ex As Exception
            AlmacenarERROR("Incidencia-177", ex.Message, "cmdImprimirFactura", False)
        End Try

    End Sub

    ''' <summary>
    ''' Bound both to the button and to a double click on the owner invoice grid, printing the owner
    ''' invoice of the selected row to a temporary PDF.
    ''' </summary>
    Private Sub cmdAvisoPropiedad_Click(sender As System.Object, e As System.EventArgs) Handles cmdAvisoPropiedad.Click, gridFactVisadosPropietarios.CellDoubleClick
        Try

            Dim PTR_TablaFactura, PTR_CodigoFactura As String

            ' Here the code comes from NumIntger2 and is quoted in the FVPclave filter, but also
            ' converted with CInt for the separate argument, so a non-integer code throws and is
            ' logged.
            PTR_CodigoFactura = gridFactVisadosPropietarios.Rows(gridFactVisadosPropietarios.SelectedCells(0).RowIndex).Cells("NumIntger2").Value
            PTR_TablaFactura = gridFactVisadosPropietarios.Rows(gridFactVisadosPropietarios.SelectedCells(0).RowIndex).Cells("Texto4").Value

            Dim RUTA_PDF As String = NuevoFicheroTemporal("pdf")

            imprimir_factvisados_v1("SELECT * FROM " & PTR_TablaFactura & " WHERE FVPclave='" & PTR_CodigoFactura & "'", PTR_TablaFactura, CInt(PTR_CodigoFactura), "Factura_NORRAVIA_v1.png", RUTA_PDF, True)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-177-2", ex.Message, "cmdImprimirFactura", False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the selected invoice to otros\Factura_number.pdf inside the contract folder; unlike
    ''' the print handler the table name is read from Texto7, and there is no Try, so it returns
    ''' early only when nothing is selected.
    ''' </summary>
    Private Sub cmdGenerarFactura_carpetaGalvator_Click(sender As System.Object, e As System.EventArgs) Handles cmdGenerarFactura_carpetaGalvator.Click

        Dim PTR_TablaFactura, PTR_CodigoFactura As String

        If GridLiquidacion.SelectedCells.Count = 0 Then Exit Sub

        PTR_TablaFactura = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Texto7").Value
        PTR_CodigoFactura = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

        Dim RUTA_PDF As String
        RUTA_PDF = L_RutaCarpeta & "\otros\Factura_" & PTR_CodigoFactura & ".pdf"

        ' Both folder levels are checked so the PDF can be written under otros even for a contract
        ' whose folder does not yet exist.
        If Not Directory.Exists(L_RutaCarpeta) Then
            Directory.CreateDirectory(L_RutaCarpeta)
        End If

        If Not Directory.Exists(L_RutaCarpeta & "\otros") Then
            Directory.CreateDirectory(L_RutaCarpeta & "\otros")
        End If


        imprimir_factura_v1("SELECT * FROM " & PTR_TablaFactura & " WHERE NumFact=" & PTR_CodigoFactura, "Factura_NORRAVIA_v1.png", "BELLAREX", PTR_TablaFactura, CInt(PTR_CodigoFactura), RUTA_PDF, True)
    End Sub

    ''' <summary>
    ''' Writes the selected notice from L_TablaMinutas to otros\Aviso_number.pdf, creating the
    ''' folders first, and returns when no notice cell is selected.
    ''' </summary>
    Private Sub Button5_Click_1(sender As System.Object, e As System.EventArgs) Handles cmdGenerarAviso_carpetaGalvator.Click

        Dim PTR_CodigoAviso As String

        If gridAvisos.SelectedCells.Count = 0 Then Exit Sub
        PTR_CodigoAviso = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

        Dim RUTA_PDF As String
        RUTA_PDF = L_RutaCarpeta & "\otros\Aviso_" & PTR_CodigoAviso & ".pdf"

        If Not Directory.Exists(L_RutaCarpeta) Then
            Directory.CreateDirectory(L_RutaCarpeta)
        End If

        If Not Directory.Exists(L_RutaCarpeta & "\otros") Then
            Directory.CreateDirectory(L_RutaCarpeta & "\otros")
        End If


        imprimir_AVISOS_v1("SELECT * FROM " & L_TablaMinutas & " WHERE NumFact=" & PTR_CodigoAviso, "Aviso_NORRAVIA_v1.png", "BELLAREX", RUTA_PDF, True)
    End Sub


    ''' <summary>
    ''' A typed period is suppressed and a comma keystroke sent in its place, so decimals are
    ''' entered with a comma; the field's background is reset to white on every key.
    ''' </summary>
    Private Sub txtHonorarios_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtHonorarios.KeyPress

        Dim numeroEntrado As Double

        Dim Mi_textBox As TextBox
        Mi_textBox = DirectCast(sender, TextBox)
        Mi_textBox.BackColor = Color.White

        Select Case Mi_textBox.Name
            Case "txtHonorarios"
                Select Case e.KeyChar
                    Case "."c ' añadimo el punto
                        SendKeys.Send("{,}")
                        e.Handled = True
                    Case Else
                End Select

        End Select


    End Sub


    ''' <summary>
    ''' Non-numeric text, including an emptied box, resets both L_Honorarios and the box to 0;
    ''' setting the Text raises this event again, where "0" is numeric and the recursion stops.
    ''' </summary>
    Private Sub txtHonorarios_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtHonorarios.TextChanged
        If IsNumeric(txtHonorarios.Text) = True Then
            L_Honorarios = txtHonorarios.Text
        Else
            L_Honorarios = 0 : txtHonorarios.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens the owner invoice panel for the selected liquidation row, refusing when Booleano1
    ''' marks it as already liquidated.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles cmdCrearFacturasPropiedad.Click
        Dim PTR_VISADO_COMO_VISADO As Boolean

        If GridLiquidacion.Rows.Count > 0 Then

            PTR_VISADO_COMO_VISADO = GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("Booleano1").Value()

            If PTR_VISADO_COMO_VISADO = True Then
                MsgBox("La liquidación ya se realizó no procede hacer factura ni aviso")
                Exit Sub
            End If


            ' A null NumIntger2 means the liquidation has no owner chosen, so the owner update and
            ' panel switch are skipped.
            If IsDBNull(GridLiquidacion.Rows(GridLiquidacion.SelectedCells(0).RowIndex).Cells("NumIntger2").Value) Then
                MsgBox("Debe rehacer el documento de liquidación y escoger un propietario")
            Else
                ActualizarPropietarioAfacturar()
                PanelAvisoFactura.Visible = False
                panelFacturas.Visible = False
                PanelFactVisadosPropietarios.Visible = True
                cmdNuevoAvisoFactura.Visible = False

            End If
        End If

    End Sub


    Private Sub cmd_CANCELAR(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        CANCELAR_FACTURA_PROPIEDAD()
    End Sub
    ''' <summary>
    ''' Shows the invoice panel and the new button again and hides the owner invoice panel,
    ''' reversing the panel switch made when owner invoices were opened.
    ''' </summary>
    Private Sub CANCELAR_FACTURA_PROPIEDAD()
        PanelFactVisadosPropietarios.Visible = False
        panelFacturas.Visible = True
        cmdNuevoAvisoFactura.Visible = True
    End Sub
    ''' <summary>
    ''' Copies the contract form's owners into CONTRATOSPROPIETARIOS, asking a percentage for each,
    ''' and only when gridClientes is empty so the same owners are not inserted twice.
    ''' </summary>
    Private Sub ImportarPropietarios()


        If gridClientes.Rows.Count > 0 Then
            MsgBox("Debe introducir a mano los propietarios para evitar duplicidades")
        Else


            Dim sqlDELPROPIETARIOS As String
            Dim cmd_CONTRATOSPROPIETARIOS As New SqlCommand
            Dim P_CODPROPIETARIO As Long = 0
            Dim P_Porcentaje As Double = 0
            ' The default percentage starts at 100 and carries over between rows: if one owner has
            ' 60 and the next has no numeric PORCENTAJE, the prompt for the next suggests 60.
            Dim P_porcentajeTotal As Double = 100

            Dim str_porcentaje_USU As String = ""

            Try
                Dim i As Integer
                For i = 0 To FormContrato.GridPropietarios.Rows.Count - 1
                    P_CODPROPIETARIO = FormContrato.GridPropietarios.Rows(i).Cells("CODPROPIETARIO").Value

                    If IsNumeric(FormContrato.GridPropietarios.Rows(i).Cells("PORCENTAJE").Value) Then
                        P_porcentajeTotal = FormContrato.GridPropietarios.Rows(i).Cells("PORCENTAJE").Value
                    End If

                    str_porcentaje_USU = InputBox("Porcentaje de participación para el Propietario " & FormContrato.GridPropietarios.Rows(i).Cells("Nombre").Value, "Porcentaje", P_porcentajeTotal)
                    ' Commas become dots because Val only accepts a dot as decimal separator;
                    ' "33,5" becomes "33.5" and is stored as 33.5.
                    str_porcentaje_USU = Replace(str_porcentaje_USU, ",", ".")

                    ' A cancelled or non-numeric answer skips that owner without stopping the
                    ' loop.
                    If IsNumeric(str_porcentaje_USU) Then


                        sqlDELPROPIETARIOS = "INSERT INTO CONTRATOSPROPIETARIOS ([CNContrato],[CCodPropietario],[Porcentaje]) " & " values (@contrato,@propietario,@porcentaje)"

                        cmd_CONTRATOSPROPIETARIOS.Connection = cn
                        cmd_CONTRATOSPROPIETARIOS.CommandText = sqlDELPROPIETARIOS
                        ' One command object is reused for every owner, so its parameters are
                        ' cleared before each insert.
                        cmd_CONTRATOSPROPIETARIOS.Parameters.Clear()
                        cmd_CONTRATOSPROPIETARIOS.Parameters.AddWithValue("@contrato", L_ncontrato)
                        cmd_CONTRATOSPROPIETARIOS.Parameters.AddWithValue("@propietario", P_CODPROPIETARIO)
                        cmd_CONTRATOSPROPIETARIOS.Parameters.AddWithValue("@porcentaje", Val(str_porcentaje_USU))
                        cmd_CONTRATOSPROPIETARIOS.ExecuteNonQuery()
                    End If

                Next i

                ' Cargamos los clientes del contrato para ver que ya han sido incluidos
                cargarGridClientes("SELECT ccodpropietario, Porcentaje, cif, Nombre FROM CONTRATOSPROPIETARIOS, PROPIETARIOS WHERE CCODPROPIETARIO=CODPROPIETARIO AND CNContrato=" & L_ncontrato)

            Catch ex As Exception
                ' An exception mid-loop leaves owners already inserted in place and skips the grid
                ' reload.
                AlmacenarERROR("Incidencia-xxx", sqlDELPROPIETARIOS & " " & ex.Message, "DUPLICAR_ESTADISTICA_CONTRATOSCOLEGIADOS_CONTRATADOPOR", False)
                MsgBox("Incidencia " & ex.Message)
            End Try
        End If 'de que no tuviera todos los propietarios anteriores escogidos

    End Sub

    ''' <summary>
    ''' Links one owner to the contract with a prompted percentage; code 0 does nothing, and a
    ''' cancelled or non-numeric answer falls back to 100.
    ''' </summary>
    Public Sub AgregarCliente(codPropietario As Long)

        Dim sql_cliente As String = ""

        If codPropietario <> 0 Then
            Try
                Dim x = InputBox("Porcentaje en el expediente para el Propietario", "Porcentaje", "100")
                x = Replace(x, ",", ".")
                If IsNumeric(x) = False Then x = "100"

                sql_cliente = "INSERT INTO CONTRATOSPROPIETARIOS (CNCONTRATO ,CCODPROPIETARIO,PORCENTAJE) " & "VALUES (@contrato,@propietario,@porcentaje)"

                Dim cmd_cliente As New SqlCommand
                cmd_cliente.Connection = cn
                cmd_cliente.CommandText = sql_cliente
                cmd_cliente.Parameters.AddWithValue("@contrato", L_ncontrato)
                cmd_cliente.Parameters.AddWithValue("@propietario", codPropietario)
                cmd_cliente.Parameters.AddWithValue("@porcentaje", Val(x))
                cmd_cliente.ExecuteNonQuery()

                ' Reloads the owners of the contract so the new link appears at once.
                cargarGridClientes("SELECT ccodpropietario, Porcentaje, cif, Nombre FROM CONTRATOSPROPIETARIOS, PROPIETARIOS WHERE CCODPROPIETARIO=CODPROPIETARIO AND CNContrato=" & L_ncontrato)

            Catch ex As Exception
                AlmacenarERROR("Incidencia-109", sql_cliente & ex.Message, "fcontratos - AgregarColegiado", False)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Opens the owner search modally, passing a caller tag and this form so the search can report
    ''' back to it.
    ''' </summary>
    Private Sub cmdAgregarCliente_Click(sender As System.Object, e As System.EventArgs) Handles cmdAgregarCliente.Click
        Try
            Dim formulario_BusquedaPro As New fbusquedapro  'Form
            formulario_BusquedaPro.QuienMeLlamo = "fliquidaciones-clientes"
            formulario_BusquedaPro.FormC_Liquidaciones = Me
            formulario_BusquedaPro.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-170", ex.Message, "fcontratos - cmdAnadirPropitario", False)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected owner from the contract after confirmation; the delete matches both
    ''' contract and owner code, so only that link goes.
    ''' </summary>
    Private Sub cmdEliminarCliente_Click(sender As System.Object, e As System.EventArgs) Handles cmdEliminarCliente.Click


        Dim NOMBRECLIENTE, nifCliente, CodPropietario As String
        If gridClientes.SelectedCells.Count = 0 Then Exit Sub
        NOMBRECLIENTE = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("Nombre").Value
        nifCliente = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("cif").Value
        CodPropietario = gridClientes.Rows(gridClientes.SelectedCells(0).RowIndex).Cells("ccodpropietario").Value

        Dim sql_clienteElimnar As String = "Delete " & "from CONTRATOSPROPIETARIOS " & "WHERE CNContrato=@contrato and cCODpropietario=@propietario"

        ' OK in an OkCancel box returns 1, so only OK proceeds.
        If 1 = MsgBox("¿Desea eliminar del contrato al Propietario " & nifCliente & " " & NOMBRECLIENTE & "?", MsgBoxStyle.OkCancel) Then

            Try
                Dim cmd_Propietario As New SqlCommand
                cmd_Propietario.Connection = cn
                cmd_Propietario.CommandText = sql_clienteElimnar
                cmd_Propietario.Parameters.AddWithValue("@contrato", L_ncontrato)
                cmd_Propietario.Parameters.AddWithValue("@propietario", CodPropietario)
                cmd_Propietario.ExecuteNonQuery()

                cargarGridClientes("SELECT ccodpropietario, Porcentaje, cif, Nombre FROM CONTRATOSPROPIETARIOS, PROPIETARIOS WHERE CCODPROPIETARIO=CODPROPIETARIO AND CNContrato=" & L_ncontrato)

            Catch ex As Exception
                AlmacenarERROR("Incidencia-171", sql_clienteElimnar & ex.Message, "fcontratos - cmdQuitarColegiado_Click", False)
                MsgBox("Incidencia, no se pudo agregar al colegiado")
            End Try
        End If

    End Sub

    Private Sub Button6_Click_1(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ImportarPropietarios()
    End Sub

    ''' <summary>
    ''' A new expense invoice is started only when the liquidation grid has rows.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles cmdNuevaFacturaGastos.Click
        If GridLiquidacion.Rows.Count > 0 Then
            NuevaFacturadeGastos()
        End If
    End Sub

End Class

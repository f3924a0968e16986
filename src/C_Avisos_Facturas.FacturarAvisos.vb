' Handles this form's invoice and notice actions: it creates invoices from staged concepts or from
' a stored notice, prints or exports invoices and notices to PDF, deletes notices, saves their
' paid flags and calculates tariffs from the linked file (expediente). Most handlers take the row
' of the first selected cell in GridFActuras or gridAvisos. They use its NumIntger1 as the NumFact
' key, against the table named in Texto7 or in L_TablaMinutas. Each invoice build opens an
' econ_NuevaFactura_v2 window and follows the same order: set the billing line and contract
' fields, call AsignarContrato, add detail rows to its TablaTemporal, call TotalFactura, set the
' shared G_Temp_codCliente and G_Temp_codColegiado, and finally call Cargar_Colegiado_cliente.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form


#Region "AVISOS"
    ''' <summary>
    ''' Builds an invoice from the concepts staged in this form's TablaTemporal. Both checks run, so
    ''' when both fail the label shows only the later message, "No hay conceptos".
    ''' CERRAR_CREACION_AVISO runs at the end whether validation passed or not.
    ''' </summary>
    Private Sub Guardar_Factura(sender As Object, e As EventArgs) Handles Button4.Click

        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True

        Dim vFormValidado As Boolean
        Dim ncliente As Long = 0
        Dim L_ncolegiado As Long = 0

        vFormValidado = True

        If Not IsNumeric(ccolegiadoTEMP.Text) Then
            vFormValidado = False
            lblMensajes.Text = "Falta el colegiado"
        End If

        If datagrid_busqueda.RowCount <= 0 Then
            vFormValidado = False
            lblMensajes.Text = "No hay conceptos"
        End If

        If vFormValidado = True Then
            Dim cAnoEnCurso As String
            Dim cNumExp As String
            Dim cCodExp As String

            cAnoEnCurso = Year(G_FechaServidor_S)
            ' The contract number is split from CodExpediente. For "AB1234-00567", Mid(…,3,4)
            ' gives "1234" and Right(…,5) gives "00567", which go to TnumContrato1 and
            ' TnumContrato2.
            cNumExp = Strings.Right(FormContrato.CodExpediente.Text, 5)
            cCodExp = Mid(FormContrato.CodExpediente.Text, 3, 4)

            ' A client in L_ncliente takes priority. The colegiado number is used only when no
            ' client is set: with L_ncliente = 0 and ccolegiadoTEMP = "315", ncliente stays 0 and
            ' L_ncolegiado becomes 315.
            If L_ncliente <> 0 Then
                ncliente = L_ncliente
            End If

            If ncliente = 0 And ccolegiadoTEMP.Text <> "" Then
                L_ncolegiado = Val(ccolegiadoTEMP.Text)
            End If

            Try
                '---ABRIMOS NUEVA FACTURA
                Dim nfact As New econ_NuevaFactura_v2
                ' The window is shown before its fields are filled. AsignarContrato is called
                ' after the line, contract id and both contract parts are set.
                nfact.Show()
                nfact.cboLineaFacturacion.Text = LineaF
                nfact.tncontrato.Text = L_ncontrato
                nfact.TnumContrato1.Text = cCodExp
                nfact.TnumContrato2.Text = cNumExp
                nfact.AsignarContrato()

                nfact.priv_Empresa = "BELLAREX"

                '----GRABAR FACTURA
                For Each rowTemporal As System.Data.DataRow In myDatasetGENERICO.Tables("TablaTemporal").Rows

                    ' Rows.Add() with no values creates an empty row, appends it to the new
                    ' invoice's TablaTemporal and returns it. Each staged row is then copied
                    ' column by column, including its own NumFact, Fecha, iva and TOTAL.
                    Dim rowDet As DataRow = nfact.myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()


                    rowDet.Item("NumFact") = rowTemporal.Item("NumFact")
                    rowDet.Item("FVCCuentaContable") = rowTemporal.Item("FVCCuentaContable")
                    rowDet.Item("Fecha") = rowTemporal.Item("Fecha")
                    rowDet.Item("Concepto") = rowTemporal.Item("Concepto")
                    rowDet.Item("Importe") = rowTemporal.Item("Importe")
                    rowDet.Item("iva") = rowTemporal.Item("iva")
                    rowDet.Item("TOTAL") = rowTemporal.Item("TOTAL")
                    rowDet.Item("incluir347") = rowTemporal.Item("incluir347")
                    rowDet.Item("departamento") = rowTemporal.Item("departamento")
                    rowDet.Item("proyecto") = rowTemporal.Item("proyecto")

                Next
                ' Totals are computed once, after every detail row has been copied.
                nfact.TotalFactura()

                ' These globals carry the chosen client or colegiado to Cargar_Colegiado_cliente.
                ' At most one of them is nonzero after the selection above.
                G_Temp_codCliente = ncliente
                G_Temp_codColegiado = L_ncolegiado
                nfact.Cargar_Colegiado_cliente()

            Catch ex As Exception
                ' An exception anywhere from opening the window to loading the client is logged
                ' under Incidencia-43. Execution then continues to grabarTarifa and
                ' CERRAR_CREACION_AVISO, so the partly filled invoice window stays open.
                AlmacenarERROR("Incidencia-43", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try

            grabarTarifa()

        End If

        CERRAR_CREACION_AVISO()

    End Sub

    Private Sub grabarTarifa()

    End Sub


    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles cmdImprimirFactura.Click
        Dim cTablaFacturas As String
        Dim NumIntger1 As String
        Dim cPlantillaId As String

        Dim cEmpresa As String
        Dim cPathFichero As String

        ' With no cell selected in GridFActuras nothing is printed. The row comes from the first
        ' selected cell, and this handler has no Try.
        If GridFActuras.SelectedCells.Count = 0 Then Exit Sub
        ' Texto7 holds the name of the real invoice table. It is used quoted in the template
        ' lookup and unquoted as the table in the invoice SELECT.
        cTablaFacturas = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("Texto7").Value
        NumIntger1 = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

        cPathFichero = "Factura_COAATIE_v1.png"

        ' Both lookups read the same _adm_facturaciontablas row, with single quotes doubled inside
        ' the literal. A returned text of "NULL" leaves the default template image in
        ' cPathFichero.
        cPlantillaId = LanzarSQL_String("Select plantilla from [_adm_facturaciontablas] where tablafacturasreal='" & Replace(cTablaFacturas, "'", "''") & "'", "cn")
        cEmpresa = LanzarSQL_String("Select empresa from [_adm_facturaciontablas] where tablafacturasreal='" & Replace(cTablaFacturas, "'", "''") & "'", "cn")


        If cPlantillaId <> "NULL" Then
            cPathFichero = cPlantillaId
        End If

        ' Prints the selected invoice with an empty output path. The folder-export handler below
        ' makes the same call with a PDF path instead.
        imprimir_factura_v1("SELECT * FROM " & cTablaFacturas & " WHERE NumFact=" & NumIntger1, cPathFichero, cEmpresa, cTablaFacturas, NumIntger1, "", True)

    End Sub
    ''' <summary>
    ''' Prints the notice selected in gridAvisos from L_TablaMinutas, always with the fixed notice
    ''' template and company. If rows exist but no cell is selected, SelectedCells(0) throws.
    ''' </summary>
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimirAviso.Click


        Try
            If gridAvisos.RowCount > 0 Then
                Dim NumIntger1 As String
                ' Any exception in this block is shown to the user in a message box.
                NumIntger1 = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

                ''--------IMPRIME AVISOS---------------------------------------------------------------------------------------
                imprimir_AVISOS_v1("SELECT * FROM " & L_TablaMinutas & " WHERE NumFact=" & NumIntger1, "Aviso_COAATIE_v1.png", "BELLAREX", "", True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the selected invoice as a PDF inside L_RutaCarpeta\otros. The table, template and
    ''' company are resolved the same way as in the print handler.
    ''' </summary>
    Private Sub cmdGenerarFactura_carpetaGalvator_Click(sender As Object, e As EventArgs) Handles cmdGenerarFactura_carpetaGalvator.Click

        Dim cTablaFacturas As String
        Dim NumIntger1 As String
        Dim cDoc As String
        Dim cNombreFichero As String

        Dim cEmpresa As String
        Dim cPathFichero As String
        Dim cPlantillaId As String

        If GridFActuras.SelectedCells.Count = 0 Then Exit Sub
        cTablaFacturas = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("Texto7").Value
        NumIntger1 = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
        cNombreFichero = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("Texto9").Value


        ' The file name combines Texto9 and the invoice number: with Texto9 = "ABC" and NumIntger1
        ' = "42", the file is L_RutaCarpeta\otros\Factura_ABC_42.pdf.
        cDoc = L_RutaCarpeta & "\otros\Factura_" & cNombreFichero & "_" & NumIntger1 & ".pdf"

        ' Both the base folder and its otros subfolder exist before the path is given to
        ' imprimir_factura_v1.
        If Not Directory.Exists(L_RutaCarpeta) Then
            Directory.CreateDirectory(L_RutaCarpeta)
        End If

        If Not Directory.Exists(L_RutaCarpeta & "\otros") Then
            Directory.CreateDirectory(L_RutaCarpeta & "\otros")
        End If


        cPathFichero = "Factura_COAATIE_v1.png"

        cPlantillaId = LanzarSQL_String("Select plantilla from [_adm_facturaciontablas] where tablafacturasreal='" & Replace(cTablaFacturas, "'", "''") & "'", "cn")

        If cPlantillaId <> "NULL" Then
            cPathFichero = cPlantillaId
        End If

        cEmpresa = LanzarSQL_String("Select empresa from [_adm_facturaciontablas] where tablafacturasreal='" & Replace(cTablaFacturas, "'", "''") & "'", "cn")


        imprimir_factura_v1("SELECT * FROM " & cTablaFacturas & " WHERE NumFact=" & NumIntger1, cPathFichero, cEmpresa, cTablaFacturas, NumIntger1, cDoc, True)

    End Sub
    ''' <summary>
    ''' Saves the selected notice as L_RutaCarpeta\otros\Aviso_&lt;NumFact&gt;.pdf, using the same
    ''' template and company as the notice print handler.
    ''' </summary>
    Private Sub Button5_Click_1(sender As Object, e As EventArgs) Handles cmdGenerarAviso_carpetaGalvator.Click


        Try
            If gridAvisos.RowCount > 0 Then
                Dim NumIntger1 As String
                Dim cDoc As String

                NumIntger1 = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
                cDoc = L_RutaCarpeta & "\otros\Aviso_" & NumIntger1 & ".pdf"

                ' Both folders are created here before printing starts. A failure here also ends
                ' in the message box.
                If Not Directory.Exists(L_RutaCarpeta) Then
                    Directory.CreateDirectory(L_RutaCarpeta)
                End If

                If Not Directory.Exists(L_RutaCarpeta & "\otros") Then
                    Directory.CreateDirectory(L_RutaCarpeta & "\otros")
                End If

                ''--------IMPRIME AVISOS---------------------------------------------------------------------------------------
                imprimir_AVISOS_v1("SELECT * FROM " & L_TablaMinutas & " WHERE NumFact=" & NumIntger1, "Aviso_COAATIE_v1.png", "BELLAREX", cDoc, True)
                '---------------------------------------------------------------------------------------------------------------
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The invoice is built only when gridAvisos has rows. NuevaFacturadeGastos reads
    ''' SelectedRows(0), which needs a whole row to be selected.
    ''' </summary>
    Private Sub cmdNuevaFacturaGastos_Click(sender As Object, e As EventArgs) Handles cmdNuevaFacturaGastos.Click
        If gridAvisos.Rows.Count > 0 Then
            NuevaFacturadeGastos()
        End If
    End Sub
    ''' <summary>
    ''' Deletes every L_TablaMinutas row for the selected notice number after the user confirms with
    ''' OK. LanzarSQL's result is treated as the number of affected rows, so 0 or less shows the
    ''' INCIDENCIA-195 message. The grid is reloaded after any confirmed delete.
    ''' </summary>
    Private Sub Borrar_Click(sender As Object, e As EventArgs) Handles Borrar.Click
        Dim nRegistrosBorrados As Long = 0

        Try
            If gridAvisos.RowCount > 0 Then
                Dim NumIntger1 As String
                NumIntger1 = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

                If MsgBoxResult.Ok = MsgBox("¿Está seguro de eliminar el AVISO  " & NumIntger1, MsgBoxStyle.OkCancel, "AVISOS") Then
                    nRegistrosBorrados = LanzarSQL("DELETE FROM " & L_TablaMinutas & " WHERE NumFact=" & NumIntger1, "cn")

                    If nRegistrosBorrados <= 0 Then
                        MsgBox("INCIDENCIA-195, No se puede eliminar Liquidación consulte LOG registro")
                    End If

                    LlenarGrid_AvisosFacturas()

                End If
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-195", ex.Message, "BORRAR - AVISO", False)
        End Try
    End Sub
    Private Sub GridFActuras_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridFActuras.CellContentClick

    End Sub
    ''' <summary>
    ''' Opens the collection window (econ_Cobros_v2) for the double-clicked invoice. The query
    ''' selects its lines ordered by importe ascending, and Texto2, Texto3 and the table name are
    ''' passed to Mostrar before the form is shown modally.
    ''' </summary>
    Private Sub GridFActuras_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridFActuras.CellDoubleClick
        Dim Concepto As String = ""
        Dim cPaciente As String
        Dim cCCentral As String
        Dim cCliente As String
        Dim cTabla As String = ""
        Dim cRegistro As String
        Dim cSql As String

        cSql = ""


        If GridFActuras.RowCount > 0 Then

            cPaciente = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("Texto2").Value
            cCCentral = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("Texto3").Value
            cTabla = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("Texto7").Value
            cRegistro = GridFActuras.Rows(GridFActuras.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

            Concepto = "GENERAL"

            cSql = "Select * from " & cTabla & " where numfact=" & cRegistro & " order by importe asc"

            econ_Cobros_v2.Mostrar(cSql, cPaciente, cCCentral, cTabla)
            econ_Cobros_v2.ShowDialog()


        End If
    End Sub
    ''' <summary>
    ''' Commits a pending edit at once, so toggling a checkbox raises CellValueChanged right away
    ''' instead of when the cell loses focus.
    ''' </summary>
    Private Sub GridLiquidacion_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles gridAvisos.CurrentCellDirtyStateChanged
        If gridAvisos.IsCurrentCellDirty Then
            gridAvisos.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    ''' <summary>
    ''' Saves both paid flags of the selected notice whenever a cell value changes.
    ''' </summary>
    Private Sub gridAvisos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridAvisos.CellValueChanged


        Dim sFacturar As String = ""
        Dim nNumFact As String
        Dim Pagado As Boolean
        Dim TPV As Boolean

        Dim vPagado As Integer
        Dim vTPV As Integer

        ' The guard flag is checked first, so values set while the grid is being filled are not
        ' written back to the database.
        If L_llenandoGrid_Avisos = True Then Return

        If gridAvisos.Rows.Count > 0 Then

            Try

                Pagado = False
                TPV = False

                ' The row is taken from the first selected cell, not from e.RowIndex.
                nNumFact = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

                ' A DBNull flag counts as False. With Booleano1 checked and Booleano2 DBNull, the
                ' UPDATE writes pagado=1, PAGADO_TPV=0.
                If Not IsDBNull(gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("Booleano1").Value) Then
                    Pagado = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("Booleano1").Value ' aqui sí
                End If
                If Not IsDBNull(gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("Booleano2").Value) Then
                    TPV = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("Booleano2").Value  ' aqui sí                
                End If
                If Pagado = True Then vPagado = 1
                If Pagado = False Then vPagado = 0

                If TPV = True Then vTPV = 1
                If TPV = False Then vTPV = 0
                ' Both columns are rewritten on every change, whichever cell was edited. A result
                ' of 0 or less shows the failure message.
                If LanzarSQL("UPDATE " & L_TablaMinutas & " SET pagado=" & vPagado & ", PAGADO_TPV=" & vTPV & " where  NumFact=" & nNumFact, "cn") > 0 Then
                Else
                    MsgBox("No se grabó correctamente la acción")
                End If


            Catch ex As Exception
                AlmacenarERROR("Incidencia-181", ex.Message, "liquidaciones - cmdReclamaciones", False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Turns the selected notice into an expense invoice. It marks the notice paid, reads its rows
    ''' from L_TablaMinutas and opens a new invoice window filled from them.
    ''' </summary>
    Private Sub NuevaFacturadeGastos()
        Dim ncliente As Long = 0
        Dim row As DataGridViewRow
        Dim ncolegiado As String = ""

        Dim codCliente As Long = 0
        Dim codcolegiado As Long = 0

        row = gridAvisos.SelectedRows(0)

        If IsNumeric(row.Cells("NumIntger1").Value) Then

            '-------MARCAR COMO PAGADO---------------
            Try
                Dim nNumFact As String
                nNumFact = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
                ' The paid flag is written in its own Try before the invoice is built, so it stays
                ' set even if the invoice step fails later.
                If LanzarSQL("UPDATE " & L_TablaMinutas & " SET pagado=1 where  NumFact=" & nNumFact, "cn") > 0 Then
                Else
                    MsgBox("No se grabó correctamente la acción")
                End If
            Catch ex As Exception
                AlmacenarERROR("Incidencia-181", ex.Message, "liquidaciones - cmdReclamaciones", False)
            End Try
            '-------------------------------------------------

            ncliente = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
            Dim com As SqlCommand = New SqlCommand()
            Dim dt As DataTable = New DataTable()
            Try

                Dim sql As String

                ' ncliente holds the notice number from NumIntger1 here, and this query selects
                ' every row of that notice.
                sql = "Select * from " & L_TablaMinutas & " WHERE Numfact=" & ncliente


                com = New SqlCommand(sql, cn)
                dt.Load(com.ExecuteReader())


                Dim cNumeroFactura As String
                ' One invoice number is computed before the loop, and every detail line receives
                ' it as NumFact.
                cNumeroFactura = CalcularNumeroFactura()
                Dim NFact As New econ_NuevaFactura_v2
                NFact.Show()

                For Each rowAviso As DataRow In dt.Rows
                    ' The client code comes from the last row with a non-null fvcCLIENTE.
                    ' CodColegiado is read only while the client code is still 0.
                    If Not IsDBNull(rowAviso("fvcCLIENTE")) Then
                        codCliente = rowAviso("fvcCLIENTE")
                    End If
                    If codCliente = 0 Then
                        If Not IsDBNull(rowAviso("CodColegiado")) Then
                            codcolegiado = rowAviso("CodColegiado")
                        End If
                    End If
                    Dim cAnoEnCurso As String
                    Dim cNumExp As String
                    Dim cCodExp As String
                    cAnoEnCurso = Year(G_FechaServidor_S)
                    cNumExp = Strings.Right(FormContrato.CodExpediente.Text, 5)
                    cCodExp = Mid(FormContrato.CodExpediente.Text, 3, 4)
                    ' The contract and company fields are set again for every notice row. The
                    ' values stay the same, because they come from FormContrato and globals, not
                    ' from the row.
                    NFact.cboLineaFacturacion.Text = LineaF
                    NFact.TnumContrato1.Text = cCodExp
                    NFact.TnumContrato2.Text = cNumExp
                    NFact.AsignarContrato()
                    NFact.priv_Empresa = "BELLAREX"



                    '----GRABAR FACTURA
                    If IsNumeric(rowAviso("Importe")) Then

                        If rowAviso("Importe") > 0 Then
                            Dim rowDet As DataRow = NFact.myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                            rowDet.Item("NumFact") = cNumeroFactura
                            rowDet.Item("FVCCuentaContable") = rowAviso("FVCCuentaContable")
                            rowDet.Item("Fecha") = G_FechaServidor_S
                            rowDet.Item("Concepto") = rowAviso("Concepto")

                            rowDet.Item("incluir347") = rowAviso("incluir347")
                            rowDet.Item("departamento") = rowAviso("departamento")
                            rowDet.Item("proyecto") = rowAviso("proyecto")


                            rowDet.Item("Importe") = rowAviso("Importe")
                            ' The line takes the current G_IVA rather than the notice's own VAT.
                            ' TOTAL = Importe + Importe·G_IVA/100: with Importe 200 and G_IVA 21,
                            ' TOTAL is 200 + 42 = 242.
                            rowDet.Item("iva") = G_IVA
                            rowDet.Item("TOTAL") = rowDet.Item("Importe") + ((rowDet.Item("Importe") * G_IVA / 100))
                        End If

                    End If

                Next
                ' Totals are computed after all lines are added. The shared client and colegiado
                ' codes are then set, and the client is loaded last.
                NFact.TotalFactura()

                G_Temp_codCliente = codCliente
                G_Temp_codColegiado = codcolegiado

                NFact.Cargar_Colegiado_cliente()

                dt = Nothing
                com = Nothing
            Catch ex As Exception
                ' Any failure while loading rows or building the invoice is logged under
                ' Incidencia-193. The paid flag written earlier is not reverted.
                AlmacenarERROR("Incidencia-193", ex.Message, "fContratos - AcreditacionCFO", False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets vTarifa, vRedap and both supplement values from FormContrato and from the norms table
    ''' named by TablaNormas.
    ''' </summary>
    Private Sub CALCULAR_TARIFA_VariosColegios(ByVal TablaNormas As String)

        Dim Vvalido As Boolean
        Vvalido = True

        ''-----------TARIFA
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True

        ' All three checks run and each shows its own message box, so one click can show up to
        ' three messages before nothing is calculated.
        If Not IsDate(txtFechaFactura.Text) Then
            MsgBox("Fecha de Aviso incorrecta")
            Vvalido = False
        End If

        If Trim(FormContrato.Norma.Text) = "" Then
            MsgBox("No existe Tarifa correcta en el expediente")
            Vvalido = False
        End If

        If FormContrato.Cctp.Checked = False And FormContrato.cchkRedap.Checked = False Then

            MsgBox("No se ha elegido VISADO O REGISTRO  en el expediente")
            Vvalido = False
        End If

        If Vvalido = True Then


            Try

                If FormContrato.Cctp.Checked = True Then
                    ' Visado (Cctp) reads tarifavisado and registration (cchkRedap) reads
                    ' tarifaregistro, both for the file's Norma with quotes doubled. A zero result
                    ' shows a warning, but the value is kept and calculation continues.
                    vTarifa = DevolverTarifa_v2("Select tarifavisado From " & TablaNormas & " Where Norma='" & Replace(FormContrato.Norma.Text, "'", "''") & "'")
                    If vTarifa = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vTarifa = 0
                End If

                If FormContrato.cchkRedap.Checked = True Then
                    vRedap = DevolverTarifa_v2("Select tarifaregistro From " & TablaNormas & " Where Norma='" & Replace(FormContrato.Norma.Text, "'", "''") & "'")
                    If vRedap = 0 Then
                        MsgBox("No existe Tarifa correcta en el expediente o Tarifa=0")
                    End If
                Else
                    vRedap = 0
                End If

                ' When an option is unchecked, its supplement is set to 0.
                If FormContrato.C_GestionCobro.Checked = True Then
                    ' The supplement amounts come from the globals G_SuplementoGestionCobro and
                    ' G_GestionesUrgentes.
                    vSuplementoGestionCobro = G_SuplementoGestionCobro
                Else
                    vSuplementoGestionCobro = 0
                End If

                If FormContrato.cchkUrgente.Checked = True Then
                    vSuplementoUrgente = G_GestionesUrgentes
                Else
                    vSuplementoUrgente = 0
                End If

            Catch ex As Exception
                AlmacenarERROR("Incidencia-128-5", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
            End Try

        End If

    End Sub

    ''------------------------------------------------------------------------------------------
    Private Sub cmdNuevoCliente_Click(sender As Object, e As EventArgs) Handles cmdNuevoCliente.Click
        Try

            ' Clears the current client both globally and locally before opening the client search
            ' modally. QuienMeLlamo is set to this form's name and the search form's Button4 is
            ' hidden.
            G_Temp_codCliente = 0
            L_ncliente = 0
            Dim NFact As New fbusquedacli
            NFact.QuienMeLlamo = "C_Avisos_Facturas"
            NFact.Button4.Visible = False
            NFact.ShowDialog()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-49", ex.Message, "C_Avisos_Facturas - cmdNuevoCliente_Click", False)
        End Try
    End Sub

#End Region

End Class

Imports System.Data.SqlClient
Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form


    Private Sub IMPORTAR_eXCEL_BORRAR()
        Dim MitablaFACTURAS As New DataSet
        Dim miTABLAcobro As New DataSet

        Dim ultimaFactura As Long = 0
        Dim AnteriorFactura As Long = 0
        Dim columnas As Integer = 0
        Dim pre As Object
        Dim reg As DataRow
        Dim regco As DataRow
        Dim CAMPO As String = ""
        ''Comienzo del proceso
        Try
            'Factura original
            Dim jw As String = "Select [NumFact],[CodColegiado],[Concepto],[Importe],[Fecha],[RemesaElectronica],[iva],[pagado],[NumContrato],[Irpf],[FVCformapago],[FVCcontabilizada],[FVCCliente],[FVCSubcuenta],[FVCAbono],[FVCCuentaContable],fvcrectificada, departamento, proyecto, incluir347 from " + F_TablaFacturas


            ' The whole invoice table is loaded only so the adapter knows its columns; rows added
            ' later in the loop are the only ones marked as new, so Update sends just those as
            ' inserts.
            Dim dataadapter1 As New SqlDataAdapter(jw, cn)
            dataadapter1.Fill(MitablaFACTURAS, "TABLA1")
            Dim sqlbuilder1 As New SqlCommandBuilder(dataadapter1)

            ' The insert command is built from the select's column list, so any column left out of
            ' that select is never written for imported rows.
            dataadapter1.InsertCommand = sqlbuilder1.GetInsertCommand()

            ' The same pattern prepares one collection entry per imported invoice in remesas,
            ' using its own dataset and adapter.
            Dim JK As String = "Select rlinea,rclavefactura,rimporte, rtipoorigen,rorigen,rorigenoficial,Rcliente, rfechacreacion, rconcepto1, rnumremesa, rcuentasalida, rcuentacontablebanco, Rformapago, Rbanco, Rremesaelectronica, RPagado, RFechapago, Rnum_vencimiento, Rcobrocontabilizado, abono from remesas"

            Dim dataadapter2 As New SqlDataAdapter(JK, cn)
            dataadapter2.Fill(miTABLAcobro, "TABLA1co")
            Dim sqlbuilder2 As New SqlCommandBuilder(dataadapter2)

            dataadapter2.InsertCommand = sqlbuilder2.GetInsertCommand()

            columnas = 0
            ' New numbers continue after the current highest numfact, so with a maximum of 100 the
            ' first imported invoice becomes 101.
            ultimaFactura = LanzarSQL_Long("select max(numfact) from " & F_TablaFacturas, "cn")
            ' Rows are read in sheet order, and all lines of one invoice must be next to each
            ' other, because only a change of NumFact from the previous row starts a new number.
            For Each fila As DataRow In myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows 'recorremos las lineas del excel

                columnas = columnas + 1

                ' Rows.Add with no arguments puts an empty row in the table first, and the loop
                ' below fills it.
                reg = MitablaFACTURAS.Tables("TABLA1").Rows.Add()





                ' AnteriorFactura starts at 0, so the first row always opens an invoice. Sheet
                ' numbers 7, 7, 9 become 101, 101, 102, and columnas counts the lines within each
                ' invoice.
                If AnteriorFactura <> fila.Item("NumFact") Then
                    ultimaFactura = ultimaFactura + 1
                    columnas = 1
                End If
                AnteriorFactura = fila.Item("NumFact")

                'INSERTAMOS EL REGISTRO EN EL DATASET PARA REGISTRAR CADA VARIABLE
                For Each columCampo As DataColumn In MitablaFACTURAS.Tables("TABLA1").Columns
                    ' The column name is kept so the error message in the catch can say which
                    ' field failed.
                    CAMPO = columCampo.ColumnName

                    Select Case columCampo.ColumnName
                        Case "NumFact"
                            reg("NumFact") = ultimaFactura
                        Case "Fecha"
                            reg("fecha") = G_FechaServidor_S
                        Case "SSMA_TimeStamp"
                            'no hay que hacer nada con este campo, ni siquiera informarlo
                        Case Else
                            ' Every other column is copied by name from the sheet row, so the
                            ' sheet needs a column for each selected field. Null cells are skipped
                            ' and leave the new row's field empty.
                            If Not IsDBNull(fila.Item(columCampo.ColumnName)) Then reg.Item(columCampo.ColumnName) = fila.Item(columCampo.ColumnName)
                    End Select


                Next

                ' A collection entry is created only for the first line of each invoice, and only
                ' when that line's importe is not zero.
                If columnas = 1 And fila.Item("importe") <> 0 Then
                    regco = miTABLAcobro.Tables("TABLA1co").Rows.Add()
                    ' The table name is stored as the line key, and the concept update further
                    ' down matches on it.
                    regco("rlinea") = F_TablaFacturas
                    regco("rclavefactura") = ultimaFactura
                    ' The amount comes from the sheet's rimporte column, made positive.
                    regco("rimporte") = Math.Abs(fila.Item("rimporte"))
                    regco("rfechacreacion") = G_FechaServidor_S
                    pre = fila.Item("CodColegiado")
                    regco("rtipoorigen") = fila.Item("Rtipoorigen")
                    If fila.Item("CodColegiado") <> 0 Then
                        regco("rorigen") = (fila.Item("CodColegiado"))
                        ' The official member code is looked up from colegiados using the sheet's
                        ' member code.
                        regco("rorigenoficial") = LanzarSQL_String("select ccolegiadooficial from colegiados where ccolegiado=" & fila.Item("CodColegiado"), "cn")
                        regco("Rcliente") = 0
                    Else
                        regco("rorigen") = 0
                        regco("rorigenoficial") = 0
                        regco("Rcliente") = fila.Item("FVCCliente")
                    End If
                    ' This check runs after the one above and sets the same three fields, so the
                    ' final values come from it: a nonzero FVCCliente gives a client with origin
                    ' 0; otherwise the member code and its official code are used.
                    If fila.Item("FVCCliente") <> 0 Then
                        regco("rorigen") = 0
                        regco("rorigenoficial") = 0
                        regco("Rcliente") = fila.Item("FVCCliente")
                    Else
                        regco("rorigen") = fila.Item("CodColegiado")
                        regco("rorigenoficial") = LanzarSQL_String("select ccolegiadooficial from colegiados where ccolegiado=" & fila.Item("CodColegiado"), "cn")
                        regco("Rcliente") = 0
                    End If

                    ' The concept is the sheet's NumFactCompleto, then the new number, then "/1",
                    ' so "A" and 101 give "A101/1".
                    regco("rconcepto1") = fila.Item("NumFactCompleto") & ultimaFactura & "/1"
                    ' A COBRO entry gets remittance 0, and any other origin type gets a null
                    ' remittance.
                    If fila.Item("Rtipoorigen") = "COBRO" Then
                        regco("rnumremesa") = 0
                    Else
                        regco("rnumremesa") = System.DBNull.Value
                    End If

                    regco("rcuentasalida") = (fila.Item("rcuentasalida"))
                    regco("rcuentacontablebanco") = (fila.Item("rcuentacontablebanco"))
                    regco("Rformapago") = fila.Item("FVCFormaPago")
                    regco("Rbanco") = fila.Item("Rbanco")
                    regco("Rremesaelectronica") = fila.Item("Rremesaelectronica")
                    regco("rpagado") = fila.Item("rpagado")
                    regco("rfechapago") = fila.Item("rfechapago")
                    regco("abono") = fila.Item("abono")

                    ' Each imported invoice gets exactly one due entry, numbered 1.
                    regco("Rnum_vencimiento") = "1"
                    regco("Rcobrocontabilizado") = 0
                    ' Saved at once, so the concept update below can find the row in the database.
                    dataadapter2.Update(miTABLAcobro, "TABLA1co")

                End If

                ' Each sheet row is saved as it is read, so rows stored before a later failure
                ' stay in the table.
                dataadapter1.Update(MitablaFACTURAS, "TABLA1")

                'buscamos el campo concepto para grabarlo en la tabla de cobros
                Dim concepto As String = ""
                ' The concept is taken from the stored line of this invoice whose importe is 0,
                ' after the save above has written that line.
                Dim SQL_Concepto As String = "select concepto from " & F_TablaFacturas & " where numfact=" & ultimaFactura & " and importe=0"
                concepto = LanzarSQL_String(SQL_Concepto, "cn")
                ' The text "NULL" is treated as no result, and then the concept from above is
                ' kept.
                If concepto <> "NULL" Then
                    ' The entry is found by line, invoice number and creation date, the same three
                    ' values set on it above, and "-" plus the concept is appended to its concept.
                    Using cmdConcepto As New SqlCommand("update remesas set rconcepto1=@concepto where rlinea=@linea and rclavefactura=@clave and rfechacreacion=@fecha", cn)
                        cmdConcepto.Parameters.AddWithValue("@concepto", fila.Item("NumFactCompleto") & ultimaFactura & "/1-" & concepto)
                        cmdConcepto.Parameters.AddWithValue("@linea", F_TablaFacturas)
                        cmdConcepto.Parameters.AddWithValue("@clave", ultimaFactura)
                        cmdConcepto.Parameters.AddWithValue("@fecha", G_FechaServidor_S)
                        cmdConcepto.ExecuteNonQuery()
                    End Using
                End If
            Next
            ' The import button is disabled only after every row went through without an
            ' exception.
            cmdImportarExcel.Enabled = False
            cmdImportarExcel.BackColor = G_colorBotonesDeshabilitado

            CAMPO = "TODOS INSERTADOS"
            ' Each message is put in front of the existing text, so the box finally reads from the
            ' top: blank line, dashes, end of process, last invoice.
            TXTMENSAJES.Text = "Ultima factura insertada: " & ultimaFactura & vbCrLf & TXTMENSAJES.Text

            TXTMENSAJES.Text = "fin del proceso. " & vbCrLf & TXTMENSAJES.Text
            TXTMENSAJES.Text = "----------------" & vbCrLf & TXTMENSAJES.Text
            TXTMENSAJES.Text = vbCrLf & TXTMENSAJES.Text
        Catch EX As Exception
            ' Any exception ends the whole loop. CAMPO names the last column being copied, or the
            ' previous one if the failure came later in that row.
            MsgBox("Incidencia-74" & vbCrLf & "En el campo: " & CAMPO)
            AlmacenarERROR("Incidencia-74" & vbCrLf & "En el campo: " & CAMPO, EX.Message, "ListadosFacturas - cmdImportarExcel_Click", False)

        End Try


    End Sub
    'Este es el botón de exportar a excel
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            'Permite abrir el excel en el equipo que tiene ofimática
            Dim archi1 As String
            ' An empty CSV holding only the header row is written as a template for filling the
            ' import sheet.
            archi1 = NuevoFicheroTemporal("csv")
            ' File number 3 is opened and closed here, so it must not be in use elsewhere at the
            ' same time.
            FileOpen(3, archi1, OpenMode.Output)
            PrintLine(3, "Factura;Cod.Colegiado;Cod.Cliente;Cod.Concepto;BASE;IVA;IRPF;Linea;Fact.Rectificada;ConceptoGeneral;FormaPago;ImporteCobro;Pagado;FechaCobro;Contrato")
            FileClose(3)
            ' The CSV opens in whatever program the system associates with that extension.
            Process.Start(archi1)
        Catch ex As Exception
            MsgBox("Tiene abierto un fichero con el mismo nombre, debe cerrarlo para continuar")
        End Try
    End Sub


    ''' <summary>
    ''' Despite its name, this filters txttotalvenci: digits, control keys such as backspace, and
    ''' separators such as space are accepted, and every other key, including minus and the decimal
    ''' point, is dropped.
    ''' </summary>
    Private Sub txtPruebaNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txttotalvenci.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsSeparator(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txttotalvenci_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txttotalvenci.TextChanged
        Dim conceptoPrevio As Object

        ' An empty box does nothing, which also stops the extra TextChanged raised when the code
        ' below clears the text.
        If txttotalvenci.Text <> "" Then
            lblMensajes.Visible = False
            If cboLineaFacturacion.Text = "" Then
                lblMensajes.Text = "Debe seleccionar una línea de facturación correcta"
                lblMensajes.Visible = True
                ' The count is cleared so the user has to type it again after choosing a billing
                ' line.
                txttotalvenci.Text = ""
                Exit Sub
            End If
            If lblTotalFactura.Text = "0" Then
                lblMensajes.Text = "El total de la factura no puede ser 0 €"
                lblMensajes.Visible = True
                txttotalvenci.Text = ""
                Exit Sub
            End If


            ' The due dates are only built while the count box is shown.
            If txttotalvenci.Visible = True Then
                'hay que hacer el total de vencimientos y prorratear
                'hay que preguntar si ya tenía añadida la línea como vencimiento
                Dim conteo As Integer = Formapago.Items.Count
                ' The payment-method and bank lists are filled only the first time, while
                ' Formapago is still empty, so later changes to the count reuse them.
                If conteo <= 0 Then
                    gridvencimientos.Columns.Item("Fecha").DefaultCellStyle.Format = "d"

                    gridvencimientos.Visible = True

                    ' Credit notes are not offered direct debit as a payment method.
                    If priv_Abono = True Then
                        'no incluimos el recibo
                    Else
                        Formapago.Items.Add("Cargo Cuenta Bancaria")
                    End If

                    Formapago.Items.Add("Transferencia")
                    Formapago.Items.Add("Paypal")
                    Formapago.Items.Add("TPV Virtual")
                    Formapago.Items.Add("TPV Físico")
                    Formapago.Items.Add("Caja")
                    Formapago.Items.Add("Talón")

                    ' Each province prefix adds its own extra payment methods to the common ones.
                    If G_ProvinciaColegio_Prefijo = "GR" Then Formapago.Items.Add("Saldo Histórico") Else Formapago.Items.Add("XCuenta Personal")
                    If G_ProvinciaColegio_Prefijo = "AL" Then
                        Formapago.Items.Add("Compensación BRARATO")
                        Formapago.Items.Add("Compensación FUNDACIÓN")
                        Formapago.Items.Add("Compensación COLEGIO")
                    End If
                    If G_ProvinciaColegio_Prefijo = "TE" Then
                        Formapago.Items.Add("Caja La Palma")
                    End If
                    If G_ProvinciaColegio_Prefijo = "AS" Then
                        Formapago.Items.Add("Caja Gijón")
                    End If

                    ' "-" is the first bank entry, matching the "-" that each generated due row
                    ' puts in its bank column.
                    Bancos.Items.Add("-")

                    'ahora vamos a rellenar los bancos
                    Dim colBancos As New SqlCommand("Select gbbanco from bancos order by gbbanco", cn)
                    Dim tabla As New DataTable
                    Try
                        tabla.Load(colBancos.ExecuteReader())
                        For Each fila As DataRow In tabla.Rows
                            If Not IsDBNull(fila("gbbanco")) Then
                                Bancos.Items.Add(fila("gbbanco"))
                            End If
                        Next
                        tabla = Nothing
                        colBancos = Nothing
                    Catch ex As Exception
                        AlmacenarERROR("Incidencia-M1", ex.Message, "econ_NuevaFactura_ComboBancos", False)

                    End Try

                End If


                Dim num_vencimientos As Integer
                ' Text that is not an integer stops here and leaves the grid as it was.
                If Not Integer.TryParse(txttotalvenci.Text, num_vencimientos) Then Exit Sub
                Dim cont As Object

                Dim importevencimiento As Double
                Dim acumulado As Double = 0
                ' The grid is rebuilt from scratch on every change of the count.
                gridvencimientos.Rows.Clear()
                ' The absolute value is split, so a negative credit-note total still gives
                ' positive amounts. For example, 100 in 3 gives 33.33 each.
                importevencimiento = Math.Abs(CDbl(FormatNumber(lblTotalFactura.Text, 2)) / num_vencimientos)
                importevencimiento = FormatNumber(importevencimiento, 2)
                ' Due dates are one month apart from the server date: row k falls k-1 months
                ' later.
                Dim elmes As Date = G_FechaServidor_S

                ' Only count-1 rows are added here, and the last row is built from the remainder
                ' below. When the loop ends, cont equals num_vencimientos, or 1 when the count is
                ' 1.
                For cont = 1 To num_vencimientos - 1
                    acumulado = acumulado + importevencimiento
                    If priv_Abono = True Then
                        conceptoPrevio = cont & "-" & txtConceptoGeneral.Text
                        If datagrid_busqueda.Rows.Count > 0 Then
                            For Indice = 0 To datagrid_busqueda.Rows.Count - 1
                                conceptoPrevio = conceptoPrevio & "-" & datagrid_busqueda.Rows(Indice).Cells("Concepto").Value
                            Next
                            ' The concept is the row number, the general concept and each line's
                            ' concept joined with "-", cut to 140 characters.
                            conceptoPrevio = Mid(conceptoPrevio, 1, 140)
                        End If

                        ' Credit notes default to transfer; other invoices default to direct
                        ' debit.
                        gridvencimientos.Rows.Add(elmes.AddMonths(cont - 1), conceptoPrevio, Format(importevencimiento, "##,##0.00"), "Transferencia", "-")
                    Else
                        conceptoPrevio = cont & "-" & txtConceptoGeneral.Text
                        If datagrid_busqueda.Rows.Count > 0 Then
                            For Indice = 0 To datagrid_busqueda.Rows.Count - 1
                                conceptoPrevio = conceptoPrevio & "-" & datagrid_busqueda.Rows(Indice).Cells("Concepto").Value
                            Next
                            conceptoPrevio = Mid(conceptoPrevio, 1, 140)
                        End If

                        gridvencimientos.Rows.Add(elmes.AddMonths(cont - 1), conceptoPrevio, Format(importevencimiento, "##,##0.00"), "Cargo Cuenta Bancaria", "-")
                    End If

                Next
                'Si la división no fue exacta hay que volver a meter la diferencia
                Dim totalcontrolado = CDbl(FormatNumber(lblTotalFactura.Text, 2))
                totalcontrolado = Math.Abs(totalcontrolado)
                acumulado = FormatNumber(acumulado, 2)
                ' The last row takes what is left, so rounding is absorbed there: 100 in 3 gives
                ' 33.33, 33.33 and 33.34, and a count of 1 gives a single row with the whole
                ' total.
                totalcontrolado = totalcontrolado - acumulado
                totalcontrolado = FormatNumber(totalcontrolado, 2)
                ' When nothing is left, no last row is added: 0.02 in 3 gives 0.01 each, two rows
                ' add up to 0.02, and the grid ends with only two rows.
                If totalcontrolado > 0 Then
                    If priv_Abono = True Then
                        conceptoPrevio = cont & "-" & txtConceptoGeneral.Text
                        If datagrid_busqueda.Rows.Count > 0 Then
                            For Indice = 0 To datagrid_busqueda.Rows.Count - 1
                                conceptoPrevio = conceptoPrevio & "-" & datagrid_busqueda.Rows(Indice).Cells("Concepto").Value
                            Next
                            conceptoPrevio = Mid(conceptoPrevio, 1, 140)
                        End If

                        gridvencimientos.Rows.Add(elmes.AddMonths(cont - 1), conceptoPrevio, Format(totalcontrolado, "##,##0.00"), "Transferencia", "-")
                    Else
                        conceptoPrevio = cont & "-" & txtConceptoGeneral.Text
                        If datagrid_busqueda.Rows.Count > 0 Then
                            For Indice = 0 To datagrid_busqueda.Rows.Count - 1
                                conceptoPrevio = conceptoPrevio & "-" & datagrid_busqueda.Rows(Indice).Cells("Concepto").Value
                            Next
                            conceptoPrevio = Mid(conceptoPrevio, 1, 140)
                        End If

                        gridvencimientos.Rows.Add(elmes.AddMonths(cont - 1), conceptoPrevio, Format(totalcontrolado, "##,##0.00"), "Cargo Cuenta Bancaria", "-")
                    End If

                End If
            End If
        End If
    End Sub


End Class

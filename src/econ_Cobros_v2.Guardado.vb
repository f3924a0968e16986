' Saves the payment rows shown in gridcobros into the Remesas table and stamps the invoice with
' its payment method. The save handler first checks that every Transferencia row has a bank. It
' then writes the first row's method and bank into the invoice table. Each grid row is then either
' inserted as a new Remesas record (empty first cell) or reloaded by its key and updated. Both
' handlers rely on shared form state: the connection cn, F_Tabla_Factura, F_Factura_Numero,
' f_abono, the receiver fields and G_Nivel_Contabilidad. The click handler unlocks the return and
' accounting cells of rows marked in column 9, so those edits can reach the update path of the
' save.
Imports System.Data.SqlClient
Partial Public Class econ_Cobros_v2
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

#Region "Botones Factura"

    ''' <summary>
    ''' Each grid row is committed by its own adapter Update, so if an exception stops the loop,
    ''' rows already processed stay saved while the Catch shows the error label and logs the
    ''' message.
    ''' </summary>
    Private Sub btn_guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_guardar.Click

        ' The cursor is restored after the Try block, so it is reset both on success and after a
        ' caught error.
        Me.Cursor = Cursors.WaitCursor

        '
        '   CONTROLAR LA NO ENTRADA DE DATOS ERRONEOS
        '   -- banco vacio en una forma de pago transferencia
        '
        Try

            Dim validado As Boolean = True

            ' Stops at the first Transferencia row whose bank cell is "-". The label then ends up
            ' showing the text set in the Else branch near the end, which replaces the one set
            ' here.
            For Each Row As DataGridViewRow In gridcobros.Rows
                Dim fp As Object = Row.Cells(4).Value
                ' "-" in the bank column counts as no bank selected. With And rather than AndAlso,
                ' both comparisons are always evaluated.
                If Row.Cells(3).Value = "Transferencia" And fp = "-" Then
                    Dim texterr As String = "Falta seleccionar banco"
                    lblMensajes.Text = texterr
                    lblMensajes.Visible = True

                    validado = False
                    Exit For
                End If
            Next

            If validado Then

                ' Comprobamos si hay que actualizar la forma de pago de la factura.
                ' La actualizamos siempre con el COGER(0) para que sea la ultima que se ha puesto en el grid superior
                If gridcobros.Rows.Count > 0 Then
                    ' Tables whose name contains PROPIETARIO keep the method in FVPFORMAPAGO,
                    ' keyed by FVPCLAVE; the others use FVCFORMAPAGO, keyed by NUMFACT. The stored
                    ' text is cell 3 and cell 4 joined by a space, for example "Transferencia X",
                    ' with single quotes doubled for the SQL literal.
                    If F_Tabla_Factura.Contains("PROPIETARIO") Then
                        ' A LanzarSQL result above 0 counts as success. Only failure is reported,
                        ' and the save goes on either way.
                        If LanzarSQL("UPDATE " & F_Tabla_Factura & " SET FVPFORMAPAGO='" & Replace(gridcobros.Rows(0).Cells(3).Value & " " & gridcobros.Rows(0).Cells(4).Value, "'", "''") & "' WHERE  FVPCLAVE=" & F_Factura_Numero, "cn") > 0 Then
                        Else
                            MsgBox("No se grabó correctamente la acción")
                        End If
                    Else
                        If LanzarSQL("UPDATE " & F_Tabla_Factura & " SET FVCFORMAPAGO='" & Replace(gridcobros.Rows(0).Cells(3).Value & " " & gridcobros.Rows(0).Cells(4).Value, "'", "''") & "' WHERE  NUMFACT=" & F_Factura_Numero, "cn") > 0 Then
                        Else
                            MsgBox("No se grabó correctamente la acción")
                        End If

                    End If
                End If

                '
                ' comprobamos si el grid inferior es nuevo o viejo para actualizar o insertar
                '
                Dim contador_vencimiento As Integer = 1
                ' The counter starts at 1 and rises once per non-historic new row and once per
                ' existing row. With rows [existing, new, new], the two new rows get
                ' Rnum_vencimiento 2 and 3.
                For Each Row As DataGridViewRow In gridcobros.Rows

                    ' An empty key cell marks a row not yet stored. The cell value must not be
                    ' Nothing, since ToString is called on it.
                    If Row.Cells(0).Value.ToString = "" Then ' ES NUEVA

                        'Paso 01,Guardamos la remesa
                        Dim dsDatos As New DataSet
                        ' Fill loads every Remesas row, but only the row added below changes
                        ' state, so Update inserts just that one. SqlCommandBuilder derives the
                        ' INSERT from this column list.
                        Dim strSQL = "Select [Rclavefactura],Rlinea,Rformapago, Rbanco, RTipoOrigen, rnumremesa, ROrigen, ROrigenOficial, RFechaCreacion, Rpagado, RRemesaelectronica, RdevolucionPendiente, Rfechapago, Rnum_vencimiento, RImporte, Rconcepto1, Rcobrocontabilizado, Rfechacobrocontabilizado,Rcliente,RCuentaSalida, anulado,abono from Remesas"
                        Dim dataadapter = New SqlDataAdapter(strSQL, cn)
                        Dim newRow As DataRow
                        dataadapter.Fill(dsDatos, "NUEVOCOBRO")
                        Dim scb = New SqlCommandBuilder(dataadapter)
                        dataadapter.InsertCommand = scb.GetInsertCommand()


                        ' Saldo Histórico rows get no new Remesas record and do not advance the
                        ' due-date counter.
                        If Row.Cells(3).Value <> "Saldo Histórico" Then
                            newRow = dsDatos.Tables("NUEVOCOBRO").Rows.Add()

                            newRow("RclaveFactura") = F_Factura_Numero
                            newRow("Rlinea") = F_Tabla_Factura

                            ' Direct-debit rows take their creation date from cell 6 and are
                            ' stored unpaid, flagged for electronic remittance, with remittance
                            ' number 0. They also reset the invoice's PAGADO to 0 by NUMFACT.
                            If Row.Cells(3).Value = "Cargo Cuenta Bancaria" Then
                                newRow("RFechaCreacion") = Row.Cells(6).Value
                                newRow("Rformapago") = Row.Cells(3).Value

                                newRow("RPagado") = 0
                                If LanzarSQL("UPDATE " & F_Tabla_Factura & " SET PAGADO=0 WHERE  NUMFACT=" & F_Factura_Numero, "cn") > 0 Then
                                Else
                                    MsgBox("No se grabó correctamente la acción")
                                End If

                                newRow("RTipoOrigen") = "COBRO"
                                newRow("RRemesaelectronica") = 1
                                newRow("abono") = 0
                                newRow("rnumremesa") = 0
                            Else
                                newRow("RTipoOrigen") = "COBRO2"
                                newRow("rnumremesa") = DBNull.Value
                                newRow("RFechaCreacion") = G_FechaServidor_S
                            End If


                            ' Transfers take the paid flag from checkbox cell 7 and the bank from
                            ' cell 4. Cell 8 sets the payment date only when it is non-empty, and
                            ' f_abono sets abono.
                            If Row.Cells(3).Value = "Transferencia" Then
                                newRow("Rformapago") = Row.Cells(3).Value

                                Dim activo As Object = Row.Cells(7).Value
                                ' activo is converted to Boolean by late binding, so a DBNull in
                                ' cell 7 throws and lands in the Catch.
                                If activo Then
                                    newRow("RPagado") = 1
                                Else
                                    newRow("RPagado") = 0
                                End If
                                newRow("RBanco") = Row.Cells(4).Value

                                ' For credit notes, the invoice row is flagged remesaelectronica=1
                                ' while this Remesas record gets 0. The update's result is not
                                ' acted on.
                                If f_abono Then
                                    If LanzarSQL("update " & F_Tabla_Factura & " set remesaelectronica=1 where numfact=" & F_Factura_Numero, "cn") > 0 Then
                                    End If
                                End If
                                newRow("RRemesaelectronica") = 0 ' Poniendo un 1 aqui hara que se elimine de la tabla de remesas electronicas cuando salga de caja
                                If Row.Cells(8).Value.ToString <> "" Then
                                    newRow("RFechapago") = Row.Cells(8).Value
                                End If
                                If f_abono Then
                                    newRow("abono") = 1
                                Else
                                    newRow("abono") = 0
                                End If
                            End If


                            ' The remaining methods are handled like transfers, except that no
                            ' bank is written.
                            If Row.Cells(3).Value <> "Cargo Cuenta Bancaria" And Row.Cells(3).Value <> "Transferencia" Then
                                newRow("Rformapago") = Row.Cells(3).Value

                                Dim nuevocbox As Object = Row.Cells(7).Value
                                If nuevocbox Then
                                    newRow("RPagado") = 1
                                Else
                                    newRow("RPagado") = 0
                                End If

                                newRow("RRemesaelectronica") = 0

                                If Row.Cells(8).Value.ToString <> "" Then
                                    newRow("RFechapago") = Row.Cells(8).Value
                                End If
                                If f_abono Then
                                    newRow("abono") = 1
                                Else
                                    newRow("abono") = 0
                                End If
                            End If

                            ' A colegiado receiver fills ROrigen and looks up its
                            ' ccolegiadooficial. A nonzero client in the next block overrides this
                            ' and zeroes both origin fields, so the client wins when both are set.
                            If F_RECEPTOR_Colegiado <> 0 Then

                                newRow("ROrigen") = F_RECEPTOR_Colegiado
                                newRow("ROrigenOficial") = LanzarSQL_String("select ccolegiadooficial from colegiados where ccolegiado=" & F_RECEPTOR_Colegiado & "", "cn")
                                newRow("Rcliente") = 0
                            Else
                                newRow("ROrigen") = 0
                                newRow("ROrigenOficial") = 0
                            End If


                            If F_RECEPTOR_Cliente <> 0 Then
                                newRow("Rcliente") = F_RECEPTOR_Cliente
                                newRow("ROrigen") = 0
                                newRow("ROrigenOficial") = 0
                            Else
                                newRow("Rcliente") = 0
                            End If

                            ' Maps the invoice table's empresa, case-insensitively, to an outgoing
                            ' account. Any other value leaves RCuentaSalida unassigned in this
                            ' row.
                            Dim empresa As String = LanzarSQL_String("select empresa from _adm_facturaciontablas where tablafacturasreal='" & F_Tabla_Factura & "'", "cn")
                            Select Case UCase(empresa)
                                Case "COAAT" : newRow("RCuentaSalida") = "COLEGIO1"
                                Case "AGENCIA" : newRow("RCuentaSalida") = "COLEGIO2"
                                Case "FUNDACION" : newRow("RCuentaSalida") = "COLEGIO3"
                            End Select


                            newRow("Rnum_vencimiento") = contador_vencimiento
                            ' The amount is stored positive, so -120.50 in cell 5 is saved as
                            ' 120.50. Multiplying by 1 turns the cell's Object value into a number
                            ' before Abs.
                            newRow("Rimporte") = Math.Abs((Row.Cells(5).Value) * (1))
                            newRow("Rcobrocontabilizado") = 0
                            newRow("Rconcepto1") = Row.Cells(13).Value
                            newRow("anulado") = 0
                            newRow("RdevolucionPendiente") = Row.Cells(11).Value
                            contador_vencimiento = contador_vencimiento + 1

                        Else
                            If newRow IsNot Nothing Then
                                newRow("RFechaCreacion") = Row.Cells(6).Value
                            End If
                        End If
                        ' The insert is sent right away, before the next grid row is read.
                        dataadapter.Update(dsDatos, "NUEVOCOBRO")
                    Else ' MODIFICO 


                        ' Leo el DATASET de la tabla del grid y lo lleno con los datos
                        Dim dsDatos As New DataSet
                        ' Reloads just the stored record by its key, passed as a parameter. If no
                        ' record matches, Rows(0) throws and the outer Catch handles it.
                        Dim strSQL = "select * from remesas where rclave=@rclave"
                        Dim dataadapter = New SqlDataAdapter(strSQL, cn)
                        dataadapter.SelectCommand.Parameters.AddWithValue("@rclave", Row.Cells(0).Value)
                        dataadapter.Fill(dsDatos, "NUEVOCOBRO")
                        Dim scb = New SqlCommandBuilder(dataadapter)
                        dataadapter.InsertCommand = scb.GetInsertCommand
                        ' SqlCommandBuilder needs key information from select * to build this
                        ' UPDATE. It is only generated once the select has been filled.
                        dataadapter.UpdateCommand = scb.GetUpdateCommand
                        Dim newRow As DataRow
                        newRow = dsDatos.Tables("NUEVOCOBRO").Rows(0)

                        ' Direct-debit updates also carry the return-pending flag, rpendiente from
                        ' cell 16, and the return date from cell 12, stored as null when the cell
                        ' is empty or DBNull.
                        If Row.Cells(3).Value = "Cargo Cuenta Bancaria" Then
                            newRow("Rformapago") = Row.Cells(3).Value
                            newRow("RTipoOrigen") = "COBRO"
                            newRow("RRemesaelectronica") = 1
                            newRow("abono") = 0

                            newRow("RFechaCreacion") = Row.Cells(6).Value
                            newRow("RdevolucionPendiente") = Row.Cells(11).Value
                            newRow("rpendiente") = Row.Cells(16).Value

                            ' Fechadevolucion de la devolucion pendiente
                            If IsDBNull(Row.Cells(12).Value) Or Row.Cells(12).Value Is Nothing Then
                                newRow("rfechadevolucion") = DBNull.Value
                            Else
                                newRow("rfechadevolucion") = Row.Cells(12).Value
                            End If

                            ' When cell 14 is 0, the charge is detached from any remittance:
                            ' number 0, unpaid, payment date cleared.
                            If Row.Cells(14).Value = 0 Then
                                newRow("rnumremesa") = 0
                                newRow("RPagado") = 0
                                newRow("Rfechapago") = DBNull.Value
                            End If
                        Else
                            newRow("RdevolucionPendiente") = Row.Cells(11).Value
                            ' Credit-note transfers get origin TRANSFERENCIA; all other non-debit
                            ' rows get COBRO2. The creation date is reset to the server date on
                            ' every save.
                            If Row.Cells(3).Value = "Transferencia" And f_abono Then
                                newRow("RTipoOrigen") = "TRANSFERENCIA" ' he añadido esto para que los abonos de transferencia salgan con este tipo de origen
                            Else
                                newRow("RTipoOrigen") = "COBRO2"
                            End If
                            newRow("RFechaCreacion") = G_FechaServidor_S
                            newRow("rnumremesa") = DBNull.Value
                        End If

                        ' Same transfer rules as on the insert path, applied to the stored row.
                        If Row.Cells(3).Value = "Transferencia" Then
                            newRow("Rformapago") = Row.Cells(3).Value

                            Dim activo As Object = Row.Cells(7).Value
                            If activo Then
                                newRow("RPagado") = 1
                            Else
                                newRow("RPagado") = 0
                            End If

                            If f_abono Then
                                newRow("abono") = 1
                            Else
                                newRow("abono") = 0
                            End If


                            newRow("RRemesaelectronica") = 0
                            If Row.Cells(8).Value.ToString <> "" Then
                                newRow("RFechapago") = Row.Cells(8).Value
                            End If
                            newRow("RBanco") = Row.Cells(4).Value

                        End If
                        If Row.Cells(3).Value <> "Cargo Cuenta Bancaria" And Row.Cells(3).Value <> "Transferencia" Then

                            newRow("Rformapago") = Row.Cells(3).Value

                            Dim activo As Object = Row.Cells(7).Value
                            If activo Then
                                newRow("RPagado") = 1
                            Else
                                newRow("RPagado") = 0
                            End If

                            If f_abono Then
                                newRow("abono") = 1
                            Else
                                newRow("abono") = 0
                            End If


                            newRow("RRemesaelectronica") = 0
                            If Row.Cells(8).Value.ToString <> "" Then
                                newRow("RFechapago") = Row.Cells(8).Value
                            End If

                        End If
                        ' Same empresa mapping as for new rows; an unmatched value keeps the
                        ' stored RCuentaSalida.
                        Dim empresa As String = LanzarSQL_String("select empresa from _adm_facturaciontablas where tablafacturasreal='" & F_Tabla_Factura & "'", "cn")
                        Select Case UCase(empresa)
                            Case "COAAT" : newRow("RCuentaSalida") = "COLEGIO1"
                            Case "AGENCIA" : newRow("RCuentaSalida") = "COLEGIO2"
                            Case "FUNDACION" : newRow("RCuentaSalida") = "COLEGIO3"
                        End Select

                        ' Unlike the insert path, no Abs is applied, so a negative amount keeps
                        ' its sign here.
                        newRow("Rimporte") = Row.Cells(5).Value
                        newRow("Rconcepto1") = Row.Cells(13).Value

                        ' A DBNull in the cancelled cell counts as not cancelled; any other value
                        ' goes through Boolean conversion.
                        Dim anul As Object = Row.Cells(15).Value
                        If Not IsDBNull(anul) Then
                            If anul Then
                                newRow("Anulado") = 1
                            Else
                                newRow("Anulado") = 0
                            End If
                        Else
                            newRow("Anulado") = 0
                        End If


                        ' Accounting fields are only written at accounting level; otherwise the
                        ' stored values stay as they were.
                        If G_Nivel_Contabilidad Then
                            Dim conta As Object = Row.Cells(9).Value
                            If Not IsDBNull(conta) Then
                                If conta Then
                                    newRow("rcobrocontabilizado") = 1
                                Else
                                    newRow("rcobrocontabilizado") = 0
                                End If
                            Else
                                newRow("rcobrocontabilizado") = 0
                            End If


                            ' An empty accounting date is written as null rather than left
                            ' unchanged.
                            If IsDBNull(Row.Cells(10).Value) Or Row.Cells(10).Value Is Nothing Then
                                newRow("rfechacobrocontabilizado") = DBNull.Value
                            Else
                                newRow("rfechacobrocontabilizado") = Row.Cells(10).Value
                            End If
                        End If

                        ' On this path the counter is not written; it only shifts the numbers
                        ' given to later new rows.
                        contador_vencimiento = contador_vencimiento + 1

                        dataadapter.Update(dsDatos, "NUEVOCOBRO")
                    End If

                Next

                lblMensajes.Text = "Cobro/s guardado/s correctamente"
                lblMensajes.Visible = True
                ' After a full successful pass the button is disabled. A failure caught below
                ' leaves it enabled.
                btn_guardar.Enabled = False
                lbltotalvenci.Visible = False
                txttotalvenci.Visible = False
            Else

                lblMensajes.Text = "Debe seleccionar un banco"
                lblMensajes.Visible = True

            End If

        Catch ex As Exception

            lblMensajes.Text = "Error al guardar cobro/s"
            lblMensajes.Visible = True

            AlmacenarERROR("Incidencia-5-3", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "fclientes.Almacenar", False)

        End Try

        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "Uso del grid con cobros igual que las facturas heladas pero metiendolo en remesas"


    ''' <summary>
    ''' Unlocks cells 9 to 12 of the current row when its column 9 is true and one of those columns
    ''' is clicked. Cells 9 and 10 are unlocked only at accounting level, and nothing here makes
    ''' them read-only again.
    ''' </summary>
    Private Sub gridcobros_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridcobros.CellClick
        Try

            If gridcobros.RowCount > 0 Then
                ' The row comes from CurrentRow, not from e.RowIndex.
                Dim linea As Integer = gridcobros.CurrentRow.Index

                Dim IndexCelda As Object = gridcobros.Rows(linea).Cells(9).Value
                ' Late-bound Boolean test; a DBNull in cell 9 throws and is logged below as
                ' Incidencia-324.
                If IndexCelda Then


                    If e.ColumnIndex = 11 Or e.ColumnIndex = 12 Or e.ColumnIndex = 10 Or e.ColumnIndex = 9 Then
                        gridcobros.Rows(linea).Cells(11).ReadOnly = False    ' RDEVOLUCIONPENDIENTE
                        gridcobros.Rows(linea).Cells(12).ReadOnly = False    ' RFECHADEVOLUCION


                        If G_Nivel_Contabilidad Then
                            gridcobros.Rows(linea).Cells(10).ReadOnly = False    ' RFECHACOBROCONTABILIZADO
                            gridcobros.Rows(linea).Cells(9).ReadOnly = False    ' RCOBROCONTABILIZADO
                        End If

                    Else
                    End If
                End If
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-324", "clic en cobros estando vacios " & ex.Message, "COBROS", False)

        End Try

    End Sub
#End Region


End Class

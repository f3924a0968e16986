' Five menu handlers, each moving one group of returned receipts back to pending collection in the
' Remesas table. The handlers differ only in the substring that RLINEA must contain. Each one
' loads the matching receipts into a DataSet and then works through each row. It inserts a new
' receipt built from the row's values and marks the original cancelled, with no return pending and
' not pending. The in-memory edits are written back through the adapter, the shared transRemesa is
' committed, and the number moved is reported.
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles returned receipts whose RLINEA contains MUSAATPP.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Dim ds As New DataSet
        ' Picks only returned receipts that are still live: RDevolucionPendiente = 1, anulado null
        ' or 0, origin COBRO and exit account COLEGIO2. Because each processed original gets
        ' anulado = 1, it falls outside this filter on every later run.
        Dim sql = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  Like '%MUSAATPP%'"
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.Fill(ds, "ACTUALIZO")
        ' The builder derives the UPDATE from this single-table SELECT, and da.Update below needs
        ' that command. It can only do so if the selected columns include a key.
        Dim cb As New SqlClient.SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand
        da.UpdateCommand = cb.GetUpdateCommand

        Dim cont = 0
        ' The transaction is started from the adapter before any row is touched, so the per-row
        ' inserts and the final Update run after it exists. The Using block disposes transRemesa
        ' on exit, including when an exception skips Commit.
        IniciarTransRemesa(da)
        Using transRemesa
        For Each row As DataRow In ds.Tables("ACTUALIZO").Rows
            'remesamos el recibo anulado al cliente
            row("anulado") = 1
            ' Together with anulado = 1, these are the only edits made to the original. They are
            ' kept only in the DataSet until da.Update runs.
            row("rdevolucionpendiente") = 0
            row("RPENDIENTE") = 0

            ' Counts the row; a failed insert takes it back off below.
            cont += 1
            ' The statement is built as text. Single quotes in text fields are doubled, so D'Or
            ' becomes D''Or. Commas in the amount become dots, so 12,50 is written as 12.50. The
            ' vencimiento number is 1 when the original has none and otherwise the original plus
            ' one, so 2 becomes 3. The concept gets "-bis" appended, and the new row is written as
            ' not cancelled and unpaid. A negative return value is taken as a failed insert.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & row("rclavefactura") & ",'COBRO'," & row("rorigen") & ",'" & Replace(row("rorigenoficial").ToString(), "'", "''") & "','" & G_FechaServidor_S & "'," & Replace(row("rimporte"), ",", ".") & ",'" & Replace(row("rconcepto1").ToString(), "'", "''") & "-bis'," & row("rcliente") & ",0,'" & Replace(row("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(row("rnum_vencimiento")), 1, row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                ' Undoing the three edits leaves the row unchanged, so da.Update writes nothing
                ' for it. The original stays returned and pending, and a later run selects it
                ' again.
                row.RejectChanges()
                cont -= 1
            End If
        Next row
        ' The new receipts inserted one by one above and this update of the originals are
        ' committed together, so a failure in either leaves neither and running again starts over.
        da.Update(ds, "ACTUALIZO")
            ' Commit is reached only after Update has returned without throwing.
            transRemesa.Commit()
        End Using
        ' This stays zero when no returned receipt was moved.
        If cont > 0 Then
            ' cont is the number of originals whose insert did not report failure.
            MsgBox("Se pasarón " & cont & " recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the MUSAATPP handler, but for receipts whose RLINEA contains RECIBOS_AGENCIA.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Dim ds As New DataSet
        ' This differs from the other handlers only in the LIKE pattern. A row whose RLINEA
        ' matches more than one pattern is picked up by whichever handler runs first, and then no
        ' other handler selects it.
        Dim sql = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  Like '%RECIBOS_AGENCIA%'"
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.Fill(ds, "ACTUALIZO")
        Dim cb As New SqlClient.SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand
        da.UpdateCommand = cb.GetUpdateCommand

        Dim cont = 0
        IniciarTransRemesa(da)
        Using transRemesa
        For Each row As DataRow In ds.Tables("ACTUALIZO").Rows
            'remesamos el recibo anulado al cliente
            row("anulado") = 1
            row("rdevolucionpendiente") = 0
            row("RPENDIENTE") = 0

            cont += 1
            ' The new receipt carries the original's RLINEA, so it keeps the same substring as the
            ' original.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & row("rclavefactura") & ",'COBRO'," & row("rorigen") & ",'" & Replace(row("rorigenoficial").ToString(), "'", "''") & "','" & G_FechaServidor_S & "'," & Replace(row("rimporte"), ",", ".") & ",'" & Replace(row("rconcepto1").ToString(), "'", "''") & "-bis'," & row("rcliente") & ",0,'" & Replace(row("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(row("rnum_vencimiento")), 1, row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                row.RejectChanges()
                cont -= 1
            End If
        Next row
        ' Only rows whose edits survived the loop are sent as updates, because rejected rows are
        ' back to unchanged.
        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If cont > 0 Then
            MsgBox("Se pasarón " & cont & " recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        End If

    End Sub

    ''' <summary>
    ''' Same flow for receipts whose RLINEA contains MUSAATAS.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click

        Dim ds As New DataSet
        Dim sql = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA Like '%MUSAATAS%'"
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.Fill(ds, "ACTUALIZO")
        Dim cb As New SqlClient.SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand
        da.UpdateCommand = cb.GetUpdateCommand

        Dim cont = 0
        ' The transaction must exist before the loop, because the inserts inside it run row by row
        ' against the database while the updates wait until the end.
        IniciarTransRemesa(da)
        Using transRemesa
        For Each row As DataRow In ds.Tables("ACTUALIZO").Rows
            'remesamos el recibo anulado al cliente
            row("anulado") = 1
            row("rdevolucionpendiente") = 0
            row("RPENDIENTE") = 0

            cont += 1
            ' With no matching rows the loop does nothing, and cont stays 0.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & row("rclavefactura") & ",'COBRO'," & row("rorigen") & ",'" & Replace(row("rorigenoficial").ToString(), "'", "''") & "','" & G_FechaServidor_S & "'," & Replace(row("rimporte"), ",", ".") & ",'" & Replace(row("rconcepto1").ToString(), "'", "''") & "-bis'," & row("rcliente") & ",0,'" & Replace(row("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(row("rnum_vencimiento")), 1, row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                row.RejectChanges()
                cont -= 1
            End If
        Next row
        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If cont > 0 Then
            MsgBox("Se pasarón " & cont & " recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        End If

    End Sub

    ''' <summary>
    ''' Same flow for receipts whose RLINEA contains MUSAATEE.
    ''' </summary>
    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        Dim ds As New DataSet
        Dim sql = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  Like '%MUSAATEE%'"
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.Fill(ds, "ACTUALIZO")
        Dim cb As New SqlClient.SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand
        da.UpdateCommand = cb.GetUpdateCommand

        Dim cont = 0
        IniciarTransRemesa(da)
        Using transRemesa
        For Each row As DataRow In ds.Tables("ACTUALIZO").Rows
            'remesamos el recibo anulado al cliente
            row("anulado") = 1
            row("rdevolucionpendiente") = 0
            row("RPENDIENTE") = 0

            cont += 1
            ' The creation date comes from G_FechaServidor_S for every inserted row, so all
            ' receipts moved in one run share the same value.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & row("rclavefactura") & ",'COBRO'," & row("rorigen") & ",'" & Replace(row("rorigenoficial").ToString(), "'", "''") & "','" & G_FechaServidor_S & "'," & Replace(row("rimporte"), ",", ".") & ",'" & Replace(row("rconcepto1").ToString(), "'", "''") & "-bis'," & row("rcliente") & ",0,'" & Replace(row("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(row("rnum_vencimiento")), 1, row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                row.RejectChanges()
                cont -= 1
            End If
        Next row
        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If cont > 0 Then
            MsgBox("Se pasarón " & cont & " recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Same flow for receipts whose RLINEA contains MUSAATZZ.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        Dim ds As New DataSet
        Dim sql = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  Like '%MUSAATZZ%'"
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.Fill(ds, "ACTUALIZO")
        Dim cb As New SqlClient.SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand
        da.UpdateCommand = cb.GetUpdateCommand

        Dim cont = 0
        IniciarTransRemesa(da)
        Using transRemesa
        For Each row As DataRow In ds.Tables("ACTUALIZO").Rows
            'remesamos el recibo anulado al cliente
            row("anulado") = 1
            row("rdevolucionpendiente") = 0
            row("RPENDIENTE") = 0

            cont += 1
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & row("rclavefactura") & ",'COBRO'," & row("rorigen") & ",'" & Replace(row("rorigenoficial").ToString(), "'", "''") & "','" & G_FechaServidor_S & "'," & Replace(row("rimporte"), ",", ".") & ",'" & Replace(row("rconcepto1").ToString(), "'", "''") & "-bis'," & row("rcliente") & ",0,'" & Replace(row("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(row("rnum_vencimiento")), 1, row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                ' Rejecting here restores the original values of anulado, rdevolucionpendiente and
                ' RPENDIENTE that were set just above.
                row.RejectChanges()
                cont -= 1
            End If
        Next row
        ' If this Update throws, Commit below is skipped, and the exception leaves the handler
        ' before any message is shown.
        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        ' For example, with three rows selected and one insert failing, cont ends at 2 and the
        ' message reports two receipts.
        If cont > 0 Then
            MsgBox("Se pasarón " & cont & " recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", vbInformation, "Remesa")
        End If

    End Sub

End Class

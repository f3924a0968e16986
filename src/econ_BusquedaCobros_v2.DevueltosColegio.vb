' Six menu handlers return bounced collection receipts to the pending-to-remit state. Each one
' selects Remesas rows that are marked returned-pending, are not voided, have origin COBRO, a
' fixed output account and a fixed fragment inside RLINEA. For each row it voids the original in
' memory and inserts a follow-up copy through EjecutarInsercionRemesa. All six use the same order:
' fill, build commands, IniciarTransRemesa with the adapter, per-row changes and inserts, one
' DACT.Update, then transRemesa.Commit. The handlers differ only in the RLINEA pattern and the
' account, and the insert writes that same account back into rcuentasalida.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Drawing2D.Matrix
Imports System
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Web

Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles rows on account COLEGIO1 whose RLINEA contains FACTVARIOSCUOTA. The LIKE pattern
    ''' uses % on both sides, so the fragment can appear anywhere in the line text.
    ''' </summary>
    Private Sub CargarRecibosDevueltosNORRAVIAToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles CargarRecibosDevueltosNORRAVIAToolStripMenuItem.Click
        Dim DS As New DataSet
        Dim SQL As String
        ' Rows are picked only when RDevolucionPendiente is 1 and anulado is NULL or 0. The
        ' follow-up rows are inserted with anulado 0 and carry no RDevolucionPendiente value, so a
        ' new run does not pick them up unless something else sets that flag.
        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0) " _
            & " and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA Like '%FACTVARIOSCUOTA%'"

        Dim DACT As New SqlDataAdapter(SQL, cn)
        Dim DrDet As DataRow
        DACT.Fill(DS, "ACTUALIZO")
        ' The builder generates its UPDATE from this SELECT *. GetUpdateCommand throws if the
        ' result set has no primary key or unique column, so Remesas must keep one for this
        ' handler to work.
        Dim cb As SqlCommandBuilder = New SqlCommandBuilder(DACT)
        DACT.InsertCommand = cb.GetInsertCommand()
        DACT.UpdateCommand = cb.GetUpdateCommand()
        Dim INSERTADOS As Integer = 0

        ' The adapter is passed in before the Using block opens on transRemesa. That block
        ' disposes transRemesa on every exit, including the exception path where Commit is never
        ' reached.
        IniciarTransRemesa(DACT)
        Using transRemesa
        For Each DrDet In DS.Tables("ACTUALIZO").Rows
            ' The original is voided and its returned-pending and pending flags are cleared, so
            ' later runs of this query no longer select it. These changes stay in the DataSet
            ' until DACT.Update, and each follow-up insert is committed with them, so an exception
            ' between the two leaves neither the new rows nor the changed originals.
            DrDet("anulado") = 1
            DrDet("rdevolucionpendiente") = 0
            DrDet("RPENDIENTE") = 0
            ' Counts the row; the count is taken back below if the insert reports a failure, so the
            ' message reports rows moved.
            INSERTADOS = INSERTADOS + 1
            ' The insert string is built by concatenation. Text fields double their quotes, so
            ' O'Brien becomes O''Brien. The amount has its commas swapped for dots, so 12,50
            ' becomes 12.50 for the SQL literal. The concept gets '-bis' appended, so Cuota
            ' becomes Cuota-bis. Rnum_vencimiento is 1 when the original's value is NULL and the
            ' original plus one otherwise, for example 2 becomes 3. RNumRemesa, anulado, abono and
            ' rpagado start at 0, and Rremesaelectronica starts at 1.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" _
                             & DrDet("rclavefactura") & ",'COBRO'," & DrDet("rorigen") & ",'" & Replace(DrDet("rorigenoficial").ToString(), "'", "''") _
                             & "','" & G_FechaServidor_S & "'," & Replace(DrDet("rimporte"), ",", ".") _
                             & ",'" & Replace(DrDet("rconcepto1").ToString(), "'", "''") & "-bis'," & DrDet("rcliente") & ",0,'" & Replace(DrDet("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(DrDet("rnum_vencimiento")), 1, DrDet("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO1'" & ")") < 0 Then

                ' A negative return from EjecutarInsercionRemesa counts as a failed insert.
                ' RejectChanges puts anulado, rdevolucionpendiente and RPENDIENTE back to their
                ' loaded values and leaves the row Unchanged. As a result DACT.Update sends no
                ' UPDATE for it, and the row stays selectable for a later run.
                DrDet.RejectChanges()
                INSERTADOS = INSERTADOS - 1
            End If
        Next
        ' Writes, in one call, the voiding of every original whose follow-up was inserted, after
        ' the loop has run.
        DACT.Update(DS, "ACTUALIZO")
            ' Reached only when every insert call and the adapter update have returned without
            ' throwing.
            transRemesa.Commit()
        End Using
        ' Zero means no row was moved, so nothing was voided or inserted.
        If INSERTADOS > 0 Then
            ' Shows the net count, meaning rows selected minus rows whose insert returned a
            ' negative value.
            MsgBox("Se pasarón " & INSERTADOS & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If


    End Sub


    ''' <summary>
    ''' Same steps as the FACTVARIOSCUOTA handler on account COLEGIO1, but it selects rows whose
    ''' RLINEA contains COAATISS.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim DS As New DataSet
        Dim SQL As String
        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0) " _
            & " and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA Like '%COAATISS%'"

        Dim DACT As New SqlDataAdapter(SQL, cn)
        Dim DrDet As DataRow
        DACT.Fill(DS, "ACTUALIZO")
        Dim cb As SqlCommandBuilder = New SqlCommandBuilder(DACT)
        DACT.InsertCommand = cb.GetInsertCommand()
        DACT.UpdateCommand = cb.GetUpdateCommand()
        Dim INSERTADOS As Integer = 0

        IniciarTransRemesa(DACT)
        Using transRemesa
        For Each DrDet In DS.Tables("ACTUALIZO").Rows
            ' These three flags are changed only in the DataSet here. Nothing reaches the table
            ' until DACT.Update after the loop.
            DrDet("anulado") = 1
            DrDet("rdevolucionpendiente") = 0
            DrDet("RPENDIENTE") = 0
            INSERTADOS = INSERTADOS + 1
            ' The follow-up row copies the invoice key, origin, client and line text from the
            ' original. Its creation date is G_FechaServidor_S, not the original's date.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" _
                             & DrDet("rclavefactura") & ",'COBRO'," & DrDet("rorigen") & ",'" & Replace(DrDet("rorigenoficial").ToString(), "'", "''") _
                             & "','" & G_FechaServidor_S & "'," & Replace(DrDet("rimporte"), ",", ".") _
                             & ",'" & Replace(DrDet("rconcepto1").ToString(), "'", "''") & "-bis'," & DrDet("rcliente") & ",0,'" & Replace(DrDet("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(DrDet("rnum_vencimiento")), 1, DrDet("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO1'" & ")") < 0 Then

                ' Reverting the row here keeps the count and the pending updates in step. Each row
                ' that stays Modified has exactly one successful insert behind it.
                DrDet.RejectChanges()
                INSERTADOS = INSERTADOS - 1
            End If
        Next
        ' Only rows still Modified produce an UPDATE here. Rows that were reverted, or a table
        ' with zero rows, produce none.
        DACT.Update(DS, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        ' A zero count covers two cases: no matching rows, or every insert returned a negative
        ' value. Both show the same message.
        If INSERTADOS > 0 Then
            MsgBox("Se pasarón " & INSERTADOS & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If


    End Sub

    ''' <summary>
    ''' Same steps as the other COLEGIO1 handlers; here RLINEA must contain COAATICC.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Dim DS As New DataSet
        Dim SQL As String
        ' The filter differs from the COAATISS handler only in the LIKE fragment. An RLINEA value
        ' holding both fragments would therefore be picked by whichever handler runs first, and
        ' only once.
        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0) " _
            & " and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA Like '%COAATICC%'"

        Dim DACT As New SqlDataAdapter(SQL, cn)
        Dim DrDet As DataRow
        DACT.Fill(DS, "ACTUALIZO")
        Dim cb As SqlCommandBuilder = New SqlCommandBuilder(DACT)
        DACT.InsertCommand = cb.GetInsertCommand()
        DACT.UpdateCommand = cb.GetUpdateCommand()
        Dim INSERTADOS As Integer = 0

        ' The order matters: the update and insert commands must be built from the filled adapter
        ' before IniciarTransRemesa receives it.
        IniciarTransRemesa(DACT)
        Using transRemesa
        For Each DrDet In DS.Tables("ACTUALIZO").Rows
            DrDet("anulado") = 1
            DrDet("rdevolucionpendiente") = 0
            DrDet("RPENDIENTE") = 0
            INSERTADOS = INSERTADOS + 1
            ' Like the other handlers, this one sets rcuentasalida to COLEGIO1, matching the
            ' account this handler selects on.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" _
                             & DrDet("rclavefactura") & ",'COBRO'," & DrDet("rorigen") & ",'" & Replace(DrDet("rorigenoficial").ToString(), "'", "''") _
                             & "','" & G_FechaServidor_S & "'," & Replace(DrDet("rimporte"), ",", ".") _
                             & ",'" & Replace(DrDet("rconcepto1").ToString(), "'", "''") & "-bis'," & DrDet("rcliente") & ",0,'" & Replace(DrDet("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(DrDet("rnum_vencimiento")), 1, DrDet("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO1'" & ")") < 0 Then

                DrDet.RejectChanges()
                INSERTADOS = INSERTADOS - 1
            End If
        Next
        ' One batch call covers every voided original in this selection.
        DACT.Update(DS, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If INSERTADOS > 0 Then
            MsgBox("Se pasarón " & INSERTADOS & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If


    End Sub

    ''' <summary>
    ''' Last of the COLEGIO1 handlers; it selects rows whose RLINEA contains RECIBOS_COLEGIO.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Dim DS As New DataSet
        Dim SQL As String
        ' In LIKE, the underscore in RECIBOS_COLEGIO matches any single character, so for example
        ' RECIBOSXCOLEGIO also matches.
        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) " _
            & " and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA Like '%RECIBOS_COLEGIO%'"

        Dim DACT As New SqlDataAdapter(SQL, cn)
        Dim DrDet As DataRow
        DACT.Fill(DS, "ACTUALIZO")
        Dim cb As SqlCommandBuilder = New SqlCommandBuilder(DACT)
        DACT.InsertCommand = cb.GetInsertCommand()
        DACT.UpdateCommand = cb.GetUpdateCommand()
        Dim INSERTADOS As Integer = 0

        IniciarTransRemesa(DACT)
        Using transRemesa
        For Each DrDet In DS.Tables("ACTUALIZO").Rows
            DrDet("anulado") = 1
            DrDet("rdevolucionpendiente") = 0
            DrDet("RPENDIENTE") = 0
            INSERTADOS = INSERTADOS + 1
            ' Each loop pass makes its own insert call. With N selected rows there are N inserts,
            ' and a negative result on one does not stop the rest.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" _
                             & DrDet("rclavefactura") & ",'COBRO'," & DrDet("rorigen") & ",'" & Replace(DrDet("rorigenoficial").ToString(), "'", "''") _
                             & "','" & G_FechaServidor_S & "'," & Replace(DrDet("rimporte"), ",", ".") _
                             & ",'" & Replace(DrDet("rconcepto1").ToString(), "'", "''") & "-bis'," & DrDet("rcliente") & ",0,'" & Replace(DrDet("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(DrDet("rnum_vencimiento")), 1, DrDet("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO1'" & ")") < 0 Then

                ' Only this row is reverted. Earlier rows keep their changes and are still sent by
                ' the update below.
                DrDet.RejectChanges()
                INSERTADOS = INSERTADOS - 1
            End If
        Next
        DACT.Update(DS, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If INSERTADOS > 0 Then
            MsgBox("Se pasarón " & INSERTADOS & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If


    End Sub

    ''' <summary>
    ''' First handler for account COLEGIO2; it selects rows whose RLINEA contains FACTMUSAAT.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Dim DS As New DataSet
        Dim SQL As String
        ' Unlike the other queries, this one puts no trailing space after the closing parenthesis.
        ' The next segment begins with a space, so the SQL text still parses.
        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)" _
            & " and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  Like '%FACTMUSAAT%'"

        Dim DACT As New SqlDataAdapter(SQL, cn)
        Dim DrDet As DataRow
        DACT.Fill(DS, "ACTUALIZO")
        Dim cb As SqlCommandBuilder = New SqlCommandBuilder(DACT)
        DACT.InsertCommand = cb.GetInsertCommand()
        DACT.UpdateCommand = cb.GetUpdateCommand()
        Dim INSERTADOS As Integer = 0

        IniciarTransRemesa(DACT)
        Using transRemesa
        For Each DrDet In DS.Tables("ACTUALIZO").Rows
            DrDet("anulado") = 1
            DrDet("rdevolucionpendiente") = 0
            DrDet("RPENDIENTE") = 0
            INSERTADOS = INSERTADOS + 1
            ' The final literal is COLEGIO2, so follow-up rows stay on the account they were
            ' selected from.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" _
                             & DrDet("rclavefactura") & ",'COBRO'," & DrDet("rorigen") & ",'" & Replace(DrDet("rorigenoficial").ToString(), "'", "''") _
                             & "','" & G_FechaServidor_S & "'," & Replace(DrDet("rimporte"), ",", ".") _
                             & ",'" & Replace(DrDet("rconcepto1").ToString(), "'", "''") & "-bis'," & DrDet("rcliente") & ",0,'" & Replace(DrDet("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(DrDet("rnum_vencimiento")), 1, DrDet("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then

                ' Undoes the in-memory void for this row and takes it back out of the count.
                DrDet.RejectChanges()
                INSERTADOS = INSERTADOS - 1
            End If
        Next
        ' Sends the voiding of every row that kept its changes.
        DACT.Update(DS, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If INSERTADOS > 0 Then
            MsgBox("Se pasarón " & INSERTADOS & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If


    End Sub

    ''' <summary>
    ''' Second COLEGIO2 handler; it selects rows whose RLINEA contains MUSAATGG.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Dim DS As New DataSet
        Dim SQL As String
        ' MUSAATGG and FACTMUSAAT share no common substring long enough to overlap. A line text
        ' can still contain both, and then whichever COLEGIO2 handler runs first moves it.
        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0) " _
            & " and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  Like '%MUSAATGG%'"

        Dim DACT As New SqlDataAdapter(SQL, cn)
        Dim DrDet As DataRow
        DACT.Fill(DS, "ACTUALIZO")
        Dim cb As SqlCommandBuilder = New SqlCommandBuilder(DACT)
        DACT.InsertCommand = cb.GetInsertCommand()
        DACT.UpdateCommand = cb.GetUpdateCommand()
        Dim INSERTADOS As Integer = 0

        IniciarTransRemesa(DACT)
        Using transRemesa
        For Each DrDet In DS.Tables("ACTUALIZO").Rows
            DrDet("anulado") = 1
            DrDet("rdevolucionpendiente") = 0
            DrDet("RPENDIENTE") = 0
            INSERTADOS = INSERTADOS + 1
            ' Built like the other handlers' inserts. A due number of 0 on the original becomes 1,
            ' the same result as a NULL.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" _
                             & DrDet("rclavefactura") & ",'COBRO'," & DrDet("rorigen") & ",'" & Replace(DrDet("rorigenoficial").ToString(), "'", "''") _
                             & "','" & G_FechaServidor_S & "'," & Replace(DrDet("rimporte"), ",", ".") _
                             & ",'" & Replace(DrDet("rconcepto1").ToString(), "'", "''") & "-bis'," & DrDet("rcliente") & ",0,'" & Replace(DrDet("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(DrDet("rnum_vencimiento")), 1, DrDet("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then

                ' Keeps the returned-pending flag set on the original, so this row is offered
                ' again on the next run of this menu item.
                DrDet.RejectChanges()
                INSERTADOS = INSERTADOS - 1
            End If
        Next
        ' Writes the changed flags back for every successfully copied row in this COLEGIO2
        ' selection.
        DACT.Update(DS, "ACTUALIZO")
            ' Commit follows the update, so the flag changes are sent before the transaction ends.
            transRemesa.Commit()
        End Using
        ' The same two messages as the other handlers. The count reports moved rows, not selected
        ' rows.
        If INSERTADOS > 0 Then
            MsgBox("Se pasarón " & INSERTADOS & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If


    End Sub

End Class

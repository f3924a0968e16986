Imports System.Data.SqlClient
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'Neil becomes O''Neil. The value must not be Nothing, because ToString is called on it.
    ''' </summary>
    Private Function Texto_SQL(valor As Object) As String
        Return Replace(valor.ToString, "'", "''")
    End Function

    ''' <summary>
    ''' Re-queues returned MUSAATPP receipts on account COLEGIO2 in two passes, one selecting by
    ''' RLINEA text and one by rtipoorigen. Each pass has its own adapter, DataSet and transaction,
    ''' and both add to the one count shown at the end. Each original whose copy is inserted is
    ''' marked cancelled and replaced by a new row with RNumRemesa 0, so the numbering menus can
    ''' pick it up.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem15.Click
        Dim dtsremesa As New DataSet
        Dim sqlremesa As String
        Dim comrem As SqlClient.SqlCommandBuilder
        ' Selects returned receipts still pending, where anulado is null or 0, on account COLEGIO2
        ' with MUSAATPP anywhere in RLINEA.
        sqlremesa = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATPP%'"
        ' The adapter runs on the connection cn, as does the second pass further down.
        Dim adprecibANUL As New SqlClient.SqlDataAdapter(sqlremesa, cn)
        adprecibANUL.Fill(dtsremesa, "ACTUALIZO")
        ' The builder derives the UPDATE from the Select * columns, so the table's key has to be
        ' among them. Update writes back only the rows changed in the loop.
        comrem = New SqlClient.SqlCommandBuilder(adprecibANUL)
        adprecibANUL.InsertCommand = comrem.GetInsertCommand()
        adprecibANUL.UpdateCommand = comrem.GetUpdateCommand()
        ' nport rises before each insert and falls again when that insert fails, so it ends as the
        ' number of copies actually written.
        Dim nport As Integer = 0
        ' IniciarTransRemesa must run before the Using block, which takes transRemesa as it stands
        ' after this call; the Fill above has already run by then. The Using disposes transRemesa
        ' on leaving the block, whether after Commit or because of an exception.
        IniciarTransRemesa(adprecibANUL)
        Using transRemesa
        For Each Row As DataRow In dtsremesa.Tables("ACTUALIZO").Rows
            ' Clearing both flags as well as setting anulado keeps the original out of both
            ' Selects of this handler, since each needs RDevolucionPendiente = 1, rpendiente = 1
            ' and anulado null or 0.
            Row("anulado") = 1
            Row("rdevolucionpendiente") = 0
            Row("RPENDIENTE") = 0
            ' In this pass the copy keeps the original's rtipoorigen and its rnum_vencimiento
            ' unchanged, so 2 stays 2 and only a null becomes 1. The RECIBOS_AGENCIA and MUSAAT
            ' handlers below write 'COBRO' and add 1 instead.
            nport += 1
            ' Each copy is inserted straight away, but the originals are only marked as cancelled
            ' by the Update after the loop. Both are committed together, so if that Update throws
            ' no copy stays.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, " &
                      "RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, " &
                      "Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) " &
                      "values (" & Row("rclavefactura") & ",'" & Texto_SQL(Row("rtipoorigen")) & "'," & Row("rorigen") & ",'" & Texto_SQL(Row("rorigenoficial")) &
                      "','" & G_FechaServidor_S & "'," & Replace(Row("rimporte"), ",", ".") & ",'" & Texto_SQL(Row("rconcepto1")) & "-bis'," & Row("rcliente") &
                      ",0,'" & Texto_SQL(Row("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(Row("rnum_vencimiento")), 1, Row("rnum_vencimiento")) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                ' A negative result from EjecutarInsercionRemesa is taken as a failed insert.
                ' RejectChanges puts the row back to its fetched values, so the Update skips it
                ' and it still matches the Select on the next run. With 5 rows and one failure,
                ' nport ends at 4 and four originals are cancelled.
                Row.RejectChanges()
                nport -= 1
            End If
        Next
        ' Update sends only rows in Modified state through the derived UPDATE; rows rolled back
        ' above are Unchanged and send nothing. If an original was changed by someone else since
        ' the Fill, the builder's WHERE on the old values matches no row and Update throws.
        adprecibANUL.Update(dtsremesa, "ACTUALIZO")
            ' This Commit covers the first pass alone, and the second pass opens its own
            ' transaction afterwards, so a failure there cannot undo what is committed here.
            transRemesa.Commit()
        End Using

        ' This pass runs only after the first Update has saved anulado = 1. Rows that match both
        ' filters are therefore already excluded, and moving that Update below this Select would
        ' copy them twice.
        sqlremesa = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 AND RCuentaSalida='COLEGIO2' AND rtipoorigen='MUSAATPP'"
        Dim adprecib2 As New SqlClient.SqlDataAdapter(sqlremesa, cn)
        Dim dt2 As New DataSet
        Dim comrem2 As SqlClient.SqlCommandBuilder
        ' This Select has no RTIPOORIGEN='COBRO' test; the rtipoorigen='MUSAATPP' condition itself
        ' fixes the origin type.
        adprecib2.Fill(dt2, "ACTUALIZO")
        comrem2 = New SqlClient.SqlCommandBuilder(adprecib2)
        adprecib2.InsertCommand = comrem2.GetInsertCommand()
        adprecib2.UpdateCommand = comrem2.GetUpdateCommand()
        ' IniciarTransRemesa is called again with this pass's adapter before the second Using
        ' takes transRemesa.
        IniciarTransRemesa(adprecib2)
        Using transRemesa
        For Each Row2 As DataRow In dt2.Tables("ACTUALIZO").Rows
            Dim NUMvenc As Object
            Row2("anulado") = 1
            Row2("rdevolucionpendiente") = 0
            Row2("RPENDIENTE") = 0
            ' The due number is concatenated into the SQL without quotes, so a null becomes 1 here
            ' rather than breaking the statement.
            If IsDBNull(Row2("rnum_vencimiento")) Then
                NUMvenc = 1
            Else
                ' The due number is copied unchanged, as in the first pass: an original with 2
                ' gives a copy with 2.
                NUMvenc = Row2("rnum_vencimiento")
            End If
            nport += 1
            ' This insert does not write Rlinea, so copies made in this pass have no line text.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, " &
                      "RImporte, Rconcepto1, Rcliente, RNumRemesa, Rformapago, Rremesaelectronica, " &
                      "Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) " &
                      "values (" & Row2("rclavefactura") & ",'" & Texto_SQL(Row2("rtipoorigen")) & "'," & Row2("rorigen") & ",'" & Texto_SQL(Row2("rorigenoficial")) &
                      "','" & G_FechaServidor_S & "'," & Replace(Row2("rimporte"), ",", ".") & ",'" & Texto_SQL(Row2("rconcepto1")) & "-bis'," & Row2("rcliente") &
                      ",0,'Cargo Cuenta Bancaria',1," & NUMvenc & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                ' Same rollback as the first pass: the original keeps its flags and is found again
                ' on the next run.
                Row2.RejectChanges()
                nport -= 1
            End If
        Next
        ' Writes the cancelled flags of this pass's originals only; rows rejected above are
        ' skipped.
        adprecib2.Update(dt2, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        ' nport counts the copies made by both passes.
        If nport > 0 Then
            MsgBox("Se pasarón " & nport & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Re-queues returned, still-pending COBRO receipts on COLEGIO2 whose RLINEA contains
    ''' RECIBOS_AGENCIA. Each original is cancelled and a copy is inserted with the server date,
    ''' '-bis' on the concept, remittance 0 and the next due number (null gives 1, 2 gives 3), all
    ''' inside one transaction.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem16.Click
        Dim dtsremesa As New DataSet
        Dim sqlremesa As String
        Dim comrem As SqlClient.SqlCommandBuilder
        'recibos AGENCIAS
        sqlremesa = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%RECIBOS_AGENCIA%'"
        Dim adprecibANUL As New SqlClient.SqlDataAdapter(sqlremesa, cn)
        adprecibANUL.Fill(dtsremesa, "ACTUALIZO")
        comrem = New SqlClient.SqlCommandBuilder(adprecibANUL)
        adprecibANUL.InsertCommand = comrem.GetInsertCommand()
        adprecibANUL.UpdateCommand = comrem.GetUpdateCommand()
        Dim nport As Integer = 0
        IniciarTransRemesa(adprecibANUL)
        Using transRemesa
        For Each Row As DataRow In dtsremesa.Tables("ACTUALIZO").Rows

            ' Only anulado changes on the original. rpendiente is written back as 1 and
            ' RDevolucionPendiente is left at 1, unlike the MUSAATPP handler. The anulado filter
            ' in the Select still keeps these rows out of later runs.
            Row("anulado") = 1
            Row("rpendiente") = 1
            ' Counted before the insert and taken back off on failure, so the message reports only
            ' copies written.
            nport += 1
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, " &
                      "RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, " &
                      "Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) " &
                      "values (" & Row("rclavefactura") & ",'COBRO'," & Row("rorigen") & ",'" & Texto_SQL(Row("rorigenoficial")) &
                      "','" & G_FechaServidor_S & "'," & Replace(Row("rimporte"), ",", ".") & ",'" & Texto_SQL(Row("rconcepto1")) & "-bis'," & Row("rcliente") &
                      ",0,'" & Texto_SQL(Row("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(Row("rnum_vencimiento")), 1, Row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                ' RejectChanges undoes anulado and rpendiente on this row, so the Update leaves
                ' the original as it was and the next run selects it again.
                Row.RejectChanges()
                nport -= 1
            End If
        Next
        ' Only originals whose copy was inserted are written here, and they are committed together
        ' with their copies just below.
        adprecibANUL.Update(dtsremesa, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        ' nport 0 means either nothing matched or every insert failed; both cases show the same
        ' "No existen" message.
        If nport > 0 Then
            MsgBox("Se pasarón " & nport & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the RECIBOS_AGENCIA handler, for COBRO receipts on COLEGIO2 whose RLINEA
    ''' contains MUSAATAS; the copy likewise gets 'COBRO', account COLEGIO2 and the next due number.
    ''' </summary>
    Private Sub ToolStripMenuItem17_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem17.Click
        Dim dtsremesa As New DataSet
        Dim sqlremesa As String
        Dim comrem As SqlClient.SqlCommandBuilder
        ' Like the sibling handlers, this Select filters on RCuentaSalida. The copy is
        ' inserted with the account 'COLEGIO2'.
        sqlremesa = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATAS%'"
        Dim adprecibANUL As New SqlClient.SqlDataAdapter(sqlremesa, cn)

        adprecibANUL.Fill(dtsremesa, "ACTUALIZO")
        comrem = New SqlClient.SqlCommandBuilder(adprecibANUL)
        adprecibANUL.InsertCommand = comrem.GetInsertCommand()
        adprecibANUL.UpdateCommand = comrem.GetUpdateCommand()
        Dim nport As Integer = 0
        IniciarTransRemesa(adprecibANUL)
        Using transRemesa
        For Each Row As DataRow In dtsremesa.Tables("ACTUALIZO").Rows

            Row("anulado") = 1
            ' Only anulado marks this original as handled; the anulado test in the Select is what
            ' keeps it out of later runs.
            Row("rpendiente") = 1
            nport += 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, " &
                      "RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, " &
                      "Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) " &
                      "values (" & Row("rclavefactura") & ",'COBRO'," & Row("rorigen") & ",'" & Texto_SQL(Row("rorigenoficial")) &
                      "','" & G_FechaServidor_S & "'," & Replace(Row("rimporte"), ",", ".") & ",'" & Texto_SQL(Row("rconcepto1")) & "-bis'," & Row("rcliente") &
                      ",0,'" & Texto_SQL(Row("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(Row("rnum_vencimiento")), 1, Row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                ' A failed insert rolls the original back so that it is taken again on the next
                ' run.
                Row.RejectChanges()
                nport -= 1
            End If
        Next
        ' If this Update throws, Commit below is skipped, the Using disposes the transaction and
        ' the exception leaves the handler before any message is shown.
        adprecibANUL.Update(dtsremesa, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        If nport > 0 Then
            MsgBox("Se pasarón " & nport & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the RECIBOS_AGENCIA handler, for COBRO receipts on COLEGIO2 whose RLINEA
    ''' contains MUSAATEE.
    ''' </summary>
    Private Sub ToolStripMenuItem18_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem18.Click


        Dim dtsremesa As New DataSet
        Dim sqlremesa As String
        Dim comrem As SqlClient.SqlCommandBuilder
        ' The LIKE pattern matches MUSAATEE anywhere in RLINEA, so a line with other text around
        ' it is also taken.
        sqlremesa = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATEE%'"
        Dim adprecibANUL As New SqlClient.SqlDataAdapter(sqlremesa, cn)

        adprecibANUL.Fill(dtsremesa, "ACTUALIZO")
        comrem = New SqlClient.SqlCommandBuilder(adprecibANUL)
        adprecibANUL.InsertCommand = comrem.GetInsertCommand()
        adprecibANUL.UpdateCommand = comrem.GetUpdateCommand()
        Dim nport As Integer = 0
        IniciarTransRemesa(adprecibANUL)
        Using transRemesa
        For Each Row As DataRow In dtsremesa.Tables("ACTUALIZO").Rows

            Row("anulado") = 1
            Row("rpendiente") = 1
            nport += 1

            ' The amount is concatenated after Replace turns a comma into a dot, so an amount read
            ' as 12,5 is sent as 12.5; the due number goes in unquoted, with null replaced by 1.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, " &
                      "RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, " &
                      "Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) " &
                      "values (" & Row("rclavefactura") & ",'COBRO'," & Row("rorigen") & ",'" & Texto_SQL(Row("rorigenoficial")) &
                      "','" & G_FechaServidor_S & "'," & Replace(Row("rimporte"), ",", ".") & ",'" & Texto_SQL(Row("rconcepto1")) & "-bis'," & Row("rcliente") &
                      ",0,'" & Texto_SQL(Row("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(Row("rnum_vencimiento")), 1, Row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                Row.RejectChanges()
                nport -= 1
            End If
        Next
        adprecibANUL.Update(dtsremesa, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        If nport > 0 Then
            MsgBox("Se pasarón " & nport & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Same steps again, for COBRO receipts on COLEGIO2 whose RLINEA contains MUSAATZZ.
    ''' </summary>
    Private Sub ToolStripMenuItem19_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem19.Click
        Dim dtsremesa As New DataSet
        Dim sqlremesa As String
        Dim comrem As SqlClient.SqlCommandBuilder
        sqlremesa = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATZZ%'"
        Dim adprecibANUL As New SqlClient.SqlDataAdapter(sqlremesa, cn)
        adprecibANUL.Fill(dtsremesa, "ACTUALIZO")
        comrem = New SqlClient.SqlCommandBuilder(adprecibANUL)
        adprecibANUL.InsertCommand = comrem.GetInsertCommand()
        adprecibANUL.UpdateCommand = comrem.GetUpdateCommand()
        Dim nport As Integer = 0
        IniciarTransRemesa(adprecibANUL)
        Using transRemesa
        For Each Row As DataRow In dtsremesa.Tables("ACTUALIZO").Rows
            Row("anulado") = 1
            Row("rpendiente") = 1
            nport += 1
            ' Text columns pass through Texto_SQL, so an apostrophe in the concept or line is
            ' doubled instead of ending the literal; rclavefactura, rorigen and rcliente go in
            ' unquoted as fetched.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, " &
                      "RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, " &
                      "Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) " &
                      "values (" & Row("rclavefactura") & ",'COBRO'," & Row("rorigen") & ",'" & Texto_SQL(Row("rorigenoficial")) &
                      "','" & G_FechaServidor_S & "'," & Replace(Row("rimporte"), ",", ".") & ",'" & Texto_SQL(Row("rconcepto1")) & "-bis'," & Row("rcliente") &
                      ",0,'" & Texto_SQL(Row("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(Row("rnum_vencimiento")), 1, Row("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                Row.RejectChanges()
                nport -= 1
            End If
        Next
        adprecibANUL.Update(dtsremesa, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        If nport > 0 Then
            MsgBox("Se pasarón " & nport & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Numbers the MUSAATSS receipts on COLEGIO2 that have no remittance yet and shows the
    ''' routine's result.
    ''' </summary>
    Private Sub FacturasAGENCIASerieSSinIVAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturasAGENCIASerieSSinIVAToolStripMenuItem.Click
        Dim strMensaje As String
        ' The "TE" prefix uses a different routine and selects by exact rtipoorigen. The other
        ' branch selects COBRO rows by an RLINEA pattern. Both take only unassigned rows
        ' (RNUMREMESA = 0) created up to the server date.
        If G_ProvinciaColegio_Prefijo = "TE" Then
            ' With prefix TE the label is COAAT and the SINBAJAS routine gets every column; there
            ' is no RtipoOrigen='COBRO' test, because the origin type must be MUSAATSS.
            strMensaje = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND rtipoorigen='MUSAATSS'")

        Else
            ' Elsewhere the label is AGENCIA and the routine gets only rclave, RNUMREMESA and
            ' RPENDIENTE, from COBRO rows whose RLINEA contains MUSAATSS.
            strMensaje = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATSS%'")
        End If
        ' The routine's returned text is shown as the result, after the label.
        MsgBox(strMensaje, MsgBoxStyle.Information)
    End Sub


End Class

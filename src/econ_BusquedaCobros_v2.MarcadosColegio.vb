' Moves returned receipts of the COLEGIO1 output account back to pending collection by inserting a
' fresh copy of each one and cancelling the original. Each menu handler runs two passes over the
' Remesas table: one for rows whose RLINEA contains a marker, copying RLINEA, and one for rows
' whose RTipoOrigen equals that marker, where a null due number becomes 1. In each pass the rows
' are loaded into a DataSet and edited in memory, copied one by one through
' EjecutarInsercionRemesa, and then written back by the adapter. IniciarTransRemesa starts the
' shared transRemesa before any of that, so the copies and the cancellations of one pass commit or
' roll back as one unit.
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Transaction of the pass in progress, shared by IniciarTransRemesa, EjecutarInsercionRemesa
    ''' and the handlers; IniciarTransRemesa must set it before any insert or adapter update of that
    ''' pass runs.
    ''' </summary>
    Private transRemesa As SqlClient.SqlTransaction

    ''' <summary>
    ''' Handles the FACTVARIOSCUOT marker: the first pass matches it anywhere in RLINEA, and the
    ''' second matches RTipoOrigen equal to FACTVARIOSCUOTA. The first pass is committed before the
    ''' second select runs, so rows it has cancelled (anulado = 1) fail the second select's anulado
    ''' filter and are not copied twice.
    ''' </summary>
    Private Sub CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem.Click
        Dim OrdenesPago As New DataSet
        Dim daOrdenesPago As SqlClient.SqlDataAdapter
        Dim cb As SqlClient.SqlCommandBuilder
        Dim nr As Integer
        Dim SQL As String


        Dim OrdenesPago2 As New DataSet
        Dim daOrdenesPago2 As SqlClient.SqlDataAdapter
        Dim cb2 As SqlClient.SqlCommandBuilder
        Dim NumVen As Object

        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO1' AND RLINEA like '%FACTVARIOSCUOT%'"

        daOrdenesPago = New SqlClient.SqlDataAdapter(SQL, cn)
        daOrdenesPago.Fill(OrdenesPago, "ACTUALIZO")
        ' The command builder derives the UPDATE from this select, which needs the select to
        ' return the table's key columns; Fill leaves every row Unchanged, so only the edited rows
        ' reach Update.
        cb = New SqlClient.SqlCommandBuilder(daOrdenesPago)
        daOrdenesPago.InsertCommand = cb.GetInsertCommand
        daOrdenesPago.UpdateCommand = cb.GetUpdateCommand

        ' Remembers whether the handler opened the connection itself, so Finally closes it only in
        ' that case; BeginTransaction needs an open connection.
        Dim cerrarConexion As Boolean = (cn.State <> ConnectionState.Open)
        If cerrarConexion Then cn.Open()
        IniciarTransRemesa(daOrdenesPago)
        Try
        nr = 0
        ' Each returned receipt whose copy is inserted is marked cancelled and no longer pending, so
        ' neither select picks it again on a later run.
        For Each r As DataRow In OrdenesPago.Tables("ACTUALIZO").Rows
            r("anulado") = 1
            r("rdevolucionpendiente") = 0
            r("RPENDIENTE") = 0

            nr = nr + 1

            ' Parameters map by position: values 0 to 9 become @p0 to @p9, so @p8 is the row's
            ' RLINEA and @p9 its due number, while RNumRemesa, the payment method, the electronic
            ' flag and the zero flags are literals. A copy of concept 'Cuota' is stored as
            ' 'Cuota-bis'.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,@p8,'Cargo Cuenta Bancaria',1,@p9,0,0,0,0,'COLEGIO1')", r("rclavefactura"), r("rtipoorigen"), r("rorigen"), r("rorigenoficial"), G_FechaServidor_S, r("rimporte"), r("rconcepto1") & "-bis", r("rcliente"), r("rlinea"), r("rnum_vencimiento")) < 0 Then

                ' On a failed insert the row's edits are undone, so Update leaves the original
                ' pending and nr drops back; for example, 5 rows with one failure report 4.
                r.RejectChanges()
                nr = nr - 1
            End If

        Next

        ' Writes anulado, rdevolucionpendiente and RPENDIENTE for the rows still marked modified,
        ' inside the same transaction as the copies.
        daOrdenesPago.Update(OrdenesPago, "ACTUALIZO")
            transRemesa.Commit()
        Catch
            ' Connection is Nothing once the transaction has ended, so the rollback is skipped in
            ' that case; the exception is then rethrown to the caller.
            If transRemesa.Connection IsNot Nothing Then transRemesa.Rollback()
            Throw
        Finally
            transRemesa = Nothing
            If cerrarConexion Then cn.Close()
        End Try


        ' Second pass: rows whose RTipoOrigen is exactly the marker, and the copy leaves RLINEA
        ' out of the insert.
        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='FACTVARIOSCUOTA'"

        daOrdenesPago2 = New SqlClient.SqlDataAdapter(SQL, cn)
        daOrdenesPago2.Fill(OrdenesPago2, "ACTUALIZO")
        cb2 = New SqlClient.SqlCommandBuilder(daOrdenesPago2)
        daOrdenesPago2.InsertCommand = cb2.GetInsertCommand
        daOrdenesPago2.UpdateCommand = cb2.GetUpdateCommand

        IniciarTransRemesa(daOrdenesPago2)
        ' Disposing a SqlTransaction that was not committed rolls it back, so an exception in this
        ' pass undoes its inserts and updates while the first pass stays committed.
        Using transRemesa
        For Each r As DataRow In OrdenesPago2.Tables("ACTUALIZO").Rows
            r("anulado") = 1

            r("rdevolucionpendiente") = 0

            r("RPENDIENTE") = 0


            ' A null due number is sent as 1 and a stored one as is; for example, NULL gives 1 and
            ' 3 gives 3.
            If IsDBNull(r("rnum_vencimiento")) Then NumVen = 1 Else NumVen = r("rnum_vencimiento")

            nr = nr + 1

            ' This insert has nine values and no Rlinea, so here @p8 is NumVen.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,'Cargo Cuenta Bancaria',1,@p8,0,0,0,0,'COLEGIO1')", r("rclavefactura"), r("rtipoorigen"), r("rorigen"), r("rorigenoficial"), G_FechaServidor_S, r("rimporte"), r("rconcepto1") & "-bis", r("rcliente"), NumVen) < 0 Then
                r.RejectChanges()
                nr = nr - 1
            End If
        Next

        daOrdenesPago2.Update(OrdenesPago2, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        ' nr sums the copies made by both passes, so zero means no returned receipt was moved.
        If nr > 0 Then
            MsgBox("Se pasarón " & nr & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Runs the same two passes as the FACTVARIOSCUOT handler with the COAATISS marker, but has no
    ''' connection opening or Try block of its own; each pass is guarded only by its Using, and nr
    ''' again adds up both passes.
    ''' </summary>
    Private Sub CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem.Click
        Dim OrdenesPago As New DataSet
        Dim daOrdenesPago As SqlClient.SqlDataAdapter
        Dim cb As SqlClient.SqlCommandBuilder
        Dim nr As Integer
        Dim SQL As String


        Dim OrdenesPago2 As New DataSet
        Dim daOrdenesPago2 As SqlClient.SqlDataAdapter
        Dim cb2 As SqlClient.SqlCommandBuilder
        Dim NumVen As Object

        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATISS%'"

        daOrdenesPago = New SqlClient.SqlDataAdapter(SQL, cn)
        daOrdenesPago.Fill(OrdenesPago, "ACTUALIZO")
        cb = New SqlClient.SqlCommandBuilder(daOrdenesPago)
        daOrdenesPago.InsertCommand = cb.GetInsertCommand
        daOrdenesPago.UpdateCommand = cb.GetUpdateCommand

        nr = 0
        IniciarTransRemesa(daOrdenesPago)
        Using transRemesa
        For Each r As DataRow In OrdenesPago.Tables("ACTUALIZO").Rows
            r("anulado") = 1
            r("rdevolucionpendiente") = 0
            r("RPENDIENTE") = 0

            nr = nr + 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,@p8,'Cargo Cuenta Bancaria',1,@p9,0,0,0,0,'COLEGIO1')", r("rclavefactura"), r("rtipoorigen"), r("rorigen"), r("rorigenoficial"), G_FechaServidor_S, r("rimporte"), r("rconcepto1") & "-bis", r("rcliente"), r("rlinea"), r("rnum_vencimiento")) < 0 Then

                r.RejectChanges()
                nr = nr - 1
            End If
        Next

        daOrdenesPago.Update(OrdenesPago, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATISS'"

        daOrdenesPago2 = New SqlClient.SqlDataAdapter(SQL, cn)
        daOrdenesPago2.Fill(OrdenesPago2, "ACTUALIZO")
        cb2 = New SqlClient.SqlCommandBuilder(daOrdenesPago2)
        daOrdenesPago2.InsertCommand = cb2.GetInsertCommand
        daOrdenesPago2.UpdateCommand = cb2.GetUpdateCommand

        IniciarTransRemesa(daOrdenesPago2)
        Using transRemesa
        For Each r As DataRow In OrdenesPago2.Tables("ACTUALIZO").Rows
            r("anulado") = 1

            r("rdevolucionpendiente") = 0

            r("RPENDIENTE") = 0


            If IsDBNull(r("rnum_vencimiento")) Then NumVen = 1 Else NumVen = r("rnum_vencimiento")

            nr = nr + 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,'Cargo Cuenta Bancaria',1,@p8,0,0,0,0,'COLEGIO1')", r("rclavefactura"), r("rtipoorigen"), r("rorigen"), r("rorigenoficial"), G_FechaServidor_S, r("rimporte"), r("rconcepto1") & "-bis", r("rcliente"), NumVen) < 0 Then
                r.RejectChanges()
                nr = nr - 1
            End If
        Next

        daOrdenesPago2.Update(OrdenesPago2, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        If nr > 0 Then
            MsgBox("Se pasarón " & nr & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Runs the same two passes with the COAATICC marker, built like the COAATISS handler, with nr
    ''' counting the copies of both passes.
    ''' </summary>
    Private Sub CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem.Click
        Dim OrdenesPago As New DataSet
        Dim daOrdenesPago As SqlClient.SqlDataAdapter
        Dim cb As SqlClient.SqlCommandBuilder
        Dim nr As Integer
        Dim SQL As String


        Dim OrdenesPago2 As New DataSet
        Dim daOrdenesPago2 As SqlClient.SqlDataAdapter
        Dim cb2 As SqlClient.SqlCommandBuilder
        Dim NumVen As Object

        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATICC%'"

        daOrdenesPago = New SqlClient.SqlDataAdapter(SQL, cn)
        daOrdenesPago.Fill(OrdenesPago, "ACTUALIZO")
        cb = New SqlClient.SqlCommandBuilder(daOrdenesPago)
        daOrdenesPago.InsertCommand = cb.GetInsertCommand
        daOrdenesPago.UpdateCommand = cb.GetUpdateCommand

        nr = 0
        IniciarTransRemesa(daOrdenesPago)
        Using transRemesa
        For Each r As DataRow In OrdenesPago.Tables("ACTUALIZO").Rows
            r("anulado") = 1
            r("rdevolucionpendiente") = 0
            r("RPENDIENTE") = 0

            nr = nr + 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,@p8,'Cargo Cuenta Bancaria',1,@p9,0,0,0,0,'COLEGIO1')", r("rclavefactura"), r("rtipoorigen"), r("rorigen"), r("rorigenoficial"), G_FechaServidor_S, r("rimporte"), r("rconcepto1") & "-bis", r("rcliente"), r("rlinea"), r("rnum_vencimiento")) < 0 Then

                r.RejectChanges()
                nr = nr - 1
            End If
        Next

        daOrdenesPago.Update(OrdenesPago, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        SQL = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATICC'"

        daOrdenesPago2 = New SqlClient.SqlDataAdapter(SQL, cn)
        daOrdenesPago2.Fill(OrdenesPago2, "ACTUALIZO")
        cb2 = New SqlClient.SqlCommandBuilder(daOrdenesPago2)
        daOrdenesPago2.InsertCommand = cb2.GetInsertCommand
        daOrdenesPago2.UpdateCommand = cb2.GetUpdateCommand

        IniciarTransRemesa(daOrdenesPago2)
        Using transRemesa
        For Each r As DataRow In OrdenesPago2.Tables("ACTUALIZO").Rows
            r("anulado") = 1

            r("rdevolucionpendiente") = 0

            r("RPENDIENTE") = 0


            If IsDBNull(r("rnum_vencimiento")) Then NumVen = 1 Else NumVen = r("rnum_vencimiento")

            nr = nr + 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,'Cargo Cuenta Bancaria',1,@p8,0,0,0,0,'COLEGIO1')", r("rclavefactura"), r("rtipoorigen"), r("rorigen"), r("rorigenoficial"), G_FechaServidor_S, r("rimporte"), r("rconcepto1") & "-bis", r("rcliente"), NumVen) < 0 Then
                r.RejectChanges()
                nr = nr - 1
            End If
        Next

        daOrdenesPago2.Update(OrdenesPago2, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        If nr > 0 Then
            MsgBox("Se pasarón " & nr & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Starts transRemesa on the form's connection and puts the adapter's select and update in it,
    ''' so the copies that EjecutarInsercionRemesa inserts and the update of their originals are
    ''' committed or undone together.
    ''' </summary>
    Private Sub IniciarTransRemesa(ByVal adaptador As SqlClient.SqlDataAdapter)
        ' BeginTransaction needs cn already open; the adapter commands are enlisted because
        ' SqlClient rejects a command run on a connection with a pending local transaction unless
        ' that command carries the transaction.
        transRemesa = cn.BeginTransaction()
        adaptador.SelectCommand.Transaction = transRemesa
        adaptador.UpdateCommand.Transaction = transRemesa
    End Sub

    ''' <summary>
    ''' Runs one statement, with its values as @p0, @p1... if any, on the form's connection within
    ''' transRemesa, and returns the affected row count, or -1 if it fails.
    ''' </summary>
    Private Function EjecutarInsercionRemesa(ByVal sentencia As String, ByVal ParamArray valores() As Object) As Integer
        Using cmd As New SqlClient.SqlCommand(sentencia, cn)
            cmd.Transaction = transRemesa
            For i As Integer = 0 To valores.Length - 1
                ' A Nothing value is sent as DBNull.Value, since a parameter whose value is
                ' Nothing counts as not supplied; DBNull read from a DataRow passes through
                ' unchanged.
                cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
            Next
            ' Opens and closes the connection only if it was closed on entry, so a caller's open
            ' connection and its transaction stay in place.
            Dim estabaAbierta As Boolean = (cn.State = ConnectionState.Open)
            Try
                If Not estabaAbierta Then cn.Open()
                Return cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' Any error becomes -1, which the handlers read as a failed copy; the exception
                ' itself is not passed on.
                Return -1
            Finally
                If Not estabaAbierta Then cn.Close()
            End Try
        End Using
    End Function


End Class

' Reissues returned direct-debit receipts held in the Remesas table for two collection accounts.
' Each menu handler loads rows that are flagged as returned and pending and not cancelled into a
' DataSet through a SqlDataAdapter with builder-generated commands. For each row it marks the
' original cancelled in memory and inserts a copy with a '-bis' concept through
' EjecutarInsercionRemesa. IniciarTransRemesa is called with the adapter before the loop, and the
' adapter's Update and the commit of transRemesa come only after all inserts. Text values go
' through TextoSQL before being spliced into the INSERT, and each handler ends by reporting how
' many copies it inserted.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Net.Mail
Imports ClosedXML.Excel
Imports Newtonsoft.Json
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares a value for a quoted SQL literal. Concatenating with an empty string turns Nothing
    ''' into an empty string, and each single quote is doubled, so O'Neil becomes O''Neil. Numeric
    ''' values spliced into the INSERTs do not pass through it.
    ''' </summary>
    Private Shared Function TextoSQL(valor As Object) As String
        Return Replace(valor & "", "'", "''")
    End Function

    ''' <summary>
    ''' Pass 1 for account COLEGIO1: each returned COBRO receipt is cancelled and copied as a new
    ''' receipt with due-date number plus one. The count counts receipts copied, so zero means
    ''' none was moved.
    ''' </summary>
    Private Sub CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem.Click
        Dim ds As New DataSet
        ' The filter takes only rows still flagged returned and pending and not yet cancelled, so
        ' a row cancelled by an earlier run is not copied again.
        Dim v_sql As String = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO1' AND RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA like '%RECIBOS_COLEGIO%'"
        Dim da As New SqlDataAdapter(v_sql, cn)
        da.Fill(ds, "ACTUALIZO")
        ' The command builder derives INSERT and UPDATE statements from the SELECT. The UPDATE is
        ' what later writes the flags set in the loop, so the query must return the table's key
        ' columns.
        Dim cb As New SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()
        Dim y As Integer = 0
        ' This must run before the Using block, which then disposes transRemesa when the block
        ' ends, whether or not it was committed.
        IniciarTransRemesa(da)
        Using transRemesa
        For Each r As DataRow In ds.Tables("ACTUALIZO").Rows
            r("anulado") = 1
            ' rpendiente is set to the value the filter already requires, so in this handler the
            ' original row only changes in anulado.
            r("rpendiente") = 1
            y = y + 1
            ' The copy keeps the original's key, origin, amount, customer and line. It takes the
            ' server date, a '-bis' concept, remittance number 0, bank-account payment, electronic
            ' flag 1, and zero for the accounted, cancelled, credit and paid flags. The due-date
            ' number moves on by one: 2 gives 3, and a null gives 1. Replace renders the amount
            ' with a dot decimal separator, so 125,50 becomes 125.50.
            If (EjecutarInsercionRemesa("insert into remesas ( " _
                        & "RclaveFactura, " _
                        & "RTipoOrigen, " _
                        & "ROrigen, " _
                        & "ROrigenOficial, " _
                        & "RFechaCreacion, " _
                        & "RImporte, " _
                        & "Rconcepto1, " _
                        & "Rcliente, " _
                        & "RNumRemesa, " _
                        & "Rlinea, " _
                        & "Rformapago, " _
                        & "Rremesaelectronica, " _
                        & "Rnum_vencimiento," _
                        & "Rcobrocontabilizado, " _
                        & "anulado, " _
                        & "abono, rpagado, " _
                        & "rcuentasalida) " _
                        & "values (" _
                        & r("rclavefactura") & "," _
                        & "'COBRO'," _
                        & r("rorigen") & ",'" _
                        & TextoSQL(r("rorigenoficial")) & "','" _
                        & G_FechaServidor_S & "'," _
                        & Replace(r("rimporte"), ",", ".") & ",'" _
                        & TextoSQL(r("rconcepto1")) & "-bis'," _
                        & r("rcliente") & "," _
                        & "0" _
                        & ",'" _
                        & TextoSQL(r("rlinea")) & "'," _
                        & "'Cargo Cuenta Bancaria'" _
                        & "," _
                        & "1," _
                        & If(IsDBNull(r("rnum_vencimiento")), 1, r("rnum_vencimiento") + 1) _
                        & "," _
                        & "0,0,0,0,'COLEGIO1'" _
                        & ")") < 0) Then
                ' A negative result means the insert failed. RejectChanges restores the row's
                ' original values so that Update leaves that receipt uncancelled, and the count is
                ' taken back.
                r.RejectChanges()
                y = y - 1
            End If
        Next
        ' Writes the flag changes only for rows whose copy succeeded; rows reverted by
        ' RejectChanges are unchanged and produce no UPDATE.
        da.Update(ds, "ACTUALIZO")
            ' Commit is the last step, so an exception from any insert or from Update skips it.
            transRemesa.Commit()
        End Using
        If y > 0 Then
            MsgBox("Se pasarón " & y & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If

    End Sub

    ''' <summary>
    ''' Handles account COLEGIO2 receipts in two passes: first by a line containing FACTMUSAAT, then
    ''' by origin type FACTMUSAAT. One running count n covers both passes. Unlike the COLEGIO1
    ''' handler, the original also leaves the pending and returned state, and the copy keeps the
    ''' original's origin type and due-date number.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        Dim ds As New DataSet
        Dim ds2 As New DataSet
        Dim v_sql As String = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO2' AND RLINEA like '%FACTMUSAAT%'"
        Dim da As New SqlDataAdapter(v_sql, cn)
        da.Fill(ds, "ACTUALIZO")
        Dim cb As New SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()
        Dim n As Integer = 0
        IniciarTransRemesa(da)
        Using transRemesa
        For Each r As DataRow In ds.Tables("ACTUALIZO").Rows
            ' Clearing rdevolucionpendiente and RPENDIENTE together with anulado takes the row out
            ' of this query and out of the second pass.
            r("anulado") = 1
            r("rdevolucionpendiente") = 0
            r("RPENDIENTE") = 0
            n = n + 1
            ' This is the same copy as for COLEGIO1, except that the origin type comes from the
            ' row and the due-date number is kept unchanged, with only a null becoming 1. A row
            ' with 2 gives a copy with 2.
            If (EjecutarInsercionRemesa("insert into remesas ( " _
                        & "RclaveFactura, " _
                        & "RTipoOrigen, " _
                        & "ROrigen, " _
                        & "ROrigenOficial, " _
                        & "RFechaCreacion, " _
                        & "RImporte, " _
                        & "Rconcepto1, " _
                        & "Rcliente, " _
                        & "RNumRemesa, " _
                        & "Rlinea, " _
                        & "Rformapago, " _
                        & "Rremesaelectronica, " _
                        & "Rnum_vencimiento," _
                        & "Rcobrocontabilizado, " _
                        & "anulado, " _
                        & "abono, rpagado, " _
                        & "rcuentasalida) " _
                        & "values (" _
                        & r("rclavefactura") & "," _
                        & "'" & TextoSQL(r("rtipoorigen")) & "'," _
                        & r("rorigen") & ",'" _
                        & TextoSQL(r("rorigenoficial")) & "','" _
                        & G_FechaServidor_S & "'," _
                        & Replace(r("rimporte"), ",", ".") & ",'" _
                        & TextoSQL(r("rconcepto1")) & "-bis'," _
                        & r("rcliente") & "," _
                        & "0" _
                        & ",'" _
                        & TextoSQL(r("rlinea")) & "'," _
                        & "'Cargo Cuenta Bancaria'" _
                        & "," _
                        & "1," _
                        & If(IsDBNull(r("rnum_vencimiento")), 1, r("rnum_vencimiento")) _
                        & ",0,0,0,0,'COLEGIO2'" _
                        & ")") < 0) Then
                ' On a failed insert, the original keeps its pending and returned flags, so the
                ' second pass can still pick it up if its origin type matches.
                r.RejectChanges()
                n = n - 1
            End If
        Next
        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        ' This runs after the first commit, so rows cancelled by the first pass no longer meet the
        ' anulado filter. It picks up FACTMUSAAT rows not matched by the line pattern, and rows
        ' whose copy failed in the first pass.
        v_sql = "Select * from Remesas where RDevolucionPendiente  = 1 " _
            & "AND (anulado IS NULL OR anulado = 0) and rpendiente=1 " _
            & "AND RCuentaSalida='COLEGIO2' AND rtipoorigen='FACTMUSAAT'"
        Dim da2 As New SqlDataAdapter(v_sql, cn)
        da2.Fill(ds2, "ACTUALIZO")
        Dim cb2 As New SqlCommandBuilder(da2)
        ' Declared without a type, it holds either the Integer 1 or the column value as Object
        ' before being concatenated into the SQL.
        Dim Rnum_vencimiento
        da2.InsertCommand = cb2.GetInsertCommand()
        da2.UpdateCommand = cb2.GetUpdateCommand()
        IniciarTransRemesa(da2)
        Using transRemesa
        For Each row As DataRow In ds2.Tables("ACTUALIZO").Rows
            row("anulado") = 1
            row("rdevolucionpendiente") = 0
            row("RPENDIENTE") = 0
            If IsDBNull(row("rnum_vencimiento")) Then
                Rnum_vencimiento = 1
            Else
                Rnum_vencimiento = row("rnum_vencimiento")
            End If

            n = n + 1
            ' This insert has no Rlinea column, so the copy's line is not taken from the original.
            ' Apart from that, the values match the first pass.
            If (EjecutarInsercionRemesa("insert into remesas ( " _
                        & "RclaveFactura, " _
                        & "RTipoOrigen, " _
                        & "ROrigen, " _
                        & "ROrigenOficial, " _
                        & "RFechaCreacion, " _
                        & "RImporte, " _
                        & "Rconcepto1, " _
                        & "Rcliente, " _
                        & "RNumRemesa, " _
                        & "Rformapago, " _
                        & "Rremesaelectronica, " _
                        & "Rnum_vencimiento," _
                        & "Rcobrocontabilizado, " _
                        & "anulado, " _
                        & "abono, rpagado, " _
                        & "rcuentasalida) " _
                        & "values (" _
                        & row("rclavefactura") & "," _
                        & "'" & TextoSQL(row("rtipoorigen")) & "'," _
                        & row("rorigen") & ",'" _
                        & TextoSQL(row("rorigenoficial")) & "','" _
                        & G_FechaServidor_S & "'," _
                        & Replace(row("rimporte"), ",", ".") & ",'" _
                        & TextoSQL(row("rconcepto1")) & "-bis'," _
                        & row("rcliente") & "," _
                        & "0,'Cargo Cuenta Bancaria'" _
                        & "," _
                        & "1," _
                        & Rnum_vencimiento _
                        & ",0,0,0,0,'COLEGIO2'" _
                        & ")") < 0) Then
                ' The row is reverted so that Update leaves it pending, and it is removed from the
                ' shared count.
                row.RejectChanges()
                n = n - 1
            End If

        Next
        ' This second Update and commit are separate from the first pass, so a failure here does
        ' not undo the already committed first pass.
        da2.Update(ds2, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        ' n sums both passes, so the message reports every copy this handler inserted.
        If n > 0 Then
            MsgBox("Se pasarón " & n & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Performs the same two-pass processing as the FACTMUSAAT handler, this time for the MUSAATGG
    ''' line pattern and origin type on account COLEGIO2.
    ''' </summary>
    Private Sub ToolStripMenuItem14_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        Dim ds As New DataSet
        Dim ds2 As New DataSet
        Dim v_sql As String = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATGG%'"
        Dim da As New SqlDataAdapter(v_sql, cn)
        da.Fill(ds, "ACTUALIZO")
        Dim cb As New SqlCommandBuilder(da)
        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()
        Dim n As Integer = 0
        IniciarTransRemesa(da)
        Using transRemesa
        For Each r As DataRow In ds.Tables("ACTUALIZO").Rows
            r("anulado") = 1
            r("rdevolucionpendiente") = 0
            r("RPENDIENTE") = 0
            n = n + 1
            ' The due-date number is copied unchanged, and a null becomes 1.
            If (EjecutarInsercionRemesa("insert into remesas ( " _
                        & "RclaveFactura, " _
                        & "RTipoOrigen, " _
                        & "ROrigen, " _
                        & "ROrigenOficial, " _
                        & "RFechaCreacion, " _
                        & "RImporte, " _
                        & "Rconcepto1, " _
                        & "Rcliente, " _
                        & "RNumRemesa, " _
                        & "Rlinea, " _
                        & "Rformapago, " _
                        & "Rremesaelectronica, " _
                        & "Rnum_vencimiento," _
                        & "Rcobrocontabilizado, " _
                        & "anulado, " _
                        & "abono, rpagado, " _
                        & "rcuentasalida) " _
                        & "values (" _
                        & r("rclavefactura") & "," _
                        & "'" & TextoSQL(r("rtipoorigen")) & "'," _
                        & r("rorigen") & ",'" _
                        & TextoSQL(r("rorigenoficial")) & "','" _
                        & G_FechaServidor_S & "'," _
                        & Replace(r("rimporte"), ",", ".") & ",'" _
                        & TextoSQL(r("rconcepto1")) & "-bis'," _
                        & r("rcliente") & "," _
                        & "0" _
                        & ",'" _
                        & TextoSQL(r("rlinea")) & "'," _
                        & "'Cargo Cuenta Bancaria'" _
                        & "," _
                        & "1," _
                        & If(IsDBNull(r("rnum_vencimiento")), 1, r("rnum_vencimiento")) _
                        & ",0,0,0,0,'COLEGIO2'" _
                        & ")") < 0) Then
                r.RejectChanges()
                n = n - 1
            End If
        Next
        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        ' Rows cancelled by the committed first pass fail the anulado filter, so only
        ' MUSAATGG-type rows outside the line pattern, or rows left by a failed first-pass insert,
        ' remain.
        v_sql = "Select * from Remesas where RDevolucionPendiente  = 1 " _
            & "AND (anulado IS NULL OR anulado = 0) and rpendiente=1 " _
            & "AND RCuentaSalida='COLEGIO2' AND rtipoorigen='MUSAATGG'"
        Dim da2 As New SqlDataAdapter(v_sql, cn)
        da2.Fill(ds2, "ACTUALIZO")
        Dim cb2 As New SqlCommandBuilder(da2)
        Dim Rnum_vencimiento
        da2.InsertCommand = cb2.GetInsertCommand()
        da2.UpdateCommand = cb2.GetUpdateCommand()
        IniciarTransRemesa(da2)
        Using transRemesa
        For Each row As DataRow In ds2.Tables("ACTUALIZO").Rows
            row("anulado") = 1
            row("rdevolucionpendiente") = 0
            row("RPENDIENTE") = 0
            If IsDBNull(row("rnum_vencimiento")) Then
                Rnum_vencimiento = 1
            Else
                Rnum_vencimiento = row("rnum_vencimiento")
            End If
            n = n + 1
            ' As in the FACTMUSAAT handler, the second-pass copy omits Rlinea.
            If (EjecutarInsercionRemesa("insert into remesas ( " _
                        & "RclaveFactura, " _
                        & "RTipoOrigen, " _
                        & "ROrigen, " _
                        & "ROrigenOficial, " _
                        & "RFechaCreacion, " _
                        & "RImporte, " _
                        & "Rconcepto1, " _
                        & "Rcliente, " _
                        & "RNumRemesa, " _
                        & "Rformapago, " _
                        & "Rremesaelectronica, " _
                        & "Rnum_vencimiento," _
                        & "Rcobrocontabilizado, " _
                        & "anulado, " _
                        & "abono, rpagado, " _
                        & "rcuentasalida) " _
                        & "values (" _
                        & row("rclavefactura") & "," _
                        & "'" & TextoSQL(row("rtipoorigen")) & "'," _
                        & row("rorigen") & ",'" _
                        & TextoSQL(row("rorigenoficial")) & "','" _
                        & G_FechaServidor_S & "'," _
                        & Replace(row("rimporte"), ",", ".") & ",'" _
                        & TextoSQL(row("rconcepto1")) & "-bis'," _
                        & row("rcliente") & "," _
                        & "0,'Cargo Cuenta Bancaria'" _
                        & "," _
                        & "1," _
                        & Rnum_vencimiento _
                        & ",0,0,0,0,'COLEGIO2'" _
                        & ")") < 0) Then
                row.RejectChanges()
                n = n - 1
            End If
        Next
        da2.Update(ds2, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        ' The count covers both passes.
        If n > 0 Then
            MsgBox("Se pasarón " & n & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub
End Class

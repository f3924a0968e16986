Imports System.Data.SqlClient

Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs from a menu item. It takes charges that were returned but are still pending, were sent
    ''' through COLEGIO1, and have EVRANIX in RLINEA. It voids each one and inserts a fresh copy
    ''' ready to be remitted again, then reports how many it moved.
    ''' </summary>
    Private Sub ToolStripMenuItem30_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem30.Click
        ' Holds the selected Remesas rows under the table name ACTUALIZO, and the same table is
        ' handed back to the adapter's Update at the end.
        Dim ds As New DataSet()


        'Pasar facturas devueltas de forma masiva a pendientes de cobro
        Dim Select_SQLFRaz As String
        Dim DataAdapter_SQLFRaz As SqlClient.SqlDataAdapter
        Dim cmdinsert1 As SqlClient.SqlCommandBuilder
        ' Only rows not yet voided match (anulado NULL or 0), so a row voided below is not picked
        ' up again on a later run.
        Select_SQLFRaz = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO1' AND RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA like '%EVRANIX%'"
        DataAdapter_SQLFRaz = New SqlClient.SqlDataAdapter(Select_SQLFRaz, cn)
        DataAdapter_SQLFRaz.Fill(ds, "ACTUALIZO")
        ' The command builder derives insert and update statements from this single-table select,
        ' and the update statement is what writes the voided flag back at the end.
        cmdinsert1 = New SqlCommandBuilder(DataAdapter_SQLFRaz)
        DataAdapter_SQLFRaz.InsertCommand = cmdinsert1.GetInsertCommand()
        DataAdapter_SQLFRaz.UpdateCommand = cmdinsert1.GetUpdateCommand()
        Dim i As Integer = 0
        Dim row As DataRow
        IniciarTransRemesa(DataAdapter_SQLFRaz)
        ' transRemesa is disposed when this Using block ends, and Commit is called just before
        ' that, after the adapter update has run.
        Using transRemesa
        For Each row In ds.Tables("ACTUALIZO").Rows

            ' Voiding the original stays in memory until the Update below, and RejectChanges
            ' undoes it if the copy fails to insert.
            row("anulado") = 1
            row("rpendiente") = 1

            ' i is raised before the insert and lowered again on failure, so it ends as the number
            ' of copies actually inserted.
            i += 1

            ' The copy keeps invoice, origin, customer, amount and line, and appends -bis to the
            ' concept. It takes the server date and resets the remittance number and the paid,
            ' booked, voided and credit flags to 0. It raises the due number by one, so a stored 2
            ' becomes 3 and a null becomes 1. Any comma in the amount text becomes a dot, so 12,50
            ' goes into the SQL as 12.50.
            If EjecutarInsercionRemesa("insert into remesas ( " & _
                                                               "RclaveFactura, " & _
                                                               "RTipoOrigen, " & _
                                                               "ROrigen, " & _
                                                               "ROrigenOficial, " & _
                                                               "RFechaCreacion, " & _
                                                               "RImporte, " & _
                                                               "Rconcepto1, " & _
                                                               "Rcliente, " & _
                                                               "RNumRemesa, " & _
                                                               "Rlinea, " & _
                                                               "Rformapago, " & _
                                                               "Rremesaelectronica, " & _
                                                               "Rnum_vencimiento," & _
                                                               "Rcobrocontabilizado, " & _
                                                               "anulado, " & _
                                                               "abono, " & _
                                                               "rpagado, " & _
                                                               "rcuentasalida" & _
                                                               ") values (" & _
                                                               row("rclavefactura") & "," & _
                                                               "'COBRO'," & _
                                                               row("rorigen") & "," & _
                                                               "'" & Replace(row("rorigenoficial").ToString(), "'", "''") & "'," & _
                                                               "'" & G_FechaServidor_S & "'," & _
                                                               Replace(row("rimporte"), ",", ".") & "," & _
                                                               "'" & Replace(row("rconcepto1").ToString(), "'", "''") & "-bis'," & _
                                                               row("rcliente") & "," & _
                                                               "0," & _
                                                               "'" & Replace(row("rlinea").ToString(), "'", "''") & "'," & _
                                                               "'Cargo Cuenta Bancaria'," & _
                                                               "1," & _
                                                               If(IsDBNull(row("rnum_vencimiento")), 1, row("rnum_vencimiento") + 1) & "," & _
                                                               "0," & _
                                                               "0," & _
                                                               "0," & _
                                                               "0," & _
                                                               "'COLEGIO1'" & _
                                                               ")") < 0 Then
                ' RejectChanges returns the row to its loaded values and leaves it unchanged, so
                ' the Update below sends nothing for it and the original stays pending.
                row.RejectChanges()
                i -= 1
            End If
        Next

        ' Writes the voided flag for each row whose copy was inserted, before the transaction is
        ' committed.
        DataAdapter_SQLFRaz.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        ' With no matching rows, or with every insert failing, i stays 0 and the "none" message is
        ' shown.
        If i > 0 Then
            MsgBox("Se pasarón " & i & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If


    End Sub

End Class

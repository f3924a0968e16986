' Moves returned bank receipts back into the pending-to-remit pool for two collection accounts,
' and renumbers unremitted collections for one of them. Each returned-receipt handler loads
' matching Remesas rows into a DataSet and marks each row cancelled, clearing its returned and
' pending flags. It then inserts a replacement row through EjecutarInsercionRemesa and writes the
' flag changes back with a command-builder adapter inside the shared transRemesa transaction.
' IniciarTransRemesa must run before each Using block, because that block disposes transRemesa
' when it ends. TextoLiteralSQL escapes text values that are spliced into the insert statements.
Imports System.Drawing.Printing
Imports System.Net.Mail



Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles COLEGIO2 rows whose line contains MUSAATSS and whose origin type is COBRO; each
    ''' replacement is written with type COBRO and the next due number.
    ''' </summary>
    Private Sub FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Click

        Dim ds As New DataSet
        Dim Sql As String
        Dim da As SqlClient.SqlDataAdapter


        ' Only rows still flagged as returned and not cancelled are picked, with NULL counting as
        ' not cancelled. A second run therefore finds nothing already handled, since the first run
        ' sets anulado to 1.
        Sql = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATSS%'"


        da = New SqlClient.SqlDataAdapter(Sql, cn)
        da.Fill(ds, "ACTUALIZO")

        ' The builder derives the update statement from this SELECT; da.Update needs it to write
        ' back the flag changes, and Select * brings the key columns the generated statement
        ' matches rows on.
        Dim cb As New SqlClient.SqlCommandBuilder(da)

        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()

        Dim i As Integer = 0

        ' This must come before the Using block, which disposes transRemesa when it ends, so each
        ' batch needs a fresh call.
        IniciarTransRemesa(da)
        Using transRemesa
        For Each fila As DataRow In ds.Tables("ACTUALIZO").Rows

            ' The flags are set before the insert; if the insert fails, RejectChanges restores the
            ' loaded values so Update leaves that row untouched.
            fila("anulado") = 1
            fila("rdevolucionpendiente") = 0
            fila("RPENDIENTE") = 0
            ' i is raised here and lowered again when the insert reports a negative result, so it
            ' ends as the count of rows actually moved.
            i += 1

            ' The replacement copies invoice key, origin, client, amount and line, appends -bis to
            ' the concept, sets RNumRemesa to 0 and dates the row with G_FechaServidor_S. Commas
            ' in the amount become dots for the SQL literal, e.g. 12,50 becomes 12.50. The due
            ' number becomes 1 when NULL, and 3 becomes 4.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'COBRO'," & fila("rorigen") & ",'" & TextoLiteralSQL(fila("rorigenoficial")) & "','" & G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & TextoLiteralSQL(fila("rconcepto1")) & "-bis'," & fila("rcliente") & ",0,'" & TextoLiteralSQL(fila("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(fila("rnum_vencimiento")), 1, fila("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                fila.RejectChanges()
                i -= 1


            End If
        Next

        ' All kept flag changes are saved in one call after the loop and then committed; rows
        ' rejected above have no pending changes to send.
        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        If i > 0 Then
            MsgBox("Se pasarón " & i & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If

    End Sub

    ''' <summary>
    ''' Handles COLEGIO2 returns still marked pending, in two passes: first rows whose line contains
    ''' MUSAATSS, then rows whose origin type is MUSAATSS. Unlike the COBRO handler, the origin type
    ''' is copied from the row and the due number is kept, so 3 stays 3.
    ''' </summary>
    Private Sub CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Click

        Dim ds As New DataSet
        Dim Sql, Sql2 As String
        Dim da, da2 As SqlClient.SqlDataAdapter


        Sql = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO2' AND RLINEA  like '%MUSAATSS%'"


        da = New SqlClient.SqlDataAdapter(Sql, cn)
        da.Fill(ds, "ACTUALIZO")

        Dim cb As New SqlClient.SqlCommandBuilder(da)

        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()

        Dim i As Integer = 0

        IniciarTransRemesa(da)
        Using transRemesa
        For Each fila As DataRow In ds.Tables("ACTUALIZO").Rows

            fila("anulado") = 1
            fila("rdevolucionpendiente") = 0
            fila("RPENDIENTE") = 0
            i += 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'" & TextoLiteralSQL(fila("rtipoorigen")) & "'," & fila("rorigen") & ",'" & TextoLiteralSQL(fila("rorigenoficial")) & "','" & G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & TextoLiteralSQL(fila("rconcepto1")) & "-bis'," & fila("rcliente") & ",0,'" & TextoLiteralSQL(fila("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(fila("rnum_vencimiento")), 1, fila("rnum_vencimiento")) & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                fila.RejectChanges()
                i -= 1
            End If
        Next

        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        ' The second pass runs after the first commit, so a row matched by both filters is already
        ' cancelled and is excluded here by the anulado condition.
        Sql2 = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 AND RCuentaSalida='COLEGIO2' AND rtipoorigen='MUSAATSS'"


        Dim ds2 As New DataSet

        da2 = New SqlClient.SqlDataAdapter(Sql2, cn)
        da2.Fill(ds2, "ACTUALIZO")

        Dim cb2 As New SqlClient.SqlCommandBuilder(da2)

        da2.InsertCommand = cb2.GetInsertCommand()
        da2.UpdateCommand = cb2.GetUpdateCommand()

        ' Holds 1 for a NULL due number, otherwise the stored value unchanged.
        Dim vencimiento

        IniciarTransRemesa(da2)
        Using transRemesa
        For Each fila As DataRow In ds2.Tables("ACTUALIZO").Rows

            fila("anulado") = 1
            fila("rdevolucionpendiente") = 0
            fila("RPENDIENTE") = 0

            If IsDBNull(fila("rnum_vencimiento")) Then
                vencimiento = 1
            Else
                vencimiento = fila("rnum_vencimiento")
            End If

            ' i carries on from the first pass, so the closing message reports the total of both
            ' passes.
            i += 1

            ' Rlinea is not in this column list, so this replacement does not copy the original
            ' row's line.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'" & TextoLiteralSQL(fila("rtipoorigen")) & "'," & fila("rorigen") & ",'" & TextoLiteralSQL(fila("rorigenoficial")) & "','" & G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & TextoLiteralSQL(fila("rconcepto1")) & "-bis'," & fila("rcliente") & ",0,'Cargo Cuenta Bancaria',1," & vencimiento & ",0,0,0,0,'COLEGIO2'" & ")") < 0 Then
                fila.RejectChanges()
                i -= 1

            End If
        Next

        da2.Update(ds2, "ACTUALIZO")
            transRemesa.Commit()
        End Using


        ' One message covers both passes; it reports no receipts only when neither pass moved a
        ' row.
        If i > 0 Then
            MsgBox("Se pasarón " & i & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub
    ''' <summary>
    ''' Assigns remittance numbers to COLEGIO1 collections whose line contains FACTURASVARIAS, whose
    ''' remittance number is 0 and whose creation date is up to the server date. With prefix TE the
    ''' SINBAJAS routine receives full rows; otherwise the other routine receives only rclave,
    ''' RNUMREMESA and RPENDIENTE.
    ''' </summary>
    Private Sub ToolStripMenuItem20_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem20.Click
        Dim aux As String

        If G_ProvinciaColegio_Prefijo = "TE" Then
            aux = "COAAT: " + Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%FACTURASVARIAS%'")

        Else
            aux = "COAAT: " + Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%FACTURASVARIAS%'")
        End If

        ' Chr(13) & Chr(10) appends a line break after the returned text.
        MsgBox(aux & Chr(13) & Chr(10), MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Same steps as the COLEGIO2 COBRO handler, applied to COLEGIO1 rows whose line contains
    ''' FACTURASVARIAS; replacements go to COLEGIO1 and take the next due number.
    ''' </summary>
    Private Sub ToolStripMenuItem22_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem22.Click


        Dim ds As New DataSet
        Dim Sql As String
        Dim da As SqlClient.SqlDataAdapter


        Sql = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA LIKE '%FACTURASVARIAS%'"


        da = New SqlClient.SqlDataAdapter(Sql, cn)
        da.Fill(ds, "ACTUALIZO")

        Dim cb As New SqlClient.SqlCommandBuilder(da)

        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()

        Dim i As Integer = 0

        IniciarTransRemesa(da)
        Using transRemesa
        For Each fila As DataRow In ds.Tables("ACTUALIZO").Rows

            fila("anulado") = 1
            fila("rdevolucionpendiente") = 0
            fila("RPENDIENTE") = 0
            i += 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'COBRO'," & fila("rorigen") & ",'" & TextoLiteralSQL(fila("rorigenoficial")) & "','" & G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & TextoLiteralSQL(fila("rconcepto1")) & "-bis'," & fila("rcliente") & ",0,'" & TextoLiteralSQL(fila("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(fila("rnum_vencimiento")), 1, fila("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO1'" & ")") < 0 Then
                fila.RejectChanges()
                i -= 1

            End If
        Next

        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        If i > 0 Then
            MsgBox("Se pasarón " & i & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of the first pass of the COLEGIO2 pending-returns handler, for COLEGIO1 and
    ''' FACTURASVARIAS: it requires rpendiente=1, copies the origin type and keeps the due number,
    ''' with no second pass by origin type.
    ''' </summary>
    Private Sub ToolStripMenuItem21_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem21.Click

        Dim ds As New DataSet
        Dim Sql As String
        Dim da As SqlClient.SqlDataAdapter


        Sql = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO1' AND RLINEA LIKE '%FACTURASVARIAS%'"


        da = New SqlClient.SqlDataAdapter(Sql, cn)
        da.Fill(ds, "ACTUALIZO")

        Dim cb As New SqlClient.SqlCommandBuilder(da)

        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()

        Dim i As Integer = 0

        IniciarTransRemesa(da)
        Using transRemesa
        For Each fila As DataRow In ds.Tables("ACTUALIZO").Rows

            fila("anulado") = 1
            fila("rdevolucionpendiente") = 0
            fila("RPENDIENTE") = 0
            i += 1

            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'" & TextoLiteralSQL(fila("rtipoorigen")) & "'," & fila("rorigen") & ",'" & TextoLiteralSQL(fila("rorigenoficial")) & "','" & G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & TextoLiteralSQL(fila("rconcepto1")) & "-bis'," & fila("rcliente") & ",0,'" & TextoLiteralSQL(fila("rlinea")) & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(fila("rnum_vencimiento")), 1, fila("rnum_vencimiento")) & ",0,0,0,0,'COLEGIO1'" & ")") < 0 Then
                fila.RejectChanges()
                i -= 1


            End If
        Next

        da.Update(ds, "ACTUALIZO")
            transRemesa.Commit()
        End Using

        If i > 0 Then
            MsgBox("Se pasarón " & i & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Turns a value into text for a quoted SQL literal by doubling each single quote, so it's
    ''' becomes it''s.
    ''' </summary>
    Private Shared Function TextoLiteralSQL(valor As Object) As String
        Return Replace(Convert.ToString(valor), "'", "''")
    End Function

End Class

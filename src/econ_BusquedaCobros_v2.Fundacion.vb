' The form's handlers work on the REMESAS table and on the DGridRemesas grid. One handler prints
' the selected paid row by filling bookmarks in a Word template through late-bound COM automation.
' Three handlers return bounced receipts to pending. Each one loads the matching rows into a
' DataSet and inserts a "-bis" copy of every row through EjecutarInsercionRemesa. It then annuls
' the originals through the adapter inside transRemesa, which IniciarTransRemesa must open before
' the loop. The remaining handlers give Cambia_Numero_remesa_de_COBROS (or its _SINBAJAS variant)
' a SELECT limited by server date, output account and line, and show the text it returns.
Imports System.Data.SqlClient

Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid cells are read by position: columns 9, 2, 3 and 6 fill the bookmarks hoy, nombre,
    ''' concepto and cantidad. Reordering the grid columns therefore changes what each bookmark
    ''' gets. When printing works, Word stays open for the user and is not closed here.
    ''' </summary>
    Private Sub cmdImprimirPDF_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimirPDF.Click

        Dim objWord As Object = Nothing
        Dim objDoc As Object

        Try
            ' If no row is selected, CurrentRow is Nothing and the exception reaches the Catch.
            ' The user then sees the same "cannot open file" message.
            If DGridRemesas.Item("Pagado", DGridRemesas.CurrentRow.Index).Value = True Then
                objWord = CreateObject("Word.Application")
                ' Documents.Add creates a new document based on the .docx, so the template on disk
                ' is never written to.
                objDoc = objWord.Documents.Add(variables.G_PathReportsNET & "cobro_sin_factura.docx")
                objDoc.Bookmarks.Item("hoy").Range.Text = DGridRemesas.Item(9, DGridRemesas.CurrentRow.Index).Value
                objDoc.Bookmarks.Item("nombre").Range.Text = DGridRemesas.Item(2, DGridRemesas.CurrentRow.Index).Value
                objDoc.Bookmarks.Item("concepto").Range.Text = DGridRemesas.Item(3, DGridRemesas.CurrentRow.Index).Value
                objDoc.Bookmarks.Item("cantidad").Range.Text = DGridRemesas.Item(6, DGridRemesas.CurrentRow.Index).Value
                ' Word is made visible only after every bookmark is filled, so a failure partway
                ' leaves nothing on screen.
                objWord.Visible = True
            Else
                MsgBox("El cobro no está pagado.")
            End If
        Catch ex As Exception
            ' Any failure shows this one message, including a missing bookmark or a failure to
            ' start Word.
            MsgBox("No puede abrirse el fichero: " & variables.G_PathReportsNET & "cobro_sin_factura.docx")
            AlmacenarERROR("Incidencia-cobro1", ex.Message, "econ_cobrosinfactura - Imprimir Cobro sin factura", False)
            ' objWord starts as Nothing, so Quit is only tried when Word was actually started. The
            ' inner Try ignores errors, in case Word has already gone.
            If objWord IsNot Nothing Then
                Try
                    objWord.Quit(False)
                Catch
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Limits the search to COBRO rows with RNUMREMESA 0, created on or before the server date, on
    ''' COLEGIO3, whose line contains FUNDACIOND.
    ''' </summary>
    Private Sub FacturasFUNDACIÓNSerieDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FacturasFUNDACIÓNSerieDToolStripMenuItem.Click
        Dim mystring = "FUNDACIÓN: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO3' AND RLINEA like '%FUNDACIOND%'")
        MsgBox(mystring, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Selects returned, non-annulled COBRO rows on COLEGIO3 whose line contains FUNDACIOND, and
    ''' turns each one into a new pending "-bis" receipt.
    ''' </summary>
    Private Sub CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem.Click
        Dim dataset2 As New DataSet
        Dim strselectCab As String = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO3' AND RLINEA LIKE '%FUNDACIOND%'"

        Dim COBROdataAdapter As New SqlDataAdapter(strselectCab, cn)
        COBROdataAdapter.Fill(dataset2, "ACTUALIZO")

        ' SqlCommandBuilder builds the UPDATE from the single-table SELECT *, so Remesas needs a
        ' primary key or unique column for GetUpdateCommand to work.
        Dim daCommandBuilder As New SqlCommandBuilder(COBROdataAdapter)
        COBROdataAdapter.InsertCommand = daCommandBuilder.GetInsertCommand()
        COBROdataAdapter.UpdateCommand = daCommandBuilder.GetUpdateCommand()
        Dim i As Integer
        i = 0
        Dim fila As DataRow
        ' Must run before the Using block, which takes the transRemesa it sets up and disposes it
        ' when the block ends, even on an exception.
        IniciarTransRemesa(COBROdataAdapter)
        Using transRemesa
        For Each fila In dataset2.Tables("ACTUALIZO").Rows
            ' The original is annulled and its pending and returned flags are cleared. The
            ' inserted copy becomes the receipt waiting for a remittance.
            fila("anulado") = 1
            fila("rdevolucionpendiente") = 0
            fila("RPENDIENTE") = 0
            ' Counts every row handled; a row whose insert fails is taken back off below.
            i = i + 1
            ' The copy keeps the invoice key, origin, customer and line, and doubles any single
            ' quotes in text fields. Worked amount: an amount of 12,50 becomes 12.50 for SQL.
            ' Worked due-date number: a due-date number of 2 becomes 3, and NULL becomes 1. Other
            ' values: RNumRemesa is set to 0, the flags to 0, the account to COLEGIO3, and the
            ' concept gets the "-bis" suffix. A negative return is taken as a failed insert.
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'COBRO'," & fila("rorigen") & ",'" & Replace(fila("rorigenoficial").ToString(), "'", "''") & "','" & variables.G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & Replace(fila("rconcepto1").ToString(), "'", "''") & "-bis'," & fila("rcliente") & ",0,'" & Replace(fila("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(fila("rnum_vencimiento")), 1, fila("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO3'" & ")") < 0 Then
                ' RejectChanges puts the row back to Unchanged, so the later Update leaves the
                ' original alone when its copy was not inserted.
                fila.RejectChanges()
                i = i - 1
            End If
        Next
        ' Originals are written only after every copy is inserted, and both are committed
        ' together. If the loop throws partway, neither the earlier copies nor the originals change.
        COBROdataAdapter.Update(dataset2, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        Dim mystring As String
        ' i is 0 both when no row matched and when every insert failed, and the same "none exist"
        ' message covers both cases.
        If i > 0 Then
            mystring = "Se pasarón " & i & " recibos devueltos a pendientes de remesar."
        Else
            mystring = "No existen recibos devueltos a pendientes de remesar."
        End If
        MsgBox(mystring, MsgBoxStyle.Information, "Remesa")

    End Sub

    ''' <summary>
    ''' Serves two menu items. Only rows that are already pending (rpendiente=1) on
    ''' RECIBOS_FUNDACION lines are selected. Unlike the other two handlers, it leaves
    ''' RDevolucionPendiente at 1 on the original. Setting anulado to 1 still keeps the row out of
    ''' this query next time.
    ''' </summary>
    Private Sub CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem.Click, ToolStripMenuItem24.Click

        Dim dataset2 As New DataSet
        Dim strselectCab As String = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO3' AND RLINEA LIKE '%RECIBOS_FUNDACION%'"

        Dim COBROdataAdapter As New SqlDataAdapter(strselectCab, cn)
        COBROdataAdapter.Fill(dataset2, "ACTUALIZO")

        Dim daCommandBuilder As New SqlCommandBuilder(COBROdataAdapter)
        COBROdataAdapter.InsertCommand = daCommandBuilder.GetInsertCommand()
        COBROdataAdapter.UpdateCommand = daCommandBuilder.GetUpdateCommand()
        Dim i As Integer
        i = 0
        Dim fila As DataRow
        IniciarTransRemesa(COBROdataAdapter)
        Using transRemesa
        For Each fila In dataset2.Tables("ACTUALIZO").Rows
            fila("anulado") = 1
            fila("rpendiente") = 1
            i = i + 1
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'COBRO'," & fila("rorigen") & ",'" & Replace(fila("rorigenoficial").ToString(), "'", "''") & "','" & variables.G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & Replace(fila("rconcepto1").ToString(), "'", "''") & "-bis'," & fila("rcliente") & ",0,'" & Replace(fila("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(fila("rnum_vencimiento")), 1, fila("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO3'" & ")") < 0 Then
                fila.RejectChanges()
                i = i - 1
            End If
        Next
        ' Sends only the changed originals. Rows undone by RejectChanges are skipped.
        COBROdataAdapter.Update(dataset2, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        Dim mystring As String
        If i > 0 Then
            mystring = "Se pasarón " & i & " recibos devueltos a pendientes de remesar."
        Else
            mystring = "No existen recibos devueltos a pendientes de remesar."
        End If
        MsgBox(mystring, MsgBoxStyle.Information, "Remesa")

    End Sub

    ''' <summary>
    ''' Runs three separate renumberings, one for each of COLEGIO1, COLEGIO2 and COLEGIO3. It then
    ''' joins their texts with blank lines into a single message.
    ''' </summary>
    Private Sub DeTODASLASLÍNEASToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeTODASLASLÍNEASToolStripMenuItem.Click
        Dim mystring = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1'")
        Dim mystring2 = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2'")
        Dim mystring3 = "FUNDACIÓN: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO3'")
        MsgBox(mystring & vbCrLf & vbCrLf & mystring2 & vbCrLf & vbCrLf & mystring3, MsgBoxStyle.Information)
    End Sub

    Private Sub RecibosFUNDACIÓNToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RecibosFUNDACIÓNToolStripMenuItem.Click
        ' The filter is COLEGIO3 with RECIBOS_FUNDACION lines, even though the prefix reads
        ' "COAAT: ".
        Dim mystring = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO3' AND RLINEA like '%RECIBOS_FUNDACION%'")
        MsgBox(mystring, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same procedure as the FUNDACIOND handler, but it selects RECIBOS_FUNDACION lines. Unlike the
    ''' "marked" variant, it does not require rpendiente=1, and it clears both flags on the
    ''' original.
    ''' </summary>
    Private Sub ToolStripMenuItem23_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem23.Click
        Dim dataset2 As New DataSet
        Dim strselectCab As String = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO3' AND RLINEA LIKE '%RECIBOS_FUNDACION%'"

        Dim COBROdataAdapter As New SqlDataAdapter(strselectCab, cn)
        COBROdataAdapter.Fill(dataset2, "ACTUALIZO")

        Dim daCommandBuilder As New SqlCommandBuilder(COBROdataAdapter)
        COBROdataAdapter.InsertCommand = daCommandBuilder.GetInsertCommand()
        COBROdataAdapter.UpdateCommand = daCommandBuilder.GetUpdateCommand()
        Dim i As Integer
        i = 0
        Dim fila As DataRow
        IniciarTransRemesa(COBROdataAdapter)
        Using transRemesa
        For Each fila In dataset2.Tables("ACTUALIZO").Rows
            fila("anulado") = 1
            fila("rdevolucionpendiente") = 0
            fila("RPENDIENTE") = 0
            i = i + 1
            If EjecutarInsercionRemesa("insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (" & fila("rclavefactura") & ",'COBRO'," & fila("rorigen") & ",'" & Replace(fila("rorigenoficial").ToString(), "'", "''") & "','" & variables.G_FechaServidor_S & "'," & Replace(fila("rimporte"), ",", ".") & ",'" & Replace(fila("rconcepto1").ToString(), "'", "''") & "-bis'," & fila("rcliente") & ",0,'" & Replace(fila("rlinea").ToString(), "'", "''") & "','Cargo Cuenta Bancaria',1," & If(IsDBNull(fila("rnum_vencimiento")), 1, fila("rnum_vencimiento") + 1) & ",0,0,0,0,'COLEGIO3'" & ")") < 0 Then
                fila.RejectChanges()
                i = i - 1
            End If
        Next
        COBROdataAdapter.Update(dataset2, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        Dim mystring As String
        If i > 0 Then
            mystring = "Se pasarón " & i & " recibos devueltos a pendientes de remesar."
        Else
            mystring = "No existen recibos devueltos a pendientes de remesar."
        End If
        MsgBox(mystring, MsgBoxStyle.Information, "Remesa")
    End Sub

    Private Sub GenerarDiscoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GenerarDiscoToolStripMenuItem.Click
        ' Opens fRemesas modally, so this handler returns only after that form is closed.
        fRemesas.ShowDialog()
    End Sub

    Private Sub DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem.Click
        ' Opens fDevoluciones modally through a Form reference.
        Dim frm As Form = fDevoluciones
        frm.ShowDialog()
    End Sub

    Private Sub DGridRemesas_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGridRemesas.CellContentClick

    End Sub

    ''' <summary>
    ''' Runs two renumberings on COLEGIO1 with no RtipoOrigen='COBRO' filter. The first takes rows
    ''' whose line contains COAATIBB, the second rows whose origin type is COAATIBB. They run in
    ''' that order.
    ''' </summary>
    Private Sub ToolStripMenuItem25_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem25.Click

        Dim mystring2 As String
        Dim mystring As String
        ' When the prefix is "TE", the _SINBAJAS variant is used with SELECT * instead of the
        ' three-column select.
        If G_ProvinciaColegio_Prefijo = "TE" Then
            mystring = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATIBB%'")
            mystring2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS_SINBAJAS("SELECT * FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATIBB'")
        Else
            mystring = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATIBB%'")
            mystring2 = "COAAT: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & variables.G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATIBB'")
        End If
        MsgBox(mystring & vbCrLf & vbCrLf & mystring2, MsgBoxStyle.Information)

    End Sub


End Class

' Menu handlers for a receipts search form that reissue returned direct-debit receipts, export the
' results grid to Excel and pass a query to a renumbering routine. The reissue handlers load
' returned, non-annulled Remesas rows for output account 'COLEGIO1'. Each original row is marked
' annulled and no longer pending, and a copy is inserted with a "-bis" concept, the server date,
' remittance number 0 and the 'Cargo Cuenta Bancaria' payment form. Each insert goes through
' LanzarSQLConParametros inside the shared transRemesa transaction. A failed insert reverts that
' row's in-memory edits before the adapter writes the remaining changes and the transaction is
' committed.
Imports System.Data
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.tool.xml
Imports System
Imports System.Math
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reissues returned COBRO receipts on the COAATIBB line. The new charge gets an installment
    ''' number one higher than the original, so 2 becomes 3, while a null installment stays null.
    ''' </summary>
    Private Sub ToolStripMenuItem26_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem26.Click
        Dim dsRemesa As New DataSet
        Dim cadSQL As String = "Select * from Remesas where RDevolucionPendiente  = 1 and (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA Like '%COAATIBB%'"
        Dim da2 As New SqlDataAdapter(cadSQL, cn)
        da2.Fill(dsRemesa, "ACTUALIZO")
        ' The command builder derives its statements from the single-table select, and only the
        ' update statement is used because no rows are ever added to the DataTable.
        Dim cb2 As New SqlCommandBuilder(da2)
        da2.InsertCommand = cb2.GetInsertCommand()
        da2.UpdateCommand = cb2.GetUpdateCommand()
        Dim iContador As Integer = 0
        ' The transaction has to exist before the Using block, because LanzarSQLConParametros
        ' attaches transRemesa to every insert it runs.
        IniciarTransRemesa(da2)
        Using transRemesa
        For Each dr2 As DataRow In dsRemesa.Tables("ACTUALIZO").Rows

            ' These flag changes stay in memory until the adapter update after the loop, so a
            ' failed insert can still discard them.
            dr2("anulado") = 1
            dr2("rdevolucionpendiente") = 0
            dr2("RPENDIENTE") = 0
            iContador += 1
            ' The placeholders bind by position to the values passed below: @p0 is the invoice key
            ' and @p8 is the adjusted installment number. The literals fix the origin type, a zero
            ' remittance number, electronic remittance and the cleared flags.
            cadSQL = "insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,'COBRO',@p1,@p2,@p3,@p4,@p5,@p6,0,@p7,'Cargo Cuenta Bancaria',1,@p8,0,0,0,0,'COLEGIO1')"
            If LanzarSQLConParametros(da2.SelectCommand.Connection, cadSQL, dr2("rclavefactura"), dr2("rorigen"), dr2("rorigenoficial").ToString(), G_FechaServidor_S, dr2("rimporte"), dr2("rconcepto1") & "-bis", dr2("rcliente"), dr2("rlinea").ToString(), If(IsDBNull(dr2("rnum_vencimiento")), DBNull.Value, dr2("rnum_vencimiento") + 1)) < 0 Then
                ' RejectChanges restores the values loaded by Fill, so the adapter update skips
                ' this row and the original stays active. For example, three rows with one failed
                ' insert report 2 and update only 2 rows.
                dr2.RejectChanges()
                iContador -= 1
            End If

        Next
        ' The update is written only after every insert has been tried, and the commit follows it.
        da2.Update(dsRemesa, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If iContador > 0 Then
            MsgBox("Se pasarón " & iContador & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Runs two passes over returned receipts that are still pending. The first pass matches the
    ''' COAATIBB line with any origin type, and the second matches rows whose origin type is
    ''' COAATIBB.
    ''' </summary>
    Private Sub ToolStripMenuItem27_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem27.Click
        Dim dsRemesa As New DataSet
        Dim cadSQL As String = "Select * from Remesas where RDevolucionPendiente  = 1 and rpendiente=1  AND (anulado IS NULL OR anulado = 0) AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATIBB%'"
        Dim dsRemesa2 As New DataSet
        Dim da2 As New SqlDataAdapter(cadSQL, cn)
        da2.Fill(dsRemesa, "ACTUALIZO")
        Dim cb2 As New SqlCommandBuilder(da2)
        da2.InsertCommand = cb2.GetInsertCommand()
        da2.UpdateCommand = cb2.GetUpdateCommand()
        Dim iContador As Integer = 0
        IniciarTransRemesa(da2)
        Using transRemesa
        For Each dr2 As DataRow In dsRemesa.Tables("ACTUALIZO").Rows

            dr2("anulado") = 1
            dr2("rdevolucionpendiente") = 0
            dr2("RPENDIENTE") = 0
            iContador += 1
            cadSQL = "insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,@p8,'Cargo Cuenta Bancaria',1,@p9,0,0,0,0,'COLEGIO1')"
            ' Unlike the COBRO handler, this keeps the original origin type and copies the
            ' installment number unchanged.
            If LanzarSQLConParametros(da2.SelectCommand.Connection, cadSQL, dr2("rclavefactura"), dr2("rtipoorigen").ToString(), dr2("rorigen"), dr2("rorigenoficial").ToString(), G_FechaServidor_S, dr2("rimporte"), dr2("rconcepto1") & "-bis", dr2("rcliente"), dr2("rlinea").ToString(), dr2("rnum_vencimiento")) < 0 Then
                dr2.RejectChanges()
                iContador -= 1
            End If

        Next
        da2.Update(dsRemesa, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        ' This select runs after the first commit, so rows annulled by the first pass no longer
        ' match and are not reissued twice.
        Dim cadSQL2 As String = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0) and rpendiente=1 AND RCuentaSalida='COLEGIO1' AND rtipoorigen='COAATIBB'"
        Dim da3 As New SqlDataAdapter(cadSQL2, cn)
        da3.Fill(dsRemesa2, "ACTUALIZO")
        Dim cb3 As New SqlCommandBuilder(da3)
        da3.InsertCommand = cb3.GetInsertCommand()
        da3.UpdateCommand = cb3.GetUpdateCommand()
        ' The first Using block disposed the transaction it wrapped, so the transaction must be
        ' started again before this block uses transRemesa.
        IniciarTransRemesa(da3)
        Using transRemesa
        For Each dr2 As DataRow In dsRemesa2.Tables("ACTUALIZO").Rows

            dr2("anulado") = 1
            dr2("rdevolucionpendiente") = 0
            dr2("RPENDIENTE") = 0
            ' A null installment becomes 1 in the copy; any other value is copied as is.
            Dim num_Vencimiento
            If IsDBNull(dr2("rnum_vencimiento")) Then
                num_Vencimiento = 1
            Else
                num_Vencimiento = dr2("rnum_vencimiento")
            End If

            iContador += 1
            ' This insert has no Rlinea column, so the copy takes the table's default for it.
            cadSQL = "insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0,'Cargo Cuenta Bancaria',1,@p8,0,0,0,0,'COLEGIO1')"
            If LanzarSQLConParametros(da3.SelectCommand.Connection, cadSQL, dr2("rclavefactura"), dr2("rtipoorigen").ToString(), dr2("rorigen"), dr2("rorigenoficial").ToString(), G_FechaServidor_S, dr2("rimporte"), dr2("rconcepto1") & "-bis", dr2("rcliente"), num_Vencimiento) < 0 Then
                dr2.RejectChanges()
                iContador -= 1
            End If

        Next
        da3.Update(dsRemesa2, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        ' iContador accumulates across both passes, so one message reports the combined total.
        If iContador > 0 Then
            MsgBox("Se pasarón " & iContador & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid to a new Excel workbook through late-bound COM automation and leaves it open
    ''' for the user. A title goes in row 1, the headers in row 2 and one sheet row per grid row
    ''' from row 3.
    ''' </summary>
    Private Sub VolcarGrid_Excel()
        If DGridRemesas.RowCount > 0 Then
            Dim xlsActual As Object
            Dim xlsLibro As Object
            Dim xlsHoja As Object
            Cursor = Cursors.WaitCursor
            Dim iContador = 0
            Dim fila_Actual As Long

            Const app_Type As String = "Excel.Application"

            Dim sCaracterEURO As String
            Dim sEuro As String
            Dim sPone As String

            Try
                Dim fName As String = NuevoFicheroTemporal("xls")

                xlsActual = CreateObject(app_Type)

                xlsLibro = xlsActual.Workbooks.Add()
                xlsHoja = xlsLibro.ActiveSheet

                xlsHoja.Cells(1, 1) = "LISTADO DE COBROS"
                fila_Actual = 2

                For columnas = 1 To DGridRemesas.ColumnCount
                    ' Excel columns are 1-based and grid columns are 0-based, hence the offset of
                    ' one.
                    xlsHoja.Cells(fila_Actual, columnas) = DGridRemesas.Columns(columnas - 1).HeaderText
                Next

                sCaracterEURO = "SI"
                sEuro = "NO"
                sPone = " "

                With xlsHoja
                    For Each row As DataGridViewRow In DGridRemesas.Rows
                        fila_Actual = fila_Actual + 1
                        For columnas = 1 To DGridRemesas.ColumnCount
                            ' The raw value is written first and then overridden. True becomes
                            ' "SI", False becomes "NO", and text shown in white or light gray is
                            ' blanked last, so it wins. For example, a True cell in white text
                            ' ends up as a blank.
                            .Cells(fila_Actual, columnas) = row.Cells(columnas - 1).Value
                            If row.Cells(columnas - 1).Value.ToString = "True" Then
                                .Cells(fila_Actual, columnas) = sCaracterEURO
                            ElseIf row.Cells(columnas - 1).Value.ToString = "False" Then
                                .Cells(fila_Actual, columnas) = sEuro
                            End If
                            If row.Cells(columnas - 1).Style.ForeColor = Color.White Or row.Cells(columnas - 1).Style.ForeColor = Color.LightGray Then
                                .Cells(fila_Actual, columnas) = (" ")
                            End If

                        Next
                    Next
                End With

                ' Only the title row and the header row are bolded.
                xlsHoja.Rows(1).EntireRow.Font.Bold = True : xlsHoja.Rows(2).EntireRow.Font.Bold = True
                xlsHoja.Columns("B:W").AutoFit()

                ' Alerts are turned off so SaveAs does not stop on a prompt about the temporary
                ' file name.
                xlsActual.Application.DisplayAlerts = False
                xlsLibro.SaveAs(fName, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)
                ' Excel is made visible only after the save. Dropping the references leaves the
                ' workbook open in Excel rather than closing it.
                xlsActual.Visible = True
                xlsLibro = Nothing
                xlsActual = Nothing
            Catch ex As Exception
                ' On any failure the error is logged and the Excel instance started here is
                ' closed, so no hidden process remains.
                AlmacenarERROR("Incidencia-196", ex.Message, "ListadoLibroIncidencias - VolcarExcel", False)
                CerrarExcel(xlsActual)
            End Try
        Else
            MsgBox("No hay resultados")
        End If
        ' The cursor is reset on both branches, including when the grid is empty.
        Cursor = Cursors.Default
    End Sub

    Private Sub VolcarBúsquedaActualAExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VolcarBúsquedaActualAExcelToolStripMenuItem.Click
        VolcarGrid_Excel()
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click

    End Sub


    ''' <summary>
    ''' Passes a query for remittances on the COAATIAD line that have no remittance number and were
    ''' created up to the server date. Its result is shown with the "BELLAREX" label.
    ''' </summary>
    Private Sub ToolStripMenuItem28_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem28.Click
        Dim salida As String

        salida = "BELLAREX: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1' AND RLINEA like '%COAATIAD%'")

        MsgBox(salida & vbNewLine, MsgBoxStyle.Information)
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Same reissue as the COAATIBB COBRO handler, applied to the COAATIAD line, with the
    ''' installment number incremented in the same way.
    ''' </summary>
    Private Sub ToolStripMenuItem29_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem29.Click
        Dim dsRemesa As New DataSet
        Dim cadSQL As String = "Select * from Remesas where RDevolucionPendiente  = 1 AND (anulado IS NULL OR anulado = 0)  and RTIPOORIGEN='COBRO' AND RCuentaSalida='COLEGIO1' AND RLINEA Like '%COAATIAD%'"
        Dim da2 As New SqlDataAdapter(cadSQL, cn)
        da2.Fill(dsRemesa, "ACTUALIZO")
        Dim cb2 As New SqlCommandBuilder(da2)
        da2.InsertCommand = cb2.GetInsertCommand()
        da2.UpdateCommand = cb2.GetUpdateCommand()
        Dim iContador As Integer = 0
        IniciarTransRemesa(da2)
        Using transRemesa
        For Each dr2 As DataRow In dsRemesa.Tables("ACTUALIZO").Rows

            dr2("anulado") = 1
            dr2("rdevolucionpendiente") = 0
            dr2("RPENDIENTE") = 0
            iContador += 1
            cadSQL = "insert into remesas ( RclaveFactura, RTipoOrigen, ROrigen, ROrigenOficial, RFechaCreacion, RImporte, Rconcepto1, Rcliente, RNumRemesa, Rlinea, Rformapago, Rremesaelectronica, Rnum_vencimiento,Rcobrocontabilizado, anulado, abono, rpagado, rcuentasalida) values (@p0,'COBRO',@p1,@p2,@p3,@p4,@p5,@p6,0,@p7,'Cargo Cuenta Bancaria',1,@p8,0,0,0,0,'COLEGIO1')"
            If LanzarSQLConParametros(da2.SelectCommand.Connection, cadSQL, dr2("rclavefactura"), dr2("rorigen"), dr2("rorigenoficial").ToString(), G_FechaServidor_S, dr2("rimporte"), dr2("rconcepto1") & "-bis", dr2("rcliente"), dr2("rlinea").ToString(), If(IsDBNull(dr2("rnum_vencimiento")), DBNull.Value, dr2("rnum_vencimiento") + 1)) < 0 Then
                dr2.RejectChanges()
                iContador -= 1
            End If

        Next
        da2.Update(dsRemesa, "ACTUALIZO")
            transRemesa.Commit()
        End Using
        If iContador > 0 Then
            MsgBox("Se pasarón " & iContador & " recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        Else
            MsgBox("No existen recibos devueltos a pendientes de remesar.", MsgBoxStyle.Information, "Remesa")
        End If
    End Sub

    Private Function LanzarSQLConParametros(conexion As SqlConnection, cadSQL As String, ParamArray valores() As Object) As Integer
        Using cmd As New SqlCommand(cadSQL, conexion)
            cmd.Transaction = transRemesa
            For i As Integer = 0 To valores.Length - 1
                ' A Nothing value is sent as DBNull.Value, so a missing value becomes SQL NULL
                ' instead of leaving the parameter without a value.
                cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
            Next
            ' The connection is opened only if it is closed and closed again only in that case, so
            ' a connection already open for the transaction stays open for the caller.
            Dim estabaAbierta As Boolean = (conexion.State = ConnectionState.Open)
            Try
                If Not estabaAbierta Then conexion.Open()
                Return cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' Every exception is reduced to -1, which callers test with "< 0" to revert the
                ' matching row.
                Return -1
            Finally
                If Not estabaAbierta Then conexion.Close()
            End Try
        End Using
    End Function
End Class

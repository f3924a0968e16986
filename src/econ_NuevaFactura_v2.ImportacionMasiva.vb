' Imports the sheet already loaded into myDataSetGENERICOExcel as invoice lines in the table named
' by F_TablaFacturas, and adds a remesas record for the first line of each invoice. Both import
' routines load the invoice and remesas tables into DataSets, build INSERT commands from those
' queries, and then open one transaction on the shared connection cn. Every adapter command and
' every LanzarSQL_Importacion call joins that transaction. Each sheet row is inserted as soon as
' it is built, so later lookups in the same transaction can read it. On success the form's button
' and message box are updated; on any exception everything is rolled back.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Color
Imports System.Drawing.text
Imports ClosedXML.Excel

Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports the ExcelGENERICO rows as invoice lines, giving each group of consecutive sheet rows
    ''' the next invoice number. The first line of each invoice with a non-zero amount that is not
    ''' "Pendiente" also creates a remesas record. The whole import is one transaction, so a failure
    ''' leaves none of its invoices or remesas saved.
    ''' </summary>
    Private Sub Importar_Excel_masiva()
        ' CF holds the invoice table and DS_CABECERA the remesas table, each filled with all
        ' existing rows before the import. Only the rows added below are new, so each Update call
        ' inserts just those rows.
        Dim CF As New DataSet
        Dim DS_CABECERA As New DataSet
        ' NumFact is the invoice number actually stored. NumFact_anterior keeps the sheet's
        ' NumFact from the previous row and only marks where one group of rows ends; the sheet's
        ' own numbers are never saved. Nregistro counts the lines within the current invoice.
        Dim NumFact As Long = 0
        Dim NumFact_anterior As Long = 0
        Dim NInsertados As Long = 0
        Dim campoactual As String = ""
        Dim NewRow As DataRow
        Dim DA_CF As SqlDataAdapter
        Dim sql As String
        Dim Nregistro As Integer
        Dim scb_CF As SqlCommandBuilder
        Dim NewRow_cabecera As DataRow
        Dim Ccolegiado
        Dim DA_CABECERA As SqlDataAdapter
        Dim sql_remesa As String

        Dim scb_CABECERA As SqlCommandBuilder
        Dim row As DataRow
        Dim column As DataColumn
        ' Starts as Nothing so the Catch block can tell whether a transaction was ever begun.
        Dim TransImportacion As SqlTransaction = Nothing
        Try
            ' This column list decides what is copied from the sheet. Apart from NumFact and
            ' Fecha, the sheet needs a column with each of these names, because the copy loop
            ' reads row.Item by name and a missing name raises an error.
            sql = "Select [NumFact],[CodColegiado],[Concepto],[Importe],[Fecha],[RemesaElectronica],[iva],[pagado],[NumContrato],[Irpf],[FVCformapago],[FVCcontabilizada],[FVCCliente],[FVCSubcuenta],[FVCAbono],[FVCCuentaContable],fvcrectificada, departamento, proyecto, incluir347 from " + F_TablaFacturas
            DA_CF = New SqlDataAdapter(sql, cn)
            DA_CF.Fill(CF, "TABLA1")
            ' The command builder derives the INSERT from this SELECT; only inserts are used by
            ' the import.
            scb_CF = New SqlCommandBuilder(DA_CF)
            DA_CF.InsertCommand = scb_CF.GetInsertCommand

            sql_remesa = "Select rlinea,rclavefactura,rimporte, rtipoorigen,rorigen,rorigenoficial,Rcliente, rfechacreacion, rconcepto1, rnumremesa, rcuentasalida, rcuentacontablebanco, Rformapago, Rbanco, Rremesaelectronica, RPagado, RFechapago, Rnum_vencimiento, Rcobrocontabilizado, abono from remesas"
            DA_CABECERA = New SqlDataAdapter(sql_remesa, cn)
            DA_CABECERA.Fill(DS_CABECERA, "TABLA1co")
            scb_CABECERA = New SqlCommandBuilder(DA_CABECERA)
            DA_CABECERA.InsertCommand = scb_CABECERA.GetInsertCommand

            Nregistro = 0
            ' BeginTransaction needs cn to be open already, so the connection must be opened
            ' before this routine runs.
            TransImportacion = cn.BeginTransaction()
            ' While the connection has a pending local transaction, SqlClient rejects any command
            ' not enlisted in it. Each adapter command therefore gets the transaction before its
            ' first Update.
            DA_CF.SelectCommand.Transaction = TransImportacion
            DA_CF.InsertCommand.Transaction = TransImportacion
            DA_CABECERA.SelectCommand.Transaction = TransImportacion
            DA_CABECERA.InsertCommand.Transaction = TransImportacion
            ' New invoice numbers continue from the highest number already in the table. The table
            ' stays locked until the import ends, so no other invoice can take these numbers.
            NumFact = Val(LanzarSQL_Importacion("select max(numfact) from " + F_TablaFacturas + " with (tablockx, holdlock)", TransImportacion))
            ' On an empty table max returns NULL, the helper returns the text "NULL" and Val turns
            ' that into 0, so the first imported invoice gets number 1.
            For Each row In myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows
                Nregistro = Nregistro + 1
                NewRow = CF.Tables("TABLA1").Rows.Add()
                ' Only consecutive rows with equal sheet numbers share an invoice. With an
                ' existing maximum of 120 and sheet numbers 7, 7, 9, 7, the stored numbers are
                ' 121, 121, 122, 123 and Nregistro becomes 1, 2, 1, 1.
                If NumFact_anterior <> row.Item("NumFact") Then
                    NumFact = NumFact + 1
                    Nregistro = 1
                End If
                NumFact_anterior = row.Item("NumFact")

                ' The remesas row is added here but filled only after the line's columns are
                ' copied. The same test is repeated below, and the two must stay identical, or
                ' NewRow_cabecera would be Nothing or the previous invoice's row.
                If Nregistro = 1 Then
                    If row.Item("importe") <> 0 And row.Item("FVCFORMAPAGO") <> "Pendiente" Then
                        ' añadiendo cabecera
                        NewRow_cabecera = DS_CABECERA.Tables("TABLA1co").Rows.Add()
                    End If
                End If

                For Each column In CF.Tables("TABLA1").Columns
                    campoactual = column.ColumnName
                    ' NumFact comes from the counter and Fecha from the server date, not from the
                    ' sheet. SSMA_TimeStamp is left to the database.
                    Select Case column.ColumnName
                        Case "NumFact"
                            NewRow.Item("NumFact") = NumFact

                        Case "Fecha"
                            NewRow.Item("fecha") = G_FechaServidor_S

                        Case "SSMA_TimeStamp"
                            ' no hago nada

                        Case Else
                            ' A null sheet cell is skipped, so that column keeps whatever the new
                            ' DataRow already holds.
                            If IsDBNull(row.Item(column.ColumnName)) = True Then
                            Else
                                NewRow.Item(column.ColumnName) = row.Item(column.ColumnName)
                            End If
                    End Select

                Next

                If Nregistro = 1 Then
                    If row.Item("importe") <> 0 And row.Item("FVCFORMAPAGO") <> "Pendiente" Then
                        ' vamos al concepto y relacionamos
                        NewRow_cabecera.Item("rlinea") = F_TablaFacturas
                        NewRow_cabecera.Item("rclavefactura") = NumFact
                        ' The amount comes from the sheet's rimporte column, while the test above
                        ' checks importe. It is stored as an absolute value, so -50 becomes 50.
                        NewRow_cabecera.Item("rimporte") = Math.Abs(row.Item("rimporte"))
                        NewRow_cabecera.Item("rfechacreacion") = G_FechaServidor_S
                        Ccolegiado = row.Item("CodColegiado")
                        NewRow_cabecera.Item("rtipoorigen") = row.Item("Rtipoorigen")
                        ' The FVCCliente test below overwrites all three fields set here. A
                        ' non-zero FVCCliente therefore ties the remesa to that client with
                        ' rorigen 0. Otherwise the remesa is tied to CodColegiado, whose official
                        ' number is looked up in colegiados.
                        If row.Item("CodColegiado") <> 0 Then
                            NewRow_cabecera.Item("rorigen") = row.Item("CodColegiado")
                            NewRow_cabecera.Item("rorigenoficial") = LanzarSQL_Importacion("select ccolegiadooficial from colegiados where ccolegiado=" & CStr(CLng(row.Item("CodColegiado"))), TransImportacion)
                            NewRow_cabecera.Item("Rcliente") = 0
                        Else
                            NewRow_cabecera.Item("rorigen") = 0
                            NewRow_cabecera.Item("rorigenoficial") = 0
                            NewRow_cabecera.Item("Rcliente") = row.Item("FVCCliente")
                        End If

                        If row.Item("FVCCliente") <> 0 Then
                            NewRow_cabecera.Item("rorigen") = 0
                            NewRow_cabecera.Item("rorigenoficial") = 0
                            NewRow_cabecera.Item("Rcliente") = row.Item("FVCCliente")
                        Else
                            ' If no colegiados row matches, the helper returns the text "NULL" as
                            ' the value for rorigenoficial.
                            NewRow_cabecera.Item("rorigen") = row.Item("CodColegiado")
                            NewRow_cabecera.Item("rorigenoficial") = LanzarSQL_Importacion("select ccolegiadooficial from colegiados where ccolegiado=" & CStr(CLng(row.Item("CodColegiado"))), TransImportacion)
                            NewRow_cabecera.Item("Rcliente") = 0
                        End If

                        ' With NumFactCompleto "A-" and NumFact 121 this gives "A-121/1". The
                        ' update further down may append a description after it.
                        NewRow_cabecera.Item("rconcepto1") = row.Item("NumFactCompleto") & NumFact & "/1"

                        ' COBRO remesas get remesa number 0; every other origin type gets none.
                        If row.Item("Rtipoorigen") = "COBRO" Then
                            NewRow_cabecera.Item("rnumremesa") = 0
                        Else
                            NewRow_cabecera.Item("rnumremesa") = DBNull.Value
                        End If

                        NewRow_cabecera.Item("rcuentasalida") = row.Item("rcuentasalida")
                        NewRow_cabecera.Item("rcuentacontablebanco") = row.Item("rcuentacontablebanco")
                        NewRow_cabecera.Item("Rformapago") = row.Item("FVCFormaPago")
                        NewRow_cabecera.Item("Rbanco") = row.Item("Rbanco")
                        NewRow_cabecera.Item("Rremesaelectronica") = row.Item("Rremesaelectronica")
                        NewRow_cabecera.Item("rpagado") = row.Item("rpagado")
                        NewRow_cabecera.Item("rfechapago") = row.Item("rfechapago")
                        NewRow_cabecera.Item("abono") = row.Item("abono")
                        NewRow_cabecera.Item("Rnum_vencimiento") = "1"
                        NewRow_cabecera.Item("Rcobrocontabilizado") = 0
                        ' Only the row just added is inserted, because earlier rows were accepted
                        ' by their own Update. The insert runs inside the import transaction.
                        DA_CABECERA.Update(DS_CABECERA, "TABLA1co")
                    End If
                End If
                ' Each sheet row is written to the database at once, because the description
                ' lookup below reads earlier lines of the same invoice back from the table. They
                ' are written inside the import's transaction, so a failure leaves none saved.
                DA_CF.Update(CF, "TABLA1")

                ' For lines after the first, this takes the concepto of a zero-amount line already
                ' written for this invoice; if several exist, the last one read wins. Unless this
                ' line is Pendiente, it rewrites the remesa concept, for example "A-121/1-Cuota".
                ' If no remesa was created for the invoice, the update changes no rows.
                If Nregistro > 1 Then
                    Dim conceptovar As String = ""
                    Dim sqlDescrip As String
                    sqlDescrip = "select concepto from " + F_TablaFacturas + " where numfact=" + CStr(NumFact) + " and importe=0"
                    conceptovar = LanzarSQL_Importacion(sqlDescrip, TransImportacion)
                    ' A line that leaves the payment method blank takes the first line's.
                    If conceptovar <> "NULL" And row.Item("FVCFORMAPAGO") & "" <> "Pendiente" Then
                        ' Quotes are doubled in both inserted texts. The remesa is found by table
                        ' name, invoice number and the same creation date string that was written
                        ' when it was added.
                        LanzarSQL_Importacion("update remesas set rconcepto1='" & Replace(row.Item("NumFactCompleto") & "", "'", "''") & NumFact & "/1-" & Replace(conceptovar, "'", "''") & "' where rlinea='" & F_TablaFacturas & "' and rclavefactura=" & NumFact & " and rfechacreacion='" & G_FechaServidor_S & "'", TransImportacion)
                    End If

                End If
            Next
            ' Nothing is committed until every row has been processed, so any exception before
            ' this point rolls back all invoices and remesas of the run.
            TransImportacion.Commit()

            ' The button is disabled only after a full run. After an error it stays enabled, and
            ' as nothing was saved the file can be imported again.
            cmdImportarExcel.Enabled = False
            cmdImportarExcel.BackColor = G_colorBotonesDeshabilitado
            campoactual = "TODOS INSERTADOS"
            ' Each message is prepended, so the box reads from the top: a blank line, the dashes,
            ' "fin del proceso.", "Ultima factura insertada: N", then the older text. N is the
            ' last number assigned.
            TXTMENSAJES.Text = "Ultima factura insertada: " + CStr(NumFact) + vbCrLf + TXTMENSAJES.Text
            TXTMENSAJES.Text = "fin del proceso. " + vbCrLf + TXTMENSAJES.Text
            TXTMENSAJES.Text = "----------------" + vbCrLf + TXTMENSAJES.Text

            TXTMENSAJES.Text = vbCrLf + TXTMENSAJES.Text

            'SUPERVISION
            AlmacenarERROR("Incidencia-380", "csv de facturas:  " + TXTMENSAJES.Text, "Facturas", False)

        Catch ex As Exception
            ' After Commit or Rollback, SqlTransaction.Connection is Nothing. An exception raised
            ' after the commit, in the UI updates or logging, therefore skips the rollback and the
            ' saved data stay.
            If TransImportacion IsNot Nothing AndAlso TransImportacion.Connection IsNot Nothing Then TransImportacion.Rollback()
            ' campoactual holds the last column copied. An error raised in the remesa or lookup
            ' steps still reports that column.
            MsgBox("Incidencia-74" + vbCrLf + "En el campo: " + campoactual)
            AlmacenarERROR("Incidencia-74" + vbCrLf + "En el campo: " + campoactual, ex.Message, "ListadosFacturas - cmdImportarExcel_Click", False)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same import, but adds the remesas row before the numbering step and runs the
    ''' description update on every line, the first included. It writes no supervision log on
    ''' success.
    ''' </summary>
    Private Sub Importar_Excel_masiva_borrar()
        Dim CF As New DataSet
        Dim DS_CABECERA As New DataSet
        Dim NumFact As Long = 0
        Dim NumFact_anterior As Long = 0
        Dim NInsertados As Long = 0
        Dim campoactual As String = ""
        Dim NewRow As DataRow
        Dim DA_CF As SqlDataAdapter
        Dim sql As String
        Dim Nregistro As Integer
        Dim scb_CF As SqlCommandBuilder
        Dim NewRow_cabecera As DataRow
        Dim Ccolegiado
        Dim DA_CABECERA As SqlDataAdapter
        Dim sql_remesa As String

        Dim scb_CABECERA As SqlCommandBuilder
        Dim row As DataRow
        Dim column As DataColumn
        Dim TransImportacion As SqlTransaction = Nothing
        Try
            sql = "Select [NumFact],[CodColegiado],[Concepto],[Importe],[Fecha],[RemesaElectronica],[iva],[pagado],[NumContrato],[Irpf],[FVCformapago],[FVCcontabilizada],[FVCCliente],[FVCSubcuenta],[FVCAbono],[FVCCuentaContable],fvcrectificada, departamento, proyecto, incluir347 from " + F_TablaFacturas
            DA_CF = New SqlDataAdapter(sql, cn)
            DA_CF.Fill(CF, "TABLA1")
            scb_CF = New SqlCommandBuilder(DA_CF)
            DA_CF.InsertCommand = scb_CF.GetInsertCommand

            sql_remesa = "Select rlinea,rclavefactura,rimporte, rtipoorigen,rorigen,rorigenoficial,Rcliente, rfechacreacion, rconcepto1, rnumremesa, rcuentasalida, rcuentacontablebanco, Rformapago, Rbanco, Rremesaelectronica, RPagado, RFechapago, Rnum_vencimiento, Rcobrocontabilizado, abono from remesas"
            DA_CABECERA = New SqlDataAdapter(sql_remesa, cn)
            DA_CABECERA.Fill(DS_CABECERA, "TABLA1co")
            scb_CABECERA = New SqlCommandBuilder(DA_CABECERA)
            DA_CABECERA.InsertCommand = scb_CABECERA.GetInsertCommand

            Nregistro = 0
            TransImportacion = cn.BeginTransaction()
            DA_CF.SelectCommand.Transaction = TransImportacion
            DA_CF.InsertCommand.Transaction = TransImportacion
            DA_CABECERA.SelectCommand.Transaction = TransImportacion
            DA_CABECERA.InsertCommand.Transaction = TransImportacion
            ' The exclusive table lock is held until the commit or rollback, and Val gives 0 when
            ' the table is empty.
            NumFact = Val(LanzarSQL_Importacion("select max(numfact) from " + F_TablaFacturas + " with (tablockx, holdlock)", TransImportacion))
            For Each row In myDataSetGENERICOExcel.Tables("ExcelGENERICO").Rows
                Nregistro = Nregistro + 1
                NewRow = CF.Tables("TABLA1").Rows.Add()


                ' This test runs before NumFact and Nregistro are updated for this row, so it checks
                ' for the first line of an invoice itself.
                If (Nregistro = 1 Or NumFact_anterior <> row.Item("NumFact")) And row.Item("importe") <> 0 And row.Item("FVCFORMAPAGO") <> "Pendiente" Then
                    ' añadiendo cabecera
                    NewRow_cabecera = DS_CABECERA.Tables("TABLA1co").Rows.Add()
                End If

                If NumFact_anterior <> row.Item("NumFact") Then
                    NumFact = NumFact + 1
                    Nregistro = 1
                End If
                NumFact_anterior = row.Item("NumFact")
                For Each column In CF.Tables("TABLA1").Columns
                    campoactual = column.ColumnName
                    Select Case column.ColumnName
                        Case "NumFact"
                            NewRow.Item("NumFact") = NumFact

                        Case "Fecha"
                            NewRow.Item("fecha") = G_FechaServidor_S

                        Case "SSMA_TimeStamp"
                            ' no hago nada

                        Case Else
                            If IsDBNull(row.Item(column.ColumnName)) = True Then
                            Else
                                NewRow.Item(column.ColumnName) = row.Item(column.ColumnName)
                            End If

                    End Select

                Next

                ' After the numbering step, Nregistro is 1 exactly when the earlier test saw the
                ' first sheet row or a changed sheet number. This test therefore fills the row
                ' that the earlier test added.
                If Nregistro = 1 And row.Item("importe") <> 0 And row.Item("FVCFORMAPAGO") <> "Pendiente" Then
                    ' vamos al concepto y relacionamos
                    NewRow_cabecera.Item("rlinea") = F_TablaFacturas
                    NewRow_cabecera.Item("rclavefactura") = NumFact
                    NewRow_cabecera.Item("rimporte") = Math.Abs(row.Item("rimporte"))
                    NewRow_cabecera.Item("rfechacreacion") = G_FechaServidor_S
                    Ccolegiado = row.Item("CodColegiado")
                    NewRow_cabecera.Item("rtipoorigen") = row.Item("Rtipoorigen")
                    If row.Item("CodColegiado") <> 0 Then
                        NewRow_cabecera.Item("rorigen") = row.Item("CodColegiado")
                        NewRow_cabecera.Item("rorigenoficial") = LanzarSQL_Importacion("select ccolegiadooficial from colegiados where ccolegiado=" & CStr(CLng(row.Item("CodColegiado"))), TransImportacion)
                        NewRow_cabecera.Item("Rcliente") = 0
                    Else
                        NewRow_cabecera.Item("rorigen") = 0
                        NewRow_cabecera.Item("rorigenoficial") = 0
                        NewRow_cabecera.Item("Rcliente") = row.Item("FVCCliente")
                    End If

                    If row.Item("FVCCliente") <> 0 Then
                        NewRow_cabecera.Item("rorigen") = 0
                        NewRow_cabecera.Item("rorigenoficial") = 0
                        NewRow_cabecera.Item("Rcliente") = row.Item("FVCCliente")
                    Else
                        NewRow_cabecera.Item("rorigen") = row.Item("CodColegiado")
                        NewRow_cabecera.Item("rorigenoficial") = LanzarSQL_Importacion("select ccolegiadooficial from colegiados where ccolegiado=" & CStr(CLng(row.Item("CodColegiado"))), TransImportacion)
                        NewRow_cabecera.Item("Rcliente") = 0
                    End If

                    NewRow_cabecera.Item("rconcepto1") = row.Item("NumFactCompleto") & NumFact & "/1"

                    If row.Item("Rtipoorigen") = "COBRO" Then
                        NewRow_cabecera.Item("rnumremesa") = 0
                    Else
                        NewRow_cabecera.Item("rnumremesa") = DBNull.Value
                    End If

                    NewRow_cabecera.Item("rcuentasalida") = row.Item("rcuentasalida")
                    NewRow_cabecera.Item("rcuentacontablebanco") = row.Item("rcuentacontablebanco")
                    NewRow_cabecera.Item("Rformapago") = row.Item("FVCFormaPago")
                    NewRow_cabecera.Item("Rbanco") = row.Item("Rbanco")
                    NewRow_cabecera.Item("Rremesaelectronica") = row.Item("Rremesaelectronica")
                    NewRow_cabecera.Item("rpagado") = row.Item("rpagado")
                    NewRow_cabecera.Item("rfechapago") = row.Item("rfechapago")
                    NewRow_cabecera.Item("abono") = row.Item("abono")
                    NewRow_cabecera.Item("Rnum_vencimiento") = "1"
                    NewRow_cabecera.Item("Rcobrocontabilizado") = 0
                    DA_CABECERA.Update(DS_CABECERA, "TABLA1co")

                End If
                DA_CF.Update(CF, "TABLA1")

                ' This runs for every line. On an invoice's first line the lookup can find that
                ' very line when its importe is 0.
                Dim conceptovar As String = ""
                Dim sqlDescrip As String
                sqlDescrip = "select concepto from " + F_TablaFacturas + " where numfact=" + CStr(NumFact) + " and importe=0"
                conceptovar = LanzarSQL_Importacion(sqlDescrip, TransImportacion)
                If conceptovar <> "NULL" And row.Item("FVCFORMAPAGO") & "" <> "Pendiente" Then
                    LanzarSQL_Importacion("update remesas set rconcepto1='" & Replace(row.Item("NumFactCompleto") & "", "'", "''") & NumFact & "/1-" & Replace(conceptovar, "'", "''") & "' where rlinea='" & F_TablaFacturas & "' and rclavefactura=" & NumFact & " and rfechacreacion='" & G_FechaServidor_S & "'", TransImportacion)

                End If
            Next
            TransImportacion.Commit()

            cmdImportarExcel.Enabled = False
            cmdImportarExcel.BackColor = G_colorBotonesDeshabilitado
            campoactual = "TODOS INSERTADOS"
            TXTMENSAJES.Text = "Ultima factura insertada: " + CStr(NumFact) + vbCrLf + TXTMENSAJES.Text
            TXTMENSAJES.Text = "fin del proceso. " + vbCrLf + TXTMENSAJES.Text
            TXTMENSAJES.Text = "----------------" + vbCrLf + TXTMENSAJES.Text
            TXTMENSAJES.Text = vbCrLf + TXTMENSAJES.Text
        Catch ex As Exception
            If TransImportacion IsNot Nothing AndAlso TransImportacion.Connection IsNot Nothing Then TransImportacion.Rollback()
            MsgBox("Incidencia-74" + vbCrLf + "En el campo: " + campoactual)
            AlmacenarERROR("Incidencia-74" + vbCrLf + "En el campo: " + campoactual, ex.Message, "ListadosFacturas - cmdImportarExcel_Click", False)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement of the import inside its transaction and returns, as LanzarSQL_String
    ''' does, the first column of the last row read, or "NULL". An error is raised to the import.
    ''' </summary>
    Private Function LanzarSQL_Importacion(ByVal query As String, ByVal trans As SqlTransaction) As String
        Dim dtResultadoSQL As New DataTable
        ' The command carries the import transaction; without it SqlClient would refuse to run it
        ' on cn while the transaction is open.
        Dim cmdlanzarSQL As New SqlCommand(query, cn, trans)
        ' "NULL" is returned when the query yields no rows or only nulls. This includes UPDATE
        ' statements, which return no rows. Callers compare against this text, and Val turns it
        ' into 0.
        LanzarSQL_Importacion = "NULL"
        dtResultadoSQL.Load(cmdlanzarSQL.ExecuteReader)
        ' Each non-null first-column value overwrites the previous one. Rows "X" then null give
        ' "X", and rows "X" then "Y" give "Y".
        For Each row As DataRow In dtResultadoSQL.Rows
            If Not IsDBNull(row(0)) Then
                LanzarSQL_Importacion = CStr(row(0))
            End If
        Next
    End Function

End Class

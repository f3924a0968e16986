Public Class galvaTorCloud

    ''' <summary>
    ''' Runs each time the form is shown, not when it is only activated again.
    ''' </summary>
    Private Sub galvaTorCloud_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Dim sql As String
        Try
            ' The two added columns must exist before binding so that they sit at indexes 0 and 1,
            ' ahead of the query columns.
            Grid_Crear()
            sql = "select nombre, ccolegiadooficial, CodExpediente, tipo, FechaAltadig, FechaContrato, clasetrabajo,norma,ncontrato from contratos, contratoscolegiados, colegiados where colegiados.ccolegiado=cccolegiado and cncontrato=ncontrato and estado=1 and cestadoexportacion=0 ORDER BY ncontrato DESC"
            Dim da As New SqlClient.SqlDataAdapter(sql, cnExtranet)
            Dim ds As New DataSet()
            da.Fill(ds)
            DataGridView1.DataSource = ds.Tables(0)

            Dim CodigoExpediente As String
            ' Rows get consecutive file numbers in ncontrato-descending order, starting from
            ' CalculoNuevoCodExpediente.
            CodigoExpediente = CalculoNuevoCodExpediente()
            Dim fila As DataGridViewRow
            For Each fila In DataGridView1.Rows
                fila.Cells(0).Value = True
                fila.Cells(1).Value = CodigoExpediente
                CodigoExpediente = CalculoCodExpedienteSiguiente(CodigoExpediente)
            Next
        Catch ex As Exception
            AlmacenarERROR(1, "Incidencia en galvaTorCloud: " + ex.Message, "galvaTorCloud_load")
        End Try
        Button1.Focus()
    End Sub

    Private Sub galvaTorCloud_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Column order matters: the checkbox column is index 0 and the file-number column is index 1.
    ''' </summary>
    Private Sub Grid_Crear()
        'Column3 - Añadir Check 
        Dim Column3 As String = "IMPORTAR"
        If DataGridView1.Columns.Contains(Column3) Then Exit Sub
        Dim checkColumn As New DataGridViewCheckBoxColumn()
        checkColumn.Name = Column3
        checkColumn.HeaderText = Column3
        DataGridView1.Columns.Add(checkColumn)
        checkColumn.Selected = True

        Dim Column1 As String = "Cód.Expediente"
        Dim TextBoxColumn As New DataGridViewTextBoxColumn()
        TextBoxColumn.Name = Column1
        TextBoxColumn.HeaderText = Column1
        DataGridView1.Columns.Add(TextBoxColumn)

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim fila As DataGridViewRow
        For Each fila In DataGridView1.Rows
            ' Each row is inverted on its own, so a mixed selection is flipped rather than all
            ' set.
            If fila.Cells(0).Value = True Then
                fila.Cells(0).Value = False
            Else
                fila.Cells(0).Value = True
            End If
        Next
    End Sub

    Private Sub Label25_Click(sender As System.Object, e As System.EventArgs) Handles Label25.Click
    End Sub

    ''' <summary>
    ''' Copies the pending contracts ticked in the list from cnExtranet into Contratos on cn with
    ''' multi-row INSERTs of up to 500 rows in one transaction, then marks them as exported.
    ''' Returns False after showing the error.
    ''' </summary>
    Private Function traspaso(ByVal idorigen) As Boolean

        Dim objcn As New SqlClient.SqlCommand
        Dim WSQL As New SqlClient.SqlCommand
        Dim Query As System.Data.DataTable = New System.Data.DataTable
        Dim transaccion As SqlClient.SqlTransaction = Nothing

        Query = Nothing
        WSQL = Nothing

        'establecemos conexion
        objcn.Connection = cn

        Try

            Dim Detalle As String

            Detalle = "SELECT * FROM CONTRATOS WHERE estado=1 and cestadoexportacion = 0"

            WSQL = New SqlClient.SqlCommand(Detalle, cnExtranet)
            Query = New DataTable
            Query.TableName = "Tabla"
            Query.Load(WSQL.ExecuteReader)

            Dim SQLInsert As String = ""

            Dim cabecera As String = "INSERT INTO Contratos (CodExpediente, ClaseTrabajo, Provincia, NCONTRATO) VALUES "
            SQLInsert = cabecera
            ' dato is both the parameter-name suffix and the NCONTRATO value, from 38000 or from the
            ' number after the last contract when that is higher; for example, with contracts up to
            ' 38001 the third row uses @codexpediente38004 and NCONTRATO 38004.
            Dim primero As Long = Math.Max(38000, LanzarSQL_Long("Select Max(NCONTRATO) from CONTRATOS", "cn") + 1)
            Dim dato As Long = primero
            ' The batches go in one transaction, so a failed one leaves none of the contracts copied.
            transaccion = cn.BeginTransaction()
            objcn.Transaction = transaccion
            ' Only the contracts ticked in the list are copied, and then marked as exported.
            Dim marcados As New List(Of String)
            For Each fila As DataGridViewRow In DataGridView1.Rows
                If fila.Cells(0).Value = True Then marcados.Add(CStr(fila.Cells("ncontrato").Value))
            Next
            Dim copiados As New List(Of Object)
            Dim miFila As DataRow
            For Each miFila In Query.Rows
                If Not marcados.Contains(CStr(miFila("ncontrato"))) Then Continue For
                ' Only rows after the first of a batch get a leading comma.
                If objcn.Parameters.Count > 0 Then SQLInsert = SQLInsert & ","
                SQLInsert = SQLInsert & "(@codexpediente" & dato & ","
                objcn.Parameters.AddWithValue("@codexpediente" & dato, miFila("codexpediente").ToString())
                SQLInsert = SQLInsert & "@clasetrabajo" & dato & ","
                objcn.Parameters.AddWithValue("@clasetrabajo" & dato, miFila("ClaseTrabajo").ToString())
                SQLInsert = SQLInsert & "@provincia" & dato & ","
                objcn.Parameters.AddWithValue("@provincia" & dato, miFila("Provincia").ToString())
                SQLInsert = SQLInsert & dato & ")"
                copiados.Add(miFila("ncontrato"))
                dato = dato + 1
                ' A batch of 500 rows (1500 parameters) keeps within SQL Server's 1000 rows and
                ' 2100 parameters for one statement.
                If copiados.Count Mod 500 = 0 Then
                    objcn.CommandText = SQLInsert
                    objcn.ExecuteNonQuery()
                    objcn.Parameters.Clear()
                    SQLInsert = cabecera
                End If
            Next

            SQLInsert = SQLInsert
            ' With no ticked pending rows left there is nothing more to insert.
            If objcn.Parameters.Count > 0 Then
                objcn.CommandText = SQLInsert
                objcn.ExecuteNonQuery()
            End If
            transaccion.Commit()
            ' Marked on the web, the copied contracts are no longer pending, so a later run leaves them out.
            For Each ncontrato As Object In copiados
                WSQL = New SqlClient.SqlCommand("UPDATE CONTRATOS SET cestadoexportacion=1 WHERE ncontrato=@ncontrato", cnExtranet)
                WSQL.Parameters.AddWithValue("@ncontrato", ncontrato)
                WSQL.ExecuteNonQuery()
            Next
            traspaso = True

        Catch ex As Exception

            If transaccion IsNot Nothing AndAlso transaccion.Connection IsNot Nothing Then transaccion.Rollback()
            MsgBox(ex.Message)

            traspaso = False

        End Try

        objcn = Nothing
        Query = Nothing
        WSQL = Nothing

    End Function

    Private Sub cmdTraspasar_Click(sender As System.Object, e As System.EventArgs) Handles cmdTraspasar.Click

        Dim Table1 As New DataTable  'Origen
        Dim Table2 As New DataTable  'Destino

        Dim da As New System.Data.SqlClient.SqlDataAdapter

        Try
            Dim pSQLaCopiar As String
            Dim myBCP As System.Data.SqlClient.SqlBulkCopy

            'VACIAMOS TABLAS ANTES DE CARGARLAS
            Table1.Clear()  'Origen
            Table2.Clear()  'Destino

            'OBTENCION DE ORIGEN 
            pSQLaCopiar = "SELECT ClaseTrabajo,  Provincia FROM CONTRATOS WHERE NCONTRATO=@ncontrato"

            da = New System.Data.SqlClient.SqlDataAdapter(pSQLaCopiar, cnExtranet)
            ' The contract is the grid's current row. ncontrato is the ninth query column, shifted
            ' past the two added columns: 2 + 8 = 10.
            da.SelectCommand.Parameters.AddWithValue("@ncontrato", DataGridView1.CurrentRow.Cells(10).Value)
            da.Fill(Table1)

            'OBTENCION DE DESTINO
            For i As Integer = 0 To Table1.Columns.Count - 1
                Table2.Columns.Add(Table1.Columns(i).ColumnName)
            Next
            ' Only the first matching row is copied. If nothing matches, this line throws.
            Table2.Rows.Add(Table1.Rows(0).ItemArray)

            ' With no column mappings, Table2 columns go to the first destination columns by
            ' position.
            myBCP = New SqlClient.SqlBulkCopy(cn, SqlClient.SqlBulkCopyOptions.TableLock, Nothing)

            myBCP.DestinationTableName = "Contratos"
            myBCP.WriteToServer(Table2)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        traspaso(8129)
    End Sub
End Class

' Handles clicks on the remittance grid DGridRemesas. A double click on any column but the first
' reads the row's key, name and code from cells 0, 2 and 1, looks up that remittance and opens an
' econ_Cobros_v2 dialog for its invoice. A single click sets which cells of the clicked row can be
' edited, based on the payment method in cell 4, the flag in cell 8 and the flag in cell 10. The
' lookup runs its query on the shared connection cn, which must already be open.
Imports System.Data.SqlClient
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every remesas row whose rclave equals indice. If several rows match, the last non-null
    ''' rlinea, rclavefactura and rcobrocontabilizado win, because the loop overwrites them.
    ''' </summary>
    Private Sub AbrirFormularioDatos(indice As Long, nombre As String, codigo As Long)

        Dim f As econ_Cobros_v2 = New econ_Cobros_v2
        Dim temporal As New DataTable
        Dim comando As New SqlCommand("Select * from remesas where rclave=" & indice, cn)
        Dim lectura As SqlDataReader
        lectura = comando.ExecuteReader
        temporal = New DataTable
        temporal.Load(lectura)
        temporal.TableName = "TABLALECTURA"
        Dim consulta As String
        Dim linea As String = ""
        Dim claveFactura As String = ""
        Dim codCliente As Long
        Dim nomUsuario As String
        Dim contabilizado As Boolean
        codCliente = codigo
        nomUsuario = nombre
        contabilizado = False

        For Each row As DataRow In temporal.Rows
            If Not IsDBNull(row("rlinea")) Then
                linea = row("rlinea")
            End If
            If Not IsDBNull(row("rclavefactura")) Then
                claveFactura = row("rclavefactura")
            End If
            If Not IsDBNull(row("rcobrocontabilizado")) Then
                contabilizado = row("rcobrocontabilizado")
            End If
        Next
        temporal = Nothing
        comando = Nothing
        ' rlinea names the table to query. Its rows for the invoice are passed to Mostrar sorted
        ' by ascending importe.
        consulta = "Select * from " & linea & " where numfact=" & claveFactura & " order by importe asc"
        ' claveFactura is a string, so VB converts it to a number here. If no remittance row
        ' matched, it stays empty, the conversion throws, and the caller's Catch reports the cobro
        ' as not found.
        If claveFactura = 0 Then
            ' Zero means the collection has no invoice. Only an unposted one gets the prompt to
            ' edit it in the table; a posted one shows nothing.
            If contabilizado = False Then
                MsgBox("Modifique el cobro en la tabla")
            End If
        Else

            f.Mostrar(consulta, codCliente, nomUsuario, linea)
            f.ShowDialog()
        End If
        ' Runs on both branches, so the dialog is disposed even when it was never shown.
        f.Dispose()

    End Sub


    Private Sub DGridRemesas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGridRemesas.CellDoubleClick
        ' A double click on a column header gives RowIndex -1, so Rows throws and the Catch below
        ' handles it.
        If e.ColumnIndex > 0 Then
            Try
                AbrirFormularioDatos(DGridRemesas.Rows(e.RowIndex).Cells.Item(0).Value, DGridRemesas.Rows(e.RowIndex).Cells.Item(2).Value, DGridRemesas.Rows(e.RowIndex).Cells.Item(1).Value)
            Catch ex As Exception
                lbl_Resultados.Text = "No se encontró el cobro: " & ex.Message
                QuienMeLlamo = ""
            End Try

        End If
    End Sub


    Private Sub DGridRemesas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGridRemesas.CellClick


        ' Header clicks are excluded here by the RowIndex check. The row is then taken from
        ' CurrentRow, not from e.RowIndex.
        If e.ColumnIndex > 0 And e.RowIndex >= 0 Then
            Dim indice As Integer
            Dim columna As Integer
            indice = DGridRemesas.CurrentRow.Index
            columna = DGridRemesas.CurrentCell.ColumnIndex

            ' Cell 10 is tested with CBool below. When it is true, cells 3 to 9 are locked and
            ' cell 16 is unlocked; when it is false, only cell 16 is locked.
            Dim encontrado As Object = DGridRemesas.Rows(indice).Cells.Item(10).Value

            Dim clickColumna As String = DGridRemesas.Columns(e.ColumnIndex).HeaderText
            If clickColumna.Equals("Pagado") Or clickColumna.Equals("F. Cobro") Or clickColumna.Equals("Forma Pago") Or clickColumna.Equals("Banco") Then
                ' For a bank charge with cell 8 true, cells 4 to 9 are locked and a warning is
                ' shown. With cell 8 false, only cells 8 and 9 are locked.
                If DGridRemesas.Rows(indice).Cells.Item(4).Value = "Cargo Cuenta Bancaria" And DGridRemesas.Rows(indice).Cells.Item(8).Value = True Then
                    DGridRemesas.Rows(indice).Cells.Item(8).ReadOnly = True
                    DGridRemesas.Rows(indice).Cells.Item(4).ReadOnly = True
                    DGridRemesas.Rows(indice).Cells.Item(5).ReadOnly = True
                    DGridRemesas.Rows(indice).Cells.Item(9).ReadOnly = True
                    DGridRemesas.Rows(indice).Cells.Item(6).ReadOnly = True
                    DGridRemesas.Rows(indice).Cells.Item(7).ReadOnly = True
                    MsgBox("Estos datos no se pueden modificar")
                End If
                If DGridRemesas.Rows(indice).Cells.Item(4).Value = "Cargo Cuenta Bancaria" And DGridRemesas.Rows(indice).Cells.Item(8).Value = False Then
                    DGridRemesas.Rows(indice).Cells.Item(8).ReadOnly = True
                    DGridRemesas.Rows(indice).Cells.Item(9).ReadOnly = True
                End If
            End If
            If CBool(encontrado) Then
                DGridRemesas.Rows(indice).Cells.Item(3).ReadOnly = True
                DGridRemesas.Rows(indice).Cells.Item(4).ReadOnly = True
                DGridRemesas.Rows(indice).Cells.Item(5).ReadOnly = True
                DGridRemesas.Rows(indice).Cells.Item(6).ReadOnly = True
                DGridRemesas.Rows(indice).Cells.Item(7).ReadOnly = True
                DGridRemesas.Rows(indice).Cells.Item(8).ReadOnly = True
                DGridRemesas.Rows(indice).Cells.Item(9).ReadOnly = True
                DGridRemesas.Rows(indice).Cells.Item(16).ReadOnly = False

            Else
                DGridRemesas.Rows(indice).Cells.Item(16).ReadOnly = True
            End If
            If clickColumna.Equals("Banco") Then
                ' A bank only applies to "Transferencia" or "-". For any other method, cell 5 is
                ' reset to "-" and locked; otherwise it is unlocked only when cell 10 is false.
                If DGridRemesas.Rows(indice).Cells.Item(4).Value <> "Transferencia" And DGridRemesas.Rows(indice).Cells.Item(4).Value <> "-" Then
                    MsgBox("No procede seleccionar banco")
                    DGridRemesas.Rows(indice).Cells.Item(5).ReadOnly = True
                    DGridRemesas.Rows(indice).Cells.Item(5).Value = "-"
                ElseIf Not CBool(encontrado) Then
                    DGridRemesas.Rows(indice).Cells.Item(5).ReadOnly = False
                End If
            End If


        End If
    End Sub

End Class

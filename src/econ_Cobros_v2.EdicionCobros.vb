' Validates and maintains the payment-schedule rows of an invoice in the gridcobros grid: it
' checks cells as they are left, generates new instalment rows and deletes rows. Amounts in column
' 5 of rows whose column 15 is not True are summed and compared with the absolute value of
' TEXTTOTAL. The sum and the remainder are written to txttotalcobros and txtfalta, and both the
' cell-edit handler and AgregarCobros recompute them. Column 3 holds the payment type, column 4
' the bank ("-" for none), and columns 7 and 8 the paid flag and collection date; the handlers tie
' these cells together by payment type. Each of the three longer handlers catches exceptions and
' passes the message to AlmacenarERROR instead of raising it.
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports Newtonsoft.Json
Imports ClosedXML
Imports Newtonsoft.Json.Linq
Imports System.Web
Partial Public Class econ_Cobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after the user leaves an edited cell and picks its checks by the column header text, so
    ''' one edit can run several blocks. Editing F.Cobro runs the shared Pagado/F.Cobro block first
    ''' and then the F.Cobro block.
    ''' </summary>
    Private Sub gridcobros_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles gridcobros.CellEndEdit
        REM MODIFICACION COBROS

        Try
            Dim Campo_cabecera As String = gridcobros.Columns(e.ColumnIndex).HeaderText
            If Campo_cabecera.Equals("Importe") Then
                Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex
                Dim RowIndex As Integer = gridcobros.CurrentRow.Index
                ' When the text has no comma, a typed point is turned into a comma so the value is
                ' read with a comma decimal separator. For example, 12.50 becomes 12,50. The
                ' converted text is written back to the cell.
                Dim F_COBROS_Coste_Producto As Object = gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value
                If InStr(Convert.ToString(F_COBROS_Coste_Producto), ",") = 0 Then F_COBROS_Coste_Producto = Replace(F_COBROS_Coste_Producto, ".", ",")
                gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value = F_COBROS_Coste_Producto
                ' On a non-numeric amount the cell is reset to 0 and the totals are not recomputed
                ' on this path, so txttotalcobros keeps its previous sum.
                If IsNumeric(F_COBROS_Coste_Producto) = False Then
                    MsgBox("Importe erróneo " & F_COBROS_Coste_Producto)
                    gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value = 0
                Else
                    Dim T_Total As Double = 0
                    Dim r As DataGridViewRow
                    For Each r In gridcobros.Rows
                        ' A row is counted when column 15 is DBNull or anything other than True.
                        ' The running sum is rounded to two decimals after every row.
                        If IsDBNull(r.Cells(15).Value) OrElse Not r.Cells(15).Value = True Then

                            T_Total = T_Total + r.Cells(5).Value
                        End If

                        T_Total = FormatNumber(T_Total, 2)

                    Next
                    ' The warning does not undo the edit; the larger amount stays in the cell.
                    If FormatNumber(Math.Abs((TEXTTOTAL.Text / 1)), 2) < T_Total Then
                        MsgBox("La suma de los vencimientos es mayor que el total de la factura")
                    End If
                    txttotalcobros.Text = T_Total & " €"
                    ' Dividing the text by 1 coerces it to a number, and Abs compares by
                    ' magnitude. For example, a total of -150 with rows summing 100 shows 50 € in
                    ' red. Red is only set here; AgregarCobros sets black again once the remainder
                    ' is zero or less.
                    Dim T_Falta As Object = Math.Abs((TEXTTOTAL.Text / 1)) - T_Total
                    T_Falta = FormatNumber(T_Falta, 2)
                    txtfalta.Text = T_Falta & " €"


                    If T_Falta > 0 Then
                        txtfalta.ForeColor = Color.Red
                        lblfalta.ForeColor = Color.Red
                    End If
                End If


            End If

            If Campo_cabecera.Equals("F.Venc") Then
                Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex
                Dim RowIndex As Integer = gridcobros.CurrentRow.Index
                Dim Fecha_cobro As Object = gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value
                ' An empty due date is accepted; only a non-empty value that is not a date is
                ' cleared.
                If IsDate(Fecha_cobro) = False And Fecha_cobro <> "" Then
                    MsgBox("Fecha errónea " & Fecha_cobro)
                    gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value = ""
                End If


            End If

            If Campo_cabecera.Equals("Banco") Then

                Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex
                Dim RowIndex As Integer = gridcobros.CurrentRow.Index
                Dim banco_r As Object = gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value

                ' A bank only applies to Transferencia rows. For any other type, a chosen bank is
                ' reset to "-" and column 4 is locked for that row.
                If gridcobros.Rows(RowIndex).Cells(3).Value <> "Transferencia" And banco_r <> "-" Then
                    MsgBox("No procede seleccionar banco")
                    gridcobros.Rows(RowIndex).Cells(4).ReadOnly = True
                    gridcobros.Rows(RowIndex).Cells(4).Value = "-"
                End If

            End If

            If Campo_cabecera.Equals("Devuelto") Then

                Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex
                Dim RowIndex As Integer = gridcobros.CurrentRow.Index

            End If

            If (Campo_cabecera.Equals("Pagado") Or Campo_cabecera.Equals("F.Cobro")) Then

                Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex
                Dim RowIndex As Integer = gridcobros.CurrentRow.Index
                Dim Fecha_cobro As Object = gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value


                ' For Cargo Cuenta Bancaria rows, editing either the paid flag or the date locks
                ' both and resets them. Because this runs before the F.Cobro block, the cleared
                ' date then passes that block's check without ticking paid.
                If gridcobros.Rows(RowIndex).Cells(3).Value = "Cargo Cuenta Bancaria" Then
                    MsgBox("Estos datos no se pueden modificar")
                    gridcobros.Rows(RowIndex).Cells(7).ReadOnly = True
                    gridcobros.Rows(RowIndex).Cells(8).ReadOnly = True
                    gridcobros.Rows(RowIndex).Cells(7).Value = False
                    gridcobros.Rows(RowIndex).Cells(8).Value = ""

                End If

            End If
            If Campo_cabecera.Equals("Pagado") Then
                Try

                    Dim RowIndex As Integer = gridcobros.CurrentRow.Index
                    Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex

                    Dim pagado As Object = gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value

                    ' Ticking paid requires a date in column 8; without one the tick is removed
                    ' again.
                    If pagado Then
                        If Not Convert.ToString(gridcobros.Rows(RowIndex).Cells(8).Value) = "" Then
                        Else
                            MsgBox("Falta fecha de cobro")
                            gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value = False
                        End If


                    End If
                Catch ex As Exception
                    AlmacenarERROR("Incidencia-C1", ex.Message, "econ_COBROS", False)
                End Try
            End If
            If Campo_cabecera.Equals("Anulado") Then

                Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex
                Dim RowIndex As Integer = gridcobros.CurrentRow.Index
            End If


            If Campo_cabecera.Equals("F.Cobro") Then

                Dim ColumnIndex As Integer = gridcobros.CurrentCell.ColumnIndex
                Dim RowIndex As Integer = gridcobros.CurrentRow.Index
                Dim Fecha_cobro As Object = gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value
                If IsDate(Fecha_cobro) = False And Fecha_cobro <> "" Then
                    MsgBox("Fecha errónea " & Fecha_cobro)
                    gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value = ""
                Else

                    ' Any value that passes the date check reaches here, including an empty one.
                    Dim RowIndex1 As Integer = gridcobros.CurrentRow.Index
                    Dim ColumnIndex1 As Integer = gridcobros.CurrentCell.ColumnIndex
                    Dim cobrado As Object = gridcobros.Rows(RowIndex1).Cells(7).Value
                    Dim tipo_cobro As Object = gridcobros.Rows(RowIndex1).Cells(3).Value
                    Dim banco_cobro As Object = gridcobros.Rows(RowIndex1).Cells(4).Value


                    ' A transfer with no bank cannot get a collection date, so the date is
                    ' cleared.
                    If tipo_cobro = "Transferencia" And banco_cobro = "-" Then

                        MsgBox("Falta seleccionar Banco")
                        gridcobros.Rows(RowIndex).Cells(ColumnIndex).Value = ""

                    Else

                        ' Entering the date on an unpaid row of any type other than Cargo Cuenta
                        ' Bancaria ticks the paid flag automatically.
                        If Not cobrado And tipo_cobro <> "Cargo Cuenta Bancaria" Then
                            gridcobros.Rows(RowIndex1).Cells(7).Value = True
                        End If

                    End If

                End If

            End If


        Catch ex As Exception
            AlmacenarERROR("Incidencia-328", "clic en cobros   " & ex.Message, "COBROS", False)

        End Try
    End Sub

    ''' <summary>
    ''' Restricts txttotalvenci to digits, control keys such as Backspace, and separator characters;
    ''' setting e.Handled to True discards any other key.
    ''' </summary>
    Private Sub txtPruebaNumero_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txttotalvenci.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsSeparator(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub cmdanadir_Click(sender As System.Object, e As System.EventArgs) Handles cmdanadir.Click

        ' AndAlso makes the numeric check run first, so the text-to-number comparison with 0 is
        ' only made on numeric text.
        If IsNumeric(txttotalvenci.Text) = True AndAlso txttotalvenci.Text > 0 Then
            AgregarCobros()
        Else
            MsgBox("Inserte un número de cobros válido (de 1 a ...)", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txttotalvenci_TextChanged(sender As System.Object, e As System.EventArgs) Handles txttotalvenci.TextChanged

    End Sub

    ''' <summary>
    ''' Splits the part of the invoice total not yet covered by the counted rows into the number of
    ''' instalments typed in txttotalvenci and appends them as new grid rows. It then recomputes the
    ''' displayed sum and remainder.
    ''' </summary>
    Private Sub AgregarCobros()
        Dim cont As Object
        Try
            If txttotalvenci.Text = "" Then


            Else
                lblMensajes.Visible = False
                If txttotalvenci.Visible = True Then

                    ' contador counts every grid row, so the suffix numbers in the new rows' texts
                    ' continue after the existing rows.
                    Dim contador As Integer = 0
                    Dim T_Total As Double = 0
                    Dim r As DataGridViewRow

                    For Each r In gridcobros.Rows

                        ' Here a DBNull in column 15 excludes the row, whereas the cell-edit
                        ' handler counts such rows.
                        If Not IsDBNull(r.Cells(15).Value) Then
                            If Not r.Cells(15).Value = True Then
                                T_Total = T_Total + r.Cells(5).Value
                            End If
                        End If


                        T_Total = FormatNumber(T_Total, 2)
                        contador = contador + 1

                    Next

                    Dim cantidad_nuevas As Integer = txttotalvenci.Text
                    Dim falta_Total As Double = Math.Abs((TEXTTOTAL.Text / 1)) - T_Total
                    Dim Total_nuevo As Double = 0

                    ' Each instalment is the rounded remainder divided by the count. For example,
                    ' 100 uncovered over 3 gives 33.33. With 0.01 over 3 the share rounds to 0.00,
                    ' so no row is added in the loop and the single remainder row carries 0.01.
                    Dim n_Total_complementario As Double = Math.Abs(FormatNumber(falta_Total, 2) / cantidad_nuevas)

                    n_Total_complementario = FormatNumber(n_Total_complementario, 2)
                    ' Due dates start at the server date and advance one month per instalment.
                    Dim fecha_actual As Date = G_FechaServidor_S
                    ' When the counted rows already reach the total, nothing is added and no
                    ' message is shown.
                    If T_Total < Math.Abs((TEXTTOTAL.Text / 1)) Then

                        ' Only n-1 equal rows are added in the loop. The last row takes the exact
                        ' remainder so that the rows sum to the total. With n = 1 the loop is
                        ' skipped.
                        For cont = 1 To cantidad_nuevas - 1
                            contador = contador + 1
                            Total_nuevo = Total_nuevo + n_Total_complementario
                            Dim texto As Object = F_Factura_numfactcompleto & "/" & contador & "-" & tc1_1.Text & "-" & tc2_1.Text & "-" & tc3_1.Text & "-" & tc4_1.Text & "-" & tc5_1.Text & "-" & tc6_1.Text
                            ' The row text is cut to its first 140 characters.
                            texto = Mid(texto, 1, 140)
                            If n_Total_complementario > 0 Then
                                ' f_abono chooses Transferencia, otherwise Cargo Cuenta Bancaria.
                                ' Every new row starts with bank "-", unpaid, and an empty key in
                                ' cell 0.
                                If f_abono = True Then

                                    gridcobros.Rows.Add("", F_Tabla_Factura, F_Factura_Numero, "Transferencia", "-", Format(n_Total_complementario, "##,##0.00"), fecha_actual.AddMonths(cont - 1), False, "", False, "", False, "", texto, "")
                                Else

                                    gridcobros.Rows.Add("", F_Tabla_Factura, F_Factura_Numero, "Cargo Cuenta Bancaria", "-", Format(n_Total_complementario, "##,##0.00"), fecha_actual.AddMonths(cont - 1), False, "", False, "", False, "", texto, "")
                                End If
                            End If
                        Next

                        ' Continuing the example, 100 - 0 - 66.66 leaves 33.34 for the last row.
                        Dim resto As Double = Math.Abs((TEXTTOTAL.Text / 1)) - T_Total - Total_nuevo
                        resto = FormatNumber(resto, 2)
                        If resto > 0 Then
                            contador = contador + 1
                            Dim texto As Object = F_Factura_numfactcompleto & "/" & contador & "-" & tc1_1.Text & "-" & tc2_1.Text & "-" & tc3_1.Text & "-" & tc4_1.Text & "-" & tc5_1.Text & "-" & tc6_1.Text
                            texto = Mid(texto, 1, 140)
                            If f_abono = True Then

                                ' After the loop, cont equals n (or 1 when n = 1), so the last row
                                ' falls n-1 months after the server date, e.g. month offset 2 for
                                ' three instalments.
                                gridcobros.Rows.Add("", F_Tabla_Factura, F_Factura_Numero, "Transferencia", "-", Format(resto, "##,##0.00"), fecha_actual.AddMonths(cont - 1), False, "", False, "", False, "", texto, "")
                            Else

                                gridcobros.Rows.Add("", F_Tabla_Factura, F_Factura_Numero, "Cargo Cuenta Bancaria", "-", Format(resto, "##,##0.00"), fecha_actual.AddMonths(cont - 1), False, "", False, "", False, "", texto, "")
                            End If

                        Else
                            MsgBox("La suma de los cobros coincide con el total de la factura")
                        End If

                    End If

                    ' Unlike the first loop, the rounding here only happens for rows whose column
                    ' 15 is not DBNull.
                    Dim T_Total_ampliado As Double = 0
                    Dim r_1 As DataGridViewRow
                    For Each r_1 In gridcobros.Rows

                        If Not IsDBNull(r_1.Cells(15).Value) Then
                            If Not r_1.Cells(15).Value = True Then

                                T_Total_ampliado = T_Total_ampliado + r_1.Cells(5).Value
                            End If

                            T_Total_ampliado = FormatNumber(T_Total_ampliado, 2)
                        End If

                    Next
                    txttotalcobros.Text = T_Total_ampliado & " €"
                    Dim T_Falta As Object
                    T_Falta = Math.Abs((TEXTTOTAL.Text / 1)) - T_Total_ampliado
                    T_Falta = FormatNumber(T_Falta, 2)
                    txtfalta.Text = T_Falta & " €"

                    ' Only resets the colours to black. Red is set by the Importe edit when a
                    ' remainder remains.
                    If T_Falta <= 0 Then
                        txtfalta.ForeColor = Color.Black
                        lblfalta.ForeColor = Color.Black
                    End If
                End If
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-329", "clic en cobros   " & ex.Message, "COBROS", False)

        End Try
    End Sub
    ''' <summary>
    ''' Handles UserDeletingRow, which fires before the row is removed; setting e.Cancel to True
    ''' keeps the row in the grid.
    ''' </summary>
    Private Sub DataGridView3_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles gridcobros.UserDeletingRow
        Dim Log_total_filas As Object
        Dim sql As String
        Dim estado_contabilidad As Object
        Dim cn_rs As Long
        Try


            ' The default button is No, so pressing Enter keeps the row.
            Dim rest As DialogResult = MessageBox.Show("¿Deseas borrar el cobro seleccionado?", "Borrar Línea", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If rest = Windows.Forms.DialogResult.Yes Then
                ' Holds the index of the row being deleted.
                Dim ColumnIndex As Integer = e.Row.Index
                Dim clave As String = gridcobros.Rows(ColumnIndex).Cells(0).Value.ToString
                ' When cell 9 is True, deletion is only allowed if G_Nivel_Contabilidad is set;
                ' otherwise it is cancelled with a message.
                estado_contabilidad = gridcobros.Rows(ColumnIndex).Cells(9).Value

                ' The row count is read before the row is removed.
                Log_total_filas = gridcobros.RowCount


                If estado_contabilidad Then

                    If G_Nivel_Contabilidad Then

                        ' Rows created by AgregarCobros have an empty key, so deleting them only
                        ' removes the grid row and runs no SQL.
                        If clave <> "" Then
                            sql = "Delete from remesas where rclave=" & CLng(clave)
                            cn_rs = LanzarSQL(sql, "cn")
                        End If

                        ' When the grid holds one row or fewer, the row is removed without the
                        ' confirmation message.
                        If Log_total_filas <= 1 Then


                        Else
                            MsgBox("Se ha eliminado el cobro seleccionado")
                            gridcobros.Refresh()
                        End If

                    Else
                        MsgBox("No se puede eliminar, ya se ha contabilizado el cobro")
                        e.Cancel = True
                    End If

                Else

                    If clave <> "" Then
                        sql = "Delete from remesas where rclave=" & CLng(clave)
                        cn_rs = LanzarSQL(sql, "cn")
                    End If


                    If Log_total_filas <= 1 Then


                    Else
                        MsgBox("Se ha eliminado el cobro seleccionado")
                        gridcobros.Refresh()
                    End If

                End If

            Else
                MsgBox("NO se ha borrado el cobro seleccionado")
                e.Cancel = True
            End If
        Catch ex As Exception
            ' On an exception, for example a key that CLng cannot convert, e.Cancel stays False,
            ' so the grid still removes the row.
            AlmacenarERROR("Incidencia-C2", ex.Message, "econ_COBROS", False)
        End Try
    End Sub
End Class

' Collects manual returns of receipts in a grid and saves them as one return batch in the remesas
' table. Rows are added in one of two modes chosen by the rgalvator checkbox. In the normal mode,
' the colegiado, receipt and amount are typed and checked. In the Galvator mode, only an existing
' rclave is typed and the rest is read from remesas. Each row's Tag records its mode, the running
' total is recomputed from the importe column after adds and removals, and saving inserts or
' updates rows under the next batch number before resetting the form through inicizializar.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class econ_DevolucionesManuales

    ''' <summary>
    ''' Fills the bank list, clears the bank selection, sets today's date, proposes the next return
    ''' batch number and empties the grid. It always returns True, so the If blocks of its callers
    ''' always run.
    ''' </summary>
    Function inicizializar()
        RellenarCombo("Select GbBanco  from Bancos", cbobancos, "cn")
        cbobancos.Text = ""
        DateTimePicker1.Value = Date.Today

        Dim numremesadev As Integer

        numremesadev = LanzarSQL_Long("Select top 1 rnumremesadevolucion from remesas order by rnumremesadevolucion desc", "cn")
        ' Example: a highest stored rnumremesadevolucion of 41 proposes 42, and 0 proposes 1.
        If numremesadev = 0 Then
            numremesadev = 1
        Else
            numremesadev = numremesadev + 1
        End If

        txtremesa.Text = numremesadev
        tabla.Rows.Clear()

        Return True
    End Function

    Private Sub econ_DevolucionesManuales_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If inicizializar() Then

        End If
    End Sub

    ''' <summary>
    ''' Each validation message is shown without stopping the method. Only the combined check
    ''' further down decides whether a row is added, so one click can show several messages.
    ''' </summary>
    Private Sub cmdagregar(sender As Object, e As EventArgs) Handles cmd_agregar.Click
        Dim cole As String = "NULL"
        Dim codcole As Long

        'COMPROBACIONES
        If txtcolegiado.Text = "" Then
            If rgalvator.Checked = False Then
                MsgBox("Nº de colegiado obligatorio")
            End If
        Else
            If rgalvator.Checked = False Then
                ' The result is compared with the literal "NULL" below. When the colegiado field
                ' is empty, cole keeps that value, which blocks the add in normal mode.
                cole = LanzarSQL_String("select ccolegiadooficial from colegiados where ccolegiadooficial='" & Replace(Trim(txtcolegiado.Text), "'", "''") & "'", "cn")
                If cole = "NULL" Then
                    MsgBox("El número de colegiado no es correcto")
                End If
            End If
        End If

        If txtrecibo.Text = "" Then
            MsgBox("Nº de recibo obligatorio")
        Else

        End If

        If txtimporte.Text = "" Then
            If rgalvator.Checked = False Then
                MsgBox("Importe obligatorio")
            End If
        End If

        If cbobancos.Text = "" Then
            If rgalvator.Checked = False Then
                MsgBox("Banco obligatorio")
            End If
        End If

        If rgalvator.Checked = False Then
            If cole <> "NULL" And cbobancos.Text <> "" And txtimporte.Text <> "" And DateTimePicker1.Text <> "" And txtcolegiado.Text <> "" And txtrecibo.Text <> "" And txtremesa.Text <> "" Then
                ' Rows.Add returns the new row's index. Tag False marks a normal-mode row for the
                ' save step, and the amount is kept as typed, with a comma decimal.
                tabla.Rows(tabla.Rows.Add(txtcolegiado.Text, txtrecibo.Text, txtimporte.Text)).Tag = False
                txtcolegiado.Text = ""
                txtimporte.Text = ""
                txtrecibo.Text = ""
            Else
                MsgBox("Faltan datos")
            End If
        End If

        'GALVATORDO
        'Aquí no hay que pasar colegiado, ni banco ni importe no los pide, solo el recibo
        If rgalvator.Checked = True Then
            If txtrecibo.Text <> "" And DateTimePicker1.Text <> "" Then
                ' Val takes the leading number of the text, so "125abc" looks up rclave 125 and
                ' non-numeric text looks up 0. A result of 0 is treated as a receipt that does not
                ' exist.
                codcole = LanzarSQL_Long("select rclave from remesas where rclave=" & Val(txtrecibo.Text), "cn")
                If codcole <> 0 Then
                    ' The colegiado and amount come from the stored remesas row, not from the text
                    ' boxes. Tag True routes the row to the update path when saving.
                    tabla.Rows(tabla.Rows.Add(LanzarSQL_String("select rorigenoficial from remesas where rclave=" & Val(txtrecibo.Text), "cn"), txtrecibo.Text, LanzarSQL_String("select rimporte from remesas where rclave=" & Val(txtrecibo.Text), "cn"))).Tag = True
                    txtcolegiado.Text = ""
                    txtimporte.Text = ""
                    txtrecibo.Text = ""
                Else
                    MsgBox("El recibo no existe")
                End If
            Else
                MsgBox("Obligatorio Fecha y nº de recibo")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums the importe column over every row, not only the added ones. Dots become commas before
    ''' Decimal.TryParse, which uses the current culture, so "12.50" becomes "12,50" and parses as
    ''' 12.5 under a comma-decimal culture. Cells that don't parse add nothing.
    ''' </summary>
    Private Sub tabla_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles tabla.RowsAdded
        Dim total As Decimal = 0
        For Each fila As DataGridViewRow In Me.tabla.Rows
            Dim value = Replace(fila.Cells("importe").Value, ".", ",")
            Dim r As Decimal
            If Decimal.TryParse(Convert.ToString(value), r) Then
                total += Convert.ToDecimal(r)
            Else

            End If
        Next

        txttotal.Text = String.Format("{0:N2}", total)
    End Sub

    Private Sub cmd_volcar_Click(sender As Object, e As EventArgs) Handles cmd_volcar.Click
        Try
            Dim cole As String
            Dim contador As Integer
            Dim codcole As Integer
            Dim importe
            Dim banco As String
            Dim comspater As Long
            Dim fecha As String
            Dim numremesa As Integer
            Dim empresa As String
            Dim recibo As String
            Dim sudcuenta As String
            Dim fila As DataGridViewRow

            contador = 0
            ' The batch number is read again from the database below, so the shown number is
            ' only a starting value.
            numremesa = txtremesa.Text
            fecha = DateTimePicker1.Text
            ' The stored highest number plus one is read again at save time, so a batch saved
            ' after the form opened is not reused. A highest of 41 gives 42.
            comspater = LanzarSQL_Long("select top 1 rnumremesadevolucion from remesas order by rnumremesadevolucion desc", "cn") + 1
            numremesa = comspater
            For Each fila In Me.tabla.Rows
                ' The mode each row was added in picks its path. Rows without a recorded mode
                ' follow the checkbox state at save time.
                If CBool(If(fila.Tag, rgalvator.Checked)) = False Then
                    cole = fila.Cells("ncolegiado").Value
                    codcole = LanzarSQL_Long("select ccolegiado from colegiados where ccolegiadooficial='" & Replace(cole, "'", "''") & "'", "cn")
                    'Insertar Normal
                    banco = LanzarSQL_String("select gbempresa from bancos where gbbanco='" & Replace(cbobancos.Text, "'", "''") & "'", "cn")
                    empresa = ""
                    ' The bank and its subaccount come from the combo at save time, so every
                    ' normal row in one save uses the same bank. The three checks run in order and
                    ' a later match overwrites an earlier one; with no match, empresa stays empty
                    ' and is stored in rcuentasalida.
                    If UCase(banco) = "NORRAVIA" Or UCase(banco) = UCase(G_nickColegio) Then empresa = "COLEGIO1"
                    If UCase(banco) = "AGENCIA" Or UCase(banco) = UCase(G_nickColegio2) Then empresa = "COLEGIO2"
                    If UCase(banco) = "FUNDACION" Or UCase(banco) = UCase(G_nickColegio3) Then empresa = "COLEGIO3"
                    sudcuenta = LanzarSQL_String("select gbsubcuentacontable from bancos where gbbanco='" & Replace(cbobancos.Text, "'", "''") & "'", "cn")
                    recibo = fila.Cells("nrecibo").Value
                    ' Turns the comma-decimal text into SQL numeric form: "12,50" becomes "12.50",
                    ' Val gives 12.5, and Str writes " 12.5" with a period and a leading space for
                    ' the sign.
                    importe = Str(Val(Replace(fila.Cells("importe").Value, ",", ".")))

                    Dim cmd As New SqlCommand
                    cmd.Connection = cn

                    ' The inserted row is flagged as a return that is pending and to be posted,
                    ' with rnumremesa 0 and the chosen date used as both the return date and the
                    ' creation date.
                    cmd.CommandText() = "insert into remesas (rorigen, rconcepto1, rorigenoficial, rnumremesadevolucion, rfechadevolucion, rfechacreacion, rimporte, rtipoorigen, rcontabilizardevolucion,rnumremesa,rdevolucionpendiente,rcuentasalida,rcuentacontablebanco) " &
                    "values (" & codcole & ",'" & Replace(recibo, "'", "''") & "','" & Replace(cole, "'", "''") & "'," & numremesa & ",'" & fecha & "','" & fecha & "'," & importe & ",'Colegiados',1,0,1,'" & Replace(empresa, "'", "''") & "','" & Replace(sudcuenta, "'", "''") & "')"
                    cmd.ExecuteNonQuery()

                    contador = contador + 1
                Else
                    'Devolución a traves de Galvator.
                    recibo = fila.Cells("nrecibo").Value
                    ' Marks the existing receipt row as returned in this batch instead of
                    ' inserting a new one. The counter below goes up whatever value LanzarSQL
                    ' returns.
                    If LanzarSQL("update remesas set rdevolucionpendiente=1,rfechadevolucion='" & fecha & "',rnumremesadevolucion=" & numremesa & ", rcontabilizardevolucion=1 where rclave=" & Val(recibo), "cn") <> 0 Then

                    End If
                    contador = contador + 1
                End If

            Next
            ' An exception inside the loop jumps straight to the handler, leaving the rows written
            ' so far saved and the grid unchanged.
            If inicizializar() Then
                MessageBox.Show(contador & " recibos devueltos.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Click
        Try
            Dim fila As DataGridViewRow
            If Me.tabla.SelectedRows Is Nothing Then
                Return
            End If
            ' Each pass removes the first selected row, so the loop runs once for each row that
            ' was selected at the start.
            Dim numeroIOiteraciones As Integer = Me.tabla.Rows.GetRowCount(DataGridViewElementStates.Selected)
            For iteraciones As Integer = 0 To numeroIOiteraciones - 1
                tabla.Rows.Remove(tabla.SelectedRows(0))
            Next

            ' Removing rows does not raise RowsAdded, so the total is recomputed here with the
            ' same parsing rules.
            Dim total As Decimal = 0
            For Each fila In Me.tabla.Rows
                Dim value = Replace(fila.Cells("importe").Value, ".", ",")
                Dim r As Decimal
                If Decimal.TryParse(Convert.ToString(value), r) Then
                    total += Convert.ToDecimal(r)
                Else

                End If
            Next
            txttotal.Text = String.Format("{0:N2}", total)
        Catch ex As Exception
            MessageBox.Show("No hay elementos para eliminar....!", "Mensaje de Sistema",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Allows digits, control keys such as backspace, and the comma. The period is blocked, so
    ''' amounts use the comma decimal that the total and save steps expect.
    ''' </summary>
    Private Sub txtimporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtimporte.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False
        ElseIf e.KeyChar = "," Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class

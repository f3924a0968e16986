' Saves edits made in the collections grid DGridRemesas back to the remesas table, one cell at a
' time, as soon as an edit ends. A single CellEndEdit handler reads the edited column's header
' text and runs the branch for that header. Each branch first checks the value or related cells,
' then reloads the matching remesas row by its key in cell 0. It changes only the fields tied to
' that column and writes the row back through a SqlDataAdapter and SqlCommandBuilder. Failures are
' shown to the user and logged with AlmacenarERROR, so the grid can end up showing values that
' were never stored.
Imports System.Data.SqlClient

Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after the grid has committed the new cell value, so every Cells(n).Value read here
    ''' already holds the user's edit. Branches are picked by header text, not by column index, so
    ''' renaming a header quietly turns off its save logic. The If blocks are separate rather than
    ''' ElseIf, but each tests a different header, so at most one runs per edit.
    ''' </summary>
    Private Sub gridcobros_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGridRemesas.CellEndEdit

        Dim col As String   'nombre de la columna

        Dim curCol As Integer
        Dim numrem As Object    'valor de Clave de remesa. debe ser unico

        Dim facturada As Long
        Dim f_pago As Object    'variable para date de la columna Fecha pago
        Dim f_devo As Object    'variable para date de la columna fecha devolucion
        Dim f_vto As Object    'variable para date de la columna fecha vencimiento
        Dim anulado As Object   'variable para datagridcheckbox
        Dim pendiente As Object 'variable para datagridcheckbox
        Dim devuelto As Object  'variable para datagridcheckbox
        Dim remesado As Object  'variable para datagridcheckbox
        Dim facturapagada As Object
        Dim banco As Object    'variable para datagridcombo

        Dim fila_actual As Integer

        ' The header text chooses the branch below; the cell indexes used inside each branch must
        ' stay in step with the grid's column layout.
        col = DGridRemesas.Columns(e.ColumnIndex).HeaderText  'obtenemos el nombre de la columna
        ' The row is taken from the grid's current row, which after an end-edit is the row holding
        ' the cell just edited.
        fila_actual = DGridRemesas.CurrentRow.Index    'obtener la fila del cambio

        ' Snapshot of the row's cells before any branch runs: 0 is the remesas key, 4 payment
        ' form, 5 bank, 6 amount, 7 due date, 8 paid flag, 9 payment date, 10 remittance key, 13
        ' returned, 14 return date, 17 cancelled, 18 pending. Later changes to the cells don't
        ' refresh these variables.
        numrem = DGridRemesas.Rows(fila_actual).Cells(10).Value ' numrem valor de Clave de remesa.
        anulado = DGridRemesas.Rows(fila_actual).Cells(17).Value
        pendiente = DGridRemesas.Rows(fila_actual).Cells(18).Value
        devuelto = DGridRemesas.Rows(fila_actual).Cells(13).Value
        remesado = DGridRemesas.Rows(fila_actual).Cells(8).Value
        f_pago = DGridRemesas.Rows(fila_actual).Cells(9).Value
        f_devo = DGridRemesas.Rows(fila_actual).Cells(14).Value
        facturapagada = DGridRemesas.Rows(fila_actual).Cells(4).Value
        banco = DGridRemesas.Rows(fila_actual).Cells(5).Value
        f_vto = DGridRemesas.Rows(fila_actual).Cells(7).Value

        ' Looks up the invoice key of this remesas row through the shared LanzarSQL_Long helper,
        ' using the "cn" connection name.
        facturada = LanzarSQL_Long("select rclavefactura from remesas where rclave=" & DGridRemesas.Rows(fila_actual).Cells(0).Value, "cn")

        ' Amount edit: normalises the text, checks that it is numeric, then stores it rounded to
        ' two decimals in rimporte.
        If col.Equals("Importe") Then
            curCol = DGridRemesas.CurrentCell.ColumnIndex
            Dim cantidad As Object
            ' Replace starts at position 1 and replaces every dot with a comma, so "12.50" becomes
            ' "12,50". The normalised text is written back so the grid shows what will be
            ' validated.
            cantidad = Replace(DGridRemesas.Rows(fila_actual).Cells(6).Value, ".", ",", 1)
            DGridRemesas.Rows(fila_actual).Cells(6).Value = cantidad
            ' A value IsNumeric rejects, such as "abc", is reported and reset to 0 in the grid
            ' only. Nothing is written to the database in that case.
            If Not IsNumeric(cantidad) Then
                MsgBox("Importe erróneo " & cantidad)
                DGridRemesas.Rows(fila_actual).Cells(6).Value = 0
            Else
                Try
                    Dim row As DataRow
                    Dim daRem As SqlDataAdapter
                    Dim dsRem As DataSet
                    Dim consulta As Object
                    Dim c As SqlCommandBuilder

                    dsRem = New DataSet
                    consulta = "select * from remesas where rclave=@rclave"
                    daRem = New SqlDataAdapter(consulta, cn)
                    daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                    ' Fill opens and closes the shared cn connection itself when it is closed. The
                    ' table name ACTUALIZOCOBRO is only a local label inside this DataSet.
                    daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                    ' The command builder derives the UPDATE from the SELECT above. That needs a
                    ' key or unique column among the selected remesas columns. The generated
                    ' UPDATE also compares the original values, so a row changed by someone else
                    ' between Fill and Update raises an exception, which is caught below.
                    c = New SqlCommandBuilder(daRem)
                    daRem.InsertCommand = c.GetInsertCommand
                    daRem.UpdateCommand = c.GetUpdateCommand

                    ' Rows(0) assumes the key in cell 0 matched a row. If it matched none, this
                    ' line throws and the Catch reports the failure.
                    row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                    ' FormatNumber gives two decimals using the current culture, for example
                    ' "12,5" becomes "12,50" where the comma is the decimal separator. The
                    ' resulting text is converted to the column's type when assigned.
                    row("rimporte") = FormatNumber(cantidad, 2)   'guardamos el importe pagado

                    ' Only this one modified row is sent. Since no row is added, only the update
                    ' command runs.
                    daRem.Update(dsRem, "ACTUALIZOCOBRO")

                Catch ex As Exception
                    ' Every branch handles errors the same way: a generic message to the user and
                    ' the exception text logged under a fixed incident code.
                    MsgBox("Error al guardar el Cobro")
                    AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)
                End Try
            End If
        End If

        ' Cancelled checkbox: mirrors the cell 17 snapshot into the anulado column as 1 or 0.
        If col.Equals("Anulado") Then
            Try
                Dim row As DataRow
                Dim daRem As SqlDataAdapter
                Dim dsRem As DataSet
                Dim consulta As Object
                Dim c As SqlCommandBuilder

                dsRem = New DataSet
                consulta = "select * from remesas where rclave=@rclave"
                daRem = New SqlDataAdapter(consulta, cn)
                daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                c = New SqlCommandBuilder(daRem)
                daRem.InsertCommand = c.GetInsertCommand
                daRem.UpdateCommand = c.GetUpdateCommand

                row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                ' The checkbox value is treated as a Boolean at run time. A value that can't be
                ' converted fails inside the Try and is reported like a save error.
                If anulado Then
                    row("anulado") = 1  'guardamos el estado anulado
                Else
                    row("anulado") = 0  'borramos el anulado
                End If

                daRem.Update(dsRem, "ACTUALIZOCOBRO")

            Catch ex As Exception
                MsgBox("Error al guardar el Cobro")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

            End Try
        End If

        ' The "Remesar dev." checkbox is cell 18 and is stored in rpendiente.
        If col.Equals("Remesar dev.") Then
            Try
                Dim row As DataRow
                Dim daRem As SqlDataAdapter
                Dim dsRem As DataSet
                Dim consulta As Object
                Dim c As SqlCommandBuilder


                dsRem = New DataSet
                consulta = "select * from remesas where rclave=@rclave"
                daRem = New SqlDataAdapter(consulta, cn)
                daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                c = New SqlCommandBuilder(daRem)
                daRem.InsertCommand = c.GetInsertCommand
                daRem.UpdateCommand = c.GetUpdateCommand

                row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                ' A ticked box stores 1, anything else that converts to False stores 0.
                If pendiente Then
                    row("rpendiente") = 1  'guardamos el estado pendiente
                Else
                    row("rpendiente") = 0  'borramos el pendiente
                End If

                daRem.Update(dsRem, "ACTUALIZOCOBRO")

            Catch ex As Exception
                MsgBox("Error al guardar el Cobro")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

            End Try
        End If

        ' Returned checkbox: cell 13 is stored in rdevolucionpendiente, not in a column named
        ' after the header.
        If col.Equals("Devuelto") Then
            Try
                Dim row As DataRow
                Dim daRem As SqlDataAdapter
                Dim dsRem As DataSet
                Dim consulta As Object
                Dim c As SqlCommandBuilder

                dsRem = New DataSet
                consulta = "select * from remesas where rclave=@rclave"
                daRem = New SqlDataAdapter(consulta, cn)
                daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                c = New SqlCommandBuilder(daRem)
                daRem.InsertCommand = c.GetInsertCommand
                daRem.UpdateCommand = c.GetUpdateCommand

                row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                ' Same 1/0 mapping as the other checkbox branches.
                If devuelto Then
                    row("rdevolucionpendiente") = 1  'guardamos el estado devuelto
                Else
                    row("rdevolucionpendiente") = 0  'borramos el devuelto
                End If

                daRem.Update(dsRem, "ACTUALIZOCOBRO")

            Catch ex As Exception
                MsgBox("Error al guardar el Cobro")
                AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)
            End Try
        End If

        ' Paid checkbox (cell 8). Ticking it only checks that a payment date exists and saves
        ' nothing. The paid state is stored when the payment date is entered. Unticking it clears
        ' both the date and the stored paid state.
        If col.Equals("Pagado") Then
            ' Reads the live cell, not the snapshot, although at this point both hold the same
            ' value.
            If DGridRemesas.Rows(fila_actual).Cells(8).Value = True Then 'compruebo si se ha pagado
                ' An empty cell or the literal "01/01/0001" counts as no date. The tick is then
                ' undone in the grid, so the row can't be marked paid without a date.
                If DGridRemesas.Rows(fila_actual).Cells(9).Value.ToString = "" Or DGridRemesas.Rows(fila_actual).Cells(9).Value = "01/01/0001" Then 'compruebo si está vacío el campo
                    MsgBox("Falta fecha de cobro")
                    DGridRemesas.Rows(fila_actual).Cells(8).Value = False
                End If
            Else
                ' The date is cleared in the grid first. The database row then gets RPagado 0 and
                ' a NULL Rfechapago, so both sides agree on an unpaid collection.
                DGridRemesas.Rows(fila_actual).Cells(9).Value = "" 'si no se ha pagado limpio la fecha
                Try
                    Dim row As DataRow
                    Dim daRem As SqlDataAdapter
                    Dim dsRem As DataSet
                    Dim consulta As Object
                    Dim c As SqlCommandBuilder

                    dsRem = New DataSet
                    consulta = "select * from remesas where rclave=@rclave"
                    daRem = New SqlDataAdapter(consulta, cn)
                    daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                    daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                    c = New SqlCommandBuilder(daRem)
                    daRem.InsertCommand = c.GetInsertCommand
                    daRem.UpdateCommand = c.GetUpdateCommand

                    row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                    ' RPagado and Rfechapago are always written together, so the stored state
                    ' never says unpaid while keeping a payment date.
                    row("RPagado") = 0  'guardamos el estado no pagado


                    ' DBNull.Value is needed to store SQL NULL; an empty string would not clear a
                    ' date column.
                    row("Rfechapago") = DBNull.Value  'borramos la fecha de pago

                    daRem.Update(dsRem, "ACTUALIZOCOBRO")

                Catch ex As Exception
                    MsgBox("Error al guardar el Cobro")
                    AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

                End Try
            End If

        End If

        ' Payment date (cell 9): a valid date ticks Paid and stores both RPagado 1 and the date.
        ' The literal "01/01/0001" is treated as no date and only changes the text colour.
        If col.Equals("F. Cobro") Then
            DGridRemesas.Rows(fila_actual).Cells(9).Style.ForeColor = Color.Black
            ' Any value IsDate rejects, for example "abc", is reported and the cell is cleared,
            ' with nothing saved. Because VB's And evaluates both sides, the f_pago comparison
            ' runs even when IsDate has already failed.
            If Not IsDate(f_pago) And f_pago <> "01/01/0001" Then ' si no están vacías la fecha de pago o cobro
                MsgBox("Fecha errónea " & f_pago)
                DGridRemesas.Rows(fila_actual).Cells(9).Value = ""
            Else
                ' Reached only with a value IsDate accepts, or with the no-date literal.
                If f_pago <> "01/01/0001" Then ' si no están vacías la fecha de pago o cobro
                    DGridRemesas.Rows(fila_actual).Cells(8).Value = True
                    Try
                        Dim row As DataRow
                        Dim daRem As SqlDataAdapter
                        Dim dsRem As DataSet
                        Dim consulta As Object
                        Dim c As SqlCommandBuilder

                        dsRem = New DataSet
                        consulta = "select * from remesas where rclave=@rclave"
                        daRem = New SqlDataAdapter(consulta, cn)
                        daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                        daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                        c = New SqlCommandBuilder(daRem)
                        daRem.InsertCommand = c.GetInsertCommand
                        daRem.UpdateCommand = c.GetUpdateCommand

                        row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                        ' Setting the paid flag here is what makes a payment date imply a paid
                        ' collection, matching the grid tick set above.
                        row("RPagado") = 1  'guardamos el estado pagado


                        ' The value stored is the cell's current value, the same one validated
                        ' through the snapshot.
                        row("Rfechapago") = DGridRemesas.Rows(fila_actual).Cells(9).Value 'guardamos la fecha si es correcta

                        daRem.Update(dsRem, "ACTUALIZOCOBRO")

                    Catch ex As Exception
                        MsgBox("Error al guardar el Cobro")
                        AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

                    End Try
                Else
                    ' The no-date literal stays in the cell but is painted white. The line above
                    ' resets the colour to black for any other value.
                    DGridRemesas.Rows(fila_actual).Cells(9).Style.ForeColor = Color.White
                End If
            End If
        End If

        ' Return date (cell 14): accepts a valid date or an empty cell, writing the date or NULL
        ' to RFechaDevolucion. The no-date literal writes nothing and only recolours the cell.
        If col.Equals("F.Devolución") Then
            DGridRemesas.Rows(fila_actual).Cells(14).Style.ForeColor = Color.Black
            ' Unlike the payment date, an empty cell passes this check. That is how the user
            ' clears a stored return date.
            If Not IsDate(f_devo) And f_devo <> "01/01/0001" And Not (f_devo.ToString = "") Then
                MsgBox("Fecha errónea " & f_devo)
                DGridRemesas.Rows(fila_actual).Cells(14).Value = ""
            Else

                ' An empty cell also enters here, since "" differs from the literal, and is turned
                ' into NULL below. For example, deleting the date stores RFechaDevolucion = NULL.
                If f_devo <> "01/01/0001" Then  'Si hay que escribir una fecha
                    'guardamos la fecha en la bbdd
                    Try
                        Dim row As DataRow
                        Dim daRem As SqlDataAdapter
                        Dim dsRem As DataSet
                        Dim consulta As Object
                        Dim c As SqlCommandBuilder

                        dsRem = New DataSet
                        consulta = "select * from remesas where rclave=@rclave"
                        daRem = New SqlDataAdapter(consulta, cn)
                        daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                        daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                        c = New SqlCommandBuilder(daRem)
                        daRem.InsertCommand = c.GetInsertCommand
                        daRem.UpdateCommand = c.GetUpdateCommand

                        row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                        ' Tells the empty case apart from a real date before writing.
                        If f_devo.ToString = "" Then
                            row("RFechaDevolucion") = DBNull.Value  'borramos la fecha
                        Else
                            row("RFechaDevolucion") = DGridRemesas.Rows(fila_actual).Cells(14).Value   'guardamos la fecha si es correcta
                        End If

                        daRem.Update(dsRem, "ACTUALIZOCOBRO")
                    Catch ex As Exception
                        MsgBox("Error al guardar el Cobro")
                        AlmacenarERROR("Incidencia-fechadevolución", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

                    End Try
                Else
                    ' For the no-date literal, the colour depends on the value of cell 10 read as
                    ' a Boolean: light grey when it reads True, white otherwise.
                    If DGridRemesas.Rows(fila_actual).Cells(10).Value Then
                        DGridRemesas.Rows(fila_actual).Cells(14).Style.ForeColor = Color.LightGray
                    Else
                        DGridRemesas.Rows(fila_actual).Cells(14).Style.ForeColor = Color.White
                    End If

                End If
            End If
        End If

        ' Bank combo (cell 5): saved only for rows whose payment form is "Transferencia". Bank
        ' changes under any other payment form are not stored by this branch.
        If col.Equals("Banco") Then
            ' RBanco and Rformapago are written together, so a stored bank always comes with its
            ' payment form.
            If DGridRemesas.Rows(fila_actual).Cells(4).Value = "Transferencia" Then
                'Seleccionamos el Banco
                If DGridRemesas.Rows(fila_actual).Cells(5).Value = "-" Then
                    ' "-" is the combo's no-bank entry; choosing it only shows a message and
                    ' leaves the stored bank unchanged.
                    MsgBox("Falta seleccionar Banco")
                Else 'Guardamos el banco seleccionado
                    Try
                        Dim row As DataRow
                        Dim daRem As SqlDataAdapter
                        Dim dsRem As DataSet
                        Dim consulta As Object
                        Dim c As SqlCommandBuilder

                        dsRem = New DataSet
                        consulta = "select * from remesas where rclave=@rclave"
                        daRem = New SqlDataAdapter(consulta, cn)
                        daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                        daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                        c = New SqlCommandBuilder(daRem)
                        daRem.InsertCommand = c.GetInsertCommand
                        daRem.UpdateCommand = c.GetUpdateCommand

                        row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                        ' Both values come from the live cells, which for this edit equal the
                        ' snapshot.
                        row("RBanco") = DGridRemesas.Rows(fila_actual).Cells(5).Value
                        row("Rformapago") = DGridRemesas.Rows(fila_actual).Cells(4).Value

                        daRem.Update(dsRem, "ACTUALIZOCOBRO")
                    Catch ex As Exception
                        MsgBox("Error al guardar el Cobro")
                        AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

                    End Try
                End If
            End If

        End If

        ' Due date (cell 7): stored in the Rfechacreacion column once it is a valid date and the
        ' row isn't a paid direct debit.
        If col.Equals("F.Vencimiento") Then

            ' IsDate already returns False for DBNull, so the second test adds no new case. A
            ' rejected value is reported and the cell cleared.
            If Not IsDate(f_vto) Or IsDBNull(f_vto) Then
                MsgBox("Fecha errónea " & f_vto)
                DGridRemesas.Rows(fila_actual).Cells(7).Value = ""
            Else
                ' And binds tighter than Or. The rule therefore reads: save unless the payment
                ' form is "Cargo Cuenta Bancaria" and the row is paid. For example, a paid
                ' transfer saves, but a paid direct debit keeps its stored date while the grid
                ' shows the new one.
                If DGridRemesas.Rows(fila_actual).Cells(4).Value <> "Cargo Cuenta Bancaria" Or _
                    DGridRemesas.Rows(fila_actual).Cells(4).Value = "Cargo Cuenta Bancaria" And DGridRemesas.Rows(fila_actual).Cells(8).Value = False Then
                    'guardamos la fecha en la bbdd
                    Try
                        Dim row As DataRow
                        Dim daRem As SqlDataAdapter
                        Dim dsRem As DataSet
                        Dim consulta As Object
                        Dim c As SqlCommandBuilder

                        dsRem = New DataSet
                        consulta = "select * from remesas where rclave=@rclave"
                        daRem = New SqlDataAdapter(consulta, cn)
                        daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                        daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                        c = New SqlCommandBuilder(daRem)
                        daRem.InsertCommand = c.GetInsertCommand
                        daRem.UpdateCommand = c.GetUpdateCommand

                        row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                        ' The due date cell is written to Rfechacreacion; no column named after
                        ' the due date is touched here.
                        row("Rfechacreacion") = DGridRemesas.Rows(fila_actual).Cells(7).Value

                        daRem.Update(dsRem, "ACTUALIZOCOBRO")

                    Catch ex As Exception
                        MsgBox("Error al guardar el Cobro")
                        AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

                    End Try
                End If
            End If

        End If

        ' Payment form (cell 4), handled in three cases. An unpaid direct debit is reset for
        ' electronic remittance. Other forms, and transfers that have a bank, switch to manual
        ' collection. A transfer without a bank is only prompted.
        If col.Equals("Forma Pago") Then
            ' Cell 8 is read live. A direct debit that is already paid falls through to the
            ' ElseIf, because its form is not "Transferencia".
            If DGridRemesas.Rows(fila_actual).Cells(4).Value = "Cargo Cuenta Bancaria" And DGridRemesas.Rows(fila_actual).Cells(8).Value = False Then

                ' The bank is reset in the grid too, so the grid matches the "-" stored below.
                DGridRemesas.Rows(fila_actual).Cells(5).Value = "-"
                Try
                    Dim row As DataRow
                    Dim daRem As SqlDataAdapter
                    Dim dsRem As DataSet
                    Dim consulta As Object
                    Dim c As SqlCommandBuilder

                    dsRem = New DataSet
                    consulta = "select * from remesas where rclave=@rclave"
                    daRem = New SqlDataAdapter(consulta, cn)
                    daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                    daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                    c = New SqlCommandBuilder(daRem)
                    daRem.InsertCommand = c.GetInsertCommand
                    daRem.UpdateCommand = c.GetUpdateCommand

                    row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                    ' Moving to direct debit clears the paid state, bank, payment date and
                    ' remittance number together. It also flags the row for electronic remittance
                    ' with origin COBRO.
                    row("RPagado") = 0
                    row("RBanco") = "-"
                    row("Rfechapago") = DBNull.Value
                    ' 1 marks the row as electronic; the other branch sets 0.
                    row("RRemesaelectronica") = 1
                    row("rnumremesa") = 0
                    row("RTipoOrigen") = "COBRO"
                    row("Rformapago") = DGridRemesas.Rows(fila_actual).Cells(4).Value

                    daRem.Update(dsRem, "ACTUALIZOCOBRO")
                Catch ex As Exception
                    MsgBox("Error al guardar el Cobro")
                    AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

                End Try
            ElseIf DGridRemesas.Rows(fila_actual).Cells(4).Value <> "Transferencia" Or _
            DGridRemesas.Rows(fila_actual).Cells(4).Value = "Transferencia" And DGridRemesas.Rows(fila_actual).Cells(5).Value <> "-" Then
                ' Reached for any form other than an unpaid direct debit, provided a transfer
                ' already has a bank chosen.
                Try
                    Dim solicitudBanco As String
                    ' The current RTipoOrigen is read before the row is rewritten, so an existing
                    ' COBRO3 origin survives a payment-form change.
                    solicitudBanco = LanzarSQL_String("select rtipoorigen from remesas where rclave=" & DGridRemesas.Rows(fila_actual).Cells(0).Value, "cn")
                    Dim row As DataRow
                    Dim daRem As SqlDataAdapter
                    Dim dsRem As DataSet
                    Dim consulta As Object
                    Dim c As SqlCommandBuilder

                    dsRem = New DataSet
                    consulta = "select * from remesas where rclave=@rclave"
                    daRem = New SqlDataAdapter(consulta, cn)
                    daRem.SelectCommand.Parameters.AddWithValue("@rclave", DGridRemesas.Rows(fila_actual).Cells(0).Value)
                    daRem.Fill(dsRem, "ACTUALIZOCOBRO")

                    c = New SqlCommandBuilder(daRem)
                    daRem.InsertCommand = c.GetInsertCommand
                    daRem.UpdateCommand = c.GetUpdateCommand

                    row = dsRem.Tables("ACTUALIZOCOBRO").Rows(0)
                    row("RRemesaelectronica") = 0
                    row("Rformapago") = DGridRemesas.Rows(fila_actual).Cells(4).Value
                    ' COBRO3 is kept; every other origin becomes COBRO2.
                    If solicitudBanco = "COBRO3" Then
                        row("RTipoOrigen") = "COBRO3"
                    Else
                        row("RTipoOrigen") = "COBRO2"
                    End If
                    ' The direct-debit test comes last and wins. A paid direct debit that reaches
                    ' this branch gets origin COBRO even if it was COBRO3 before.
                    If DGridRemesas.Rows(fila_actual).Cells(4).Value = "Cargo Cuenta Bancaria" Then
                        row("RTipoOrigen") = "COBRO"
                    End If

                    daRem.Update(dsRem, "ACTUALIZOCOBRO")
                Catch ex As Exception
                    MsgBox("Error al guardar el Cobro")
                    AlmacenarERROR("Incidencia-bc1", "¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!" & ex.Message, "econ_BusquedaCobrosCellEndEdit", False)

                End Try
            Else
                ' A transfer whose bank is still "-": nothing is saved until a bank is chosen, and
                ' the new form stays only in the grid.
                MsgBox("Seleccione Banco")
            End If
        End If
    End Sub

End Class

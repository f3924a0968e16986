' Validates and confirms the due-date schedule entered in gridvencimientos on an invoice form, and
' starts MUSAAT fee and SRC billing runs from the same form. Cell edits are checked as each one
' finishes: the amount total against lblTotalFactura, the date format, and the bank and paid
' columns against the payment method in column 3. btnvenci repeats the whole-grid checks and, if
' they pass, locks the grid and sets Label26 to "ok". Billing and export actions first build a
' query through Busqueda_Colegiados_SQL from a stored definition, and stop if it returns Nothing.
Imports ClosedXML
Imports ClosedXML.Excel
Imports Newtonsoft

Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on the edited column's header text, and each branch reads the grid itself, so the
    ''' checks cover every row and not just the edited one. Warnings leave the edit in place, except
    ''' in the Bancos and Pagado branches, which overwrite the cell.
    ''' </summary>
    Private Sub gridvencimientos_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridvencimientos.CellEndEdit
        Dim header As String
        Dim suma As Double




        header = gridvencimientos.Columns(e.ColumnIndex).HeaderText

        If header.Equals("Importe") Then
            Dim columnindex As Integer
            columnindex = Me.gridvencimientos.CurrentCell.ColumnIndex

            ' The running total is rounded to two decimals after each addition, so it is compared
            ' with the invoice total at the same precision; for example, amounts 60 and 40.5 sum
            ' to 100.5 and match a total of 100.5.
            For Each row As DataGridViewRow In Me.gridvencimientos.Rows
                suma = suma + row.Cells(columnindex).Value()
                suma = FormatNumber(suma, 2)
            Next

            ' This runs on every amount edit, so the warning also appears while the schedule is
            ' still being filled in; it is advisory only.
            If FormatNumber(Me.lblTotalFactura.Text, 2) <> suma Then
                MsgBox("La suma de los vencimientos no coincide con el total de la factura")

            End If

        End If


        If header.Equals("Fecha") Then
            Dim columnindex As Integer
            Dim cell_value As Object
            columnindex = Me.gridvencimientos.CurrentCell.ColumnIndex

            ' Every row is tested, so one bad date anywhere produces a message on each later date
            ' edit; an empty cell also fails IsDate.
            For Each row As DataGridViewRow In Me.gridvencimientos.Rows
                cell_value = row.Cells(columnindex).Value()
                If Not IsDate(cell_value) Then
                    MsgBox("Fecha errónea " & cell_value)
                End If
            Next

        End If

        If header.Equals("Bancos") Then
            Dim columnindex As Integer
            Dim rowindex As Integer
            Dim campopagado As Object
            columnindex = Me.gridvencimientos.CurrentCell.ColumnIndex
            rowindex = Me.gridvencimientos.CurrentRow.Index
            ' Column 4 holds the bank and column 3 the payment method, and a bank is allowed only
            ' for "Transferencia". With any other method and a bank other than "-", the message is
            ' shown and the edited cell is reset to "-".
            campopagado = Me.gridvencimientos.Rows(rowindex).Cells(4).Value()
            If Me.gridvencimientos.Rows(rowindex).Cells(3).Value() <> "Transferencia" And campopagado <> "-" Then
                MsgBox("No procede seleccionar banco")
                Me.gridvencimientos.Rows(rowindex).Cells(columnindex).Value() = "-"
            End If
        End If



        If header.Equals("Pagado") Then
            Dim columnindexpagado As Integer
            Dim rowindexpagado As Integer
            columnindexpagado = Me.gridvencimientos.CurrentCell.ColumnIndex
            rowindexpagado = Me.gridvencimientos.CurrentRow.Index

            ' A row paid by "Cargo Cuenta Bancaria" cannot be marked as paid, so its checkbox is
            ' forced back to False.
            If Me.gridvencimientos.Rows(rowindexpagado).Cells(3).Value() = "Cargo Cuenta Bancaria" Then
                Me.gridvencimientos.Rows(rowindexpagado).Cells(columnindexpagado).Value() = False
            End If


        End If

    End Sub


    ''' <summary>
    ''' Final validation before the schedule is accepted. Errors are collected first and then
    ''' reported in priority order: total mismatch, then any bad date, then a missing bank. The grid
    ''' is locked only when all three pass.
    ''' </summary>
    Private Sub btnvenci_Click(sender As Object, e As System.EventArgs) Handles btnvenci.Click

        Dim suma As Double
        For Each dr As DataGridViewRow In Me.gridvencimientos.Rows
            ' Here the amount is read by position (column 2), while the edit handler finds it by
            ' header text.
            suma = suma + dr.Cells(2).Value
            suma = FormatNumber(suma, 2)

        Next

        Dim fechaerronea, errorbanco As Integer
        Dim fechavalor, bancovalor As Object
        fechaerronea = 0
        errorbanco = 0
        For Each dr As DataGridViewRow In Me.gridvencimientos.Rows
            fechavalor = dr.Cells(0).Value()
            If Not IsDate(fechavalor) Then
                fechaerronea = 1
            End If

            bancovalor = dr.Cells(4).Value()
            ' A "Transferencia" row needs a bank, and both an empty cell and the "-" placeholder
            ' count as missing. The message is shown once for each such row and again in the
            ' summary below.
            If dr.Cells(3).Value() = "Transferencia" And (bancovalor = "" OrElse bancovalor = "-") Then
                MsgBox("Falta seleccionar banco")
                errorbanco = 1
            End If

        Next

        If FormatNumber(Me.lblTotalFactura.Text, 2) <> suma Then
            MsgBox("La suma de los vencimientos no coincide con el total de la factura")
        ElseIf fechaerronea = 1 Then
            MsgBox("Error en las fechas de vencimiento")
        ElseIf errorbanco = 1 Then
            MsgBox("Falta seleccionar banco")

        Else
            MsgBox("Vencimientos guardados")
            ' Disabling the grid blocks further edits after acceptance, and Label26 set to "ok"
            ' marks the schedule as saved.
            Me.btnvenci.BackColor = G_colorBotonesDeshabilitado
            Me.gridvencimientos.Enabled = False
            Me.Label26.Text = "ok"
        End If
    End Sub


    ''' <summary>
    ''' A change in any of these payment options hides the whole schedule section, including its
    ''' total and its accept button.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged, _
                        RadioButton2.CheckedChanged, _
                        RadioButton3.CheckedChanged, _
                        RadioButton4.CheckedChanged, _
                        RadioButton5.CheckedChanged, _
                        RadioButton6.CheckedChanged, _
                        RadioButton8.CheckedChanged, _
                        RadioButton9.CheckedChanged, _
                        RadioButton10.CheckedChanged, _
                        RadioButton11.CheckedChanged
        Me.lbltotalvenci.Visible = False
        Me.txttotalvenci.Visible = False
        Me.btnvenci.Visible = False
        Me.gridvencimientos.Visible = False

    End Sub

    ''' <summary>
    ''' Hooks the dText field to the Importe column's editor each time that editor opens. The
    ''' matching removal in dataGridView1_CellEndEdit keeps handlers from piling up on the reused
    ''' editing control.
    ''' </summary>
    Private Sub dataGridView1_EditingControlShowing(ByVal sender As Object, _
                                                    ByVal e As DataGridViewEditingControlShowingEventArgs) Handles gridvencimientos.EditingControlShowing

        Dim columnindex As Integer
        columnindex = Me.gridvencimientos.CurrentCell.ColumnIndex
        If Me.gridvencimientos.Columns(columnindex).Name = "Importe" Then
            dText = CType(e.Control, DataGridViewTextBoxEditingControl)
            AddHandler dText.KeyPress, AddressOf dText_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Handles the same event as gridvencimientos_CellEndEdit, but only detaches the key handler.
    ''' </summary>
    Private Sub dataGridView1_CellEndEdit(ByVal sender As Object, _
                                          ByVal e As DataGridViewCellEventArgs) Handles gridvencimientos.CellEndEdit
        Dim columnindex As Integer
        columnindex = Me.gridvencimientos.CurrentCell.ColumnIndex
        If Me.gridvencimientos.Columns(columnindex).Name = "Importe" Then
            RemoveHandler dText.KeyPress, AddressOf dText_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Replaces a typed "." with ",", so amounts are entered with a comma as the decimal separator.
    ''' </summary>
    Private Sub dText_KeyPress(ByVal sender As Object, _
                               ByVal e As KeyPressEventArgs)
        If e.KeyChar.ToString = "." Then
            e.KeyChar = ","
        End If
    End Sub

    Private Sub lblcliente_Click(sender As System.Object, e As System.EventArgs) Handles lblcliente.Click

    End Sub

    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click

    End Sub


    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Facturas_Cuotas_Colegiales(Me)
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button4_Click_1(sender As System.Object, e As System.EventArgs)
        Process.Start("http://ayuda.example/827-2/")

    End Sub


    ''' <summary>
    ''' Adds up the amounts of TablaTemporal rows posted to G_SRC_CuentaContable and, if there is at
    ''' least one, opens the MUSAAT communications form with that total; for example, matching rows
    ''' of 50 and 25 give an ImporteFactura of 75.
    ''' </summary>
    Private Sub ProcesoFactMusaat()

        Dim ImporteFactura As Single = 0
        Dim bCuotaMusaat As Boolean = False
        Dim DatosColegiado As String
        Dim nPoliza As Integer = 0

        Try

            For Each row As DataRow In myDatasetGENERICO.Tables("TablaTemporal").Rows

                If row("FVCCuentaContable") = G_SRC_CuentaContable Then
                    ImporteFactura += row("Importe")
                    bCuotaMusaat = True
                End If

            Next

            If bCuotaMusaat = True Then

                ' With a client code of 0, or no matching client row, DatosColegiado is never
                ' assigned and is passed on as Nothing.
                If Me.priv_codCliente <> 0 Then

                    Dim cmd As New SqlClient.SqlCommand
                    Dim dt As New DataTable
                    Dim Consulta As String

                    Consulta = "Select * from CLIENTES WHERE ccliente=" & Me.priv_codCliente

                    cmd = New SqlClient.SqlCommand(Consulta, cn)
                    dt.Load(cmd.ExecuteReader)

                    For Each row As DataRow In dt.Rows
                        DatosColegiado = "Cod_" & row("CCliente") & "- " & row("Nombre")
                    Next

                    dt = Nothing
                    cmd = Nothing

                End If


                '** Determinamos si tiene el código de obra oficial para modificar el importe total de la factura
                '---------------------------------------------------------------------------------
                Dim Oficial As Boolean = False

                ' Only official works are asked for a code. A cancelled or non-numeric answer
                ' leaves nPoliza at 0, the "no oficial" choice, while Oficial stays True.
                If UCase(Me.TipoObra) = "OFICIAL" Then
                    Oficial = True
                    Dim ret As String = InputBox("El contrato " & Me.priv_codContrato & " es obra oficial, ¿Con que código? 0-No oficial, 1-Paga 10%, 2-Paga 100%, 3- Paga Certificado, 4- Funcionario Prima 0, 5-Última certificación", "Obra Oficial")
                    If IsNumeric(ret) Then
                        nPoliza = CInt(ret)
                    End If

                End If


                Dim frmMusaat As New fComunicacionesMUSAAT()

                frmMusaat.nContrato = Me.priv_codContrato
                frmMusaat.Obra_oficial = Oficial

                ' nPoliza carries the chosen official code, which is 0 for works that are not
                ' official.
                frmMusaat.anadirFacturas(nPoliza, ImporteFactura, Me.priv_codColegiado, DatosColegiado)

                frmMusaat.Show()


            End If


        Catch ex As Exception


            ' The error is logged and reported to the user, and the fee form is not shown.
            AlmacenarERROR("Incidencia-148-8", ex.Message, "econ_NuevaFactura_v2 - ProcesoFactMusaat")
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the help page in the default browser.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Process.Start("http://ayuda.example/827-2/")

    End Sub

    ''' <summary>
    ''' Runs Facturas_Cuotas_Colegiales with the wait cursor shown while it works.
    ''' </summary>
    Private Sub btn_guardar_Click(sender As System.Object, e As System.EventArgs) Handles btn_guardar.Click
        Me.Cursor = Cursors.WaitCursor
        Facturas_Cuotas_Colegiales(Me)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Exports the "Traspaso Cuota Colegial" selection to Excel; nothing is exported if building
    ''' the query failed.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click

        Me.Cursor = Cursors.WaitCursor

        Dim SQL As String = Busqueda_Colegiados_SQL("Traspaso Cuota Colegial")
        If SQL IsNot Nothing Then LlenarExcel(SQL, "syveZo")

        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Builds a SELECT from the row in Aux_Busqueda_Colegiados_sql whose consulta_nombre equals
    ''' Consulta. A "*" select is replaced by a fixed column list with display aliases, and the
    ''' stored FROM, WHERE and ORDER BY parts are prefixed with their keywords. If several rows
    ''' match the last one wins, and if none match the result is an empty string. On an exception
    ''' the error is logged and the function returns Nothing.
    ''' </summary>
    Private Function Busqueda_Colegiados_SQL(Consulta As String) As String


        Dim cmd As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim SQL As String
        Dim SelectSQL As String = ""
        Dim FromSQL As String = ""
        Dim WhereSQL As String = ""
        Dim OrderSQL As String = ""

        Try
            SQL = "Select * from Aux_Busqueda_Colegiados_sql WHERE consulta_nombre=@consulta"
            cmd = New SqlClient.SqlCommand(SQL, cn)
            ' The name is passed as a parameter, with Nothing turned into an empty string.
            cmd.Parameters.AddWithValue("@consulta", If(Consulta, String.Empty))
            dt.Load(cmd.ExecuteReader)

            For Each row As DataRow In dt.Rows

                If Trim(row("consulta_select")) = "*" Then
                    SelectSQL = "Select ccolegiado, ccolegiadooficial as NºCOL, nombre as NOMBRE_COL, dni as CIF, poblacion AS LOCALIDAD, acreditado AS [T.PROFESIONAL], situacion AS ESTADO,CSITUACION AS SITUACION, conmusat AS SRC "
                Else
                    SelectSQL = "Select " & row("consulta_select")
                End If


                FromSQL = " FROM " & row("consulta_from")

                WhereSQL = " WHERE " & row("consulta_where")

                OrderSQL = " ORDER BY " & row("consulta_orderby")

            Next

            Busqueda_Colegiados_SQL = SelectSQL & FromSQL & WhereSQL & OrderSQL

            dt = Nothing
            cmd = Nothing


        Catch ex As Exception

            AlmacenarERROR("Incidencia-248-1", ex.Message(), "CONSULTA_COLEGIADOS_AVANZADA")

        End Try


    End Function

    Private Sub Button3_Click_1(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        FacturarSRC1()

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        FacturarSRC2()

    End Sub

    ''' <summary>
    ''' Asks for a concept (default "SRC1 Semestral") and for confirmation, then creates SRC billing
    ''' from the "Traspaso SRC1" selection. An empty concept, which InputBox also returns on Cancel,
    ''' or Cancel in the confirmation ends without billing.
    ''' </summary>
    Public Sub FacturarSRC1()

        Dim cmd As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim concepto As String = ""

        Try

            ' The query is built before asking the user; a failed lookup ends here without
            ' prompting.
            Dim SQL = Busqueda_Colegiados_SQL("Traspaso SRC1")
            If SQL Is Nothing Then Exit Sub
            concepto = InputBox("Traspasar SRC. Elija el concepto", "GESCOAAT", "SRC1 Semestral")

            If concepto <> "" Then
                If MsgBoxResult.Ok = MsgBox("¿Desea crear la facturación de cuotas MUSAAT correspondiente?", MsgBoxStyle.OkCancel) Then

                    Me.Cursor = Cursors.WaitCursor
                    fCrearfacturacionSRC(SQL, concepto, "SRC1")
                    Me.Cursor = Cursors.Default

                End If
            End If

        Catch ex As Exception

            AlmacenarERROR("Incidencia-300", ex.Message, "FacturarSRC1")

        End Try


    End Sub

    ''' <summary>
    ''' Same flow as FacturarSRC1, but with the "Traspaso SRC2" selection, the default concept "SRC2
    ''' Semestral" and the tag "SRC2".
    ''' </summary>
    Public Sub FacturarSRC2()

        Dim cmd As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim concepto As String = ""

        Try

            Dim SQL = Busqueda_Colegiados_SQL("Traspaso SRC2")
            If SQL Is Nothing Then Exit Sub
            concepto = InputBox("Traspasar SRC. Elija el concepto", "GESCOAAT", "SRC2 Semestral")


            If concepto <> "" Then
                If MsgBoxResult.Ok = MsgBox("¿Desea crear la facturación de cuotas MUSAAT correspondiente?", MsgBoxStyle.OkCancel) Then

                    Me.Cursor = Cursors.WaitCursor
                    fCrearfacturacionSRC(SQL, concepto, "SRC2")
                    Me.Cursor = Cursors.Default

                End If
            End If

        Catch ex As Exception

            AlmacenarERROR("Incidencia-301", ex.Message, "FacturarSRC2")

        End Try


    End Sub

End Class

Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

#Region "AVISO NUEVO"
    ''' <summary>
    ''' "Nuevo Aviso o Factura" and "Limpiar": a blank notice whose lines are kept in TablaTemporal
    ''' (the shape of the expense-invoice lines) until it is saved.
    ''' </summary>
    Private Sub cmdNuevoAvisoFactura_Click(sender As Object, e As EventArgs) Handles cmdNuevoAvisoFactura.Click, Button1.Click
        ' Builds a new, empty notice: it resets the line table, the totals and the form fields,
        ' and takes a new notice number. Any error is logged, and the panel stays as it was.
        Try
            myDatasetGENERICO = New DataSet
            ' The filter numfact=0 gives the columns of the current year's expense-invoice table,
            ' for example factvarioscuota2024, plus a calculated TOTAL. TOTAL is the amount plus
            ' VAT minus IRPF. With amount 100, VAT 21 and IRPF 15, it is 106. Any rows stored
            ' under number 0 become the starting lines.
            Dim midataAdapter As New SqlClient.SqlDataAdapter("Select Numfact,fecha,FVCcuentacontable,concepto,importe,iva, (importe + (importe*iva/100)-(importe*irpf/100)) as TOTAL , incluir347, departamento,proyecto   from factvarioscuota" & Year(G_FechaServidor_S) & " where numfact=0", cn)
            midataAdapter.Fill(CType(myDatasetGENERICO, DataSet), "TablaTemporal")
            LlenarGrid()
            TotalFactura()
            ' The number is taken now. Every line added later and every row saved gets this same
            ' value.
            L_NumAvisoFactura = CalcularNumeroFactura()
            txtFechaFactura.Text = G_FechaServidor_S
            cmdGuardarFactura.Enabled = True
            cmbIRPF.Text = 0
            chkPagado.Checked = False
            ccolegiadoTEMP.Text = ""
            lblColegiado.Text = " -----  ELIJA UN COLEGIADO -------"
            pnlConcepto.Visible = False
            PanelAvisoFactura.Visible = True
        Catch ex As Exception
            AlmacenarERROR("Incidencia-47", ex.Message, "C_LIQUIDACIONES - cmdNuevoAvisoFactura_Click", False)
        End Try
    End Sub

    ''' <summary>
    ''' "Guardar Aviso": the notice's lines go to L_TablaMinutas under L_NumAvisoFactura for the
    ''' chosen member.
    ''' </summary>
    Private Sub cmdGuardarFactura_Click(sender As Object, e As EventArgs) Handles cmdGuardarFactura.Click
        ' Nothing is written unless a numeric member code is present and there is at least one
        ' line.
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        lblMensajes.Visible = True
        If Not IsNumeric(ccolegiadoTEMP.Text) Then
            lblMensajes.Text = "Falta el colegiado"
            Exit Sub
        End If
        ' OrElse skips the row count when the dataset has no tables yet. This happens when no new
        ' notice was started.
        If myDatasetGENERICO.Tables.Count = 0 OrElse myDatasetGENERICO.Tables("TablaTemporal").Rows.Count = 0 Then
            lblMensajes.Text = "No hay conceptos"
            Exit Sub
        End If
        Try
            ' The target table name is joined into the text. Every value is bound as a parameter.
            Dim sql As String = "INSERT INTO " & L_TablaMinutas & " (NumFact,NumContrato,CodColegiado,Fecha,FVCCuentaContable,Concepto,Importe,iva,irpf,FVCFormaPago,pagado)" &
                " VALUES (@NumFact,@NumContrato,@CodColegiado,@Fecha,@FVCCuentaContable,@Concepto,@Importe,@iva,@irpf,@FVCFormaPago,@pagado)"
            ' One INSERT runs for each line. The notice number, contract, member, date, IRPF,
            ' payment form and paid flag are the same on every row. The account, concept, amount
            ' and VAT come from each line.
            For Each fila As DataRow In myDatasetGENERICO.Tables("TablaTemporal").Rows
                Dim cmd As New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@NumFact", L_NumAvisoFactura)
                cmd.Parameters.AddWithValue("@NumContrato", L_ncontrato)
                cmd.Parameters.AddWithValue("@CodColegiado", Val(ccolegiadoTEMP.Text))
                ' CDate uses the current culture. A date it cannot read raises an error, which is
                ' caught below.
                cmd.Parameters.AddWithValue("@Fecha", CDate(txtFechaFactura.Text))
                cmd.Parameters.AddWithValue("@FVCCuentaContable", fila.Item("FVCCuentaContable"))
                cmd.Parameters.AddWithValue("@Concepto", fila.Item("Concepto"))
                cmd.Parameters.AddWithValue("@Importe", CDbl(fila.Item("Importe")))
                cmd.Parameters.AddWithValue("@iva", CDbl(fila.Item("iva")))
                cmd.Parameters.AddWithValue("@irpf", Val(cmbIRPF.Text))
                cmd.Parameters.AddWithValue("@FVCFormaPago", cmbFormaPago.Text)
                cmd.Parameters.AddWithValue("@pagado", chkPagado.Checked)
                cmd.ExecuteNonQuery()
            Next
            ' Disabling the button stops a second click from inserting the same lines again under
            ' this number.
            cmdGuardarFactura.Enabled = False
            lblMensajes.Text = "Aviso " & L_NumAvisoFactura & " guardado"
            LlenarGrid_AvisosFacturas()
            CERRAR_CREACION_AVISO()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-47", ex.Message, "C_LIQUIDACIONES - cmdGuardarFactura_Click", False)
            lblMensajes.Text = "--xx47--"
        End Try
    End Sub

    ' "Tarifa Visado/Registro": the contract's fee, by the college's rules.
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Years after 2015 use a per-year table. For example, 2016 gives "Normas2016". Earlier
        ' years use plain "Normas".
        Dim TablaNormas As String = "Normas"
        If Year(G_FechaServidor_S) > 2015 Then TablaNormas = "Normas" & Year(G_FechaServidor_S)
        Dim GestionCobro As String = "GestionCobro_NO"
        If FormContrato.C_GestionCobro.Checked Then GestionCobro = "GestionCobro_SI"
        ' UCase makes the province match case-insensitive. Any province not listed uses the
        ' Albacete rules.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALAVA"
                CALCULAR_TARIFA_ALAVA()
            Case "BADAJOZ"
                CALCULAR_TARIFA_BADAJOZ()
            Case "GRANADA"
                CALCULAR_TARIFA_GRANADA(TablaNormas)
            Case "HUESCA"
                CALCULAR_TARIFA_HUESCA()
            Case "ALICANTE"
                CALCULAR_TARIFA_ALICANTE()
            Case "NAVARRA"
                If Year(G_FechaServidor_S) > 2015 Then
                    ' Only Navarra is split by year. The same cutoff picks the 2016 rules from
                    ' 2016 onward.
                    CALCULAR_TARIFA_NAVARRA_2016(GestionCobro, TablaNormas)
                Else
                    CALCULAR_TARIFA_NAVARRA(GestionCobro)
                End If
            Case Else
                CALCULAR_TARIFA_ALBACETE(TablaNormas)
        End Select
    End Sub
#End Region

#Region "CONCEPTOS"
    Private Sub cmdAceptarConcepto_Click(sender As Object, e As EventArgs) Handles cmdAceptarConcepto.Click
        Try
            ' An empty code or a code of "0" both mean no concept was chosen from the list.
            If lblcodconcepto.Text = "" Or lblcodconcepto.Text = "0" Then
                MsgBox("Debe seleccionar un concepto de la lista desplegable")
                Exit Sub
            End If
            pnlConcepto.Visible = False
            datagrid_busqueda.Visible = True
            txtHonorarios.Enabled = True
            ' Rows.Add() with no arguments adds an empty row and returns it, so the fields are
            ' filled in place. Columns not set here, such as incluir347, departamento and
            ' proyecto, stay empty.
            Dim NewRow As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
            NewRow.Item("NumFact") = L_NumAvisoFactura
            NewRow.Item("FVCCuentaContable") = lblCuentaContable.Text
            NewRow.Item("Fecha") = G_FechaServidor_S
            NewRow.Item("Concepto") = cmbConcepto.Text
            NewRow.Item("Importe") = CDbl(txtImporte.Text)
            NewRow.Item("iva") = CDbl(cmbIVA.Text)
            ' TOTAL is copied from the label computed while typing, not recalculated here.
            NewRow.Item("TOTAL") = CDbl(lblTotal.Text)
            LlenarGrid()
            TotalFactura()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-43", ex.Message, "C_LIQUIDACIONES - cmdAceptarConcepto_Click", False)
        End Try
    End Sub

    Private Sub cmbIVA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIVA.SelectedIndexChanged, cmbIRPF.SelectedIndexChanged, txtImporte.TextChanged
        ' Line total as the notices' TOTAL (amount + VAT - IRPF), without reformatting the box
        ' being typed in.
        If Not IsNumeric(txtImporte.Text) Then Exit Sub
        Dim importe As Double = CDbl(txtImporte.Text)
        ' Val only reads a period as the decimal mark, so commas are replaced first. An IVA of
        ' "10,5" is read as 10.5. With 200, 21 and 15, the result is 200 + 42 - 30, shown as
        ' "212.00" with grouping.
        lblTotal.Text = Format(importe + importe * Val(Replace(cmbIVA.Text, ",", ".")) / 100 - importe * Val(Replace(cmbIRPF.Text, ",", ".")) / 100, "##,##0.00")
    End Sub

    ' A typed period becomes the decimal comma.
    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress
        ' The key is changed before it reaches the box. The amount then always carries the
        ' separator that CDbl expects here.
        If e.KeyChar.ToString = "." Then e.KeyChar = ","c
    End Sub
#End Region

#Region "AVISOS"
    Private Sub cmdImprimirAviso_Click(sender As Object, e As EventArgs) Handles cmdImprimirAviso.Click
        Try
            If gridAvisos.RowCount > 0 Then
                ' The notice number comes from the row of the first selected cell. With no
                ' selection, the index fails and the error is logged.
                Dim NumIntger1 As String = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
                imprimir_AVISOS_v1("SELECT * FROM " & L_TablaMinutas & " WHERE NumFact=" & NumIntger1, "Aviso_NORRAVIA_v1.png", "BELLAREX", "", True)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-177-4", ex.Message, "C_LIQUIDACIONES - cmdImprimirAviso_Click", False)
        End Try
    End Sub

    Private Sub Borrar_Click(sender As Object, e As EventArgs) Handles Borrar.Click
        Try
            If gridAvisos.RowCount > 0 Then
                ' The number is read the same way as for printing.
                Dim NumIntger1 As String = gridAvisos.Rows(gridAvisos.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
                If MsgBoxResult.Ok = MsgBox("¿Está seguro de eliminar el AVISO  " & NumIntger1, MsgBoxStyle.OkCancel, "AVISOS") Then
                    ' The delete removes every row with this NumFact, which is all the lines saved
                    ' for the notice.
                    Dim cmd As New SqlClient.SqlCommand("DELETE FROM " & L_TablaMinutas & " WHERE NumFact=@NumFact", cn)
                    ' Val turns text that is not numeric into 0.
                    cmd.Parameters.AddWithValue("@NumFact", Val(NumIntger1))
                    ' Zero affected rows means nothing matched. The user is warned, and the grid
                    ' is still reloaded.
                    If cmd.ExecuteNonQuery() <= 0 Then MsgBox("INCIDENCIA-195, No se puede eliminar el aviso consulte LOG registro")
                    LlenarGrid_AvisosFacturas()
                End If
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-195", ex.Message, "BORRAR - AVISO", False)
        End Try
    End Sub

    Private Sub AyudaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyudaToolStripMenuItem.Click
        ' Opens the help manual in the default browser through the shell.
        Process.Start("http://docs.example/manual/")
    End Sub
#End Region

End Class

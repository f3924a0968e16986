Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

#Region "AVISO NUEVO"
    ''' <summary>
    ''' Only resets the form; unlike cmdNuevoAvisoFactura_Click it does not show PanelAvisoFactura.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LimpiarAviso()
    End Sub

    Private Sub cmdNuevoAvisoFactura_Click(sender As Object, e As EventArgs) Handles cmdNuevoAvisoFactura.Click
        ' The reset runs before the panel is shown, so the panel opens with an empty grid, a fresh
        ' notice number, the server date and neither member nor client chosen.
        LimpiarAviso()
        PanelAvisoFactura.Visible = True
    End Sub

    ' The member chosen in the contract's grid is the one the notice goes to.
    Private Sub GridColegiados_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridColegiados.CellClick
        ' Clicks on the column header arrive with RowIndex -1 and are ignored. Cell values reach
        ' the text boxes through implicit conversion to text.
        If e.RowIndex >= 0 Then
            ccolegiadoTEMP.Text = GridColegiados.Rows(e.RowIndex).Cells("ccolegiado").Value
            lblColegiado.Text = GridColegiados.Rows(e.RowIndex).Cells("Nombre").Value
            txtPorcentaje.Text = GridColegiados.Rows(e.RowIndex).Cells("Porcentage").Value
        End If
    End Sub

    ''' <summary>
    ''' Saves the notice's lines in L_TablaMinutas under L_NumAvisoFactura, for the chosen client
    ''' or, with none, the chosen member.
    ''' </summary>
    Private Sub cmdGuardarFactura_Click(sender As Object, e As EventArgs) Handles cmdGuardarFactura.Click
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        lblMensajes.Visible = True
        ' A notice needs either a client (L_ncliente not 0) or a numeric member code. For example,
        ' L_ncliente 0 with ccolegiadoTEMP "" stops here with "Falta el colegiado".
        If L_ncliente = 0 And Not IsNumeric(ccolegiadoTEMP.Text) Then
            lblMensajes.Text = "Falta el colegiado"
            Exit Sub
        End If
        ' An empty line table stops the save, so no notice is written without concepts.
        If myDatasetGENERICO.Tables("TablaTemporal").Rows.Count = 0 Then
            lblMensajes.Text = "No hay conceptos"
            Exit Sub
        End If
        Try
            ' Every value goes in as a parameter, but the table name itself is concatenated from
            ' L_TablaMinutas.
            Dim sql As String = "INSERT INTO " & L_TablaMinutas & " (NumFact,NumContrato,CodColegiado,fvcCliente,Fecha,FVCCuentaContable,Concepto,Importe,iva,irpf,FVCFormaPago,pagado,incluir347,departamento,proyecto)" &
                " VALUES (@NumFact,@NumContrato,@CodColegiado,@fvcCliente,@Fecha,@FVCCuentaContable,@Concepto,@Importe,@iva,@irpf,@FVCFormaPago,@pagado,@incluir347,@departamento,@proyecto)"
            ' One INSERT runs per line, all under the same NumFact, so the lines of a notice share
            ' its number. Date, IRPF, payment method and paid flag come from the form and repeat
            ' on every row.
            For Each fila As DataRow In myDatasetGENERICO.Tables("TablaTemporal").Rows
                Dim cmd As New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@NumFact", L_NumAvisoFactura)
                cmd.Parameters.AddWithValue("@NumContrato", L_ncontrato)
                ' Exactly one of CodColegiado and fvcCliente gets a value and the other is stored
                ' as NULL. A chosen client takes precedence over any member picked in the grid.
                If L_ncliente = 0 Then
                    cmd.Parameters.AddWithValue("@CodColegiado", Val(ccolegiadoTEMP.Text))
                    cmd.Parameters.AddWithValue("@fvcCliente", DBNull.Value)
                Else
                    cmd.Parameters.AddWithValue("@CodColegiado", DBNull.Value)
                    cmd.Parameters.AddWithValue("@fvcCliente", L_ncliente)
                End If
                ' CDate parses the date text with the current culture. Text it cannot read throws
                ' and ends in the Catch before that line's INSERT.
                cmd.Parameters.AddWithValue("@Fecha", CDate(txtFechaFactura.Text))
                cmd.Parameters.AddWithValue("@FVCCuentaContable", fila.Item("FVCCuentaContable"))
                cmd.Parameters.AddWithValue("@Concepto", fila.Item("Concepto"))
                cmd.Parameters.AddWithValue("@Importe", CDbl(fila.Item("Importe")))
                cmd.Parameters.AddWithValue("@iva", CDbl(fila.Item("iva")))
                cmd.Parameters.AddWithValue("@irpf", Val(cmbIRPF.Text))
                cmd.Parameters.AddWithValue("@FVCFormaPago", cmbFormaPago.Text)
                cmd.Parameters.AddWithValue("@pagado", chkPagado.Checked)
                cmd.Parameters.AddWithValue("@incluir347", fila.Item("incluir347"))
                cmd.Parameters.AddWithValue("@departamento", fila.Item("departamento"))
                cmd.Parameters.AddWithValue("@proyecto", fila.Item("proyecto"))
                ' Each line is executed on its own. If a later line fails, the lines already
                ' inserted stay and the save button stays enabled.
                cmd.ExecuteNonQuery()
            Next
            ' Disabled after a successful save so the same number is not written twice;
            ' LimpiarAviso enables it again.
            cmdGuardarFactura.Enabled = False
            lblMensajes.Text = "Aviso " & L_NumAvisoFactura & " guardado"
            LlenarGrid_AvisosFacturas()
            CERRAR_CREACION_AVISO()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-47", ex.Message, "C_Avisos_Facturas - cmdGuardarFactura_Click", False)
            lblMensajes.Text = "--xx47--"
        End Try
    End Sub

    ' "Tarifa Visado/Registro": the contract's fee, by the college's rules.
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Up to 2015 the rules table is plain "Normas"; from 2016 on, its name carries the server
        ' year appended to "Normas".
        Dim TablaNormas As String = "Normas"
        If Year(G_FechaServidor_S) > 2015 Then TablaNormas = "Normas" & Year(G_FechaServidor_S)
        ' UCase makes the province match case-insensitive. Provinces not listed go to the generic
        ' calculation. Only Granada, Navarra from 2016, Albacete and the generic case receive the
        ' table name.
        Select Case UCase(G_ProvinciaColegio)
            Case "GRANADA"
                CALCULAR_TARIFA_GRANADA(TablaNormas)
            Case "HUESCA"
                CALCULAR_TARIFA_HUESCA()
            Case "BADAJOZ"
                CALCULAR_TARIFA_BADAJOZ()
            Case "ALICANTE"
                CALCULAR_TARIFA_ALICANTE()
            Case "ALAVA"
                CALCULAR_TARIFA_ALAVA()
            Case "NAVARRA"
                If Year(G_FechaServidor_S) > 2015 Then
                    CALCULAR_TARIFA_NAVARRA_2016(TablaNormas)
                Else
                    CALCULAR_TARIFA_NAVARRA()
                End If
            Case "ALBACETE"
                CALCULAR_TARIFA_ALBACETE(TablaNormas)
            Case Else
                CALCULAR_TARIFA_VariosColegios(TablaNormas)
        End Select
    End Sub
#End Region

#Region "CONCEPTOS"
    Private Sub cmdMasConceptos_Click(sender As Object, e As EventArgs) Handles cmdMasConceptos.Click
        pnlConcepto.Visible = True
        datagrid_busqueda.Visible = False
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        ' Cancel adds nothing and only recomputes the notice total over the lines already in the
        ' grid.
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        TotalFactura()
    End Sub

    Private Sub cmdAceptarConcepto_Click(sender As Object, e As EventArgs) Handles cmdAceptarConcepto.Click
        Try
            ' lblcodconcepto is filled by cmbConcepto_SelectedIndexChanged from the concepts
            ' table. Empty or "0" means no concept has been looked up yet.
            If lblcodconcepto.Text = "" Or lblcodconcepto.Text = "0" Then
                MsgBox("Debe seleccionar un concepto de la lista desplegable")
                Exit Sub
            End If
            pnlConcepto.Visible = False
            datagrid_busqueda.Visible = True
            ' Rows.Add() with no arguments appends a row with default values straight into the
            ' bound table, and its fields are filled afterwards. TOTAL is copied from lblTotal,
            ' which CalcularSubtotalAviso computed with the IRPF selected at that moment.
            Dim NewRow As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
            NewRow.Item("NumFact") = L_NumAvisoFactura
            NewRow.Item("FVCCuentaContable") = lblCuentaContable.Text
            NewRow.Item("Fecha") = G_FechaServidor_S
            NewRow.Item("Concepto") = cmbConcepto.Text
            NewRow.Item("Importe") = CDbl(txtImporte.Text)
            NewRow.Item("iva") = CDbl(cmbIVA.Text)
            NewRow.Item("TOTAL") = CDbl(lblTotal.Text)
            NewRow.Item("incluir347") = incluir347.Text
            NewRow.Item("departamento") = departamento.Text
            NewRow.Item("proyecto") = proyecto.Text
            ' Rebinding and re-totalling makes the new line and the notice total visible together.
            LlenarGrid()
            TotalFactura()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-43", ex.Message, "C_Avisos_Facturas - cmdAceptarConcepto_Click", False)
        End Try
    End Sub

    ''' <summary>
    ''' Price, VAT, ledger account and code of the concept whose description matches the combo.
    ''' </summary>
    Private Sub cmbConcepto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbConcepto.SelectedIndexChanged
        If cmbConcepto.Text = "" Then Exit Sub
        ' The concept is found by its description. If several rows match, the last one read sets
        ' the fields; if none match, the fields keep their previous values.
        Dim myComand As New SqlClient.SqlCommand("Select * from conceptos where descripcion=@descripcion", cn)
        myComand.Parameters.AddWithValue("@descripcion", cmbConcepto.Text)
        Dim myDataTable As New DataTable
        Try
            myDataTable.Load(myComand.ExecuteReader)
            For Each myRow As DataRow In myDataTable.Rows
                txtImporte.Text = myRow.Item("precio")
                cmbIVA.Text = myRow.Item("iva")
                lblCuentaContable.Text = myRow.Item("cuentacontable")
                lblcodconcepto.Text = myRow.Item("CodConcepto")
                ' NULLs in the concept row become "0" for departamento and proyecto and "False"
                ' for incluir347, so the saved line never takes those as empty text.
                departamento.Text = If(IsDBNull(myRow.Item("departamento")), "0", myRow.Item("departamento"))
                proyecto.Text = If(IsDBNull(myRow.Item("proyecto")), "0", myRow.Item("proyecto"))
                incluir347.Text = If(IsDBNull(myRow.Item("incluir347")), "False", myRow.Item("incluir347"))
            Next
            ' The line total is refreshed with the concept's price and VAT just loaded.
            CalcularSubtotalAviso()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-163-4", ex.Message, "C_Avisos_Facturas - cmbConcepto_SelectedIndexChanged", False)
        End Try
    End Sub

    ''' <summary>
    ''' A single handler covers the VAT combo, the IRPF combo and the amount text, so any change to
    ''' one of them recomputes lblTotal.
    ''' </summary>
    Private Sub cmbIVA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIVA.SelectedIndexChanged, cmbIRPF.SelectedIndexChanged, txtImporte.TextChanged
        CalcularSubtotalAviso()
    End Sub

    ' A typed period becomes the decimal comma.
    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar.ToString = "." Then e.KeyChar = ","c
    End Sub

    ' Line total as the notices' TOTAL: amount + VAT - IRPF.
    Private Sub CalcularSubtotalAviso()
        ' A non-numeric amount, such as an empty box while typing, leaves lblTotal unchanged
        ' instead of failing.
        If Not IsNumeric(txtImporte.Text) Then Exit Sub
        Dim importe As Double = CDbl(txtImporte.Text)
        ' Commas in the VAT and IRPF texts become points because Val only reads a point as the
        ' decimal separator. For example, amount 200, VAT "21" and IRPF "7,5" give 200 + 42 - 15 =
        ' 227.
        lblTotal.Text = Format(importe + importe * Val(Replace(cmbIVA.Text, ",", ".")) / 100 - importe * Val(Replace(cmbIRPF.Text, ",", ".")) / 100, "##,##0.00")
    End Sub
#End Region

End Class

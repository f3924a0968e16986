' Builds and saves a new invoice on a Windows form. Picking a billing line looks up its settings,
' its sign and its next number. Concepts are priced from the conceptos table and added to a
' temporary table, and the invoice total is rebuilt from the grid each time. The save checks the
' person, the total, the credit-note reference and the payment method, recomputes the number, and
' then inserts one row per grid line into the line's real invoice table, plus an optional
' text-only row. The priv_ fields carry the shared state: priv_PosNeg signs the prices,
' priv_TablaFacturasReal and priv_NumFactura drive saving and printing, and the client, colegiado,
' contract and norm fields fill every saved row.
Imports System.Data.SqlClient

Partial Public Class econ_NuevaFactura
    Inherits System.Windows.Forms.Form

#Region "PrimeraFuncion"
    ''' <summary>
    ''' Reads the settings of the chosen billing line and derives its next invoice number. Each
    ''' matching row overwrites the company, credit-note flag, sign, real table, template and
    ''' prefix, so the last row wins. With no matching row those fields keep their earlier values.
    ''' The save calls this again right before inserting.
    ''' </summary>
    Private Sub CalcularNumeroFactura()
        Dim nombrecompleto As String = ""
        If cboLineaFacturacion.Text <> "" Then
            Dim consulta As String = "Select * from _adm_facturaciontablas where tablafacturasmostrar=@linea"
            Dim cmd As New SqlClient.SqlCommand(consulta, cn)
            cmd.Parameters.AddWithValue("@linea", cboLineaFacturacion.Text)
            Dim dt As New DataTable()
            Dim respuesta As String = "NULL"
            Try
                dt.Load(cmd.ExecuteReader())
                For Each row As DataRow In dt.Rows
                    priv_Empresa = row("empresa")
                    priv_Abono = row("abono")
                    ' A credit-note line sets priv_PosNeg to -1. cmbConcepto_SelectedIndexChanged
                    ' multiplies every concept price by it, so these invoices are built from
                    ' negative amounts, and the red total marks them.
                    If priv_Abono = True Then
                        priv_PosNeg = -1
                        pnlAbono.Visible = True
                        lblTotalFactura.ForeColor = Color.Red
                    Else
                        priv_PosNeg = 1
                        pnlAbono.Visible = False
                        lblTotalFactura.ForeColor = Color.Black
                    End If
                    priv_TablaFacturasReal = row("tablaFacturasReal")
                    priv_Plantilla = row("plantilla")
                    nombrecompleto = row("numFactCompleto")
                    ' The next number is one above the highest numfact already in the real table,
                    ' e.g. a maximum of 57 gives 58. Appending "" turns the scalar into text for
                    ' Val. Val reads the leading digits and returns 0 when there are none, which
                    ' makes the number 1.
                    priv_NumFactura = Val(New SqlClient.SqlCommand("select max(numfact) from " & priv_TablaFacturasReal, cn).ExecuteScalar() & "") + 1
                Next
                dt = Nothing
                cmd = Nothing
                lblNumeroFactura.Visible = True
                ' The label shows the line's prefix followed by the number, e.g. "A-" and 58 give
                ' "A-58". Only the number itself is written to NumFact in the saved rows.
                lblNumeroFactura.Text = nombrecompleto & priv_NumFactura
                ' Saving and adding concepts are enabled here, once the number has been read
                ' without error.
                cmdGuardarFactura.Enabled = True
                cmdGuardarFactura.BackColor = G_colorBotonesNormal
                cmdMasConceptos.Enabled = True
                cmdMasConceptos.BackColor = G_colorBotonesNormal
                cmdNuevoCliente.BackColor = G_colorBotonesNormal
                cmdQuitarCliente.BackColor = G_colorBotonesNormal
                cmdNuevoColegiado.BackColor = G_colorBotonesNormal
                cmdQuitarColegiado.BackColor = G_colorBotonesNormal
            Catch ex As Exception
                ' No number is kept, so the save that asked for it stops instead of using an old one.
                priv_NumFactura = 0
                AlmacenarERROR("Incidencia-42", consulta & ex.Message, "FuncionesGenerales-LanzarSQL_String", False)
            End Try

        End If

    End Sub
#End Region

#Region "Segunda Funcion"
    Private Sub scmdMasConceptos(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMasConceptos.Click
        pnlConcepto.Visible = True
        datagrid_busqueda.Visible = False
        ' Disabling the billing line keeps priv_PosNeg and the target table fixed, so concepts
        ' added from now on are priced with the same sign.
        cboLineaFacturacion.Enabled = False
    End Sub
#End Region

#Region "Tercera Funcion"
    Private Sub scmdAceptarConcepto(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarConcepto.Click
        Try
            pnlConcepto.Visible = False
            datagrid_busqueda.Visible = True
            Dim newR As System.Data.DataRow
            ' Rows.Add with no values creates an empty row already attached to TablaTemporal, and
            ' its fields are then filled in place.
            newR = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
            newR("NumFact") = priv_NumFactura
            newR("FVCCuentaContable") = lblCuentaContable.Text
            newR("Fecha") = G_FechaServidor_S
            newR("Concepto") = cmbConcepto.Text
            newR("Importe") = txtImporte.Text
            newR("iva") = cmbIVA.Text
            newR("TOTAL") = lblTotal.Text
            ' The total is rebuilt from the grid instead of adding only this row's amount, so
            ' edits and deletions are counted the same way.
            TotalFactura()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-43", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
        End Try

    End Sub
    ''' <summary>
    ''' Sums VAT and net amounts over every grid row, subtracts IRPF from the net sum and writes the
    ''' formatted total. Example: lines of 100 at 21% and 50 at 10% give VAT 26 and net 150. IRPF at
    ''' 15% is 22.50, so the total is 153.50. Credit-note lines of -100 at 21% with IRPF 15% give
    ''' -100 - 21 + 15 = -106.
    ''' </summary>
    Public Sub TotalFactura()
        '-- Total de Conceptos e IVA
        Dim totalconceptos As Single
        Dim totalirpf As Single
        Dim totaliva As Single
        For i = 0 To datagrid_busqueda.Rows.Count - 1
            'Totalizo IVA 
            totaliva = totaliva + (datagrid_busqueda.Rows(i).Cells("IMPORTE").Value * datagrid_busqueda.Rows(i).Cells("iva").Value) / 100
            'Totalizo Conceptos
            totalconceptos = totalconceptos + datagrid_busqueda.Rows(i).Cells("IMPORTE").Value
            ' Both running totals are rounded to cents after every row, not only at the end, so
            ' each row adds to an already rounded sum.
            totaliva = Math.Round(totaliva, 2)
            totalconceptos = Math.Round(totalconceptos, 2)
        Next
        'IRPF
        If cmbIRPF.Text <> 0 Then
            totalirpf = cmbIRPF.Text
            totalirpf = Math.Round(totalconceptos * totalirpf / 100, 2)
        End If

        ' The result is formatted with thousands grouping, two decimals and a euro sign.
        ' cmdGuardarFactura_Click reads this label back as the invoice total.
        lblTotalFactura.Text = Format(Math.Round(totalconceptos + totaliva - totalirpf, 2), "##,##0.00 €")
    End Sub
#End Region

#Region "Funciones Cuarto y Quinto. Cambio Importe, Cambio IVA. recalculan precio"
    ''' <summary>
    ''' Looks up the chosen concept by its description and loads its price, VAT, account and concept
    ''' code into the entry panel. The price is multiplied by priv_PosNeg, so on a credit-note line
    ''' a price of 40 becomes -40. With no matching row, the price and VAT stay 0.
    ''' </summary>
    Private Sub cmbConcepto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbConcepto.SelectedIndexChanged
        Dim precio As Double = 0
        Dim iva As Double = 0
        Dim totalfinal As Double = 0
        Dim importe As Double = 0
        Dim total As Double = 0
        If cmbConcepto.Text <> "" Then
            Dim consulta As String = "Select * from conceptos where descripcion=@descripcion"
            Dim cmd As New SqlClient.SqlCommand(consulta, cn)
            cmd.Parameters.AddWithValue("@descripcion", cmbConcepto.Text)
            Dim dt As New DataTable()
            Dim respuesta As String = "NULL"
            Try
                dt.Load(cmd.ExecuteReader())
                For Each row As DataRow In dt.Rows
                    precio = row("precio") * priv_PosNeg
                    iva = row("iva")
                    txtImporte.Text = Format(precio, "##,##0.00")
                    cmbIVA.Text = Format(iva, "##,##0.00")
                    lblCuentaContable.Text = row("cuentacontable")
                    lblcodconcepto.Text = row("CodConcepto")
                Next
                dt = Nothing
                cmd = Nothing
                ' The formatted text written inside the loop is replaced here by the plain
                ' numbers. calcularsubtotal then reformats both and sets the line total.
                txtImporte.Text = precio
                cmbIVA.Text = iva
                lblTotal.Text = total
                calcularsubtotal()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-42", consulta & ex.Message, "econ_NuevaFactura-LanzarSQL_String", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Converts the amount and VAT text to numbers, writes them back with two decimals, and sets
    ''' the line total to the amount plus its VAT. For example, 200 at 21 gives 242.00. Both
    ''' conversions run before anything is written, so text that does not convert leaves every field
    ''' unchanged and is logged.
    ''' </summary>
    Private Sub calcularsubtotal()
        Try
            Dim importe As Double = 0
            Dim iva As Double = 0
            Dim total As Double = 0
            importe = txtImporte.Text
            iva = cmbIVA.Text
            txtImporte.Text = Format(importe, "##,##0.00")
            cmbIVA.Text = Format(iva, "##,##0.00")
            total = importe + (importe * iva / 100)
            lblTotal.Text = Format(total, "##,##0.00")

        Catch ex As Exception
            AlmacenarERROR("Incidencia-44", ex.Message, "econ_NuevaFactura-calcularsubtotal", False)
        End Try
    End Sub

    Private Sub txtImporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporte.KeyPress
        ' A typed period is swapped for a comma, so either key gives the same decimal mark in the
        ' amount.
        If e.KeyChar.ToString = "." Then
            e.KeyChar = ","
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is bound to LostFocus. The amount is parsed only when the
    ''' user leaves the box, not on every keystroke.
    ''' </summary>
    Private Sub txtImporte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImporte.LostFocus
        calcularsubtotal()
    End Sub
    ''' <summary>
    ''' calcularsubtotal does not use IRPF, so leaving cmbIRPF only reformats the current line. IRPF
    ''' reaches the invoice total through TotalFactura.
    ''' </summary>
    Private Sub cmbIVA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIVA.LostFocus, cmbIRPF.LostFocus
        calcularsubtotal()
    End Sub
#End Region

#Region "Funciones botones de acción"
    'BOTON REFRESH
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Closing the panel this way adds no row, but the total is still recomputed from the grid.
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        TotalFactura()
    End Sub
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' Recomputes both the line being entered and the whole invoice, for example after IRPF has
        ' changed.
        calcularsubtotal()
        TotalFactura()
    End Sub
    ''BOTON SALIR
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
#End Region

#Region "Selección de Personas"

    Private Sub cmdNuevoColegiado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoColegiado.Click
        Try
            ' QuienMeLlamo tells the dialog which form opened it. ShowDialog blocks until the
            ' dialog closes.
            Dim busque As New fbusquedacol
            busque.QuienMeLlamo = "econ_NuevaFactura"
            busque.lblOcultarNuevo.Visible = True
            busque.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-48", ex.Message, "econ_NuevaFactura - cmdNuevoColegiado_Click", False)
        End Try
    End Sub
    Private Sub cmdNuevoCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCliente.Click
        Try
            Dim busque As New fbusquedacli
            busque.QuienMeLlamo = "econ_NuevaFactura"
            busque.Button4.Visible = False
            busque.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-49-2", ex.Message, "econ_NuevaFactura - cmdNuevoCliente_Click", False)
        End Try
    End Sub
#End Region

#Region "Buscar Contrato"
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarContrato.Click
        AsignarContrato()
    End Sub
    ''' <summary>
    ''' Finds a contract by its expedient code, its visa code or either one, and records its number
    ''' and norm for the save. Each code has a 4-character first part and a 5-character second part,
    ''' and a second part of "00000" means that code is not used. A second part of the wrong length
    ''' is reset to "00000". A first part that is not 4 characters is replaced with the server year,
    ''' and that code is left out of this search, so the search must be run again.
    ''' </summary>
    Public Sub AsignarContrato()
        Dim nombrecompleto As String = ""
        Dim cadena As String = ""
        If Me.TnumContrato2.Text <> "00000" Then
            If Len(TnumContrato2.Text) = 5 Then
                If Len(TnumContrato1.Text) = 4 Then
                    cadena = " codExpediente=@codExpediente"
                Else
                    TnumContrato1.Text = Year(G_FechaServidor_S)
                End If
            Else
                TnumContrato2.Text = "00000"
            End If
        End If
        If Me.TnumVisado2.Text <> "00000" Then
            If Len(TnumVisado2.Text) = 5 Then
                If Len(TnumVisado1.Text) = 4 Then
                    ' When both codes are present they are joined with OR, so a contract matching
                    ' either one is found.
                    If cadena <> "" Then cadena = cadena & " OR "
                    cadena = cadena & " codVisado=@codVisado"
                Else
                    TnumVisado1.Text = Year(G_FechaServidor_S)
                End If
            Else
                TnumVisado2.Text = "00000"
            End If
        End If
        If cadena <> "" Then
            Dim cmd As New SqlClient.SqlCommand("Select ncontrato, codExpediente,codVisado, clasetrabajo, Emplazamiento, codpos, municipio, norma  from contratos where " & cadena, cn)
            ' Both parameters are always added, and the WHERE text decides which are used. Each
            ' code is "C-" or "V-", then the first part, a slash and the second part, e.g.
            ' "C-0042/00017".
            cmd.Parameters.AddWithValue("@codExpediente", "C-" & TnumContrato1.Text & "/" & TnumContrato2.Text)
            cmd.Parameters.AddWithValue("@codVisado", "V-" & TnumVisado1.Text & "/" & TnumVisado2.Text)
            Dim dt As New DataTable()
            Try
                dt.Load(cmd.ExecuteReader())
                ' The not-found text and the cleared contract number and norm remain only when no
                ' row comes back. Each row rebuilds the description, so with several matches the
                ' last one is kept.
                cadena = "No se ha encontrado ningún contrato"
                priv_codContrato = 0
                priv_Norma = ""
                For Each row As DataRow In dt.Rows
                    cadena = ""
                    priv_codContrato = row("ncontrato")
                    If IsDBNull(row("codExpediente")) = False Then
                        cadena = "Vinculada con el contrato con CodExpediente: " & row("codExpediente")
                    End If
                    If IsDBNull(row("codVisado")) = False Then
                        cadena = cadena & " y código Visado: " & row("codVisado")
                    End If
                    If IsDBNull(row("clasetrabajo")) = False Then
                        cadena = cadena & " Tipo Obra: " & row("clasetrabajo")
                    End If
                    If IsDBNull(row("Emplazamiento")) = False Then
                        cadena = cadena & " Dirección: " & row("Emplazamiento")
                    End If
                    If IsDBNull(row("municipio")) = False Then
                        cadena = cadena & " - " & row("municipio")
                    End If
                    If IsDBNull(row("codpos")) = False Then
                        cadena = cadena & " (" & row("codpos") & ")"
                    End If
                    If IsDBNull(row("Norma")) = False Then
                        priv_Norma = row("Norma")
                    End If
                Next
                lblExpediente.Text = cadena


                dt = Nothing
                cmd = Nothing
            Catch ex As Exception
                AlmacenarERROR("Incidencia-46", ex.Message, "econ_NuevaFactura - cmdBuscarContrato", False)
            End Try

        End If

    End Sub
#End Region

#Region "Facturar Primer concepto y Generar numeración"

    ''' <summary>
    ''' Checks and saves the invoice. ClienteColegiado works as the go-ahead flag and is cleared by
    ''' any failed check. A client alone is enough, while a colegiado also needs at least one grid
    ''' line. Every failed check shows its own message, and the insert runs only when this flag is
    ''' set and a payment method has been chosen.
    ''' </summary>
    Private Sub cmdGuardarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuardarFactura.Click
        Dim ClienteColegiado As Boolean = False
        Dim ElAbonoEsPositivo As Boolean
        Dim FormaPagoElegida As Boolean = False
        Dim RectificadaXXX As Long
        Dim cadenaFormadePago As String
        Dim AporteRemesaElec As Integer = 0
        Dim TP As Double
        Dim HayConceptos As Integer = 0
        ElAbonoEsPositivo = True
        RectificadaXXX = 0
        If priv_codCliente <> 0 Then
            ClienteColegiado = True
        Else
            If priv_codColegiado <> 0 Then
                If datagrid_busqueda.Rows.Count > 0 Then
                    ClienteColegiado = True
                Else
                    MsgBox("Debe introducir algún concepto a facturar")
                End If
            Else
                MsgBox("Debe elegir un colegiado o cliente para facturar")
            End If
        End If
        ' The total is read back from the label TotalFactura fills, so it is the grid sum with VAT
        ' added and IRPF subtracted.
        TP = CDbl(lblTotalFactura.Text)
        If TP = 0 Then
            MsgBox("El importe total de la factura no puede ser 0", vbExclamation, "Generando Factura")
            ClienteColegiado = False
        End If
        ' On a credit-note line the total must be below 0, and txtFactRectificada must hold a
        ' number of at least 0. For example, "0" passes with no linked invoice, while "-3" or
        ' plain text blocks the save. ElAbonoEsPositivo ends true only when that reference is
        ' missing or invalid.
        If priv_Abono = True Then
            If TP >= 0 Then
                MsgBox("El importe de una factura Negativa debe ser inferior a 0", vbExclamation, "Generando Factura")
                ClienteColegiado = False
            End If
            If IsNumeric(txtFactRectificada.Text) = True Then
                If CDbl(txtFactRectificada.Text) >= 0 Then
                    ElAbonoEsPositivo = False
                    RectificadaXXX = CLng(txtFactRectificada.Text)
                Else
                    ElAbonoEsPositivo = True
                End If
            Else
                ElAbonoEsPositivo = True
            End If
        Else
            ElAbonoEsPositivo = False
        End If
        If ElAbonoEsPositivo = True Then
            ClienteColegiado = False
            MsgBox("La factura de abono debe tener una referencia a la factura a anular, poner 0 si no existe", vbExclamation, "Generando factura")
            txtFactRectificada.Focus()
        End If
        '----- CAMBIO NORMA BANCARIA
        If RadioButton1.Checked = True Then
            ' Direct debit requires the account shown by IbanPersonal to be exactly 24 characters.
            ' This is the only method that sets RemesaElectronica to 1 on the saved rows.
            If Len(lblIBANPersonal.Text) = 24 Then
                FormaPagoElegida = True
                cadenaFormadePago = "Cargo en cuenta: " & lblIBANPersonal.Text
                AporteRemesaElec = 1
            Else
                MsgBox("No se eligió una cuenta corriente correcta para la forma de pago: Cargo en cuenta")

            End If
        ElseIf RadioButton2.Checked = True Then
            If cmbBancos.Text <> "" Then
                FormaPagoElegida = True
                cadenaFormadePago = "Transferencia: " & cmbBancos.Text
            Else
                MsgBox("No se seleccionó un banco en en forma de pago Transferencia")

            End If
        ElseIf RadioButton3.Checked = True Then
            ' The remaining options store their own caption as the payment text. The options are
            ' tested in order, so the first checked one is used.
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton3.Text
        ElseIf RadioButton4.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton4.Text
        ElseIf RadioButton5.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton5.Text
        ElseIf RadioButton6.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton6.Text
        ElseIf RadioButton7.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton7.Text
        ElseIf RadioButton8.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton8.Text
        ElseIf RadioButton9.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton9.Text
        ElseIf RadioButton10.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton10.Text
        ElseIf RadioButton11.Checked = True Then
            FormaPagoElegida = True
            cadenaFormadePago = RadioButton11.Text
        End If
        If FormaPagoElegida = False Then
            MsgBox("No seleccionó una forma de pago", vbExclamation, "Generando Factura")
        End If
        If ClienteColegiado = True And FormaPagoElegida = True Then
            Try
                Dim posicionDataGrid As Integer
                Dim resumenfactura As String
                Dim consulta As String
                ' The number is recomputed here, just before inserting, so invoices saved
                ' elsewhere since it was first shown are counted. The saved lines take this value,
                ' not the NumFact stored in TablaTemporal when each concept was added. When it
                ' cannot be read, nothing is saved.
                CalcularNumeroFactura()
                If priv_NumFactura = 0 Then Throw New Exception("No se pudo calcular el número de factura")
                '-------------------------------------------
                resumenfactura = G_FechaServidor_S
                '---------------
                Dim conjunto As New DataSet()
                ' Filling the adapter gives the table its columns, which SqlCommandBuilder needs
                ' to generate the INSERT. Rows loaded by Fill are unchanged, so Update inserts
                ' only the rows added below.
                consulta = "Select [NumFact],[CodColegiado],[Concepto],[Importe],[Fecha],[RemesaElectronica],[iva],[pagado],[NumContrato],[Irpf],[FVCformapago],[FVCCliente],[FVCAbono],[FVCCuentaContable],[FVCNorma],FVCRectificada from " & priv_TablaFacturasReal
                Dim adaptador As New SqlClient.SqlDataAdapter(consulta, cn)
                adaptador.Fill(conjunto, "NUEVAFACTURA")
                Dim constructor As New SqlClient.SqlCommandBuilder(adaptador)
                adaptador.InsertCommand = constructor.GetInsertCommand
                With conjunto.Tables("NUEVAFACTURA")
                    ' One row is written per grid line. Every row shares the invoice number,
                    ' people, contract, norm, date, payment and flags; only the account, concept,
                    ' amount and VAT come from the line. The IRPF rate is repeated on each row.
                    For posicionDataGrid = 0 To datagrid_busqueda.Rows.Count - 1
                        Dim nuevoregro As DataRow

                        nuevoregro = .Rows.Add()
                        nuevoregro("NumFact") = priv_NumFactura
                        nuevoregro("codcolegiado") = priv_codColegiado
                        nuevoregro("FVCcliente") = priv_codCliente
                        nuevoregro("numcontrato") = priv_codContrato
                        nuevoregro("FVCNorma") = priv_Norma
                        nuevoregro("fecha") = resumenfactura
                        nuevoregro("RemesaElectronica") = AporteRemesaElec
                        'Si esta pagada la marca
                        If chkPagado.Checked = True Then
                            nuevoregro("Pagado") = 1
                        Else
                            nuevoregro("Pagado") = 0

                        End If
                        'Forma de pago normal
                        nuevoregro("FVCFormaPago") = cadenaFormadePago
                        nuevoregro("FVCAbono") = priv_Abono
                        nuevoregro("FVCCuentaContable") = datagrid_busqueda.Rows(posicionDataGrid).Cells("FVCCuentaContable").Value
                        nuevoregro("Concepto") = datagrid_busqueda.Rows(posicionDataGrid).Cells("Concepto").Value
                        nuevoregro("Importe") = datagrid_busqueda.Rows(posicionDataGrid).Cells("Importe").Value
                        nuevoregro("IVA") = datagrid_busqueda.Rows(posicionDataGrid).Cells("IVA").Value
                        nuevoregro("IRPF") = cmbIRPF.Text
                        nuevoregro("FVCRectificada") = RectificadaXXX


                    Next
                    ' A general concept text adds one more row with a zero amount, VAT, IRPF and
                    ' account. It carries text only and leaves the sums unchanged.
                    If txtConceptoGeneral.Text <> "" Then
                        Dim nuevoregro As DataRow
                        nuevoregro = .Rows.Add()
                        nuevoregro("NumFact") = priv_NumFactura
                        nuevoregro("codcolegiado") = priv_codColegiado
                        nuevoregro("FVCcliente") = priv_codCliente
                        nuevoregro("numcontrato") = priv_codContrato
                        nuevoregro("FVCNorma") = priv_Norma
                        nuevoregro("fecha") = resumenfactura
                        nuevoregro("RemesaElectronica") = AporteRemesaElec
                        'Si esta pagada la marca
                        If chkPagado.Checked = True Then
                            nuevoregro("Pagado") = 1
                        Else
                            nuevoregro("Pagado") = 0

                        End If
                        'Forma de pago normal
                        nuevoregro("FVCFormaPago") = cadenaFormadePago
                        nuevoregro("FVCAbono") = priv_Abono
                        nuevoregro("FVCCuentaContable") = 0
                        nuevoregro("Concepto") = txtConceptoGeneral.Text
                        nuevoregro("Importe") = 0
                        nuevoregro("IVA") = 0
                        nuevoregro("IRPF") = 0
                        nuevoregro("FVCRectificada") = RectificadaXXX
                    End If

                    ' After the insert, the save button is disabled so a second click cannot write
                    ' the same lines again, and printing is enabled.
                    adaptador.Update(conjunto, "NUEVAFACTURA")
                    cmdGuardarFactura.Enabled = False
                    cmdGuardarFactura.BackColor = G_colorBotonesDeshabilitado
                    cmdImprimir.Enabled = True
                    cmdImprimir.BackColor = G_colorBotonesNormal
                    lblMensajes.Text = "Factura guardada correctamente"
                    lblMensajes.Visible = True

                End With
                '---------------- FIN Grabar Número Factura


            Catch ex As Exception
                ' Any failure, including a missing number, is logged and shown. Update is the last
                ' step before the buttons change, so on failure the save button stays enabled.
                AlmacenarERROR("Incidencia-47", ex.Message, "econ_NuevaFactura - cmdGuardarFactura_Click", False)
                lblMensajes.Text = "No se guardó la factura. " & ex.Message
                lblMensajes.Visible = True
            End Try
        End If
    End Sub

#End Region

#Region "Remesas Electrónicas Teclado Personal"
    ''' <summary>
    ''' Loads the direct-debit account of the chosen client, or else the colegiado, into
    ''' lblIBANPersonal. It also runs when the option is unchecked. With no person chosen the label
    ''' is emptied, which then fails the 24-character check in the save.
    ''' </summary>
    Private Sub IbanPersonal(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton1.Click
        Dim resultado As String = ""
        Dim consulta As String = ""
        If priv_codCliente <> 0 Then
            consulta = "select cccargos from clientes where ccliente=" & priv_codCliente
        Else
            If priv_codColegiado <> 0 Then
                consulta = "select cccargos from colegiados where ccolegiado=" & priv_codColegiado
            Else
                MsgBox("Debe elegir primero un Colegiado o Cliente", MsgBoxStyle.Information)
            End If
        End If
        If consulta <> "" Then
            resultado = LanzarSQL_String(consulta, "cn")
        End If
        lblIBANPersonal.Text = resultado
    End Sub
    ''' <summary>
    ''' Choosing either of these two methods ticks the paid box. Nothing here clears it again when
    ''' another method is picked.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged, RadioButton5.Click, RadioButton6.CheckedChanged, RadioButton6.Click
        chkPagado.Checked = True
    End Sub

#End Region

#Region "BORRAR Colegiado Cliente"
    Private Sub cmdQuitarCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitarCliente.Click
        ' A code of 0 means no client, and both the save and IbanPersonal test for it.
        priv_codCliente = 0
        lblcliente.Text = ""
    End Sub

    Private Sub cmdQuitarColegiado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitarColegiado.Click
        priv_codColegiado = 0
        lblColegiado.Text = ""
    End Sub
    ''' <summary>
    ''' Removing a grid line recomputes the total, so the label the save reads stays current.
    ''' </summary>
    Private Sub datagrid_busqueda_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles datagrid_busqueda.UserDeletedRow
        TotalFactura()
    End Sub
#End Region

#Region "Imprimir Facturas"
    ''' <summary>
    ''' Prints every row in the real table whose NUMFACT is the current number, that is, all lines
    ''' of the invoice just saved, using the line's template and company.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        listadosgenerales.imprimir_factura_v1("SELECT * FROM " & priv_TablaFacturasReal & " WHERE NUMFACT=" & priv_NumFactura, priv_Plantilla, priv_Empresa, priv_TablaFacturasReal, priv_NumFactura, "", True)
    End Sub
#End Region
End Class

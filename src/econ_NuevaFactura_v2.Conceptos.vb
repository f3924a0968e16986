' Builds the lines of an invoice on this form and works out its number and totals. Picking a
' billing line reads that line's configuration row: which company, whether it is a credit note,
' which template and which real invoice table to use. It then proposes the next invoice number.
' Picking a concept fills the editing panel with that concept's price, VAT rate, account,
' department, project and 347 flag, and calcularsubtotal works out the line total. Accepting the
' panel appends a row to the TablaTemporal dataset table, and TotalFactura recomputes the invoice
' total from the grid. CalcularNumeroFactura must run before concepts are chosen, because it sets
' priv_PosNeg and priv_NumFactura, which every new line uses. AsignarContrato separately links the
' invoice to a contract found by expediente, visado or contract number.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing while no billing line is selected. If several configuration rows match the
    ''' selected line, each one overwrites the same fields, so the last row read decides the
    ''' company, sign, table, template and number.
    ''' </summary>
    Private Sub CalcularNumeroFactura()
        Dim NumFacturaCompleto As String = ""

        If cboLineaFacturacion.Text <> "" Then
            ' *****************************************************************************************************
            ' Montamos el comando con los datos introducidos
            ' *****************************************************************************************************

            Dim Mycmb As String
            Dim Mycmd As SqlClient.SqlCommand
            Dim cbError As String
            Dim MyDt As DataTable
            Dim WdtRow As DataRow

            Mycmb = "Select * from _adm_facturaciontablas where tablafacturasmostrar=@linea"
            Mycmd = New SqlClient.SqlCommand(Mycmb, cn)
            Mycmd.Parameters.AddWithValue("@linea", cboLineaFacturacion.Text)
            'Rellenamos el datatable con lo que contenga nuestro comando
            MyDt = New DataTable
            cbError = "NULL"
            Try
                MyDt.Load(Mycmd.ExecuteReader)

                For Each WdtRow In MyDt.Rows
                    priv_Empresa = WdtRow("empresa")
                    priv_Abono = WdtRow("abono")
                    ' A credit-note line sets priv_PosNeg to -1, which
                    ' cmbConcepto_SelectedIndexChanged multiplies into each concept price, so
                    ' credit lines carry negative amounts. It also shows the credit-note panel and
                    ' turns the total red.
                    If priv_Abono = True Then
                        priv_PosNeg = -1
                        pnlAbono.Visible = True
                        lblTotalFactura.ForeColor = Color.Red
                    Else
                        priv_PosNeg = 1
                        pnlAbono.Visible = False
                        lblTotalFactura.ForeColor = Color.Black
                    End If
                    priv_TablaFacturasReal = WdtRow("tablaFacturasReal")
                    priv_Plantilla = WdtRow("plantilla")
                    NumFacturaCompleto = WdtRow("numFactCompleto")
                    ' The table name comes from the configuration row and is joined into the SQL
                    ' text, because identifiers cannot be bound as parameters. On an empty table
                    ' MAX returns NULL, & "" turns it into an empty string, and Val gives 0, so
                    ' the first number is 1. With a current maximum of 157 the result is 158.
                    priv_NumFactura = Val(New SqlClient.SqlCommand("select max(numfact) from " & priv_TablaFacturasReal, cn).ExecuteScalar() & "") + 1
                Next

                MyDt = Nothing
                Mycmd = Nothing

                lblNumeroFactura.Visible = True
                ' The displayed number is the configured prefix followed by the sequence number,
                ' e.g. prefix "FV" and 158 give "FV158".
                lblNumeroFactura.Text = NumFacturaCompleto & priv_NumFactura
                ' Saving and adding lines are enabled only here, after the lookup succeeded.
                cmdGuardarFactura.Enabled = True
                cmdGuardarFactura.BackColor = G_colorBotonesNormal
                cmdMasConceptos.Enabled = True
                cmdMasConceptos.BackColor = G_colorBotonesNormal
                cmdNuevoCliente.BackColor = G_colorBotonesNormal
                cmdQuitarCliente.BackColor = G_colorBotonesNormal
                cmdNuevoColegiado.BackColor = G_colorBotonesNormal
                cmdQuitarColegiado.BackColor = G_colorBotonesNormal

            Catch ex As Exception
                ' When the lookup fails, the error is recorded and the buttons stay in their
                ' previous state. No number is kept, so the save that asked for it stops instead
                ' of using an old one.
                priv_NumFactura = 0
                AlmacenarERROR("Incidencia-42", Mycmb & ex.Message, "FuncionesGenerales-LanzarSQL_String", False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Locks the billing-line combo while lines are being added, so the sign and invoice number
    ''' already stamped on earlier rows cannot change underneath them.
    ''' </summary>
    Private Sub scmdMasConceptos(sender As Object, e As EventArgs) Handles cmdMasConceptos.Click
        pnlConcepto.Visible = True
        datagrid_busqueda.Visible = False
        cboLineaFacturacion.Enabled = False
    End Sub

    Private Sub scmdAceptarConcepto(sender As Object, e As EventArgs) Handles cmdAceptarConcepto.Click
        Try
            ' --------------------------------------------- Controlamos Errores ------------------------------------------
            If lblcodconcepto.Text = 0 Or lblCuentaContable.Text = "SINCUENTA" Then
                Dim Mensaje As String = "Debe seleccionar un concepto de la lista desplegable"
                If lblCuentaContable.Text = "SINCUENTA" Then Mensaje = "El concepto seleccionado no tiene una cuenta contable asignada"
                MsgBox(Mensaje)
                Exit Sub
            End If


            ' Introducimos los datos en las tablas del dataset
            pnlConcepto.Visible = False
            datagrid_busqueda.Visible = True
            ' Rows.Add() with no arguments creates the row with default values and appends it
            ' first; its fields are filled in afterwards from the panel's text controls, and the
            ' column types decide how each text is converted.
            Dim NewRow As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()

            ' Every line is stamped with the invoice number computed in CalcularNumeroFactura.
            NewRow.Item("NumFact") = priv_NumFactura
            NewRow.Item("FVCCuentaContable") = lblCuentaContable.Text
            NewRow.Item("Fecha") = G_FechaServidor_S
            NewRow.Item("Concepto") = cmbConcepto.Text
            NewRow.Item("Importe") = txtImporte.Text
            NewRow.Item("iva") = cmbIVA.Text
            NewRow.Item("TOTAL") = lblTotal.Text
            NewRow.Item("departamento") = departamento.Text
            NewRow.Item("proyecto") = proyecto.Text
            NewRow.Item("incluir347") = incluir347.Text

            TotalFactura()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-43", ex.Message, "econ_nuevaFactura - scmdAceptarConcepto", False)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the grid rows, not the dataset table. Each row's VAT is rounded to two decimals before
    ''' it is added, and both running totals are re-rounded after every row. IRPF is withheld from
    ''' the base only, not from base plus VAT. Example: base 100 at 21% VAT with 15% IRPF gives VAT
    ''' 21.00 and IRPF 15.00, so the total is 100 + 21 − 15 = 106.00.
    ''' </summary>
    Public Sub TotalFactura()
        Dim ImporteTot As Single
        Dim ImporteIRPF, ImporteIVA As Single
        ImporteIVA = 0

        For i = 0 To datagrid_busqueda.Rows.Count - 1
            ' Format returns a string, which VB converts back to Single when it is added. That
            ' round trip is what performs the two-decimal rounding.
            ImporteIVA = ImporteIVA + Format(datagrid_busqueda.Rows(i).Cells("IMPORTE").Value * datagrid_busqueda.Rows(i).Cells("iva").Value / 100, "0.00")
            ImporteTot = ImporteTot + datagrid_busqueda.Rows(i).Cells("IMPORTE").Value
            ImporteIVA = Format(ImporteIVA, "0.00")
            ImporteTot = Format(ImporteTot, "0.00")
        Next

        ' When IRPF is 0, ImporteIRPF keeps its default of 0 and nothing is withheld.
        If cmbIRPF.Text <> 0 Then
            ImporteIRPF = cmbIRPF.Text
            ImporteIRPF = Format(ImporteTot * ImporteIRPF / 100, "0.00")
        End If

        lblTotalFactura.Text = Format(ImporteTot + ImporteIVA - ImporteIRPF, "##,##0.00 €")
    End Sub

    ''' <summary>
    ''' Loads the concept whose description matches the combo text. A null price or VAT rate becomes
    ''' 0. A null account becomes the "SINCUENTA" marker. A null department or project becomes "0",
    ''' and a null 347 flag becomes "False". If several concepts share the description, the last one
    ''' read wins.
    ''' </summary>
    Private Sub cmbConcepto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbConcepto.SelectedIndexChanged
        Dim Importe, TipoIVA, Total As Double
        Importe = 0
        TipoIVA = 0
        Total = 0

        If cmbConcepto.Text <> "" Then

            Dim Mycmb As String
            Dim Mycmd As SqlClient.SqlCommand
            Dim cbError As String
            Dim MyDt As DataTable
            Dim WdtRow As DataRow

            Mycmb = "Select * from conceptos where descripcion=@descripcion"
            Mycmd = New SqlClient.SqlCommand(Mycmb, cn)
            Mycmd.Parameters.AddWithValue("@descripcion", cmbConcepto.Text)
            'Rellenamos el datatable con lo que contenga nuestro comando
            MyDt = New DataTable
            cbError = "NULL"
            Try
                MyDt.Load(Mycmd.ExecuteReader)

                For Each WdtRow In MyDt.Rows
                    If Not IsDBNull(WdtRow("precio")) Then
                        ' The sign from the billing line is applied here, so a price of 50 on a
                        ' credit-note line becomes -50.
                        Importe = WdtRow("precio") * priv_PosNeg
                    Else
                        Importe = 0
                    End If
                    If Not IsDBNull(WdtRow("iva")) Then
                        TipoIVA = WdtRow("iva")
                    Else
                        TipoIVA = 0
                    End If
                    txtImporte.Text = Format(Importe, "##,##0.00")
                    cmbIVA.Text = Format(TipoIVA, "##,##0.00")

                    If Not IsDBNull(WdtRow("cuentacontable")) Then
                        lblCuentaContable.Text = WdtRow("cuentacontable")
                    Else
                        lblCuentaContable.Text = "SINCUENTA"
                    End If

                    lblcodconcepto.Text = WdtRow("CodConcepto")
                    If Not IsDBNull(WdtRow("departamento")) Then
                        departamento.Text = WdtRow("departamento")
                    Else
                        departamento.Text = "0"
                    End If
                    If Not IsDBNull(WdtRow("proyecto")) Then
                        proyecto.Text = WdtRow("proyecto")
                    Else
                        proyecto.Text = "0"
                    End If
                    If Not IsDBNull(WdtRow("incluir347")) Then
                        incluir347.Text = WdtRow("incluir347")
                    Else
                        incluir347.Text = "False"
                    End If
                Next

                MyDt = Nothing
                Mycmd = Nothing

                ' Overwrites the formatted text with the raw numbers. Total is still 0 here, and
                ' calcularsubtotal then reformats both fields and recomputes the line total.
                txtImporte.Text = Importe
                cmbIVA.Text = TipoIVA
                lblTotal.Text = Total

                calcularsubtotal()


            Catch ex As Exception
                AlmacenarERROR("Incidencia-42", Mycmb & ex.Message, "econ_NuevaFactura-LanzarSQL_String", False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Parses the amount and rate back from the controls' text and rewrites them with two decimals.
    ''' Like TotalFactura, it rounds the VAT to two decimals before adding it. Example: 100 at 21%
    ''' gives 121.00, and -100 on a credit note gives -121.00. Text that cannot be converted is
    ''' logged, and the controls keep their previous values.
    ''' </summary>
    Private Sub calcularsubtotal()
        Try
            Dim Importe, TipoIVA, Total As Double
            Importe = 0
            TipoIVA = 0
            Total = 0
            Importe = txtImporte.Text
            TipoIVA = cmbIVA.Text
            txtImporte.Text = Format(Importe, "##,##0.00")
            cmbIVA.Text = Format(TipoIVA, "##,##0.00")


            Total = Importe + Format(Importe * TipoIVA / 100, "0.00")

            lblTotal.Text = Format(Total, "##,##0.00")
        Catch ex As Exception
            AlmacenarERROR("Incidencia-44", ex.Message, "econ_NuevaFactura-calcularsubtotal", False)
        End Try
    End Sub

    Private Sub txtImporte_KeyPress(sender As Object, e As Windows.Forms.KeyPressEventArgs) Handles txtImporte.KeyPress
        ' A typed period becomes a comma, so the amount has one decimal separator when
        ' calcularsubtotal parses it.
        If e.KeyChar.ToString = "." Then
            e.KeyChar = ","c
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs when the amount field loses focus, not on every
    ''' keystroke.
    ''' </summary>
    Private Sub txtImporte_TextChanged(sender As Object, e As EventArgs) Handles txtImporte.LostFocus
        calcularsubtotal()
    End Sub

    ''' <summary>
    ''' Leaving the IRPF combo also lands here, although calcularsubtotal ignores IRPF. IRPF only
    ''' affects TotalFactura.
    ''' </summary>
    Private Sub cmbIVA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIRPF.LostFocus, cmbIVA.LostFocus
        calcularsubtotal()
    End Sub

    ''' <summary>
    ''' Closes the concept panel without adding a row, then recomputes the total from the grid.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        TotalFactura()
    End Sub

    ''' <summary>
    ''' Recomputes the panel's line total and then the invoice total.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        calcularsubtotal()
        TotalFactura()
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ' Clears the shared temporary colegiado and client codes before closing the form.
        G_Temp_codColegiado = 0
        G_Temp_codCliente = 0
        Me.Close()
    End Sub

    Private Sub cmdNuevoColegiado_Click(sender As Object, e As EventArgs) Handles cmdNuevoColegiado.Click
        Try
            ' The search form receives this form as a reference so it can write the chosen
            ' colegiado back here. ShowDialog blocks until it closes.
            Dim form As New fbusquedacol
            form.form_econ_NuevaFactura_v2 = Me
            form.QuienMeLlamo = "econ_NuevaFactura"
            form.lblOcultarNuevo.Visible = True
            form.ShowDialog()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-48", ex.Message, "econ_NuevaFactura - cmdNuevoColegiado_Click", False)
        End Try
    End Sub

    Private Sub cmdNuevoCliente_Click(sender As Object, e As EventArgs) Handles cmdNuevoCliente.Click
        Try
            ' Same pattern as the colegiado search, but for clients, with the search form's
            ' Button4 hidden.
            Dim form As New fbusquedacli
            form.form_econ_NuevaFactura_v2 = Me
            form.QuienMeLlamo = "econ_NuevaFactura"
            form.Button4.Visible = False
            form.ShowDialog()

        Catch ex As Exception
            AlmacenarERROR("Incidencia-49", ex.Message, "econ_NuevaFactura - cmdNuevoCliente_Click", False)
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles cmdBuscarContrato.Click
        AsignarContrato()
    End Sub

    ''' <summary>
    ''' Builds a WHERE condition from the form's fields. The contract pair adds a LIKE on
    ''' codExpediente ending in "-&lt;part1&gt;/&lt;part2&gt;", and the visado pair adds one on
    ''' codVisado; both are joined by OR. A non-empty contract number replaces the whole condition
    ''' with an exact match. With no usable condition, nothing is queried.
    ''' </summary>
    Public Sub AsignarContrato()
        Dim num_contrato As String = ""
        Dim num_visado As String = ""

        ' *******************************************************************************
        ' Tratamos el control de contrato y Visado Errores e incidencias
        ' *******************************************************************************

        If TnumContrato2.Text <> "00000" Then
            ' The second part must be exactly five characters, or it is reset to "00000". If the
            ' first part is not four characters, it is filled with the server date's year, and no
            ' condition is added on this call.
            If Len(TnumContrato2.Text) = 5 Then
                If Len(TnumContrato1.Text) = 4 Then
                    num_contrato = " codExpediente like '%-' + @contrato1 + '/' + @contrato2"
                Else
                    TnumContrato1.Text = Year(G_FechaServidor_S)
                End If
            Else
                TnumContrato2.Text = "00000"
            End If
        End If

        If TnumVisado2.Text <> "00000" Then
            If Len(TnumVisado2.Text) = 5 Then
                If Len(TnumVisado1.Text) = 4 Then
                    ' Joins the visado test to the contract test with OR, so a contract matching
                    ' either one is found.
                    If num_contrato <> "" Then num_contrato = num_contrato & " OR "
                    num_contrato = num_contrato & " codVisado like '%-' + @visado1 + '/' + @visado2"
                Else
                    TnumVisado1.Text = Year(G_FechaServidor_S)
                End If
            Else
                TnumVisado2.Text = "00000"
            End If
        End If

        If tncontrato.Text <> "" Then
            ' Assigns rather than appends, so the contract number overrides any expediente or
            ' visado condition built above.
            num_contrato = " ncontrato =  @ncontrato"
        End If

        ' ********************************************************************************************************
        ' Si tenemos un contrato o visado correcto seguimos
        ' ********************************************************************************************************
        If num_contrato <> "" Then
            Dim cmd As SqlClient.SqlCommand
            Dim dt As DataTable

            ' -------------------------------------------------------------------------------------
            ' Montamos el commando con los datos introducidos y abrimos el datatable con el datareader
            ' -------------------------------------------------------------------------------------
            cmd = New SqlClient.SqlCommand("Select ncontrato, codExpediente,codVisado, clasetrabajo, Emplazamiento, codpos, municipio, norma,tipo from contratos where " & num_contrato, cn)
            ' All five parameters are always bound, so whichever placeholders the chosen condition
            ' contains are defined.
            cmd.Parameters.AddWithValue("@contrato1", TnumContrato1.Text)
            cmd.Parameters.AddWithValue("@contrato2", TnumContrato2.Text)
            cmd.Parameters.AddWithValue("@visado1", TnumVisado1.Text)
            cmd.Parameters.AddWithValue("@visado2", TnumVisado2.Text)
            cmd.Parameters.AddWithValue("@ncontrato", tncontrato.Text)
            dt = New DataTable
            Try
                dt.Load(cmd.ExecuteReader)
                ' -----------------------------------------------------------------------------------------
                ' Cargamos los datos ya tenemos cargarda la tabla en memoria y simulamos un registro actual
                ' ------------------------------------------------------------------------------------------
                num_contrato = "No se ha encontrado ningún contrato"
                priv_codContrato = 0
                priv_Norma = ""
                TipoObra = ""
                For Each dr As DataRow In dt.Rows
                    ' Each matching row rebuilds the text from scratch, so the last row read sets
                    ' the displayed description and priv_codContrato.
                    num_contrato = ""
                    priv_codContrato = dr.Item("ncontrato")
                    If Not IsDBNull(dr.Item("codExpediente")) Then num_contrato = "Vinculada con el contrato con CodExpediente: " & dr.Item("codExpediente")
                    ' The description is built only from non-null columns. With a null expediente,
                    ' the text begins at " y código Visado".
                    If Not IsDBNull(dr.Item("codVisado")) Then num_contrato = num_contrato & " y código Visado: " & dr.Item("codVisado")
                    If Not IsDBNull(dr.Item("clasetrabajo")) Then num_contrato = num_contrato & " Tipo Obra: " & dr.Item("clasetrabajo")
                    If Not IsDBNull(dr.Item("Emplazamiento")) Then num_contrato = num_contrato & " Dirección: " & dr.Item("Emplazamiento")
                    If Not IsDBNull(dr.Item("municipio")) Then num_contrato = num_contrato & " - " & dr.Item("municipio")
                    If Not IsDBNull(dr.Item("codpos")) Then num_contrato = num_contrato & " (" & dr.Item("codpos") & ")"
                    If Not IsDBNull(dr.Item("Norma")) Then Me.priv_Norma = dr.Item("Norma")
                    If Not IsDBNull(dr.Item("tipo")) Then Me.TipoObra = dr.Item("tipo")
                Next
                ' Shows either the description of the contract found or the not-found message.
                lblExpediente.Text = num_contrato
                dt = Nothing
                cmd = Nothing

            Catch ex As Exception
                AlmacenarERROR("Incidencia-46", ex.Message, "econ_NuevaFactura - cmdBuscarContrato", False)
            End Try
        End If
    End Sub

End Class

''' <summary>
''' Records payments that are not tied to an invoice for one colegiado or one cliente, storing each
''' payment line as a new row in the Remesas table. Picking a person works through globals: the
''' search dialogs are opened modally, and the Activated handler reads variables.G_Temp_codColegiado
''' or G_Temp_codCliente, keeps the code in priv_codColegiado or priv_codCliente, shows the details
''' in a label and resets the global to 0. Typing a count into txttotalvenci rebuilds
''' gridvencimientos with one row per vencimiento, and the cell-edit handlers check amounts, dates
''' and banks as they are edited. cmdGuardarFactura validates the grid and inserts one Remesas row
''' per line through a SqlDataAdapter, then locks the form and enables printing. Printing fills
''' bookmarks in a Word template from the first grid row and imprimirnombre.
''' </summary>
Public Class econ_CobroSinFactura_v2
    ''' <summary>
    ''' Holds the Importe editing textbox while that cell is being edited, so the KeyPress handler
    ''' attached in EditingControlShowing can be detached again in CellEndEdit.
    ''' </summary>
    Dim dText As DataGridViewTextBoxEditingControl = Nothing
    Dim myDatasetGENERICO = New DataSet
    Dim myDataSetGENERICOExcel = New DataSet
    ''' <summary>
    ''' Public so a caller can preset the company before Load; Load shows it in cmbEmpresa, or sets
    ''' "COAAT" when it is empty, and SelectedIndexChanged keeps it in step with the combo.
    ''' </summary>
    Public priv_Empresa As String = ""
    Private priv_NumFactura As Long = 0
    ''' <summary>
    ''' A value of 0 means no cliente is chosen; the save needs exactly one of priv_codCliente and
    ''' priv_codColegiado to be nonzero.
    ''' </summary>
    Private priv_codCliente As Long = 0
    Private priv_codColegiado As Long = 0
    Private priv_codContrato As Long = 0
    Private priv_Norma As String = ""
    Private priv_TablaFacturasReal As String = ""
    Private priv_Abono As Boolean = False
    Private priv_Plantilla As String
    Private priv_PosNeg As Integer = 1
    Private priv_Ejercicio As Integer
    ''' <summary>
    ''' Name written into the Word "nombre" bookmark; whichever lookup in Activated ran last decides
    ''' it.
    ''' </summary>
    Private imprimirnombre As String = ""

    Private F_TablaFacturas As String
    ''' <summary>
    ''' Runs every time the form is activated, including when a modal search dialog returns. A
    ''' nonzero global code is loaded once here and then cleared, so later activations don't repeat
    ''' the lookup.
    ''' </summary>
    Private Sub econ_CobroSinFactura_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Dim sTotal As String = ""
        If variables.G_Temp_codColegiado <> 0 Then
            priv_codColegiado = variables.G_Temp_codColegiado

            Dim SQL As SqlClient.SqlCommand
            Dim mydatatable As DataTable
            ' The numeric code is concatenated into the query. The for-each is built for a single
            ' matching row; with no rows the label ends up empty.
            SQL = New SqlClient.SqlCommand("Select nombre, dni, direccion, cp, poblacion, ccolegiadooficial,cccargos, situacion, noremesar from colegiados where ccolegiado=" & variables.G_Temp_codColegiado, variables.cn)
            mydatatable = New DataTable

            Try
                mydatatable.Load(SQL.ExecuteReader())
                For Each RowDatos As DataRow In mydatatable.Rows
                    If IsDBNull(RowDatos("ccolegiadooficial")) = False Then
                        sTotal = "Código: " & RowDatos("ccolegiadooficial")
                    End If
                    If IsDBNull(RowDatos("Nombre")) = False Then
                        sTotal = sTotal & " Nombre: " & RowDatos("Nombre")
                        imprimirnombre = RowDatos("Nombre")
                    End If
                    If IsDBNull(RowDatos("dni")) = False Then
                        sTotal = sTotal & " cif: " & RowDatos("dni")
                    End If
                    If IsDBNull(RowDatos("direccion")) = False Then
                        sTotal = sTotal & " Dirección: " & RowDatos("direccion")
                    End If
                    If IsDBNull(RowDatos("poblacion")) = False Then
                        sTotal = sTotal & " - " & RowDatos("poblacion")
                    End If
                    If IsDBNull(RowDatos("cp")) = False Then
                        sTotal = sTotal & " (" & RowDatos("CP") & ")"
                    End If
                    If IsDBNull(RowDatos("cccargos")) = False Then
                        sTotal = sTotal & " Cuenta de Cargos: " & RowDatos("cccargos")
                    End If
                    ' The Baja and no-remesar warnings are both inside this check, so a null
                    ' situacion also suppresses the no-remesar warning.
                    If IsDBNull(RowDatos("situacion")) = False Then
                        Dim s As Object
                        s = RowDatos("situacion")
                        If RowDatos("situacion") = "Baja" Then
                            sTotal = sTotal & " ¡¡¡ COLEGIADO DE BAJA !!!"
                        End If
                        If IsDBNull(RowDatos("noremesar")) = False AndAlso RowDatos("noremesar") = True Then
                            sTotal = sTotal & " ¡¡¡ COLEGIADO CON NO REMESAR ACTIVADO !!!"
                        End If
                    End If


                Next

                ' Fields that are null are skipped, so a full row reads "Código:
                ' <ccolegiadooficial> Nombre: <nombre> cif: <dni> Dirección: <direccion> -
                ' <poblacion> (<cp>) Cuenta de Cargos: <cccargos>" followed by any warnings.
                lblColegiado.Text = sTotal
                mydatatable = Nothing
                SQL = Nothing
            Catch ex As Exception
                ' priv_codColegiado is already set before the query runs, so a failed lookup is
                ' only logged. The colegiado stays selected for saving while the label keeps its
                ' old text.
                AlmacenarERROR("Incidencia-45", ex.Message, "econ_CobroSinFactura_Activated", False)
            End Try


        End If
        ' The global is cleared even when it was 0, so only one activation ever consumes a code.
        variables.G_Temp_codColegiado = 0

        If variables.G_Temp_codCliente <> 0 Then
            priv_codCliente = variables.G_Temp_codCliente

            Dim SQL As SqlClient.SqlCommand
            Dim mydatatable As DataTable
            ' Clientes have localidad instead of poblacion and no situacion or noremesar, so no
            ' warnings are added for them.
            SQL = New SqlClient.SqlCommand("Select nombre, dni, direccion, cp, localidad, ccliente,cccargos from clientes where ccliente=" & variables.G_Temp_codCliente, variables.cn)
            mydatatable = New DataTable

            Try
                mydatatable.Load(SQL.ExecuteReader())
                For Each RowDatos As DataRow In mydatatable.Rows
                    If IsDBNull(RowDatos("ccliente")) = False Then
                        sTotal = "Código: " & RowDatos("ccliente")
                    End If
                    If IsDBNull(RowDatos("Nombre")) = False Then
                        sTotal = sTotal & " Nombre: " & RowDatos("Nombre")
                    End If
                    If IsDBNull(RowDatos("dni")) = False Then
                        sTotal = sTotal & " cif: " & RowDatos("dni")
                    End If
                    If IsDBNull(RowDatos("direccion")) = False Then
                        sTotal = sTotal & " Dirección: " & RowDatos("direccion")
                    End If
                    If IsDBNull(RowDatos("localidad")) = False Then
                        sTotal = sTotal & " - " & RowDatos("localidad")
                    End If
                    If IsDBNull(RowDatos("cp")) = False Then
                        sTotal = sTotal & " (" & RowDatos("CP") & ")"
                    End If
                    If IsDBNull(RowDatos("cccargos")) = False Then
                        sTotal = sTotal & " Cuenta de Cargos: " & RowDatos("cccargos")
                    End If
                    ' imprimirnombre falls back to "" when the cliente has no name, unlike the
                    ' colegiado branch, which leaves the previous value.
                    imprimirnombre = If(IsDBNull(RowDatos("Nombre")), "", RowDatos("Nombre").ToString)
                Next

                lblcliente.Text = sTotal
                mydatatable = Nothing
                SQL = Nothing
            Catch ex As Exception
                AlmacenarERROR("Incidencia-46", ex.Message, "econ_CobroSinFactura_Activated", False)
            End Try


        End If
        variables.G_Temp_codCliente = 0
    End Sub

    Private Sub econ_CobroSinFactura_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()

    End Sub

    Private Sub econ_CobroSinFactura_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim SQL As String
        ' The working year comes from the server date, not from the client machine.
        priv_Ejercicio = Year(variables.G_FechaServidor_S)

        ' The company list holds the distinct EMPRESA values of _adm_facturaciontablas, in
        ' descending order.
        SQL = "Select EMPRESA from _adm_facturaciontablas GROUP BY EMPRESA ORDER BY EMPRESA desc"
        funcionesGenerales.RellenarCombo(SQL, cmbEmpresa, "cn")
        If priv_Empresa <> "" Then
            cmbEmpresa.Text = priv_Empresa
        Else
            priv_Empresa = "COAAT"
            cmbEmpresa.Text = priv_Empresa


        End If


        SQL = "Select ejercicio from _adm_facturaciontablas GROUP BY ejercicio ORDER BY ejercicio desc"

        ' Fills the bank combo from Bancos in alphabetical order; the grid's own Bancos column is
        ' filled separately in txttotalvenci_TextChanged.
        SQL = "Select gbBanco from Bancos ORDER BY gbBanco asc"
        funcionesGenerales.RellenarCombo(SQL, cmbBancos, "cn")


        ' Printing stays disabled until a save succeeds, because the print uses the saved grid
        ' rows.
        btnprint.Enabled = False
        btnprint.BackColor = variables.G_colorBotonesDeshabilitado

    End Sub
    Private Sub txtImporte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)


        ' Turns a typed period into a comma, so amounts are keyed with a comma as the decimal
        ' mark.
        If e.KeyChar.ToString() = "." Then
            e.KeyChar = ","c
        End If

    End Sub

    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the colegiado search modally; the Activated handler then reads G_Temp_codColegiado
    ''' once the dialog returns.
    ''' </summary>
    Private Sub cmdNuevoColegiado_Click(sender As Object, e As EventArgs) Handles cmdNuevoColegiado.Click
        Try
            Dim f As New fbusquedacol
            f.QuienMeLlamo = "econ_CobroSinFactura"
            f.lblOcultarNuevo.Visible = True
            f.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-48", ex.Message, "econ_CobroSinFactura - cmdNuevoColegiado_Click", False)
        End Try


    End Sub
    ''' <summary>
    ''' Validates the selection and the grid, then inserts one Remesas row per grid line except
    ''' "Saldo Histórico" lines. On success it locks the form and enables printing; any exception is
    ''' logged and shown in lblMensajes.
    ''' </summary>
    Private Sub cmdGuardarFactura_Click(sender As System.Object, e As System.EventArgs) Handles cmdGuardarFactura.Click

        Dim iNoImpartido As Integer
        Dim iExisteContrato As Integer
        Dim bGuardar, bFacturaExiste As Boolean
        Dim PosiblePositivoON As Boolean
        Dim a As Object

        Dim ImporteTitulo As Object
        Dim FormapagoTitulo As Object
        Dim sMensajeError As Object
        Dim NumeroVenci As Integer
        Dim lTotalVenci As Long

        Dim bCorrecto As Boolean
        Try

            bGuardar = True
            bFacturaExiste = False
            PosiblePositivoON = False
            iExisteContrato = 0
            iNoImpartido = 0
            bCorrecto = True
            lTotalVenci = 0

            ' Both codes at 0 means nobody is chosen; both nonzero is also refused, so exactly one
            ' payer is required.
            If priv_codColegiado = 0 And priv_codCliente = 0 Then
                bGuardar = False
                MsgBox("Debe elegir un colegiado o cliente")
            End If

            If priv_codColegiado <> 0 And priv_codCliente <> 0 Then
                bGuardar = False
                MsgBox("Debe elegir solo un colegiado o un cliente")
            End If

            Dim ConceptoTituloVenci As String = ""
            ' Stops at the first row whose importe is 0 or that is a Transferencia still showing
            ' bank "-". Rows created by txttotalvenci start at 0, so each amount must be edited
            ' before the save goes through.
            For Each FilaActual As DataGridViewRow In gridvencimientos.Rows
                FormapagoTitulo = FilaActual.Cells(4).Value
                ImporteTitulo = FilaActual.Cells(2).Value

                ConceptoTituloVenci = ConceptoTituloVenci & ", " & FilaActual.Cells(3).Value
                ConceptoTituloVenci = FilaActual.Cells(3).Value
                If ImporteTitulo = 0 Then
                    bGuardar = False
                    sMensajeError = "El importe no puede ser 0"
                    lblMensajes.Text = sMensajeError
                    lblMensajes.Visible = True
                    Exit For
                End If
                If FilaActual.Cells(3).Value = "Transferencia" And FormapagoTitulo = "-" Then
                    sMensajeError = "Falta seleccionar banco"
                    lblMensajes.Text = sMensajeError
                    lblMensajes.Visible = True
                    bGuardar = False
                    Exit For
                End If
            Next

            If bGuardar = True Then

                Dim myDataSet As New DataSet
                ' Fill loads the existing Remesas rows into NUEVOCOBRO and gives the table its
                ' schema. Update later sends only the rows added here, because loaded rows carry
                ' no pending changes.
                Dim strsqlselect As String = "Select [Rclavefactura],Rlinea,Rformapago, Rbanco, RTipoOrigen, Rcliente, ROrigen, ROrigenOficial, delegacion, RFechaCreacion, Rpagado, RRemesaelectronica, RPendiente, Rfechapago, Rnum_vencimiento, RImporte, Rconcepto1, Rcobrocontabilizado, Rfechacobrocontabilizado, RCuentaSalida from Remesas"
                Dim myadapteralumnos As New SqlClient.SqlDataAdapter(strsqlselect, variables.cn)
                myadapteralumnos.Fill(myDataSet, "NUEVOCOBRO")
                ' The command builder derives the INSERT from the select's column list, so any
                ' column written below must appear in strsqlselect.
                Dim cbSql As New SqlClient.SqlCommandBuilder(myadapteralumnos)
                myadapteralumnos.InsertCommand = cbSql.GetInsertCommand

                ' Vencimiento numbers start at 1 and count only the rows that are saved. For
                ' example, with rows Transferencia, Saldo Histórico, Caja, the saved rows get 1
                ' and 2.
                NumeroVenci = 1

                'voy a recorrer el grid para saber el numero de vencimientos 
                For Each FilaActual As DataGridViewRow In gridvencimientos.Rows
                    If FilaActual.Cells(3).Value <> "Saldo Histórico" Then

                        Dim rowLine As DataRow = myDataSet.Tables("NUEVOCOBRO").Rows.Add()
                        ' Every row gets RclaveFactura 0 and an empty Rlinea; no invoice key is
                        ' assigned anywhere in this form.
                        rowLine("RclaveFactura") = 0
                        rowLine("Rlinea") = ""
                        rowLine("delegacion") = txtdelegacion.Text


                        ' A Cargo Cuenta Bancaria row is stored unpaid and flagged for the
                        ' electronic remesa, and the grid Fecha becomes its creation date.
                        If FilaActual.Cells(3).Value = "Cargo Cuenta Bancaria" Then
                            rowLine("Rformapago") = FilaActual.Cells(3).Value
                            rowLine("RPagado") = 0
                            rowLine("RTipoOrigen") = "COBRO3"
                            rowLine("RRemesaelectronica") = 1
                            rowLine("rnumremesa") = 0
                            rowLine("RFechaCreacion") = FilaActual.Cells(0).Value
                        End If

                        ' A Transferencia counts as paid on save. It is created at the server
                        ' date, takes its bank from column 4, and takes its payment date from the
                        ' grid Fecha only when that cell isn't empty.
                        If FilaActual.Cells(3).Value = "Transferencia" Then
                            rowLine("Rformapago") = FilaActual.Cells(3).Value
                            rowLine("RFechaCreacion") = G_FechaServidor_S
                            rowLine("RPagado") = 1
                            rowLine("RBanco") = FilaActual.Cells(4).Value
                            rowLine("RRemesaelectronica") = 0

                            If FilaActual.Cells(0).Value.ToString <> "" Then
                                rowLine("RFechapago") = FilaActual.Cells(0).Value
                            End If

                            rowLine("RTipoOrigen") = "COBRO3"
                        End If



                        ' Every other method (Paypal, Caja, TPV and the province extras) is stored
                        ' like a transfer but without a bank.
                        If FilaActual.Cells(3).Value <> "Cargo Cuenta Bancaria" And FilaActual.Cells(3).Value <> "Transferencia" Then
                            rowLine("Rformapago") = FilaActual.Cells(3).Value

                            a = FilaActual.Cells(5).Value

                            rowLine("RPagado") = 1
                            rowLine("RFechaCreacion") = G_FechaServidor_S
                            rowLine("RRemesaelectronica") = 0
                            If FilaActual.Cells(0).Value.ToString <> "" Then
                                rowLine("RFechapago") = FilaActual.Cells(0).Value
                            End If

                            rowLine("RTipoOrigen") = "COBRO3"
                        End If

                        ' ROrigenOficial is read with a separate query for each row; for a cliente
                        ' both origin fields are 0 and the cliente code goes into Rcliente.
                        If priv_codColegiado <> 0 Then
                            rowLine("ROrigen") = priv_codColegiado
                            rowLine("ROrigenOficial") = LanzarSQL_String("select ccolegiadooficial from colegiados where ccolegiado=" & priv_codColegiado & "", "cn")
                            rowLine("Rcliente") = 0
                        Else
                            rowLine("ROrigen") = 0
                            rowLine("ROrigenOficial") = 0
                        End If

                        If priv_codCliente <> 0 Then
                            rowLine("Rcliente") = priv_codCliente
                            rowLine("ROrigen") = 0
                            rowLine("ROrigenOficial") = 0
                        Else
                            rowLine("Rcliente") = 0
                        End If

                        'hay que buscar la cuenta de salida
                        If cmbEmpresa.Text = "COAAT" Then
                            rowLine("RCuentaSalida") = "COLEGIO1"
                        Else
                            If cmbEmpresa.Text = "FUNDACION" Then
                                rowLine("RCuentaSalida") = "COLEGIO3"
                            Else
                                rowLine("RCuentaSalida") = "COLEGIO2"
                            End If
                        End If


                        rowLine("RPendiente") = 0

                        rowLine("Rnum_vencimiento") = NumeroVenci

                        rowLine("Rimporte") = FilaActual.Cells(2).Value
                        rowLine("Rcobrocontabilizado") = 0
                        rowLine("Rconcepto1") = FilaActual.Cells(1).Value

                        NumeroVenci = NumeroVenci + 1

                    End If

                Next

                ' Sends one INSERT for each added row. If it throws, the Catch shows the message,
                ' and the buttons below stay as they were so the user can retry.
                myadapteralumnos.Update(myDataSet, "NUEVOCOBRO")

                ' Disabling save, the grid and the person buttons after a successful insert stops
                ' the same lines from being stored twice.
                cmdGuardarFactura.Enabled = False
                cmdGuardarFactura.BackColor = variables.G_colorBotonesDeshabilitado
                btnprint.Enabled = True
                btnprint.BackColor = variables.G_colorBotonesNormal

                gridvencimientos.Enabled = False
                txttotalvenci.Enabled = False

                cmdNuevoColegiado.Enabled = False
                cmdQuitarColegiado.Enabled = False

                lblMensajes.Text = "Cobro guardado correctamente"
                lblMensajes.Visible = True

            End If


        Catch ex As Exception
            AlmacenarERROR("Incidencia-47", ex.Message, "econ_CobroSinFactura - cmdGuardarcobro_Click", False)
            lblMensajes.Text = "No se guardó el cobro. " & ex.Message
            lblMensajes.Visible = True

        End Try
        ' Outside the Try, so the company combo is locked after every click, even when validation
        ' failed or the save threw.
        cmbEmpresa.Enabled = False

    End Sub

    ''' <summary>
    ''' Clears the global as well, so a code left there isn't loaded again on the next activation.
    ''' </summary>
    Private Sub cmdQuitarColegiado_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuitarColegiado.Click
        priv_codColegiado = 0
        lblColegiado.Text = ""
        variables.G_Temp_codColegiado = 0
    End Sub

    Private Sub cmbEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEmpresa.SelectedIndexChanged
        priv_Empresa = cmbEmpresa.Text


    End Sub
    ''' <summary>
    ''' Accepts digits, control keys such as Backspace, and separator characters; every other key is
    ''' discarded before it reaches the text.
    ''' </summary>
    Private Sub txtPruebaNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txttotalvenci.KeyPress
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
    ''' <summary>
    ''' Items.Count = 0 on Formapago makes the combo columns fill only once: the base payment
    ''' methods, the extra ones chosen by G_ProvinciaColegio_Prefijo, and "-" plus every bank. After
    ''' that, each valid count rebuilds the grid from scratch.
    ''' </summary>
    Private Sub txttotalvenci_TextChanged(sender As Object, e As EventArgs) Handles txttotalvenci.TextChanged

        Dim NumVen, incre As Integer
        Dim i As Object
        Dim imp As Double
        Dim Fvend As DateTime
        If txttotalvenci.Text <> "" Then

            If txttotalvenci.Visible = True Then

                If Formapago.Items.Count <= 0 Then
                    gridvencimientos.Columns("Fecha").DefaultCellStyle.Format = "d"
                    gridvencimientos.Visible = True

                    Formapago.Items.Add("Transferencia")
                    Formapago.Items.Add("Paypal")
                    Formapago.Items.Add("TPV Virtual")
                    Formapago.Items.Add("TPV Físico")
                    Formapago.Items.Add("Caja")
                    Formapago.Items.Add("Talón")
                    If G_ProvinciaColegio_Prefijo = "AL" Then

                        Formapago.Items.Add("Compensación COATEC")
                        Formapago.Items.Add("Compensación FUNDACIÓN")
                        Formapago.Items.Add("Compensación COLEGIO")
                    End If
                    If G_ProvinciaColegio_Prefijo = "TE" Then
                        Formapago.Items.Add("Caja La Palma")
                    End If
                    If G_ProvinciaColegio_Prefijo = "AS" Then
                        Formapago.Items.Add("Caja Gijón")
                    End If

                    ' "-" is the bank placeholder that the save and btnvenci treat as no bank
                    ' chosen.
                    Bancos.Items.Add("-")
                    Dim SQL As SqlClient.SqlCommand
                    Dim mydatatable As DataTable
                    SQL = New SqlClient.SqlCommand("Select gbbanco from bancos order by gbbanco", variables.cn)
                    mydatatable = New DataTable

                    Try
                        mydatatable.Load(SQL.ExecuteReader())
                        For Each RowDatos As DataRow In mydatatable.Rows

                            If IsDBNull(RowDatos("gbbanco")) = False Then

                                Bancos.Items.Add(RowDatos("gbbanco"))

                            End If

                        Next
                        mydatatable = Nothing
                        SQL = Nothing
                    Catch ex As Exception
                        funcionesGenerales.AlmacenarERROR("Incidencia-M1", ex.Message, "econ_CobroSinFactura_ComboBancos", False)
                    End Try


                End If

                ' A non-numeric count leaves the current grid untouched, and an empty box never
                ' gets this far.
                If Not Integer.TryParse(txttotalvenci.Text, NumVen) Then Exit Sub
                imp = 0
                gridvencimientos.Rows.Clear()
                incre = 0
                incre = FormatNumber(incre, 2)

                Fvend = G_FechaServidor_S
                ' Row i falls i-1 months after the server date; for example, a count of 3 from 15
                ' Jan gives 15 Jan, 15 Feb and 15 Mar. AddMonths clamps to the month end, so 31
                ' Jan plus one month falls at the end of February. Each row has importe 0,00,
                ' Transferencia and bank "-".
                For i = 1 To NumVen
                    imp = imp + incre
                    gridvencimientos.Rows.Add(Fvend.AddMonths(i - 1), "Cobro " & txtConceptoGeneral.Text & "-" & i, Format(incre, "##,##0.00"), "Transferencia", "-")

                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' Tells columns apart by header text. The row and column come from CurrentCell and CurrentRow,
    ''' which still point at the cell just edited when this runs.
    ''' </summary>
    Private Sub gridvencimientos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles gridvencimientos.CellEndEdit
        Dim current As String = gridvencimientos.Columns(e.ColumnIndex).HeaderText

        If current.Equals("Importe") Then

            Dim iColumnaActual As Integer
            Dim iFilaActual As Integer
            Dim celdaImporte As Object
            iColumnaActual = gridvencimientos.CurrentCell.ColumnIndex
            iFilaActual = gridvencimientos.CurrentRow.Index

            celdaImporte = gridvencimientos.Rows(iFilaActual).Cells(iColumnaActual).Value

            ' Zero and negative amounts are reset to 0, and the save then refuses any row with 0.
            If celdaImporte <= 0 Then
                MsgBox("Importe erróneo")
                gridvencimientos.Rows(iFilaActual).Cells(iColumnaActual).Value = 0

            End If
        End If

        If current.Equals("Fecha") Then

            Dim iColumnaActual As Integer
            Dim celdaFecha As Object
            iColumnaActual = gridvencimientos.CurrentCell.ColumnIndex

            ' Checks every row, not just the edited one, so each invalid date shows its own
            ' message box.
            For Each FilaActual As DataGridViewRow In gridvencimientos.Rows
                celdaFecha = FilaActual.Cells(iColumnaActual).Value
                If Not IsDate(celdaFecha) Then
                    MsgBox("Fecha errónea " & celdaFecha)

                End If
            Next

        End If

        If current.Equals("Bancos") Then

            Dim iColumnaActual As Integer
            Dim iFilaActual As Integer
            Dim celdaFormaPago As Object
            iColumnaActual = gridvencimientos.CurrentCell.ColumnIndex
            iFilaActual = gridvencimientos.CurrentRow.Index

            celdaFormaPago = gridvencimientos.Rows(iFilaActual).Cells(4).Value

            ' A bank only makes sense for Transferencia; picking one for another method resets the
            ' cell to "-".
            If gridvencimientos.Rows(iFilaActual).Cells(3).Value <> "Transferencia" And celdaFormaPago <> "-" Then
                MsgBox("No procede seleccionar banco")
                gridvencimientos.Rows(iFilaActual).Cells(iColumnaActual).Value = "-"

            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks each row for a valid date and, for transfers, a chosen bank, with one message for
    ''' each transfer still missing its bank. When everything passes, it locks the grid and sets
    ''' Label26 to "ok".
    ''' </summary>
    Private Sub btnvenci_Click(sender As Object, e As EventArgs) Handles btnvenci.Click

        Dim importefinal As Double
        For Each FilaActual As DataGridViewRow In gridvencimientos.Rows
            importefinal = importefinal + FilaActual.Cells(2).Value
            importefinal = FormatNumber(importefinal, 2)
        Next

        Dim celda As Object
        Dim fv As Integer
        fv = 0
        Dim f As Integer
        f = 0
        For Each FilaActual As DataGridViewRow In gridvencimientos.Rows
            celda = FilaActual.Cells(0).Value
            If Not IsDate(celda) Then
                fv = 1
            End If
            Dim formpago As Object
            formpago = FilaActual.Cells(4).Value
            If FilaActual.Cells(3).Value = "Transferencia" And (formpago = "" Or formpago = "-") Then
                MsgBox("Falta seleccionar banco")
                f = 1
            End If
        Next


        If fv = 1 Then
            MsgBox("Error en las fechas de vencimiento")
        Else

            If f = 1 Then
                MsgBox("Falta seleccionar banco")
            Else
                MsgBox("Vencimientos guardados")
                btnvenci.BackColor = variables.G_colorBotonesDeshabilitado
                gridvencimientos.Enabled = False
                Label26.Text = "ok"

            End If

        End If
    End Sub

    ''' <summary>
    ''' All ten radio buttons share this handler and hide the vencimiento controls whenever any of
    ''' them changes.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged, RadioButton11.CheckedChanged, RadioButton10.CheckedChanged, RadioButton9.CheckedChanged, RadioButton6.CheckedChanged, RadioButton5.CheckedChanged, RadioButton4.CheckedChanged, RadioButton3.CheckedChanged, RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        lbltotalvenci.Visible = False
        txttotalvenci.Visible = False
        btnvenci.Visible = False
        gridvencimientos.Visible = False
    End Sub

    ''' <summary>
    ''' DataGridView reuses its editing control, so the handler is added here for each Importe edit
    ''' and removed in the CellEndEdit handler below. Without the removal, handlers would pile up on
    ''' the same control.
    ''' </summary>
    Private Sub dataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles gridvencimientos.EditingControlShowing

        Dim iColumnaActual As Integer
        iColumnaActual = gridvencimientos.CurrentCell.ColumnIndex

        If gridvencimientos.Columns(iColumnaActual).Name = "Importe" Then
            dText = CType(e.Control, DataGridViewTextBoxEditingControl)
            AddHandler dText.KeyPress, AddressOf dText_KeyPress
        End If
    End Sub

    Private Sub dataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridvencimientos.CellEndEdit

        Dim iColumnaActual As Integer
        iColumnaActual = gridvencimientos.CurrentCell.ColumnIndex

        If gridvencimientos.Columns(iColumnaActual).Name = "Importe" Then
            RemoveHandler dText.KeyPress, AddressOf dText_KeyPress
        End If
    End Sub

    Private Sub dText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar.ToString() = "." Then
            e.KeyChar = ","c
        End If
    End Sub

    Private Sub btnprint_Click(sender As Object, e As EventArgs) Handles btnprint.Click
        Imprimircobrosinfactura()
    End Sub
    ''' <summary>
    ''' Drives Word through late-bound COM. For empresa AGENCIA when the province prefix is CO it
    ''' uses the Agencia template, and otherwise the standard one. The hoy, concepto and cantidad
    ''' bookmarks come from the first grid row and txtConceptoGeneral, so at least one grid row must
    ''' exist; the print button is only enabled after a save.
    ''' </summary>
    Private Sub Imprimircobrosinfactura()

        Dim Doc As Object
        Dim wordApp As Object = Nothing


        Try

            wordApp = CreateObject("Word.Application")
            If UCase(cmbEmpresa.Text) = "AGENCIA" And G_ProvinciaColegio_Prefijo = "CO" Then
                Doc = wordApp.Documents.Add(variables.G_PathReportsNET & "cobro_sin_factura_Agencia.docx")
            Else
                Doc = wordApp.Documents.Add(variables.G_PathReportsNET & "cobro_sin_factura.docx")
            End If


            Doc.Bookmarks.Item("hoy").Range.Text = gridvencimientos.Rows(0).Cells(0).Value


            Doc.Bookmarks.Item("nombre").Range.Text = imprimirnombre

            Doc.Bookmarks.Item("concepto").Range.Text = txtConceptoGeneral.Text

            Doc.Bookmarks.Item("cantidad").Range.Text = gridvencimientos.Rows(0).Cells(2).Value

            wordApp.Visible = True


        Catch ex As Exception
            ' Closes the Word instance if one was started. The message always names the standard
            ' template, whichever template was requested.
            CerrarWord(wordApp)
            MsgBox("No puede abrirse el fichero: " & variables.G_PathReportsNET & "cobro_sin_factura.docx")
            AlmacenarERROR("Incidencia-cobro1", ex.Message, "econ_cobrosinfactura - Imprimir Cobro sin factura", False)

        End Try
    End Sub

    ''' <summary>
    ''' Clears the global as well, so a code left there isn't loaded again on the next activation.
    ''' </summary>
    Private Sub cmdQuitarCliente_Click(sender As Object, e As EventArgs) Handles cmdQuitarCliente.Click
        priv_codCliente = 0
        lblcliente.Text = ""
        variables.G_Temp_codCliente = 0
    End Sub

    ''' <summary>
    ''' Opens the cliente search modally; Activated then reads G_Temp_codCliente once the dialog
    ''' returns.
    ''' </summary>
    Private Sub cmdNuevoCliente_Click(sender As Object, e As EventArgs) Handles cmdNuevoCliente.Click
        Try
            Dim f As New fbusquedacli
            f.QuienMeLlamo = "econ_CobroSinFactura"
            f.lblOcultarNuevo.Visible = True
            f.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-49", ex.Message, "econ_CobroSinFactura - cmdNuevoCliente_Click", False)
        End Try

    End Sub
End Class

Partial Class econ_NuevaFactura
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_NuevaFactura))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabFacturadoa = New System.Windows.Forms.TabPage()
        Me.cmdQuitarCliente = New System.Windows.Forms.Button()
        Me.cmdQuitarColegiado = New System.Windows.Forms.Button()
        Me.cmdNuevoCliente = New System.Windows.Forms.Button()
        Me.cmdNuevoColegiado = New System.Windows.Forms.Button()
        Me.lblcliente = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.lblColegiado = New System.Windows.Forms.Label()
        Me.TabFormaPago = New System.Windows.Forms.TabPage()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.lblIBANPersonal = New System.Windows.Forms.Label()
        Me.cmbBancos = New System.Windows.Forms.ComboBox()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.tabContrato = New System.Windows.Forms.TabPage()
        Me.cmdBuscarContrato = New System.Windows.Forms.Button()
        Me.lblExpediente = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TnumContrato2 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TnumContrato1 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TnumVisado2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TnumVisado1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tabFacturadoListas = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdImportarExcel = New System.Windows.Forms.Button()
        Me.cmdValidarExcel = New System.Windows.Forms.Button()
        Me.TXTMENSAJES = New System.Windows.Forms.TextBox()
        Me.txt_Pathexcel = New System.Windows.Forms.TextBox()
        Me.cmdBuscarFichero1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cboLineaFacturacion = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblFechaFactura = New System.Windows.Forms.Label()
        Me.lblNumeroFactura = New System.Windows.Forms.Label()
        Me.datagrid_busqueda = New System.Windows.Forms.DataGridView()
        Me.cmdMasConceptos = New System.Windows.Forms.Button()
        Me.pnlConcepto = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblcodconcepto = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdAceptarConcepto = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblCuentaContable = New System.Windows.Forms.Label()
        Me.cmbIVA = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbConcepto = New System.Windows.Forms.ComboBox()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbIRPF = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblTotalFactura = New System.Windows.Forms.Label()
        Me.cmdGuardarFactura = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.chkPagado = New System.Windows.Forms.CheckBox()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbEjercicio = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.lblFactRectificada = New System.Windows.Forms.Label()
        Me.txtFactRectificada = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnlAbono = New System.Windows.Forms.Panel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtConceptoGeneral = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.tabFacturadoa.SuspendLayout()
        Me.TabFormaPago.SuspendLayout()
        Me.tabContrato.SuspendLayout()
        Me.tabFacturadoListas.SuspendLayout()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConcepto.SuspendLayout()
        Me.pnlAbono.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabFacturadoa)
        Me.TabControl1.Controls.Add(Me.TabFormaPago)
        Me.TabControl1.Controls.Add(Me.tabContrato)
        Me.TabControl1.Controls.Add(Me.tabFacturadoListas)
        Me.TabControl1.Location = New System.Drawing.Point(740, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(453, 536)
        Me.TabControl1.TabIndex = 0
        '
        'tabFacturadoa
        '
        Me.tabFacturadoa.Controls.Add(Me.cmdQuitarCliente)
        Me.tabFacturadoa.Controls.Add(Me.cmdQuitarColegiado)
        Me.tabFacturadoa.Controls.Add(Me.cmdNuevoCliente)
        Me.tabFacturadoa.Controls.Add(Me.cmdNuevoColegiado)
        Me.tabFacturadoa.Controls.Add(Me.lblcliente)
        Me.tabFacturadoa.Controls.Add(Me.Label2)
        Me.tabFacturadoa.Controls.Add(Me.label1)
        Me.tabFacturadoa.Controls.Add(Me.lblColegiado)
        Me.tabFacturadoa.Location = New System.Drawing.Point(4, 22)
        Me.tabFacturadoa.Name = "tabFacturadoa"
        Me.tabFacturadoa.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFacturadoa.Size = New System.Drawing.Size(445, 510)
        Me.tabFacturadoa.TabIndex = 0
        Me.tabFacturadoa.Text = "Facturado Agente"
        Me.tabFacturadoa.UseVisualStyleBackColor = True
        '
        'cmdQuitarCliente
        '
        Me.cmdQuitarCliente.BackColor = System.Drawing.Color.Silver
        Me.cmdQuitarCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarCliente.FlatAppearance.BorderSize = 0
        Me.cmdQuitarCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQuitarCliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitarCliente.ForeColor = System.Drawing.Color.White
        Me.cmdQuitarCliente.Location = New System.Drawing.Point(285, 244)
        Me.cmdQuitarCliente.Name = "cmdQuitarCliente"
        Me.cmdQuitarCliente.Size = New System.Drawing.Size(31, 25)
        Me.cmdQuitarCliente.TabIndex = 416
        Me.cmdQuitarCliente.TabStop = False
        Me.cmdQuitarCliente.Text = "-"
        Me.cmdQuitarCliente.UseVisualStyleBackColor = False
        '
        'cmdQuitarColegiado
        '
        Me.cmdQuitarColegiado.BackColor = System.Drawing.Color.Silver
        Me.cmdQuitarColegiado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarColegiado.FlatAppearance.BorderSize = 0
        Me.cmdQuitarColegiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQuitarColegiado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitarColegiado.ForeColor = System.Drawing.Color.White
        Me.cmdQuitarColegiado.Location = New System.Drawing.Point(285, 23)
        Me.cmdQuitarColegiado.Name = "cmdQuitarColegiado"
        Me.cmdQuitarColegiado.Size = New System.Drawing.Size(31, 25)
        Me.cmdQuitarColegiado.TabIndex = 415
        Me.cmdQuitarColegiado.TabStop = False
        Me.cmdQuitarColegiado.Text = "-"
        Me.cmdQuitarColegiado.UseVisualStyleBackColor = False
        '
        'cmdNuevoCliente
        '
        Me.cmdNuevoCliente.BackColor = System.Drawing.Color.Silver
        Me.cmdNuevoCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoCliente.FlatAppearance.BorderSize = 0
        Me.cmdNuevoCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoCliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoCliente.ForeColor = System.Drawing.Color.White
        Me.cmdNuevoCliente.Location = New System.Drawing.Point(248, 244)
        Me.cmdNuevoCliente.Name = "cmdNuevoCliente"
        Me.cmdNuevoCliente.Size = New System.Drawing.Size(31, 25)
        Me.cmdNuevoCliente.TabIndex = 412
        Me.cmdNuevoCliente.TabStop = False
        Me.cmdNuevoCliente.Text = "+"
        Me.cmdNuevoCliente.UseVisualStyleBackColor = False
        '
        'cmdNuevoColegiado
        '
        Me.cmdNuevoColegiado.BackColor = System.Drawing.Color.Silver
        Me.cmdNuevoColegiado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoColegiado.FlatAppearance.BorderSize = 0
        Me.cmdNuevoColegiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoColegiado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoColegiado.ForeColor = System.Drawing.Color.White
        Me.cmdNuevoColegiado.Location = New System.Drawing.Point(248, 23)
        Me.cmdNuevoColegiado.Name = "cmdNuevoColegiado"
        Me.cmdNuevoColegiado.Size = New System.Drawing.Size(31, 25)
        Me.cmdNuevoColegiado.TabIndex = 411
        Me.cmdNuevoColegiado.TabStop = False
        Me.cmdNuevoColegiado.Text = "+"
        Me.cmdNuevoColegiado.UseVisualStyleBackColor = False
        '
        'lblcliente
        '
        Me.lblcliente.BackColor = System.Drawing.Color.Transparent
        Me.lblcliente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcliente.Location = New System.Drawing.Point(10, 272)
        Me.lblcliente.Name = "lblcliente"
        Me.lblcliente.Size = New System.Drawing.Size(269, 199)
        Me.lblcliente.TabIndex = 330
        Me.lblcliente.Text = "Elegir un cliente previamente creado"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(10, 248)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 16)
        Me.Label2.TabIndex = 329
        Me.Label2.Text = "Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.BackColor = System.Drawing.Color.White
        Me.label1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.label1.Location = New System.Drawing.Point(10, 27)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(77, 16)
        Me.label1.TabIndex = 327
        Me.label1.Text = "Colegiado"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColegiado
        '
        Me.lblColegiado.BackColor = System.Drawing.Color.Transparent
        Me.lblColegiado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColegiado.Location = New System.Drawing.Point(10, 51)
        Me.lblColegiado.Name = "lblColegiado"
        Me.lblColegiado.Size = New System.Drawing.Size(269, 153)
        Me.lblColegiado.TabIndex = 328
        Me.lblColegiado.Text = "Elegir un colegiado previamente creado"
        '
        'TabFormaPago
        '
        Me.TabFormaPago.Controls.Add(Me.RadioButton11)
        Me.TabFormaPago.Controls.Add(Me.RadioButton10)
        Me.TabFormaPago.Controls.Add(Me.RadioButton9)
        Me.TabFormaPago.Controls.Add(Me.RadioButton8)
        Me.TabFormaPago.Controls.Add(Me.lblIBANPersonal)
        Me.TabFormaPago.Controls.Add(Me.cmbBancos)
        Me.TabFormaPago.Controls.Add(Me.RadioButton7)
        Me.TabFormaPago.Controls.Add(Me.RadioButton6)
        Me.TabFormaPago.Controls.Add(Me.RadioButton5)
        Me.TabFormaPago.Controls.Add(Me.RadioButton4)
        Me.TabFormaPago.Controls.Add(Me.RadioButton3)
        Me.TabFormaPago.Controls.Add(Me.RadioButton2)
        Me.TabFormaPago.Controls.Add(Me.RadioButton1)
        Me.TabFormaPago.Location = New System.Drawing.Point(4, 22)
        Me.TabFormaPago.Name = "TabFormaPago"
        Me.TabFormaPago.Size = New System.Drawing.Size(445, 510)
        Me.TabFormaPago.TabIndex = 3
        Me.TabFormaPago.Text = "Forma de Pago"
        Me.TabFormaPago.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(20, 423)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(73, 17)
        Me.RadioButton11.TabIndex = 252
        Me.RadioButton11.Text = "Pendiente"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(20, 380)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(85, 17)
        Me.RadioButton10.TabIndex = 251
        Me.RadioButton10.Text = "Bono Visado"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(20, 208)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(78, 17)
        Me.RadioButton9.TabIndex = 250
        Me.RadioButton9.Text = "TPV Físico"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(20, 337)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton8.TabIndex = 249
        Me.RadioButton8.Text = "Saldo Histórico"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'lblIBANPersonal
        '
        Me.lblIBANPersonal.AutoSize = True
        Me.lblIBANPersonal.BackColor = System.Drawing.Color.Transparent
        Me.lblIBANPersonal.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIBANPersonal.Location = New System.Drawing.Point(171, 36)
        Me.lblIBANPersonal.Name = "lblIBANPersonal"
        Me.lblIBANPersonal.Size = New System.Drawing.Size(12, 16)
        Me.lblIBANPersonal.TabIndex = 248
        Me.lblIBANPersonal.Text = "-"
        '
        'cmbBancos
        '
        Me.cmbBancos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBancos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBancos.FormattingEnabled = True
        Me.cmbBancos.Location = New System.Drawing.Point(116, 75)
        Me.cmbBancos.Name = "cmbBancos"
        Me.cmbBancos.Size = New System.Drawing.Size(317, 23)
        Me.cmbBancos.TabIndex = 243
        Me.cmbBancos.TabStop = False
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(20, 466)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(88, 17)
        Me.RadioButton7.TabIndex = 6
        Me.RadioButton7.Text = "Vencimientos"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(20, 294)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(52, 17)
        Me.RadioButton6.TabIndex = 5
        Me.RadioButton6.Text = "Talón"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(20, 251)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(46, 17)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.Text = "Caja"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(20, 165)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(78, 17)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.Text = "TPV Virtual"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(20, 122)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(58, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "PayPal"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(20, 79)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(90, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Transferencia"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(20, 36)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(135, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Cargo Cuenta Bancaria"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'tabContrato
        '
        Me.tabContrato.Controls.Add(Me.cmdBuscarContrato)
        Me.tabContrato.Controls.Add(Me.lblExpediente)
        Me.tabContrato.Controls.Add(Me.Label18)
        Me.tabContrato.Controls.Add(Me.TnumContrato2)
        Me.tabContrato.Controls.Add(Me.Label16)
        Me.tabContrato.Controls.Add(Me.TnumContrato1)
        Me.tabContrato.Controls.Add(Me.Label17)
        Me.tabContrato.Controls.Add(Me.TnumVisado2)
        Me.tabContrato.Controls.Add(Me.Label3)
        Me.tabContrato.Controls.Add(Me.TnumVisado1)
        Me.tabContrato.Controls.Add(Me.Label15)
        Me.tabContrato.Controls.Add(Me.Label4)
        Me.tabContrato.Controls.Add(Me.Label5)
        Me.tabContrato.Location = New System.Drawing.Point(4, 22)
        Me.tabContrato.Name = "tabContrato"
        Me.tabContrato.Padding = New System.Windows.Forms.Padding(3)
        Me.tabContrato.Size = New System.Drawing.Size(445, 510)
        Me.tabContrato.TabIndex = 1
        Me.tabContrato.Text = "Vincular Contrato"
        Me.tabContrato.UseVisualStyleBackColor = True
        '
        'cmdBuscarContrato
        '
        Me.cmdBuscarContrato.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarContrato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarContrato.FlatAppearance.BorderSize = 0
        Me.cmdBuscarContrato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarContrato.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscarContrato.ForeColor = System.Drawing.Color.White
        Me.cmdBuscarContrato.Location = New System.Drawing.Point(16, 158)
        Me.cmdBuscarContrato.Name = "cmdBuscarContrato"
        Me.cmdBuscarContrato.Size = New System.Drawing.Size(31, 25)
        Me.cmdBuscarContrato.TabIndex = 413
        Me.cmdBuscarContrato.TabStop = False
        Me.cmdBuscarContrato.Text = "+"
        Me.cmdBuscarContrato.UseVisualStyleBackColor = False
        '
        'lblExpediente
        '
        Me.lblExpediente.BackColor = System.Drawing.Color.Transparent
        Me.lblExpediente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpediente.Location = New System.Drawing.Point(13, 183)
        Me.lblExpediente.Name = "lblExpediente"
        Me.lblExpediente.Size = New System.Drawing.Size(426, 312)
        Me.lblExpediente.TabIndex = 412
        Me.lblExpediente.Text = "..."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(120, 104)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(146, 16)
        Me.Label18.TabIndex = 339
        Me.Label18.Text = "Buscar por Codigo Visado"
        '
        'TnumContrato2
        '
        Me.TnumContrato2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TnumContrato2.Location = New System.Drawing.Point(235, 70)
        Me.TnumContrato2.MaxLength = 5
        Me.TnumContrato2.Name = "TnumContrato2"
        Me.TnumContrato2.Size = New System.Drawing.Size(68, 21)
        Me.TnumContrato2.TabIndex = 338
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(221, 126)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(13, 16)
        Me.Label16.TabIndex = 337
        Me.Label16.Text = "/"
        '
        'TnumContrato1
        '
        Me.TnumContrato1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TnumContrato1.Location = New System.Drawing.Point(180, 73)
        Me.TnumContrato1.MaxLength = 4
        Me.TnumContrato1.Name = "TnumContrato1"
        Me.TnumContrato1.Size = New System.Drawing.Size(41, 21)
        Me.TnumContrato1.TabIndex = 336
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(158, 125)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(19, 16)
        Me.Label17.TabIndex = 335
        Me.Label17.Text = "V-"
        '
        'TnumVisado2
        '
        Me.TnumVisado2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TnumVisado2.Location = New System.Drawing.Point(235, 123)
        Me.TnumVisado2.MaxLength = 5
        Me.TnumVisado2.Name = "TnumVisado2"
        Me.TnumVisado2.Size = New System.Drawing.Size(68, 21)
        Me.TnumVisado2.TabIndex = 334
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(224, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 16)
        Me.Label3.TabIndex = 333
        Me.Label3.Text = "/"
        '
        'TnumVisado1
        '
        Me.TnumVisado1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TnumVisado1.Location = New System.Drawing.Point(180, 123)
        Me.TnumVisado1.MaxLength = 4
        Me.TnumVisado1.Name = "TnumVisado1"
        Me.TnumVisado1.Size = New System.Drawing.Size(41, 21)
        Me.TnumVisado1.TabIndex = 332
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(156, 75)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(21, 16)
        Me.Label15.TabIndex = 331
        Me.Label15.Text = "C-"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label4.Location = New System.Drawing.Point(10, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 329
        Me.Label4.Text = "Contrato"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(120, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(172, 16)
        Me.Label5.TabIndex = 330
        Me.Label5.Text = "Buscar por Codigo Expediente"
        '
        'tabFacturadoListas
        '
        Me.tabFacturadoListas.Controls.Add(Me.Button1)
        Me.tabFacturadoListas.Controls.Add(Me.cmdImportarExcel)
        Me.tabFacturadoListas.Controls.Add(Me.cmdValidarExcel)
        Me.tabFacturadoListas.Controls.Add(Me.TXTMENSAJES)
        Me.tabFacturadoListas.Controls.Add(Me.txt_Pathexcel)
        Me.tabFacturadoListas.Controls.Add(Me.cmdBuscarFichero1)
        Me.tabFacturadoListas.Controls.Add(Me.Label24)
        Me.tabFacturadoListas.Location = New System.Drawing.Point(4, 22)
        Me.tabFacturadoListas.Name = "tabFacturadoListas"
        Me.tabFacturadoListas.Size = New System.Drawing.Size(445, 510)
        Me.tabFacturadoListas.TabIndex = 2
        Me.tabFacturadoListas.Text = "Facturado Listas"
        Me.tabFacturadoListas.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(14, 23)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(131, 25)
        Me.Button1.TabIndex = 438
        Me.Button1.TabStop = False
        Me.Button1.Text = "crear nuevo csv"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cmdImportarExcel
        '
        Me.cmdImportarExcel.BackColor = System.Drawing.Color.Silver
        Me.cmdImportarExcel.Enabled = False
        Me.cmdImportarExcel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImportarExcel.FlatAppearance.BorderSize = 0
        Me.cmdImportarExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportarExcel.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportarExcel.ForeColor = System.Drawing.Color.White
        Me.cmdImportarExcel.Location = New System.Drawing.Point(105, 103)
        Me.cmdImportarExcel.Name = "cmdImportarExcel"
        Me.cmdImportarExcel.Size = New System.Drawing.Size(85, 25)
        Me.cmdImportarExcel.TabIndex = 437
        Me.cmdImportarExcel.TabStop = False
        Me.cmdImportarExcel.Text = "Importar"
        Me.cmdImportarExcel.UseVisualStyleBackColor = False
        '
        'cmdValidarExcel
        '
        Me.cmdValidarExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdValidarExcel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdValidarExcel.FlatAppearance.BorderSize = 0
        Me.cmdValidarExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdValidarExcel.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdValidarExcel.ForeColor = System.Drawing.Color.White
        Me.cmdValidarExcel.Location = New System.Drawing.Point(14, 103)
        Me.cmdValidarExcel.Name = "cmdValidarExcel"
        Me.cmdValidarExcel.Size = New System.Drawing.Size(85, 25)
        Me.cmdValidarExcel.TabIndex = 436
        Me.cmdValidarExcel.TabStop = False
        Me.cmdValidarExcel.Text = "Validar"
        Me.cmdValidarExcel.UseVisualStyleBackColor = False
        '
        'TXTMENSAJES
        '
        Me.TXTMENSAJES.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXTMENSAJES.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TXTMENSAJES.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTMENSAJES.Location = New System.Drawing.Point(14, 134)
        Me.TXTMENSAJES.Multiline = True
        Me.TXTMENSAJES.Name = "TXTMENSAJES"
        Me.TXTMENSAJES.ReadOnly = True
        Me.TXTMENSAJES.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXTMENSAJES.Size = New System.Drawing.Size(409, 358)
        Me.TXTMENSAJES.TabIndex = 435
        Me.TXTMENSAJES.Visible = False
        '
        'txt_Pathexcel
        '
        Me.txt_Pathexcel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Pathexcel.BackColor = System.Drawing.Color.White
        Me.txt_Pathexcel.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pathexcel.Location = New System.Drawing.Point(13, 76)
        Me.txt_Pathexcel.Name = "txt_Pathexcel"
        Me.txt_Pathexcel.Size = New System.Drawing.Size(375, 21)
        Me.txt_Pathexcel.TabIndex = 433
        '
        'cmdBuscarFichero1
        '
        Me.cmdBuscarFichero1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscarFichero1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarFichero1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarFichero1.FlatAppearance.BorderSize = 0
        Me.cmdBuscarFichero1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarFichero1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscarFichero1.ForeColor = System.Drawing.Color.White
        Me.cmdBuscarFichero1.Location = New System.Drawing.Point(394, 76)
        Me.cmdBuscarFichero1.Name = "cmdBuscarFichero1"
        Me.cmdBuscarFichero1.Size = New System.Drawing.Size(29, 21)
        Me.cmdBuscarFichero1.TabIndex = 434
        Me.cmdBuscarFichero1.TabStop = False
        Me.cmdBuscarFichero1.Text = "..."
        Me.cmdBuscarFichero1.UseVisualStyleBackColor = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label24.Location = New System.Drawing.Point(11, 57)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(175, 16)
        Me.Label24.TabIndex = 432
        Me.Label24.Text = "Elegir fichero de traspaso"
        '
        'cboLineaFacturacion
        '
        Me.cboLineaFacturacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineaFacturacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLineaFacturacion.FormattingEnabled = True
        Me.cboLineaFacturacion.Location = New System.Drawing.Point(133, 81)
        Me.cboLineaFacturacion.Name = "cboLineaFacturacion"
        Me.cboLineaFacturacion.Size = New System.Drawing.Size(406, 23)
        Me.cboLineaFacturacion.TabIndex = 240
        Me.cboLineaFacturacion.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(130, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 16)
        Me.Label6.TabIndex = 239
        Me.Label6.Text = "Linea de facturación"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(241, 115)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 241
        Me.Label7.Text = "Fecha factura:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(21, 115)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 242
        Me.Label8.Text = "Número factura:"
        '
        'lblFechaFactura
        '
        Me.lblFechaFactura.AutoSize = True
        Me.lblFechaFactura.BackColor = System.Drawing.Color.Transparent
        Me.lblFechaFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaFactura.Location = New System.Drawing.Point(332, 115)
        Me.lblFechaFactura.Name = "lblFechaFactura"
        Me.lblFechaFactura.Size = New System.Drawing.Size(76, 16)
        Me.lblFechaFactura.TabIndex = 243
        Me.lblFechaFactura.Text = "01/09/2014"
        '
        'lblNumeroFactura
        '
        Me.lblNumeroFactura.BackColor = System.Drawing.Color.Transparent
        Me.lblNumeroFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroFactura.Location = New System.Drawing.Point(113, 115)
        Me.lblNumeroFactura.Name = "lblNumeroFactura"
        Me.lblNumeroFactura.Size = New System.Drawing.Size(87, 16)
        Me.lblNumeroFactura.TabIndex = 244
        Me.lblNumeroFactura.Text = "F(2014)-1"
        Me.lblNumeroFactura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'datagrid_busqueda
        '
        Me.datagrid_busqueda.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datagrid_busqueda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.datagrid_busqueda.BackgroundColor = System.Drawing.Color.White
        Me.datagrid_busqueda.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datagrid_busqueda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.datagrid_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.datagrid_busqueda.DefaultCellStyle = DataGridViewCellStyle3
        Me.datagrid_busqueda.Location = New System.Drawing.Point(20, 208)
        Me.datagrid_busqueda.Name = "datagrid_busqueda"
        Me.datagrid_busqueda.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datagrid_busqueda.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.datagrid_busqueda.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datagrid_busqueda.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.datagrid_busqueda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.datagrid_busqueda.Size = New System.Drawing.Size(710, 253)
        Me.datagrid_busqueda.TabIndex = 245
        Me.datagrid_busqueda.TabStop = False
        '
        'cmdMasConceptos
        '
        Me.cmdMasConceptos.BackColor = System.Drawing.Color.Silver
        Me.cmdMasConceptos.Enabled = False
        Me.cmdMasConceptos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdMasConceptos.FlatAppearance.BorderSize = 0
        Me.cmdMasConceptos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMasConceptos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMasConceptos.ForeColor = System.Drawing.Color.White
        Me.cmdMasConceptos.Location = New System.Drawing.Point(24, 178)
        Me.cmdMasConceptos.Name = "cmdMasConceptos"
        Me.cmdMasConceptos.Size = New System.Drawing.Size(31, 25)
        Me.cmdMasConceptos.TabIndex = 410
        Me.cmdMasConceptos.TabStop = False
        Me.cmdMasConceptos.Text = "+"
        Me.cmdMasConceptos.UseVisualStyleBackColor = False
        '
        'pnlConcepto
        '
        Me.pnlConcepto.Controls.Add(Me.Label23)
        Me.pnlConcepto.Controls.Add(Me.lblcodconcepto)
        Me.pnlConcepto.Controls.Add(Me.Label19)
        Me.pnlConcepto.Controls.Add(Me.cmdCancelar)
        Me.pnlConcepto.Controls.Add(Me.cmdAceptarConcepto)
        Me.pnlConcepto.Controls.Add(Me.cmdRefresh)
        Me.pnlConcepto.Controls.Add(Me.lblTotal)
        Me.pnlConcepto.Controls.Add(Me.Label13)
        Me.pnlConcepto.Controls.Add(Me.lblCuentaContable)
        Me.pnlConcepto.Controls.Add(Me.cmbIVA)
        Me.pnlConcepto.Controls.Add(Me.Label11)
        Me.pnlConcepto.Controls.Add(Me.Label10)
        Me.pnlConcepto.Controls.Add(Me.cmbConcepto)
        Me.pnlConcepto.Controls.Add(Me.txtImporte)
        Me.pnlConcepto.Controls.Add(Me.Label9)
        Me.pnlConcepto.Location = New System.Drawing.Point(24, 209)
        Me.pnlConcepto.Name = "pnlConcepto"
        Me.pnlConcepto.Size = New System.Drawing.Size(583, 177)
        Me.pnlConcepto.TabIndex = 411
        Me.pnlConcepto.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(15, 67)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(87, 16)
        Me.Label23.TabIndex = 416
        Me.Label23.Text = "Clave Cuenta"
        '
        'lblcodconcepto
        '
        Me.lblcodconcepto.AutoSize = True
        Me.lblcodconcepto.BackColor = System.Drawing.Color.Transparent
        Me.lblcodconcepto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcodconcepto.Location = New System.Drawing.Point(20, 92)
        Me.lblcodconcepto.Name = "lblcodconcepto"
        Me.lblcodconcepto.Size = New System.Drawing.Size(14, 16)
        Me.lblcodconcepto.TabIndex = 415
        Me.lblcodconcepto.Text = "0"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(126, 66)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(105, 16)
        Me.Label19.TabIndex = 414
        Me.Label19.Text = "Cuenta Contable"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCancelar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCancelar.FlatAppearance.BorderSize = 0
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancelar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelar.ForeColor = System.Drawing.Color.White
        Me.cmdCancelar.Location = New System.Drawing.Point(479, 133)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(85, 25)
        Me.cmdCancelar.TabIndex = 413
        Me.cmdCancelar.TabStop = False
        Me.cmdCancelar.Text = "Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdAceptarConcepto
        '
        Me.cmdAceptarConcepto.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAceptarConcepto.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAceptarConcepto.FlatAppearance.BorderSize = 0
        Me.cmdAceptarConcepto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAceptarConcepto.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAceptarConcepto.ForeColor = System.Drawing.Color.White
        Me.cmdAceptarConcepto.Location = New System.Drawing.Point(387, 133)
        Me.cmdAceptarConcepto.Name = "cmdAceptarConcepto"
        Me.cmdAceptarConcepto.Size = New System.Drawing.Size(86, 25)
        Me.cmdAceptarConcepto.TabIndex = 412
        Me.cmdAceptarConcepto.TabStop = False
        Me.cmdAceptarConcepto.Text = "Aceptar"
        Me.cmdAceptarConcepto.UseVisualStyleBackColor = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRefresh.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRefresh.FlatAppearance.BorderSize = 0
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefresh.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.White
        Me.cmdRefresh.Location = New System.Drawing.Point(295, 133)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(86, 25)
        Me.cmdRefresh.TabIndex = 411
        Me.cmdRefresh.TabStop = False
        Me.cmdRefresh.Text = "Refrescar"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(494, 92)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(68, 16)
        Me.lblTotal.TabIndex = 252
        Me.lblTotal.Text = "0"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(530, 67)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 15)
        Me.Label13.TabIndex = 251
        Me.Label13.Text = "Total"
        '
        'lblCuentaContable
        '
        Me.lblCuentaContable.AutoSize = True
        Me.lblCuentaContable.BackColor = System.Drawing.Color.Transparent
        Me.lblCuentaContable.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuentaContable.Location = New System.Drawing.Point(131, 91)
        Me.lblCuentaContable.Name = "lblCuentaContable"
        Me.lblCuentaContable.Size = New System.Drawing.Size(14, 16)
        Me.lblCuentaContable.TabIndex = 250
        Me.lblCuentaContable.Text = "0"
        '
        'cmbIVA
        '
        Me.cmbIVA.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIVA.FormattingEnabled = True
        Me.cmbIVA.Items.AddRange(New Object() {"0", "16", "18", "21"})
        Me.cmbIVA.Location = New System.Drawing.Point(405, 88)
        Me.cmbIVA.Name = "cmbIVA"
        Me.cmbIVA.Size = New System.Drawing.Size(57, 23)
        Me.cmbIVA.TabIndex = 248
        Me.cmbIVA.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(402, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 16)
        Me.Label11.TabIndex = 245
        Me.Label11.Text = "IVA"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(247, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 16)
        Me.Label10.TabIndex = 243
        Me.Label10.Text = "Importe"
        '
        'cmbConcepto
        '
        Me.cmbConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConcepto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbConcepto.FormattingEnabled = True
        Me.cmbConcepto.Location = New System.Drawing.Point(18, 36)
        Me.cmbConcepto.Name = "cmbConcepto"
        Me.cmbConcepto.Size = New System.Drawing.Size(548, 23)
        Me.cmbConcepto.TabIndex = 242
        Me.cmbConcepto.TabStop = False
        '
        'txtImporte
        '
        Me.txtImporte.Location = New System.Drawing.Point(250, 89)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Size = New System.Drawing.Size(114, 20)
        Me.txtImporte.TabIndex = 241
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 16)
        Me.Label9.TabIndex = 240
        Me.Label9.Text = "Nuevo Concepto"
        '
        'cmbIRPF
        '
        Me.cmbIRPF.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIRPF.FormattingEnabled = True
        Me.cmbIRPF.Items.AddRange(New Object() {"0", "4", "7", "8", "10", "15", "16", "18", "19", "21"})
        Me.cmbIRPF.Location = New System.Drawing.Point(482, 113)
        Me.cmbIRPF.Name = "cmbIRPF"
        Me.cmbIRPF.Size = New System.Drawing.Size(57, 23)
        Me.cmbIRPF.TabIndex = 249
        Me.cmbIRPF.TabStop = False
        Me.cmbIRPF.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(446, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 16)
        Me.Label12.TabIndex = 247
        Me.Label12.Text = "IRPF:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(569, 116)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 16)
        Me.Label14.TabIndex = 413
        Me.Label14.Text = "Total Factura:"
        '
        'lblTotalFactura
        '
        Me.lblTotalFactura.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFactura.Location = New System.Drawing.Point(646, 113)
        Me.lblTotalFactura.Name = "lblTotalFactura"
        Me.lblTotalFactura.Size = New System.Drawing.Size(81, 19)
        Me.lblTotalFactura.TabIndex = 414
        Me.lblTotalFactura.Text = "0"
        Me.lblTotalFactura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdGuardarFactura
        '
        Me.cmdGuardarFactura.BackColor = System.Drawing.Color.Silver
        Me.cmdGuardarFactura.Enabled = False
        Me.cmdGuardarFactura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardarFactura.FlatAppearance.BorderSize = 0
        Me.cmdGuardarFactura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGuardarFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGuardarFactura.ForeColor = System.Drawing.Color.Transparent
        Me.cmdGuardarFactura.Location = New System.Drawing.Point(491, 523)
        Me.cmdGuardarFactura.Name = "cmdGuardarFactura"
        Me.cmdGuardarFactura.Size = New System.Drawing.Size(138, 25)
        Me.cmdGuardarFactura.TabIndex = 415
        Me.cmdGuardarFactura.TabStop = False
        Me.cmdGuardarFactura.Text = "Guardar Factura"
        Me.cmdGuardarFactura.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(635, 523)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 25)
        Me.Button2.TabIndex = 416
        Me.Button2.TabStop = False
        Me.Button2.Text = "Cerrar"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'chkPagado
        '
        Me.chkPagado.AutoSize = True
        Me.chkPagado.BackColor = System.Drawing.Color.White
        Me.chkPagado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPagado.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkPagado.Location = New System.Drawing.Point(572, 12)
        Me.chkPagado.Name = "chkPagado"
        Me.chkPagado.Size = New System.Drawing.Size(138, 20)
        Me.chkPagado.TabIndex = 419
        Me.chkPagado.Text = "Factura Pagada"
        Me.chkPagado.UseVisualStyleBackColor = False
        '
        'lblMensajes
        '
        Me.lblMensajes.BackColor = System.Drawing.Color.Azure
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(347, 551)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(373, 19)
        Me.lblMensajes.TabIndex = 420
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMensajes.Visible = False
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.Silver
        Me.cmdImprimir.Enabled = False
        Me.cmdImprimir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderSize = 0
        Me.cmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimir.ForeColor = System.Drawing.Color.Transparent
        Me.cmdImprimir.Location = New System.Drawing.Point(347, 523)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(138, 25)
        Me.cmdImprimir.TabIndex = 421
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.Text = "Imprimir"
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 16)
        Me.Label20.TabIndex = 422
        Me.Label20.Text = "Ejercicio"
        '
        'cmbEjercicio
        '
        Me.cmbEjercicio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEjercicio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEjercicio.FormattingEnabled = True
        Me.cmbEjercicio.Location = New System.Drawing.Point(24, 81)
        Me.cmbEjercicio.Name = "cmbEjercicio"
        Me.cmbEjercicio.Size = New System.Drawing.Size(98, 23)
        Me.cmbEjercicio.TabIndex = 423
        Me.cmbEjercicio.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(24, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 16)
        Me.Label21.TabIndex = 436
        Me.Label21.Text = "EMPRESA"
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmpresa.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Location = New System.Drawing.Point(24, 38)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(98, 23)
        Me.cmbEmpresa.TabIndex = 435
        Me.cmbEmpresa.TabStop = False
        '
        'lblFactRectificada
        '
        Me.lblFactRectificada.AutoSize = True
        Me.lblFactRectificada.BackColor = System.Drawing.Color.Transparent
        Me.lblFactRectificada.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFactRectificada.Location = New System.Drawing.Point(16, 19)
        Me.lblFactRectificada.Name = "lblFactRectificada"
        Me.lblFactRectificada.Size = New System.Drawing.Size(127, 16)
        Me.lblFactRectificada.TabIndex = 438
        Me.lblFactRectificada.Text = "Nº Factura rectificada"
        '
        'txtFactRectificada
        '
        Me.txtFactRectificada.Location = New System.Drawing.Point(19, 36)
        Me.txtFactRectificada.Name = "txtFactRectificada"
        Me.txtFactRectificada.Size = New System.Drawing.Size(114, 20)
        Me.txtFactRectificada.TabIndex = 437
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label22.Location = New System.Drawing.Point(16, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(140, 16)
        Me.Label22.TabIndex = 439
        Me.Label22.Text = "FACTURA DE ABONO"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAbono
        '
        Me.pnlAbono.BackColor = System.Drawing.Color.White
        Me.pnlAbono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAbono.Controls.Add(Me.Label22)
        Me.pnlAbono.Controls.Add(Me.lblFactRectificada)
        Me.pnlAbono.Controls.Add(Me.txtFactRectificada)
        Me.pnlAbono.Location = New System.Drawing.Point(554, 38)
        Me.pnlAbono.Name = "pnlAbono"
        Me.pnlAbono.Size = New System.Drawing.Size(166, 68)
        Me.pnlAbono.TabIndex = 440
        Me.pnlAbono.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtConceptoGeneral
        '
        Me.txtConceptoGeneral.Location = New System.Drawing.Point(139, 151)
        Me.txtConceptoGeneral.Name = "txtConceptoGeneral"
        Me.txtConceptoGeneral.Size = New System.Drawing.Size(400, 20)
        Me.txtConceptoGeneral.TabIndex = 441
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(22, 153)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(114, 16)
        Me.Label25.TabIndex = 442
        Me.Label25.Text = "Concepto General:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(239, 12)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(306, 25)
        Me.Label26.TabIndex = 506
        Me.Label26.Text = "no tocar codigo lo tiene nuria"
        Me.Label26.Visible = False
        '
        'econ_NuevaFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1205, 598)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.pnlConcepto)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtConceptoGeneral)
        Me.Controls.Add(Me.pnlAbono)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.cmbEmpresa)
        Me.Controls.Add(Me.cmbEjercicio)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.lblMensajes)
        Me.Controls.Add(Me.chkPagado)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdGuardarFactura)
        Me.Controls.Add(Me.lblTotalFactura)
        Me.Controls.Add(Me.cmbIRPF)
        Me.Controls.Add(Me.datagrid_busqueda)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmdMasConceptos)
        Me.Controls.Add(Me.lblNumeroFactura)
        Me.Controls.Add(Me.lblFechaFactura)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboLineaFacturacion)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "econ_NuevaFactura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Creación Factura"
        Me.TabControl1.ResumeLayout(False)
        Me.tabFacturadoa.ResumeLayout(False)
        Me.tabFacturadoa.PerformLayout()
        Me.TabFormaPago.ResumeLayout(False)
        Me.TabFormaPago.PerformLayout()
        Me.tabContrato.ResumeLayout(False)
        Me.tabContrato.PerformLayout()
        Me.tabFacturadoListas.ResumeLayout(False)
        Me.tabFacturadoListas.PerformLayout()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConcepto.ResumeLayout(False)
        Me.pnlConcepto.PerformLayout()
        Me.pnlAbono.ResumeLayout(False)
        Me.pnlAbono.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

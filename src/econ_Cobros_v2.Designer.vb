Partial Class econ_Cobros_v2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_Cobros_v2))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LBLFACTURA = New System.Windows.Forms.Label()
        Me.LBLCLIENTE = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tc1_1 = New System.Windows.Forms.TextBox()
        Me.tc1_2 = New System.Windows.Forms.TextBox()
        Me.tc1_3 = New System.Windows.Forms.TextBox()
        Me.tc1_4 = New System.Windows.Forms.TextBox()
        Me.tc1_5 = New System.Windows.Forms.TextBox()
        Me.tc1_6 = New System.Windows.Forms.TextBox()
        Me.tc2_6 = New System.Windows.Forms.TextBox()
        Me.tc2_5 = New System.Windows.Forms.TextBox()
        Me.tc2_4 = New System.Windows.Forms.TextBox()
        Me.tc2_3 = New System.Windows.Forms.TextBox()
        Me.tc2_2 = New System.Windows.Forms.TextBox()
        Me.tc2_1 = New System.Windows.Forms.TextBox()
        Me.tc4_6 = New System.Windows.Forms.TextBox()
        Me.tc4_5 = New System.Windows.Forms.TextBox()
        Me.tc4_4 = New System.Windows.Forms.TextBox()
        Me.tc4_3 = New System.Windows.Forms.TextBox()
        Me.tc4_2 = New System.Windows.Forms.TextBox()
        Me.tc4_1 = New System.Windows.Forms.TextBox()
        Me.tc3_6 = New System.Windows.Forms.TextBox()
        Me.tc3_5 = New System.Windows.Forms.TextBox()
        Me.tc3_4 = New System.Windows.Forms.TextBox()
        Me.tc3_3 = New System.Windows.Forms.TextBox()
        Me.tc3_2 = New System.Windows.Forms.TextBox()
        Me.tc3_1 = New System.Windows.Forms.TextBox()
        Me.tc6_6 = New System.Windows.Forms.TextBox()
        Me.tc6_5 = New System.Windows.Forms.TextBox()
        Me.tc6_4 = New System.Windows.Forms.TextBox()
        Me.tc6_3 = New System.Windows.Forms.TextBox()
        Me.tc6_2 = New System.Windows.Forms.TextBox()
        Me.tc6_1 = New System.Windows.Forms.TextBox()
        Me.tc5_6 = New System.Windows.Forms.TextBox()
        Me.tc5_5 = New System.Windows.Forms.TextBox()
        Me.tc5_4 = New System.Windows.Forms.TextBox()
        Me.tc5_3 = New System.Windows.Forms.TextBox()
        Me.tc5_2 = New System.Windows.Forms.TextBox()
        Me.tc5_1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFormaPago = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdRecalcular = New System.Windows.Forms.Label()
        Me.TEXTTOTAL = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura1 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura2 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura3 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura4 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura5 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura6 = New System.Windows.Forms.TextBox()
        Me.btn_guardar = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.cmbNuevaFormaPago = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LBLCONTABILIZADA = New System.Windows.Forms.Label()
        Me.LBLREMESADA = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.gridcobros = New System.Windows.Forms.DataGridView()
        Me.rclave = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rlinea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rclavefactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.formapago = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.banco = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fvenc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pagado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fcobro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cont = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fcont = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.devuelto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fdevol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nrem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.anulado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.rpendiente = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmdanadir = New System.Windows.Forms.Button()
        Me.lblCargoCuenta = New System.Windows.Forms.Label()
        Me.lbltotalvenci = New System.Windows.Forms.Label()
        Me.txttotalvenci = New System.Windows.Forms.TextBox()
        Me.lbltotalcobros = New System.Windows.Forms.Label()
        Me.txttotalcobros = New System.Windows.Forms.TextBox()
        Me.lblfalta = New System.Windows.Forms.Label()
        Me.txtfalta = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.gridcobros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBLFACTURA
        '
        Me.LBLFACTURA.AutoSize = True
        Me.LBLFACTURA.BackColor = System.Drawing.Color.Transparent
        Me.LBLFACTURA.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLFACTURA.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLFACTURA.Location = New System.Drawing.Point(33, 34)
        Me.LBLFACTURA.Name = "LBLFACTURA"
        Me.LBLFACTURA.Size = New System.Drawing.Size(13, 16)
        Me.LBLFACTURA.TabIndex = 441
        Me.LBLFACTURA.Text = "-"
        '
        'LBLCLIENTE
        '
        Me.LBLCLIENTE.AutoSize = True
        Me.LBLCLIENTE.BackColor = System.Drawing.Color.Transparent
        Me.LBLCLIENTE.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCLIENTE.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLCLIENTE.Location = New System.Drawing.Point(33, 69)
        Me.LBLCLIENTE.Name = "LBLCLIENTE"
        Me.LBLCLIENTE.Size = New System.Drawing.Size(13, 16)
        Me.LBLCLIENTE.TabIndex = 442
        Me.LBLCLIENTE.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(28, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 443
        Me.Label2.Text = "CONCEPTO"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(809, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 16)
        Me.Label1.TabIndex = 444
        Me.Label1.Text = "CONTABILIDAD"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(935, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 16)
        Me.Label3.TabIndex = 445
        Me.Label3.Text = "BASE"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1022, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 16)
        Me.Label4.TabIndex = 446
        Me.Label4.Text = "IVA"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1099, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 16)
        Me.Label5.TabIndex = 447
        Me.Label5.Text = "IRPF"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(1186, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 448
        Me.Label6.Text = "TOTAL"
        '
        'tc1_1
        '
        Me.tc1_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc1_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tc1_1.Location = New System.Drawing.Point(31, 164)
        Me.tc1_1.Name = "tc1_1"
        Me.tc1_1.Size = New System.Drawing.Size(747, 14)
        Me.tc1_1.TabIndex = 449
        '
        'tc1_2
        '
        Me.tc1_2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc1_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc1_2.Enabled = False
        Me.tc1_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc1_2.Location = New System.Drawing.Point(798, 164)
        Me.tc1_2.Multiline = True
        Me.tc1_2.Name = "tc1_2"
        Me.tc1_2.Size = New System.Drawing.Size(110, 21)
        Me.tc1_2.TabIndex = 450
        Me.tc1_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc1_3
        '
        Me.tc1_3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_3.Enabled = False
        Me.tc1_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc1_3.Location = New System.Drawing.Point(914, 162)
        Me.tc1_3.Multiline = True
        Me.tc1_3.Name = "tc1_3"
        Me.tc1_3.Size = New System.Drawing.Size(79, 23)
        Me.tc1_3.TabIndex = 451
        Me.tc1_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc1_4
        '
        Me.tc1_4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc1_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_4.Enabled = False
        Me.tc1_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc1_4.Location = New System.Drawing.Point(999, 162)
        Me.tc1_4.Multiline = True
        Me.tc1_4.Name = "tc1_4"
        Me.tc1_4.Size = New System.Drawing.Size(79, 23)
        Me.tc1_4.TabIndex = 452
        Me.tc1_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc1_5
        '
        Me.tc1_5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc1_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_5.Enabled = False
        Me.tc1_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc1_5.Location = New System.Drawing.Point(1084, 162)
        Me.tc1_5.Multiline = True
        Me.tc1_5.Name = "tc1_5"
        Me.tc1_5.Size = New System.Drawing.Size(79, 23)
        Me.tc1_5.TabIndex = 453
        Me.tc1_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc1_6
        '
        Me.tc1_6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc1_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_6.Enabled = False
        Me.tc1_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc1_6.Location = New System.Drawing.Point(1169, 162)
        Me.tc1_6.Multiline = True
        Me.tc1_6.Name = "tc1_6"
        Me.tc1_6.Size = New System.Drawing.Size(79, 23)
        Me.tc1_6.TabIndex = 454
        Me.tc1_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_6
        '
        Me.tc2_6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc2_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_6.Enabled = False
        Me.tc2_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc2_6.Location = New System.Drawing.Point(1169, 189)
        Me.tc2_6.Multiline = True
        Me.tc2_6.Name = "tc2_6"
        Me.tc2_6.Size = New System.Drawing.Size(79, 23)
        Me.tc2_6.TabIndex = 460
        Me.tc2_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_5
        '
        Me.tc2_5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc2_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_5.Enabled = False
        Me.tc2_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc2_5.Location = New System.Drawing.Point(1084, 189)
        Me.tc2_5.Multiline = True
        Me.tc2_5.Name = "tc2_5"
        Me.tc2_5.Size = New System.Drawing.Size(79, 23)
        Me.tc2_5.TabIndex = 459
        Me.tc2_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_4
        '
        Me.tc2_4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc2_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_4.Enabled = False
        Me.tc2_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc2_4.Location = New System.Drawing.Point(999, 189)
        Me.tc2_4.Multiline = True
        Me.tc2_4.Name = "tc2_4"
        Me.tc2_4.Size = New System.Drawing.Size(79, 23)
        Me.tc2_4.TabIndex = 458
        Me.tc2_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_3
        '
        Me.tc2_3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc2_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_3.Enabled = False
        Me.tc2_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc2_3.Location = New System.Drawing.Point(914, 189)
        Me.tc2_3.Multiline = True
        Me.tc2_3.Name = "tc2_3"
        Me.tc2_3.Size = New System.Drawing.Size(79, 23)
        Me.tc2_3.TabIndex = 457
        Me.tc2_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_2
        '
        Me.tc2_2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc2_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc2_2.Enabled = False
        Me.tc2_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc2_2.Location = New System.Drawing.Point(798, 191)
        Me.tc2_2.Multiline = True
        Me.tc2_2.Name = "tc2_2"
        Me.tc2_2.Size = New System.Drawing.Size(110, 21)
        Me.tc2_2.TabIndex = 456
        Me.tc2_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc2_1
        '
        Me.tc2_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc2_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tc2_1.Location = New System.Drawing.Point(31, 191)
        Me.tc2_1.Name = "tc2_1"
        Me.tc2_1.Size = New System.Drawing.Size(747, 14)
        Me.tc2_1.TabIndex = 455
        '
        'tc4_6
        '
        Me.tc4_6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc4_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_6.Enabled = False
        Me.tc4_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc4_6.Location = New System.Drawing.Point(1169, 244)
        Me.tc4_6.Multiline = True
        Me.tc4_6.Name = "tc4_6"
        Me.tc4_6.Size = New System.Drawing.Size(79, 23)
        Me.tc4_6.TabIndex = 472
        Me.tc4_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_5
        '
        Me.tc4_5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc4_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_5.Enabled = False
        Me.tc4_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc4_5.Location = New System.Drawing.Point(1084, 244)
        Me.tc4_5.Multiline = True
        Me.tc4_5.Name = "tc4_5"
        Me.tc4_5.Size = New System.Drawing.Size(79, 23)
        Me.tc4_5.TabIndex = 471
        Me.tc4_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_4
        '
        Me.tc4_4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc4_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_4.Enabled = False
        Me.tc4_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc4_4.Location = New System.Drawing.Point(999, 244)
        Me.tc4_4.Multiline = True
        Me.tc4_4.Name = "tc4_4"
        Me.tc4_4.Size = New System.Drawing.Size(79, 23)
        Me.tc4_4.TabIndex = 470
        Me.tc4_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_3
        '
        Me.tc4_3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc4_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_3.Enabled = False
        Me.tc4_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc4_3.Location = New System.Drawing.Point(914, 244)
        Me.tc4_3.Multiline = True
        Me.tc4_3.Name = "tc4_3"
        Me.tc4_3.Size = New System.Drawing.Size(79, 23)
        Me.tc4_3.TabIndex = 469
        Me.tc4_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_2
        '
        Me.tc4_2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc4_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc4_2.Enabled = False
        Me.tc4_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc4_2.Location = New System.Drawing.Point(798, 246)
        Me.tc4_2.Multiline = True
        Me.tc4_2.Name = "tc4_2"
        Me.tc4_2.Size = New System.Drawing.Size(110, 21)
        Me.tc4_2.TabIndex = 468
        Me.tc4_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc4_1
        '
        Me.tc4_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc4_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tc4_1.Location = New System.Drawing.Point(31, 246)
        Me.tc4_1.Name = "tc4_1"
        Me.tc4_1.Size = New System.Drawing.Size(747, 14)
        Me.tc4_1.TabIndex = 467
        '
        'tc3_6
        '
        Me.tc3_6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc3_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_6.Enabled = False
        Me.tc3_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc3_6.Location = New System.Drawing.Point(1169, 217)
        Me.tc3_6.Multiline = True
        Me.tc3_6.Name = "tc3_6"
        Me.tc3_6.Size = New System.Drawing.Size(79, 23)
        Me.tc3_6.TabIndex = 466
        Me.tc3_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_5
        '
        Me.tc3_5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc3_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_5.Enabled = False
        Me.tc3_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc3_5.Location = New System.Drawing.Point(1084, 217)
        Me.tc3_5.Multiline = True
        Me.tc3_5.Name = "tc3_5"
        Me.tc3_5.Size = New System.Drawing.Size(79, 23)
        Me.tc3_5.TabIndex = 465
        Me.tc3_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_4
        '
        Me.tc3_4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc3_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_4.Enabled = False
        Me.tc3_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc3_4.Location = New System.Drawing.Point(999, 217)
        Me.tc3_4.Multiline = True
        Me.tc3_4.Name = "tc3_4"
        Me.tc3_4.Size = New System.Drawing.Size(79, 23)
        Me.tc3_4.TabIndex = 464
        Me.tc3_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_3
        '
        Me.tc3_3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc3_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_3.Enabled = False
        Me.tc3_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc3_3.Location = New System.Drawing.Point(914, 217)
        Me.tc3_3.Multiline = True
        Me.tc3_3.Name = "tc3_3"
        Me.tc3_3.Size = New System.Drawing.Size(79, 23)
        Me.tc3_3.TabIndex = 463
        Me.tc3_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_2
        '
        Me.tc3_2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc3_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc3_2.Enabled = False
        Me.tc3_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc3_2.Location = New System.Drawing.Point(798, 219)
        Me.tc3_2.Multiline = True
        Me.tc3_2.Name = "tc3_2"
        Me.tc3_2.Size = New System.Drawing.Size(110, 21)
        Me.tc3_2.TabIndex = 462
        Me.tc3_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc3_1
        '
        Me.tc3_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc3_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tc3_1.Location = New System.Drawing.Point(31, 219)
        Me.tc3_1.Name = "tc3_1"
        Me.tc3_1.Size = New System.Drawing.Size(747, 14)
        Me.tc3_1.TabIndex = 461
        '
        'tc6_6
        '
        Me.tc6_6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc6_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_6.Enabled = False
        Me.tc6_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc6_6.Location = New System.Drawing.Point(1169, 299)
        Me.tc6_6.Multiline = True
        Me.tc6_6.Name = "tc6_6"
        Me.tc6_6.Size = New System.Drawing.Size(79, 23)
        Me.tc6_6.TabIndex = 484
        Me.tc6_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_5
        '
        Me.tc6_5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc6_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_5.Enabled = False
        Me.tc6_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc6_5.Location = New System.Drawing.Point(1084, 299)
        Me.tc6_5.Multiline = True
        Me.tc6_5.Name = "tc6_5"
        Me.tc6_5.Size = New System.Drawing.Size(79, 23)
        Me.tc6_5.TabIndex = 483
        Me.tc6_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_4
        '
        Me.tc6_4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc6_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_4.Enabled = False
        Me.tc6_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc6_4.Location = New System.Drawing.Point(999, 299)
        Me.tc6_4.Multiline = True
        Me.tc6_4.Name = "tc6_4"
        Me.tc6_4.Size = New System.Drawing.Size(79, 23)
        Me.tc6_4.TabIndex = 482
        Me.tc6_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_3
        '
        Me.tc6_3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc6_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_3.Enabled = False
        Me.tc6_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc6_3.Location = New System.Drawing.Point(914, 299)
        Me.tc6_3.Multiline = True
        Me.tc6_3.Name = "tc6_3"
        Me.tc6_3.Size = New System.Drawing.Size(79, 23)
        Me.tc6_3.TabIndex = 481
        Me.tc6_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_2
        '
        Me.tc6_2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc6_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc6_2.Enabled = False
        Me.tc6_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc6_2.Location = New System.Drawing.Point(798, 301)
        Me.tc6_2.Multiline = True
        Me.tc6_2.Name = "tc6_2"
        Me.tc6_2.Size = New System.Drawing.Size(110, 21)
        Me.tc6_2.TabIndex = 480
        Me.tc6_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc6_1
        '
        Me.tc6_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc6_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc6_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tc6_1.Location = New System.Drawing.Point(31, 301)
        Me.tc6_1.Name = "tc6_1"
        Me.tc6_1.Size = New System.Drawing.Size(747, 14)
        Me.tc6_1.TabIndex = 479
        '
        'tc5_6
        '
        Me.tc5_6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc5_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_6.Enabled = False
        Me.tc5_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc5_6.Location = New System.Drawing.Point(1169, 272)
        Me.tc5_6.Multiline = True
        Me.tc5_6.Name = "tc5_6"
        Me.tc5_6.Size = New System.Drawing.Size(79, 23)
        Me.tc5_6.TabIndex = 478
        Me.tc5_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_5
        '
        Me.tc5_5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc5_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_5.Enabled = False
        Me.tc5_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc5_5.Location = New System.Drawing.Point(1084, 272)
        Me.tc5_5.Multiline = True
        Me.tc5_5.Name = "tc5_5"
        Me.tc5_5.Size = New System.Drawing.Size(79, 23)
        Me.tc5_5.TabIndex = 477
        Me.tc5_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_4
        '
        Me.tc5_4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc5_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_4.Enabled = False
        Me.tc5_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc5_4.Location = New System.Drawing.Point(999, 272)
        Me.tc5_4.Multiline = True
        Me.tc5_4.Name = "tc5_4"
        Me.tc5_4.Size = New System.Drawing.Size(79, 23)
        Me.tc5_4.TabIndex = 476
        Me.tc5_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_3
        '
        Me.tc5_3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc5_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_3.Enabled = False
        Me.tc5_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc5_3.Location = New System.Drawing.Point(914, 272)
        Me.tc5_3.Multiline = True
        Me.tc5_3.Name = "tc5_3"
        Me.tc5_3.Size = New System.Drawing.Size(79, 23)
        Me.tc5_3.TabIndex = 475
        Me.tc5_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_2
        '
        Me.tc5_2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.tc5_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc5_2.Enabled = False
        Me.tc5_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.tc5_2.Location = New System.Drawing.Point(798, 274)
        Me.tc5_2.Multiline = True
        Me.tc5_2.Name = "tc5_2"
        Me.tc5_2.Size = New System.Drawing.Size(110, 21)
        Me.tc5_2.TabIndex = 474
        Me.tc5_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc5_1
        '
        Me.tc5_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc5_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tc5_1.Location = New System.Drawing.Point(31, 274)
        Me.tc5_1.Name = "tc5_1"
        Me.tc5_1.Size = New System.Drawing.Size(747, 14)
        Me.tc5_1.TabIndex = 473
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(1123, 336)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 15)
        Me.Label7.TabIndex = 485
        Me.Label7.Text = "TOTAL"
        '
        'txtFormaPago
        '
        Me.txtFormaPago.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtFormaPago.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormaPago.Enabled = False
        Me.txtFormaPago.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPago.Location = New System.Drawing.Point(182, 94)
        Me.txtFormaPago.Multiline = True
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(382, 23)
        Me.txtFormaPago.TabIndex = 487
        Me.txtFormaPago.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(29, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 16)
        Me.Label9.TabIndex = 488
        Me.Label9.Text = "Forma de pago"
        Me.Label9.Visible = False
        '
        'cmdRecalcular
        '
        Me.cmdRecalcular.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRecalcular.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRecalcular.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecalcular.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdRecalcular.Location = New System.Drawing.Point(826, 383)
        Me.cmdRecalcular.Name = "cmdRecalcular"
        Me.cmdRecalcular.Size = New System.Drawing.Size(79, 20)
        Me.cmdRecalcular.TabIndex = 489
        Me.cmdRecalcular.Text = "Recalcular"
        Me.cmdRecalcular.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdRecalcular.Visible = False
        '
        'TEXTTOTAL
        '
        Me.TEXTTOTAL.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TEXTTOTAL.BackColor = System.Drawing.Color.White
        Me.TEXTTOTAL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXTTOTAL.Enabled = False
        Me.TEXTTOTAL.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXTTOTAL.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.TEXTTOTAL.Location = New System.Drawing.Point(1168, 328)
        Me.TEXTTOTAL.Multiline = True
        Me.TEXTTOTAL.Name = "TEXTTOTAL"
        Me.TEXTTOTAL.ReadOnly = True
        Me.TEXTTOTAL.Size = New System.Drawing.Size(79, 23)
        Me.TEXTTOTAL.TabIndex = 490
        Me.TEXTTOTAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtClaveFactura1
        '
        Me.txtClaveFactura1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtClaveFactura1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura1.Enabled = False
        Me.txtClaveFactura1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtClaveFactura1.Location = New System.Drawing.Point(539, 157)
        Me.txtClaveFactura1.Multiline = True
        Me.txtClaveFactura1.Name = "txtClaveFactura1"
        Me.txtClaveFactura1.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura1.TabIndex = 491
        Me.txtClaveFactura1.Text = "txtClaveFactura"
        Me.txtClaveFactura1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura1.Visible = False
        '
        'txtClaveFactura2
        '
        Me.txtClaveFactura2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtClaveFactura2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura2.Enabled = False
        Me.txtClaveFactura2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtClaveFactura2.Location = New System.Drawing.Point(539, 185)
        Me.txtClaveFactura2.Multiline = True
        Me.txtClaveFactura2.Name = "txtClaveFactura2"
        Me.txtClaveFactura2.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura2.TabIndex = 492
        Me.txtClaveFactura2.Text = "txtClaveFactura"
        Me.txtClaveFactura2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura2.Visible = False
        '
        'txtClaveFactura3
        '
        Me.txtClaveFactura3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtClaveFactura3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura3.Enabled = False
        Me.txtClaveFactura3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtClaveFactura3.Location = New System.Drawing.Point(539, 213)
        Me.txtClaveFactura3.Multiline = True
        Me.txtClaveFactura3.Name = "txtClaveFactura3"
        Me.txtClaveFactura3.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura3.TabIndex = 493
        Me.txtClaveFactura3.Text = "txtClaveFactura"
        Me.txtClaveFactura3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura3.Visible = False
        '
        'txtClaveFactura4
        '
        Me.txtClaveFactura4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtClaveFactura4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura4.Enabled = False
        Me.txtClaveFactura4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtClaveFactura4.Location = New System.Drawing.Point(539, 241)
        Me.txtClaveFactura4.Multiline = True
        Me.txtClaveFactura4.Name = "txtClaveFactura4"
        Me.txtClaveFactura4.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura4.TabIndex = 494
        Me.txtClaveFactura4.Text = "txtClaveFactura"
        Me.txtClaveFactura4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura4.Visible = False
        '
        'txtClaveFactura5
        '
        Me.txtClaveFactura5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtClaveFactura5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura5.Enabled = False
        Me.txtClaveFactura5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtClaveFactura5.Location = New System.Drawing.Point(539, 269)
        Me.txtClaveFactura5.Multiline = True
        Me.txtClaveFactura5.Name = "txtClaveFactura5"
        Me.txtClaveFactura5.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura5.TabIndex = 495
        Me.txtClaveFactura5.Text = "txtClaveFactura"
        Me.txtClaveFactura5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura5.Visible = False
        '
        'txtClaveFactura6
        '
        Me.txtClaveFactura6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtClaveFactura6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura6.Enabled = False
        Me.txtClaveFactura6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtClaveFactura6.Location = New System.Drawing.Point(539, 297)
        Me.txtClaveFactura6.Multiline = True
        Me.txtClaveFactura6.Name = "txtClaveFactura6"
        Me.txtClaveFactura6.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura6.TabIndex = 496
        Me.txtClaveFactura6.Text = "txtClaveFactura"
        Me.txtClaveFactura6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura6.Visible = False
        '
        'btn_guardar
        '
        Me.btn_guardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_guardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_guardar.FlatAppearance.BorderSize = 0
        Me.btn_guardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_guardar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_guardar.ForeColor = System.Drawing.Color.White
        Me.btn_guardar.Image = CType(resources.GetObject("btn_guardar.Image"), System.Drawing.Image)
        Me.btn_guardar.Location = New System.Drawing.Point(1045, 14)
        Me.btn_guardar.Name = "btn_guardar"
        Me.btn_guardar.Size = New System.Drawing.Size(98, 98)
        Me.btn_guardar.TabIndex = 498
        Me.btn_guardar.TabStop = False
        Me.btn_guardar.Text = "guardar"
        Me.btn_guardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_guardar.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1149, 14)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 497
        Me.Button2.TabStop = False
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'lblMensajes
        '
        Me.lblMensajes.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblMensajes.BackColor = System.Drawing.Color.Azure
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(723, 14)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(301, 21)
        Me.lblMensajes.TabIndex = 499
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMensajes.Visible = False
        '
        'cmbNuevaFormaPago
        '
        Me.cmbNuevaFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNuevaFormaPago.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNuevaFormaPago.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmbNuevaFormaPago.FormattingEnabled = True
        Me.cmbNuevaFormaPago.Location = New System.Drawing.Point(182, 108)
        Me.cmbNuevaFormaPago.Name = "cmbNuevaFormaPago"
        Me.cmbNuevaFormaPago.Size = New System.Drawing.Size(382, 24)
        Me.cmbNuevaFormaPago.TabIndex = 500
        Me.cmbNuevaFormaPago.TabStop = False
        Me.cmbNuevaFormaPago.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Enabled = False
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label8.Location = New System.Drawing.Point(29, 111)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(133, 16)
        Me.Label8.TabIndex = 501
        Me.Label8.Text = "Nueva Forma de pago"
        Me.Label8.Visible = False
        '
        'LBLCONTABILIZADA
        '
        Me.LBLCONTABILIZADA.AutoSize = True
        Me.LBLCONTABILIZADA.BackColor = System.Drawing.Color.Transparent
        Me.LBLCONTABILIZADA.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONTABILIZADA.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLCONTABILIZADA.Location = New System.Drawing.Point(169, 34)
        Me.LBLCONTABILIZADA.Name = "LBLCONTABILIZADA"
        Me.LBLCONTABILIZADA.Size = New System.Drawing.Size(13, 16)
        Me.LBLCONTABILIZADA.TabIndex = 502
        Me.LBLCONTABILIZADA.Text = "-"
        '
        'LBLREMESADA
        '
        Me.LBLREMESADA.AutoSize = True
        Me.LBLREMESADA.BackColor = System.Drawing.Color.Transparent
        Me.LBLREMESADA.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLREMESADA.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLREMESADA.Location = New System.Drawing.Point(299, 34)
        Me.LBLREMESADA.Name = "LBLREMESADA"
        Me.LBLREMESADA.Size = New System.Drawing.Size(13, 16)
        Me.LBLREMESADA.TabIndex = 503
        Me.LBLREMESADA.Text = "-"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label10.Location = New System.Drawing.Point(28, 348)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 16)
        Me.Label10.TabIndex = 508
        Me.Label10.Text = "COBROS"
        '
        'gridcobros
        '
        Me.gridcobros.AllowUserToAddRows = False
        Me.gridcobros.AllowUserToOrderColumns = True
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridcobros.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.gridcobros.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.gridcobros.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridcobros.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.gridcobros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.rclave, Me.rlinea, Me.rclavefactura, Me.formapago, Me.banco, Me.importe, Me.fvenc, Me.pagado, Me.fcobro, Me.cont, Me.fcont, Me.devuelto, Me.fdevol, Me.descripcion, Me.nrem, Me.anulado, Me.rpendiente})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridcobros.DefaultCellStyle = DataGridViewCellStyle8
        Me.gridcobros.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridcobros.Location = New System.Drawing.Point(13, 370)
        Me.gridcobros.MultiSelect = False
        Me.gridcobros.Name = "gridcobros"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridcobros.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridcobros.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.gridcobros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridcobros.Size = New System.Drawing.Size(1234, 260)
        Me.gridcobros.TabIndex = 507
        '
        'rclave
        '
        Me.rclave.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.rclave.FillWeight = 60.0!
        Me.rclave.HeaderText = "NºCobro"
        Me.rclave.MinimumWidth = 79
        Me.rclave.Name = "rclave"
        Me.rclave.ReadOnly = True
        Me.rclave.Width = 79
        '
        'rlinea
        '
        Me.rlinea.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.rlinea.HeaderText = "rlinea"
        Me.rlinea.Name = "rlinea"
        Me.rlinea.Visible = False
        '
        'rclavefactura
        '
        Me.rclavefactura.HeaderText = "rclavefactura"
        Me.rclavefactura.Name = "rclavefactura"
        Me.rclavefactura.Visible = False
        '
        'formapago
        '
        Me.formapago.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.formapago.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.formapago.DisplayStyleForCurrentCellOnly = True
        Me.formapago.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.formapago.HeaderText = "Forma Pago"
        Me.formapago.MinimumWidth = 150
        Me.formapago.Name = "formapago"
        Me.formapago.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.formapago.Width = 150
        '
        'banco
        '
        Me.banco.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.banco.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.banco.DisplayStyleForCurrentCellOnly = True
        Me.banco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.banco.HeaderText = "Banco"
        Me.banco.MinimumWidth = 150
        Me.banco.Name = "banco"
        Me.banco.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.banco.Width = 150
        '
        'importe
        '
        Me.importe.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.importe.HeaderText = "Importe"
        Me.importe.Name = "importe"
        Me.importe.Width = 75
        '
        'fvenc
        '
        Me.fvenc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.fvenc.HeaderText = "F.Venc"
        Me.fvenc.Name = "fvenc"
        Me.fvenc.Width = 69
        '
        'pagado
        '
        Me.pagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.pagado.HeaderText = "Pagado"
        Me.pagado.Name = "pagado"
        Me.pagado.Width = 59
        '
        'fcobro
        '
        Me.fcobro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.fcobro.HeaderText = "F.Cobro"
        Me.fcobro.Name = "fcobro"
        Me.fcobro.Width = 75
        '
        'cont
        '
        Me.cont.HeaderText = "Cont"
        Me.cont.Name = "cont"
        '
        'fcont
        '
        Me.fcont.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.fcont.HeaderText = "F.Cont"
        Me.fcont.Name = "fcont"
        Me.fcont.Width = 68
        '
        'devuelto
        '
        Me.devuelto.HeaderText = "Devuelto"
        Me.devuelto.Name = "devuelto"
        '
        'fdevol
        '
        Me.fdevol.HeaderText = "F.Devol"
        Me.fdevol.Name = "fdevol"
        '
        'descripcion
        '
        Me.descripcion.HeaderText = "Descripción"
        Me.descripcion.Name = "descripcion"
        '
        'nrem
        '
        Me.nrem.HeaderText = "N.Rem"
        Me.nrem.Name = "nrem"
        Me.nrem.ReadOnly = True
        '
        'anulado
        '
        Me.anulado.HeaderText = "Anulado"
        Me.anulado.Name = "anulado"
        '
        'rpendiente
        '
        Me.rpendiente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.rpendiente.HeaderText = "Remesar dev."
        Me.rpendiente.Name = "rpendiente"
        Me.rpendiente.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.rpendiente.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.rpendiente.Width = 108
        '
        'cmdanadir
        '
        Me.cmdanadir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdanadir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdanadir.FlatAppearance.BorderSize = 0
        Me.cmdanadir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdanadir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdanadir.ForeColor = System.Drawing.Color.White
        Me.cmdanadir.Location = New System.Drawing.Point(362, 337)
        Me.cmdanadir.Name = "cmdanadir"
        Me.cmdanadir.Size = New System.Drawing.Size(31, 25)
        Me.cmdanadir.TabIndex = 509
        Me.cmdanadir.TabStop = False
        Me.cmdanadir.Text = "+"
        Me.cmdanadir.UseVisualStyleBackColor = False
        '
        'lblCargoCuenta
        '
        Me.lblCargoCuenta.AutoSize = True
        Me.lblCargoCuenta.BackColor = System.Drawing.Color.Transparent
        Me.lblCargoCuenta.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCargoCuenta.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCargoCuenta.Location = New System.Drawing.Point(179, 172)
        Me.lblCargoCuenta.Name = "lblCargoCuenta"
        Me.lblCargoCuenta.Size = New System.Drawing.Size(133, 16)
        Me.lblCargoCuenta.TabIndex = 504
        Me.lblCargoCuenta.Text = "Nueva Forma de pago"
        Me.lblCargoCuenta.Visible = False
        '
        'lbltotalvenci
        '
        Me.lbltotalvenci.AutoSize = True
        Me.lbltotalvenci.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalvenci.Location = New System.Drawing.Point(214, 345)
        Me.lbltotalvenci.Name = "lbltotalvenci"
        Me.lbltotalvenci.Size = New System.Drawing.Size(84, 16)
        Me.lbltotalvenci.TabIndex = 511
        Me.lbltotalvenci.Text = "Añadir Cobros"
        Me.lbltotalvenci.Visible = False
        '
        'txttotalvenci
        '
        Me.txttotalvenci.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttotalvenci.Location = New System.Drawing.Point(302, 341)
        Me.txttotalvenci.Name = "txttotalvenci"
        Me.txttotalvenci.Size = New System.Drawing.Size(50, 21)
        Me.txttotalvenci.TabIndex = 510
        Me.txttotalvenci.Visible = False
        '
        'lbltotalcobros
        '
        Me.lbltotalcobros.AutoSize = True
        Me.lbltotalcobros.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalcobros.Location = New System.Drawing.Point(30, 650)
        Me.lbltotalcobros.Name = "lbltotalcobros"
        Me.lbltotalcobros.Size = New System.Drawing.Size(143, 16)
        Me.lbltotalcobros.TabIndex = 513
        Me.lbltotalcobros.Text = "IMPORTE TOTAL COBROS"
        '
        'txttotalcobros
        '
        Me.txttotalcobros.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttotalcobros.Location = New System.Drawing.Point(188, 645)
        Me.txttotalcobros.Name = "txttotalcobros"
        Me.txttotalcobros.Size = New System.Drawing.Size(78, 21)
        Me.txttotalcobros.TabIndex = 512
        '
        'lblfalta
        '
        Me.lblfalta.AutoSize = True
        Me.lblfalta.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfalta.ForeColor = System.Drawing.Color.Black
        Me.lblfalta.Location = New System.Drawing.Point(61, 675)
        Me.lblfalta.Name = "lblfalta"
        Me.lblfalta.Size = New System.Drawing.Size(113, 16)
        Me.lblfalta.TabIndex = 515
        Me.lblfalta.Text = "FALTA POR COBRAR"
        '
        'txtfalta
        '
        Me.txtfalta.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfalta.ForeColor = System.Drawing.Color.Black
        Me.txtfalta.Location = New System.Drawing.Point(188, 670)
        Me.txtfalta.Name = "txtfalta"
        Me.txtfalta.Size = New System.Drawing.Size(78, 21)
        Me.txtfalta.TabIndex = 514
        '
        'econ_Cobros_v2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1276, 704)
        Me.Controls.Add(Me.lblfalta)
        Me.Controls.Add(Me.txtfalta)
        Me.Controls.Add(Me.lbltotalcobros)
        Me.Controls.Add(Me.txttotalcobros)
        Me.Controls.Add(Me.lbltotalvenci)
        Me.Controls.Add(Me.txttotalvenci)
        Me.Controls.Add(Me.cmdanadir)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.gridcobros)
        Me.Controls.Add(Me.lblCargoCuenta)
        Me.Controls.Add(Me.LBLREMESADA)
        Me.Controls.Add(Me.LBLCONTABILIZADA)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbNuevaFormaPago)
        Me.Controls.Add(Me.lblMensajes)
        Me.Controls.Add(Me.btn_guardar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtClaveFactura6)
        Me.Controls.Add(Me.txtClaveFactura5)
        Me.Controls.Add(Me.txtClaveFactura4)
        Me.Controls.Add(Me.txtClaveFactura3)
        Me.Controls.Add(Me.txtClaveFactura2)
        Me.Controls.Add(Me.txtClaveFactura1)
        Me.Controls.Add(Me.TEXTTOTAL)
        Me.Controls.Add(Me.cmdRecalcular)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtFormaPago)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tc6_6)
        Me.Controls.Add(Me.tc6_5)
        Me.Controls.Add(Me.tc6_4)
        Me.Controls.Add(Me.tc6_3)
        Me.Controls.Add(Me.tc6_2)
        Me.Controls.Add(Me.tc6_1)
        Me.Controls.Add(Me.tc5_6)
        Me.Controls.Add(Me.tc5_5)
        Me.Controls.Add(Me.tc5_4)
        Me.Controls.Add(Me.tc5_3)
        Me.Controls.Add(Me.tc5_2)
        Me.Controls.Add(Me.tc5_1)
        Me.Controls.Add(Me.tc4_6)
        Me.Controls.Add(Me.tc4_5)
        Me.Controls.Add(Me.tc4_4)
        Me.Controls.Add(Me.tc4_3)
        Me.Controls.Add(Me.tc4_2)
        Me.Controls.Add(Me.tc4_1)
        Me.Controls.Add(Me.tc3_6)
        Me.Controls.Add(Me.tc3_5)
        Me.Controls.Add(Me.tc3_4)
        Me.Controls.Add(Me.tc3_3)
        Me.Controls.Add(Me.tc3_2)
        Me.Controls.Add(Me.tc3_1)
        Me.Controls.Add(Me.tc2_6)
        Me.Controls.Add(Me.tc2_5)
        Me.Controls.Add(Me.tc2_4)
        Me.Controls.Add(Me.tc2_3)
        Me.Controls.Add(Me.tc2_2)
        Me.Controls.Add(Me.tc2_1)
        Me.Controls.Add(Me.tc1_6)
        Me.Controls.Add(Me.tc1_5)
        Me.Controls.Add(Me.tc1_4)
        Me.Controls.Add(Me.tc1_3)
        Me.Controls.Add(Me.tc1_2)
        Me.Controls.Add(Me.tc1_1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LBLCLIENTE)
        Me.Controls.Add(Me.LBLFACTURA)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "econ_Cobros_v2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cobros"
        CType(Me.gridcobros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

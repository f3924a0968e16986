Partial Class econ_ModificarFactura
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_ModificarFactura))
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
        Me.lblCargoCuenta = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkPagado = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ckcolegiado = New System.Windows.Forms.CheckBox()
        Me.ckcliente = New System.Windows.Forms.CheckBox()
        Me.cmbtitular = New System.Windows.Forms.ComboBox()
        Me.codtitular = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.TB_NContrato2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TB_NContrato1 = New System.Windows.Forms.TextBox()
        Me.chknocontabilizar = New System.Windows.Forms.CheckBox()
        Me.lblnumfactrectificada = New System.Windows.Forms.Label()
        Me.labelDelgacion = New System.Windows.Forms.Label()
        Me.txtDelegacion = New System.Windows.Forms.TextBox()
        Me.LabelProy = New System.Windows.Forms.Label()
        Me.txtProy_1 = New System.Windows.Forms.TextBox()
        Me.txtProy_2 = New System.Windows.Forms.TextBox()
        Me.txtProy_3 = New System.Windows.Forms.TextBox()
        Me.txtProy_4 = New System.Windows.Forms.TextBox()
        Me.txtProy_5 = New System.Windows.Forms.TextBox()
        Me.txtProy_6 = New System.Windows.Forms.TextBox()
        Me.btnEliminar_1 = New System.Windows.Forms.Button()
        Me.btnEliminar_2 = New System.Windows.Forms.Button()
        Me.btnEliminar_3 = New System.Windows.Forms.Button()
        Me.btnEliminar_4 = New System.Windows.Forms.Button()
        Me.btnEliminar_5 = New System.Windows.Forms.Button()
        Me.btnEliminar_6 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtDel_6 = New System.Windows.Forms.TextBox()
        Me.txtDel_5 = New System.Windows.Forms.TextBox()
        Me.txtDel_4 = New System.Windows.Forms.TextBox()
        Me.txtDel_3 = New System.Windows.Forms.TextBox()
        Me.txtDel_2 = New System.Windows.Forms.TextBox()
        Me.txtDel_1 = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBLFACTURA
        '
        Me.LBLFACTURA.AutoSize = True
        Me.LBLFACTURA.BackColor = System.Drawing.Color.Transparent
        Me.LBLFACTURA.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLFACTURA.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLFACTURA.Location = New System.Drawing.Point(27, 34)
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
        Me.LBLCLIENTE.Location = New System.Drawing.Point(27, 69)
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
        Me.Label2.Location = New System.Drawing.Point(45, 285)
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
        Me.Label1.Location = New System.Drawing.Point(517, 285)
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
        Me.Label3.Location = New System.Drawing.Point(629, 285)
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
        Me.Label4.Location = New System.Drawing.Point(721, 285)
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
        Me.Label5.Location = New System.Drawing.Point(770, 285)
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
        Me.Label6.Location = New System.Drawing.Point(842, 285)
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
        Me.tc1_1.Location = New System.Drawing.Point(49, 322)
        Me.tc1_1.Name = "tc1_1"
        Me.tc1_1.Size = New System.Drawing.Size(308, 14)
        Me.tc1_1.TabIndex = 449
        '
        'tc1_2
        '
        Me.tc1_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc1_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_2.Location = New System.Drawing.Point(506, 322)
        Me.tc1_2.Multiline = True
        Me.tc1_2.Name = "tc1_2"
        Me.tc1_2.Size = New System.Drawing.Size(110, 21)
        Me.tc1_2.TabIndex = 450
        Me.tc1_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc1_3
        '
        Me.tc1_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_3.Location = New System.Drawing.Point(624, 320)
        Me.tc1_3.Multiline = True
        Me.tc1_3.Name = "tc1_3"
        Me.tc1_3.Size = New System.Drawing.Size(79, 23)
        Me.tc1_3.TabIndex = 451
        Me.tc1_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc1_4
        '
        Me.tc1_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_4.Location = New System.Drawing.Point(708, 320)
        Me.tc1_4.Multiline = True
        Me.tc1_4.Name = "tc1_4"
        Me.tc1_4.Size = New System.Drawing.Size(52, 23)
        Me.tc1_4.TabIndex = 452
        Me.tc1_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc1_5
        '
        Me.tc1_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_5.Location = New System.Drawing.Point(766, 320)
        Me.tc1_5.Multiline = True
        Me.tc1_5.Name = "tc1_5"
        Me.tc1_5.Size = New System.Drawing.Size(53, 23)
        Me.tc1_5.TabIndex = 453
        Me.tc1_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc1_6
        '
        Me.tc1_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_6.Location = New System.Drawing.Point(825, 320)
        Me.tc1_6.Multiline = True
        Me.tc1_6.Name = "tc1_6"
        Me.tc1_6.Size = New System.Drawing.Size(79, 23)
        Me.tc1_6.TabIndex = 454
        Me.tc1_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_6
        '
        Me.tc2_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_6.Location = New System.Drawing.Point(825, 347)
        Me.tc2_6.Multiline = True
        Me.tc2_6.Name = "tc2_6"
        Me.tc2_6.Size = New System.Drawing.Size(79, 23)
        Me.tc2_6.TabIndex = 460
        Me.tc2_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_5
        '
        Me.tc2_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_5.Location = New System.Drawing.Point(766, 347)
        Me.tc2_5.Multiline = True
        Me.tc2_5.Name = "tc2_5"
        Me.tc2_5.Size = New System.Drawing.Size(53, 23)
        Me.tc2_5.TabIndex = 459
        Me.tc2_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_4
        '
        Me.tc2_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_4.Location = New System.Drawing.Point(708, 347)
        Me.tc2_4.Multiline = True
        Me.tc2_4.Name = "tc2_4"
        Me.tc2_4.Size = New System.Drawing.Size(52, 23)
        Me.tc2_4.TabIndex = 458
        Me.tc2_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_3
        '
        Me.tc2_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_3.Location = New System.Drawing.Point(624, 347)
        Me.tc2_3.Multiline = True
        Me.tc2_3.Name = "tc2_3"
        Me.tc2_3.Size = New System.Drawing.Size(79, 23)
        Me.tc2_3.TabIndex = 457
        Me.tc2_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_2
        '
        Me.tc2_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc2_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_2.Location = New System.Drawing.Point(506, 349)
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
        Me.tc2_1.Location = New System.Drawing.Point(49, 349)
        Me.tc2_1.Name = "tc2_1"
        Me.tc2_1.Size = New System.Drawing.Size(308, 14)
        Me.tc2_1.TabIndex = 455
        '
        'tc4_6
        '
        Me.tc4_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_6.Location = New System.Drawing.Point(825, 402)
        Me.tc4_6.Multiline = True
        Me.tc4_6.Name = "tc4_6"
        Me.tc4_6.Size = New System.Drawing.Size(79, 23)
        Me.tc4_6.TabIndex = 472
        Me.tc4_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_5
        '
        Me.tc4_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_5.Location = New System.Drawing.Point(766, 402)
        Me.tc4_5.Multiline = True
        Me.tc4_5.Name = "tc4_5"
        Me.tc4_5.Size = New System.Drawing.Size(53, 23)
        Me.tc4_5.TabIndex = 471
        Me.tc4_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_4
        '
        Me.tc4_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_4.Location = New System.Drawing.Point(708, 402)
        Me.tc4_4.Multiline = True
        Me.tc4_4.Name = "tc4_4"
        Me.tc4_4.Size = New System.Drawing.Size(52, 23)
        Me.tc4_4.TabIndex = 470
        Me.tc4_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_3
        '
        Me.tc4_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_3.Location = New System.Drawing.Point(624, 402)
        Me.tc4_3.Multiline = True
        Me.tc4_3.Name = "tc4_3"
        Me.tc4_3.Size = New System.Drawing.Size(79, 23)
        Me.tc4_3.TabIndex = 469
        Me.tc4_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_2
        '
        Me.tc4_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc4_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_2.Location = New System.Drawing.Point(506, 404)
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
        Me.tc4_1.Location = New System.Drawing.Point(49, 404)
        Me.tc4_1.Name = "tc4_1"
        Me.tc4_1.Size = New System.Drawing.Size(308, 14)
        Me.tc4_1.TabIndex = 467
        '
        'tc3_6
        '
        Me.tc3_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_6.Location = New System.Drawing.Point(825, 375)
        Me.tc3_6.Multiline = True
        Me.tc3_6.Name = "tc3_6"
        Me.tc3_6.Size = New System.Drawing.Size(79, 23)
        Me.tc3_6.TabIndex = 466
        Me.tc3_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_5
        '
        Me.tc3_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_5.Location = New System.Drawing.Point(766, 375)
        Me.tc3_5.Multiline = True
        Me.tc3_5.Name = "tc3_5"
        Me.tc3_5.Size = New System.Drawing.Size(53, 23)
        Me.tc3_5.TabIndex = 465
        Me.tc3_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_4
        '
        Me.tc3_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_4.Location = New System.Drawing.Point(708, 375)
        Me.tc3_4.Multiline = True
        Me.tc3_4.Name = "tc3_4"
        Me.tc3_4.Size = New System.Drawing.Size(52, 23)
        Me.tc3_4.TabIndex = 464
        Me.tc3_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_3
        '
        Me.tc3_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_3.Location = New System.Drawing.Point(624, 375)
        Me.tc3_3.Multiline = True
        Me.tc3_3.Name = "tc3_3"
        Me.tc3_3.Size = New System.Drawing.Size(79, 23)
        Me.tc3_3.TabIndex = 463
        Me.tc3_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_2
        '
        Me.tc3_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc3_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_2.Location = New System.Drawing.Point(506, 377)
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
        Me.tc3_1.Location = New System.Drawing.Point(49, 377)
        Me.tc3_1.Name = "tc3_1"
        Me.tc3_1.Size = New System.Drawing.Size(308, 14)
        Me.tc3_1.TabIndex = 461
        '
        'tc6_6
        '
        Me.tc6_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc6_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_6.Location = New System.Drawing.Point(825, 457)
        Me.tc6_6.Multiline = True
        Me.tc6_6.Name = "tc6_6"
        Me.tc6_6.Size = New System.Drawing.Size(79, 23)
        Me.tc6_6.TabIndex = 484
        Me.tc6_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_5
        '
        Me.tc6_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc6_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_5.Location = New System.Drawing.Point(766, 457)
        Me.tc6_5.Multiline = True
        Me.tc6_5.Name = "tc6_5"
        Me.tc6_5.Size = New System.Drawing.Size(53, 23)
        Me.tc6_5.TabIndex = 483
        Me.tc6_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_4
        '
        Me.tc6_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc6_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_4.Location = New System.Drawing.Point(708, 457)
        Me.tc6_4.Multiline = True
        Me.tc6_4.Name = "tc6_4"
        Me.tc6_4.Size = New System.Drawing.Size(52, 23)
        Me.tc6_4.TabIndex = 482
        Me.tc6_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_3
        '
        Me.tc6_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc6_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc6_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_3.Location = New System.Drawing.Point(624, 457)
        Me.tc6_3.Multiline = True
        Me.tc6_3.Name = "tc6_3"
        Me.tc6_3.Size = New System.Drawing.Size(79, 23)
        Me.tc6_3.TabIndex = 481
        Me.tc6_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc6_2
        '
        Me.tc6_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc6_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc6_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_2.Location = New System.Drawing.Point(506, 459)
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
        Me.tc6_1.Location = New System.Drawing.Point(49, 459)
        Me.tc6_1.Name = "tc6_1"
        Me.tc6_1.Size = New System.Drawing.Size(308, 14)
        Me.tc6_1.TabIndex = 479
        '
        'tc5_6
        '
        Me.tc5_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_6.Location = New System.Drawing.Point(825, 430)
        Me.tc5_6.Multiline = True
        Me.tc5_6.Name = "tc5_6"
        Me.tc5_6.Size = New System.Drawing.Size(79, 23)
        Me.tc5_6.TabIndex = 478
        Me.tc5_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_5
        '
        Me.tc5_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_5.Location = New System.Drawing.Point(766, 430)
        Me.tc5_5.Multiline = True
        Me.tc5_5.Name = "tc5_5"
        Me.tc5_5.Size = New System.Drawing.Size(53, 23)
        Me.tc5_5.TabIndex = 477
        Me.tc5_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_4
        '
        Me.tc5_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_4.Location = New System.Drawing.Point(708, 430)
        Me.tc5_4.Multiline = True
        Me.tc5_4.Name = "tc5_4"
        Me.tc5_4.Size = New System.Drawing.Size(52, 23)
        Me.tc5_4.TabIndex = 476
        Me.tc5_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_3
        '
        Me.tc5_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_3.Location = New System.Drawing.Point(624, 430)
        Me.tc5_3.Multiline = True
        Me.tc5_3.Name = "tc5_3"
        Me.tc5_3.Size = New System.Drawing.Size(79, 23)
        Me.tc5_3.TabIndex = 475
        Me.tc5_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_2
        '
        Me.tc5_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc5_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_2.Location = New System.Drawing.Point(506, 432)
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
        Me.tc5_1.Location = New System.Drawing.Point(49, 432)
        Me.tc5_1.Name = "tc5_1"
        Me.tc5_1.Size = New System.Drawing.Size(308, 14)
        Me.tc5_1.TabIndex = 473
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(780, 510)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 15)
        Me.Label7.TabIndex = 485
        Me.Label7.Text = "TOTAL"
        '
        'txtFormaPago
        '
        Me.txtFormaPago.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFormaPago.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormaPago.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPago.Location = New System.Drawing.Point(163, 19)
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
        Me.Label9.Location = New System.Drawing.Point(24, 19)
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
        Me.cmdRecalcular.Location = New System.Drawing.Point(825, 541)
        Me.cmdRecalcular.Name = "cmdRecalcular"
        Me.cmdRecalcular.Size = New System.Drawing.Size(79, 20)
        Me.cmdRecalcular.TabIndex = 489
        Me.cmdRecalcular.Text = "Recalcular"
        Me.cmdRecalcular.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TEXTTOTAL
        '
        Me.TEXTTOTAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXTTOTAL.BackColor = System.Drawing.Color.White
        Me.TEXTTOTAL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXTTOTAL.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXTTOTAL.Location = New System.Drawing.Point(825, 502)
        Me.TEXTTOTAL.Multiline = True
        Me.TEXTTOTAL.Name = "TEXTTOTAL"
        Me.TEXTTOTAL.ReadOnly = True
        Me.TEXTTOTAL.Size = New System.Drawing.Size(79, 23)
        Me.TEXTTOTAL.TabIndex = 490
        Me.TEXTTOTAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtClaveFactura1
        '
        Me.txtClaveFactura1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura1.Location = New System.Drawing.Point(195, 315)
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
        Me.txtClaveFactura2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura2.Location = New System.Drawing.Point(195, 343)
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
        Me.txtClaveFactura3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura3.Location = New System.Drawing.Point(195, 371)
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
        Me.txtClaveFactura4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura4.Location = New System.Drawing.Point(195, 399)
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
        Me.txtClaveFactura5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura5.Location = New System.Drawing.Point(195, 427)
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
        Me.txtClaveFactura6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura6.Location = New System.Drawing.Point(195, 455)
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
        Me.btn_guardar.Location = New System.Drawing.Point(702, 12)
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
        Me.Button2.Location = New System.Drawing.Point(806, 12)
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
        Me.lblMensajes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMensajes.BackColor = System.Drawing.Color.Azure
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(395, 89)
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
        Me.cmbNuevaFormaPago.FormattingEnabled = True
        Me.cmbNuevaFormaPago.Location = New System.Drawing.Point(163, 48)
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
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 51)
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
        Me.LBLCONTABILIZADA.Location = New System.Drawing.Point(179, 34)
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
        Me.LBLREMESADA.Location = New System.Drawing.Point(309, 34)
        Me.LBLREMESADA.Name = "LBLREMESADA"
        Me.LBLREMESADA.Size = New System.Drawing.Size(13, 16)
        Me.LBLREMESADA.TabIndex = 503
        Me.LBLREMESADA.Text = "-"
        '
        'lblCargoCuenta
        '
        Me.lblCargoCuenta.AutoSize = True
        Me.lblCargoCuenta.BackColor = System.Drawing.Color.Transparent
        Me.lblCargoCuenta.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCargoCuenta.Location = New System.Drawing.Point(160, 75)
        Me.lblCargoCuenta.Name = "lblCargoCuenta"
        Me.lblCargoCuenta.Size = New System.Drawing.Size(133, 16)
        Me.lblCargoCuenta.TabIndex = 504
        Me.lblCargoCuenta.Text = "Nueva Forma de pago"
        Me.lblCargoCuenta.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(328, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(306, 25)
        Me.Label10.TabIndex = 505
        Me.Label10.Text = "no tocar codigo lo tiene nora"
        Me.Label10.Visible = False
        '
        'chkPagado
        '
        Me.chkPagado.AutoSize = True
        Me.chkPagado.BackColor = System.Drawing.Color.White
        Me.chkPagado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPagado.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkPagado.Location = New System.Drawing.Point(30, 535)
        Me.chkPagado.Name = "chkPagado"
        Me.chkPagado.Size = New System.Drawing.Size(132, 20)
        Me.chkPagado.TabIndex = 506
        Me.chkPagado.Text = "Factura Pagada"
        Me.chkPagado.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.lblCargoCuenta)
        Me.Panel1.Controls.Add(Me.txtFormaPago)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cmbNuevaFormaPago)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Location = New System.Drawing.Point(215, 486)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(559, 93)
        Me.Panel1.TabIndex = 507
        Me.Panel1.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(428, 16)
        Me.Label11.TabIndex = 489
        Me.Label11.Text = "Panel para ocultar forma de pago SOLO a Nortalia, después lo retocará NORA"
        Me.Label11.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label13.Location = New System.Drawing.Point(27, 110)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(134, 16)
        Me.Label13.TabIndex = 509
        Me.Label13.Text = "MODIFICAR TITULAR"
        '
        'ckcolegiado
        '
        Me.ckcolegiado.AutoSize = True
        Me.ckcolegiado.BackColor = System.Drawing.Color.White
        Me.ckcolegiado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckcolegiado.ForeColor = System.Drawing.Color.SteelBlue
        Me.ckcolegiado.Location = New System.Drawing.Point(30, 149)
        Me.ckcolegiado.Name = "ckcolegiado"
        Me.ckcolegiado.Size = New System.Drawing.Size(96, 20)
        Me.ckcolegiado.TabIndex = 510
        Me.ckcolegiado.Text = "Colegiado"
        Me.ckcolegiado.UseVisualStyleBackColor = False
        '
        'ckcliente
        '
        Me.ckcliente.AutoSize = True
        Me.ckcliente.BackColor = System.Drawing.Color.White
        Me.ckcliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckcliente.ForeColor = System.Drawing.Color.SteelBlue
        Me.ckcliente.Location = New System.Drawing.Point(145, 149)
        Me.ckcliente.Name = "ckcliente"
        Me.ckcliente.Size = New System.Drawing.Size(73, 20)
        Me.ckcliente.TabIndex = 511
        Me.ckcliente.Text = "Cliente"
        Me.ckcliente.UseVisualStyleBackColor = False
        '
        'cmbtitular
        '
        Me.cmbtitular.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtitular.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbtitular.FormattingEnabled = True
        Me.cmbtitular.Location = New System.Drawing.Point(242, 145)
        Me.cmbtitular.Name = "cmbtitular"
        Me.cmbtitular.Size = New System.Drawing.Size(454, 24)
        Me.cmbtitular.TabIndex = 512
        Me.cmbtitular.TabStop = False
        '
        'codtitular
        '
        Me.codtitular.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.codtitular.BackColor = System.Drawing.Color.Gainsboro
        Me.codtitular.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.codtitular.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.codtitular.Location = New System.Drawing.Point(766, 145)
        Me.codtitular.Multiline = True
        Me.codtitular.Name = "codtitular"
        Me.codtitular.ReadOnly = True
        Me.codtitular.Size = New System.Drawing.Size(101, 23)
        Me.codtitular.TabIndex = 513
        Me.codtitular.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label12.Location = New System.Drawing.Point(721, 151)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 16)
        Me.Label12.TabIndex = 514
        Me.Label12.Text = "Cod."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label14.Location = New System.Drawing.Point(27, 205)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(185, 16)
        Me.Label14.TabIndex = 515
        Me.Label14.Text = "VINCULAR A UN CONTRATO"
        '
        'lbl8
        '
        Me.lbl8.AutoSize = True
        Me.lbl8.BackColor = System.Drawing.Color.Transparent
        Me.lbl8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Location = New System.Drawing.Point(27, 241)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(90, 16)
        Me.lbl8.TabIndex = 520
        Me.lbl8.Text = "Nº de Contrato"
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_NContrato2
        '
        Me.TB_NContrato2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NContrato2.Location = New System.Drawing.Point(211, 236)
        Me.TB_NContrato2.MaxLength = 5
        Me.TB_NContrato2.Name = "TB_NContrato2"
        Me.TB_NContrato2.Size = New System.Drawing.Size(55, 21)
        Me.TB_NContrato2.TabIndex = 517
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(198, 239)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 16)
        Me.Label15.TabIndex = 519
        Me.Label15.Text = "/"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(127, 239)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(21, 16)
        Me.Label16.TabIndex = 518
        Me.Label16.Text = "C-"
        '
        'TB_NContrato1
        '
        Me.TB_NContrato1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NContrato1.Location = New System.Drawing.Point(148, 236)
        Me.TB_NContrato1.MaxLength = 4
        Me.TB_NContrato1.Name = "TB_NContrato1"
        Me.TB_NContrato1.Size = New System.Drawing.Size(49, 21)
        Me.TB_NContrato1.TabIndex = 516
        '
        'chknocontabilizar
        '
        Me.chknocontabilizar.AutoSize = True
        Me.chknocontabilizar.BackColor = System.Drawing.Color.White
        Me.chknocontabilizar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chknocontabilizar.ForeColor = System.Drawing.Color.SteelBlue
        Me.chknocontabilizar.Location = New System.Drawing.Point(168, 535)
        Me.chknocontabilizar.Name = "chknocontabilizar"
        Me.chknocontabilizar.Size = New System.Drawing.Size(127, 20)
        Me.chknocontabilizar.TabIndex = 521
        Me.chknocontabilizar.Text = "No contabilizar"
        Me.chknocontabilizar.UseVisualStyleBackColor = False
        '
        'lblnumfactrectificada
        '
        Me.lblnumfactrectificada.AutoSize = True
        Me.lblnumfactrectificada.BackColor = System.Drawing.Color.Transparent
        Me.lblnumfactrectificada.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnumfactrectificada.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblnumfactrectificada.Location = New System.Drawing.Point(591, 205)
        Me.lblnumfactrectificada.Name = "lblnumfactrectificada"
        Me.lblnumfactrectificada.Size = New System.Drawing.Size(13, 16)
        Me.lblnumfactrectificada.TabIndex = 522
        Me.lblnumfactrectificada.Text = "-"
        Me.lblnumfactrectificada.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblnumfactrectificada.Visible = False
        '
        'labelDelgacion
        '
        Me.labelDelgacion.AutoSize = True
        Me.labelDelgacion.BackColor = System.Drawing.Color.Transparent
        Me.labelDelgacion.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDelgacion.ForeColor = System.Drawing.Color.SteelBlue
        Me.labelDelgacion.Location = New System.Drawing.Point(677, 241)
        Me.labelDelgacion.Name = "labelDelgacion"
        Me.labelDelgacion.Size = New System.Drawing.Size(83, 16)
        Me.labelDelgacion.TabIndex = 523
        Me.labelDelgacion.Text = "Delegación"
        Me.labelDelgacion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDelegacion
        '
        Me.txtDelegacion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDelegacion.BackColor = System.Drawing.Color.White
        Me.txtDelegacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDelegacion.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDelegacion.Location = New System.Drawing.Point(766, 237)
        Me.txtDelegacion.Multiline = True
        Me.txtDelegacion.Name = "txtDelegacion"
        Me.txtDelegacion.Size = New System.Drawing.Size(101, 23)
        Me.txtDelegacion.TabIndex = 524
        '
        'LabelProy
        '
        Me.LabelProy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelProy.AutoSize = True
        Me.LabelProy.BackColor = System.Drawing.Color.Transparent
        Me.LabelProy.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProy.Location = New System.Drawing.Point(361, 285)
        Me.LabelProy.Name = "LabelProy"
        Me.LabelProy.Size = New System.Drawing.Size(69, 16)
        Me.LabelProy.TabIndex = 525
        Me.LabelProy.Text = "PROYECTO"
        '
        'txtProy_1
        '
        Me.txtProy_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProy_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProy_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProy_1.Location = New System.Drawing.Point(388, 320)
        Me.txtProy_1.Multiline = True
        Me.txtProy_1.Name = "txtProy_1"
        Me.txtProy_1.Size = New System.Drawing.Size(42, 23)
        Me.txtProy_1.TabIndex = 526
        Me.txtProy_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProy_1.Visible = False
        '
        'txtProy_2
        '
        Me.txtProy_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProy_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProy_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProy_2.Location = New System.Drawing.Point(388, 347)
        Me.txtProy_2.Multiline = True
        Me.txtProy_2.Name = "txtProy_2"
        Me.txtProy_2.Size = New System.Drawing.Size(42, 23)
        Me.txtProy_2.TabIndex = 527
        Me.txtProy_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProy_2.Visible = False
        '
        'txtProy_3
        '
        Me.txtProy_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProy_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProy_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProy_3.Location = New System.Drawing.Point(388, 375)
        Me.txtProy_3.Multiline = True
        Me.txtProy_3.Name = "txtProy_3"
        Me.txtProy_3.Size = New System.Drawing.Size(42, 23)
        Me.txtProy_3.TabIndex = 528
        Me.txtProy_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProy_3.Visible = False
        '
        'txtProy_4
        '
        Me.txtProy_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProy_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProy_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProy_4.Location = New System.Drawing.Point(388, 402)
        Me.txtProy_4.Multiline = True
        Me.txtProy_4.Name = "txtProy_4"
        Me.txtProy_4.Size = New System.Drawing.Size(42, 23)
        Me.txtProy_4.TabIndex = 529
        Me.txtProy_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProy_4.Visible = False
        '
        'txtProy_5
        '
        Me.txtProy_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProy_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProy_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProy_5.Location = New System.Drawing.Point(388, 430)
        Me.txtProy_5.Multiline = True
        Me.txtProy_5.Name = "txtProy_5"
        Me.txtProy_5.Size = New System.Drawing.Size(42, 23)
        Me.txtProy_5.TabIndex = 530
        Me.txtProy_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProy_5.Visible = False
        '
        'txtProy_6
        '
        Me.txtProy_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProy_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProy_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProy_6.Location = New System.Drawing.Point(388, 457)
        Me.txtProy_6.Multiline = True
        Me.txtProy_6.Name = "txtProy_6"
        Me.txtProy_6.Size = New System.Drawing.Size(42, 23)
        Me.txtProy_6.TabIndex = 531
        Me.txtProy_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProy_6.Visible = False
        '
        'btnEliminar_1
        '
        Me.btnEliminar_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnEliminar_1.BackgroundImage = CType(resources.GetObject("btnEliminar_1.BackgroundImage"), System.Drawing.Image)
        Me.btnEliminar_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEliminar_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminar_1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar_1.ForeColor = System.Drawing.Color.White
        Me.btnEliminar_1.Location = New System.Drawing.Point(14, 319)
        Me.btnEliminar_1.Name = "btnEliminar_1"
        Me.btnEliminar_1.Size = New System.Drawing.Size(29, 21)
        Me.btnEliminar_1.TabIndex = 532
        Me.btnEliminar_1.UseVisualStyleBackColor = False
        Me.btnEliminar_1.Visible = False
        '
        'btnEliminar_2
        '
        Me.btnEliminar_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnEliminar_2.BackgroundImage = CType(resources.GetObject("btnEliminar_2.BackgroundImage"), System.Drawing.Image)
        Me.btnEliminar_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEliminar_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminar_2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar_2.ForeColor = System.Drawing.Color.White
        Me.btnEliminar_2.Location = New System.Drawing.Point(14, 346)
        Me.btnEliminar_2.Name = "btnEliminar_2"
        Me.btnEliminar_2.Size = New System.Drawing.Size(29, 21)
        Me.btnEliminar_2.TabIndex = 533
        Me.btnEliminar_2.UseVisualStyleBackColor = False
        Me.btnEliminar_2.Visible = False
        '
        'btnEliminar_3
        '
        Me.btnEliminar_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnEliminar_3.BackgroundImage = CType(resources.GetObject("btnEliminar_3.BackgroundImage"), System.Drawing.Image)
        Me.btnEliminar_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEliminar_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminar_3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar_3.ForeColor = System.Drawing.Color.White
        Me.btnEliminar_3.Location = New System.Drawing.Point(14, 374)
        Me.btnEliminar_3.Name = "btnEliminar_3"
        Me.btnEliminar_3.Size = New System.Drawing.Size(29, 21)
        Me.btnEliminar_3.TabIndex = 534
        Me.btnEliminar_3.UseVisualStyleBackColor = False
        Me.btnEliminar_3.Visible = False
        '
        'btnEliminar_4
        '
        Me.btnEliminar_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnEliminar_4.BackgroundImage = CType(resources.GetObject("btnEliminar_4.BackgroundImage"), System.Drawing.Image)
        Me.btnEliminar_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEliminar_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminar_4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar_4.ForeColor = System.Drawing.Color.White
        Me.btnEliminar_4.Location = New System.Drawing.Point(14, 402)
        Me.btnEliminar_4.Name = "btnEliminar_4"
        Me.btnEliminar_4.Size = New System.Drawing.Size(29, 21)
        Me.btnEliminar_4.TabIndex = 535
        Me.btnEliminar_4.UseVisualStyleBackColor = False
        Me.btnEliminar_4.Visible = False
        '
        'btnEliminar_5
        '
        Me.btnEliminar_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnEliminar_5.BackgroundImage = CType(resources.GetObject("btnEliminar_5.BackgroundImage"), System.Drawing.Image)
        Me.btnEliminar_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEliminar_5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminar_5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar_5.ForeColor = System.Drawing.Color.White
        Me.btnEliminar_5.Location = New System.Drawing.Point(14, 429)
        Me.btnEliminar_5.Name = "btnEliminar_5"
        Me.btnEliminar_5.Size = New System.Drawing.Size(29, 21)
        Me.btnEliminar_5.TabIndex = 536
        Me.btnEliminar_5.UseVisualStyleBackColor = False
        Me.btnEliminar_5.Visible = False
        '
        'btnEliminar_6
        '
        Me.btnEliminar_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnEliminar_6.BackgroundImage = CType(resources.GetObject("btnEliminar_6.BackgroundImage"), System.Drawing.Image)
        Me.btnEliminar_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEliminar_6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminar_6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar_6.ForeColor = System.Drawing.Color.White
        Me.btnEliminar_6.Location = New System.Drawing.Point(14, 457)
        Me.btnEliminar_6.Name = "btnEliminar_6"
        Me.btnEliminar_6.Size = New System.Drawing.Size(29, 21)
        Me.btnEliminar_6.TabIndex = 537
        Me.btnEliminar_6.UseVisualStyleBackColor = False
        Me.btnEliminar_6.Visible = False
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(432, 285)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 16)
        Me.Label17.TabIndex = 538
        Me.Label17.Text = "DELEGACIÓN"
        '
        'txtDel_6
        '
        Me.txtDel_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDel_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDel_6.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDel_6.Location = New System.Drawing.Point(448, 457)
        Me.txtDel_6.Multiline = True
        Me.txtDel_6.Name = "txtDel_6"
        Me.txtDel_6.Size = New System.Drawing.Size(42, 23)
        Me.txtDel_6.TabIndex = 544
        Me.txtDel_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDel_6.Visible = False
        '
        'txtDel_5
        '
        Me.txtDel_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDel_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDel_5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDel_5.Location = New System.Drawing.Point(448, 430)
        Me.txtDel_5.Multiline = True
        Me.txtDel_5.Name = "txtDel_5"
        Me.txtDel_5.Size = New System.Drawing.Size(42, 23)
        Me.txtDel_5.TabIndex = 543
        Me.txtDel_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDel_5.Visible = False
        '
        'txtDel_4
        '
        Me.txtDel_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDel_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDel_4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDel_4.Location = New System.Drawing.Point(448, 402)
        Me.txtDel_4.Multiline = True
        Me.txtDel_4.Name = "txtDel_4"
        Me.txtDel_4.Size = New System.Drawing.Size(42, 23)
        Me.txtDel_4.TabIndex = 542
        Me.txtDel_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDel_4.Visible = False
        '
        'txtDel_3
        '
        Me.txtDel_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDel_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDel_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDel_3.Location = New System.Drawing.Point(448, 375)
        Me.txtDel_3.Multiline = True
        Me.txtDel_3.Name = "txtDel_3"
        Me.txtDel_3.Size = New System.Drawing.Size(42, 23)
        Me.txtDel_3.TabIndex = 541
        Me.txtDel_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDel_3.Visible = False
        '
        'txtDel_2
        '
        Me.txtDel_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDel_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDel_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDel_2.Location = New System.Drawing.Point(448, 347)
        Me.txtDel_2.Multiline = True
        Me.txtDel_2.Name = "txtDel_2"
        Me.txtDel_2.Size = New System.Drawing.Size(42, 23)
        Me.txtDel_2.TabIndex = 540
        Me.txtDel_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDel_2.Visible = False
        '
        'txtDel_1
        '
        Me.txtDel_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDel_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDel_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDel_1.Location = New System.Drawing.Point(448, 320)
        Me.txtDel_1.Multiline = True
        Me.txtDel_1.Name = "txtDel_1"
        Me.txtDel_1.Size = New System.Drawing.Size(42, 23)
        Me.txtDel_1.TabIndex = 539
        Me.txtDel_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDel_1.Visible = False
        '
        'econ_ModificarFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(933, 586)
        Me.Controls.Add(Me.txtDel_6)
        Me.Controls.Add(Me.txtDel_5)
        Me.Controls.Add(Me.txtDel_4)
        Me.Controls.Add(Me.txtDel_3)
        Me.Controls.Add(Me.txtDel_2)
        Me.Controls.Add(Me.txtDel_1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.btnEliminar_6)
        Me.Controls.Add(Me.btnEliminar_5)
        Me.Controls.Add(Me.btnEliminar_4)
        Me.Controls.Add(Me.btnEliminar_3)
        Me.Controls.Add(Me.btnEliminar_2)
        Me.Controls.Add(Me.btnEliminar_1)
        Me.Controls.Add(Me.txtProy_6)
        Me.Controls.Add(Me.txtProy_5)
        Me.Controls.Add(Me.txtProy_4)
        Me.Controls.Add(Me.txtProy_3)
        Me.Controls.Add(Me.txtProy_2)
        Me.Controls.Add(Me.txtProy_1)
        Me.Controls.Add(Me.LabelProy)
        Me.Controls.Add(Me.txtDelegacion)
        Me.Controls.Add(Me.labelDelgacion)
        Me.Controls.Add(Me.lblnumfactrectificada)
        Me.Controls.Add(Me.chknocontabilizar)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.TB_NContrato2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TB_NContrato1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.codtitular)
        Me.Controls.Add(Me.cmbtitular)
        Me.Controls.Add(Me.ckcliente)
        Me.Controls.Add(Me.ckcolegiado)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkPagado)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LBLREMESADA)
        Me.Controls.Add(Me.LBLCONTABILIZADA)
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
        Me.Name = "econ_ModificarFactura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modificar Factura"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources1 As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C_Avisos_Facturas))
        Me.GridColegiados = New System.Windows.Forms.DataGridView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.lblColegiado = New System.Windows.Forms.Label()
        Me.PanelAvisoFactura = New System.Windows.Forms.Panel()
        Me.cmdNuevoCliente = New System.Windows.Forms.Button()
        Me.lblcliente = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPorcentaje = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkPagado = New System.Windows.Forms.CheckBox()
        Me.txtFechaFactura = New System.Windows.Forms.TextBox()
        Me.ccolegiadoTEMP = New System.Windows.Forms.Label()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdGuardarFactura = New System.Windows.Forms.Button()
        Me.lblTotalFactura = New System.Windows.Forms.Label()
        Me.cmbIRPF = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblNumeroFactura = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFormaPago = New System.Windows.Forms.ComboBox()
        Me.pnlConcepto = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.incluir347 = New System.Windows.Forms.Label()
        Me.lbldepartamento = New System.Windows.Forms.Label()
        Me.departamento = New System.Windows.Forms.Label()
        Me.lblproyecto = New System.Windows.Forms.Label()
        Me.proyecto = New System.Windows.Forms.Label()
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
        Me.cmdMasConceptos = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.datagrid_busqueda = New System.Windows.Forms.DataGridView()
        Me.lblExpediente = New System.Windows.Forms.Label()
        Me.cmdNuevoAvisoFactura = New System.Windows.Forms.Button()
        Me.gridAvisos = New System.Windows.Forms.DataGridView()
        Me.GridFActuras = New System.Windows.Forms.DataGridView()
        Me.lblAvisos = New System.Windows.Forms.Label()
        Me.lblFacturas = New System.Windows.Forms.Label()
        Me.cmdImprimirAviso = New System.Windows.Forms.Button()
        Me.panelFacturas = New System.Windows.Forms.Panel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Borrar = New System.Windows.Forms.Button()
        Me.cmdNuevaFacturaGastos = New System.Windows.Forms.Button()
        Me.cmdGenerarAviso_carpetaGalvator = New System.Windows.Forms.Button()
        Me.cmdGenerarFactura_carpetaGalvator = New System.Windows.Forms.Button()
        Me.cmdImprimirFactura = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.GridColegiados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAvisoFactura.SuspendLayout()
        Me.pnlConcepto.SuspendLayout()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridAvisos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridFActuras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelFacturas.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridColegiados
        '
        Me.GridColegiados.AllowUserToAddRows = False
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColegiados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle25
        Me.GridColegiados.BackgroundColor = System.Drawing.Color.White
        Me.GridColegiados.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridColegiados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.GridColegiados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridColegiados.DefaultCellStyle = DataGridViewCellStyle6
        Me.GridColegiados.Location = New System.Drawing.Point(61, 47)
        Me.GridColegiados.Name = "GridColegiados"
        Me.GridColegiados.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridColegiados.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.GridColegiados.RowHeadersWidth = 20
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColegiados.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.GridColegiados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridColegiados.Size = New System.Drawing.Size(797, 122)
        Me.GridColegiados.TabIndex = 516
        Me.GridColegiados.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources._6_2
        Me.PictureBox1.Location = New System.Drawing.Point(20, 47)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 80)
        Me.PictureBox1.TabIndex = 525
        Me.PictureBox1.TabStop = False
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.BackColor = System.Drawing.Color.White
        Me.label1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.label1.Location = New System.Drawing.Point(7, 69)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(77, 16)
        Me.label1.TabIndex = 526
        Me.label1.Text = "Colegiado"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColegiado
        '
        Me.lblColegiado.BackColor = System.Drawing.Color.Transparent
        Me.lblColegiado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColegiado.Location = New System.Drawing.Point(90, 70)
        Me.lblColegiado.Name = "lblColegiado"
        Me.lblColegiado.Size = New System.Drawing.Size(686, 50)
        Me.lblColegiado.TabIndex = 527
        Me.lblColegiado.Text = " -----  ELIJA UN COLEGIADO -------"
        '
        'PanelAvisoFactura
        '
        Me.PanelAvisoFactura.Controls.Add(Me.cmdNuevoCliente)
        Me.PanelAvisoFactura.Controls.Add(Me.lblcliente)
        Me.PanelAvisoFactura.Controls.Add(Me.Label5)
        Me.PanelAvisoFactura.Controls.Add(Me.Label4)
        Me.PanelAvisoFactura.Controls.Add(Me.txtPorcentaje)
        Me.PanelAvisoFactura.Controls.Add(Me.Button4)
        Me.PanelAvisoFactura.Controls.Add(Me.Button3)
        Me.PanelAvisoFactura.Controls.Add(Me.Button1)
        Me.PanelAvisoFactura.Controls.Add(Me.chkPagado)
        Me.PanelAvisoFactura.Controls.Add(Me.txtFechaFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.ccolegiadoTEMP)
        Me.PanelAvisoFactura.Controls.Add(Me.lblMensajes)
        Me.PanelAvisoFactura.Controls.Add(Me.Button2)
        Me.PanelAvisoFactura.Controls.Add(Me.cmdGuardarFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.lblTotalFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.cmbIRPF)
        Me.PanelAvisoFactura.Controls.Add(Me.Label14)
        Me.PanelAvisoFactura.Controls.Add(Me.Label12)
        Me.PanelAvisoFactura.Controls.Add(Me.lblNumeroFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.Label8)
        Me.PanelAvisoFactura.Controls.Add(Me.Label7)
        Me.PanelAvisoFactura.Controls.Add(Me.Label3)
        Me.PanelAvisoFactura.Controls.Add(Me.cmbFormaPago)
        Me.PanelAvisoFactura.Controls.Add(Me.pnlConcepto)
        Me.PanelAvisoFactura.Controls.Add(Me.cmdMasConceptos)
        Me.PanelAvisoFactura.Controls.Add(Me.Label2)
        Me.PanelAvisoFactura.Controls.Add(Me.label1)
        Me.PanelAvisoFactura.Controls.Add(Me.lblColegiado)
        Me.PanelAvisoFactura.Controls.Add(Me.datagrid_busqueda)
        Me.PanelAvisoFactura.Location = New System.Drawing.Point(1100, 170)
        Me.PanelAvisoFactura.Name = "PanelAvisoFactura"
        Me.PanelAvisoFactura.Size = New System.Drawing.Size(1079, 493)
        Me.PanelAvisoFactura.TabIndex = 528
        Me.PanelAvisoFactura.Visible = False
        '
        'cmdNuevoCliente
        '
        Me.cmdNuevoCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoCliente.FlatAppearance.BorderSize = 0
        Me.cmdNuevoCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoCliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoCliente.ForeColor = System.Drawing.Color.White
        Me.cmdNuevoCliente.Location = New System.Drawing.Point(68, 123)
        Me.cmdNuevoCliente.Name = "cmdNuevoCliente"
        Me.cmdNuevoCliente.Size = New System.Drawing.Size(31, 25)
        Me.cmdNuevoCliente.TabIndex = 554
        Me.cmdNuevoCliente.TabStop = False
        Me.cmdNuevoCliente.Text = "+"
        Me.cmdNuevoCliente.UseVisualStyleBackColor = False
        '
        'lblcliente
        '
        Me.lblcliente.BackColor = System.Drawing.Color.Transparent
        Me.lblcliente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcliente.Location = New System.Drawing.Point(101, 124)
        Me.lblcliente.Name = "lblcliente"
        Me.lblcliente.Size = New System.Drawing.Size(667, 42)
        Me.lblcliente.TabIndex = 553
        Me.lblcliente.Text = "¡Solo válido para generar Avisos!   -Elegir un cliente previamente creado"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label5.Location = New System.Drawing.Point(8, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 16)
        Me.Label5.TabIndex = 552
        Me.Label5.Text = "Cliente"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(68, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 16)
        Me.Label4.TabIndex = 551
        Me.Label4.Text = "%"
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Location = New System.Drawing.Point(9, 89)
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(53, 20)
        Me.txtPorcentaje.TabIndex = 550
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Transparent
        Me.Button4.Location = New System.Drawing.Point(312, 434)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(138, 25)
        Me.Button4.TabIndex = 549
        Me.Button4.TabStop = False
        Me.Button4.Text = "Guardar Factura"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(60, 180)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(162, 25)
        Me.Button3.TabIndex = 548
        Me.Button3.TabStop = False
        Me.Button3.Text = "Tarifa Visado/Registro"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(600, 434)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 25)
        Me.Button1.TabIndex = 547
        Me.Button1.TabStop = False
        Me.Button1.Text = "Limpiar"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'chkPagado
        '
        Me.chkPagado.AutoSize = True
        Me.chkPagado.BackColor = System.Drawing.Color.White
        Me.chkPagado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPagado.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkPagado.Location = New System.Drawing.Point(362, 87)
        Me.chkPagado.Name = "chkPagado"
        Me.chkPagado.Size = New System.Drawing.Size(126, 20)
        Me.chkPagado.TabIndex = 546
        Me.chkPagado.Text = "eliminar grupo"
        Me.chkPagado.UseVisualStyleBackColor = False
        Me.chkPagado.Visible = False
        '
        'txtFechaFactura
        '
        Me.txtFechaFactura.Location = New System.Drawing.Point(303, 25)
        Me.txtFechaFactura.Name = "txtFechaFactura"
        Me.txtFechaFactura.Size = New System.Drawing.Size(114, 20)
        Me.txtFechaFactura.TabIndex = 545
        '
        'ccolegiadoTEMP
        '
        Me.ccolegiadoTEMP.AutoSize = True
        Me.ccolegiadoTEMP.BackColor = System.Drawing.Color.Transparent
        Me.ccolegiadoTEMP.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ccolegiadoTEMP.Location = New System.Drawing.Point(16, 53)
        Me.ccolegiadoTEMP.Name = "ccolegiadoTEMP"
        Me.ccolegiadoTEMP.Size = New System.Drawing.Size(99, 16)
        Me.ccolegiadoTEMP.TabIndex = 544
        Me.ccolegiadoTEMP.Text = "ccolegiadoTEMP"
        Me.ccolegiadoTEMP.Visible = False
        '
        'lblMensajes
        '
        Me.lblMensajes.BackColor = System.Drawing.Color.Azure
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(377, 462)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(399, 19)
        Me.lblMensajes.TabIndex = 543
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMensajes.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(691, 434)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 25)
        Me.Button2.TabIndex = 542
        Me.Button2.TabStop = False
        Me.Button2.Text = "Cerrar"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'cmdGuardarFactura
        '
        Me.cmdGuardarFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardarFactura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardarFactura.FlatAppearance.BorderSize = 0
        Me.cmdGuardarFactura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGuardarFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGuardarFactura.ForeColor = System.Drawing.Color.Transparent
        Me.cmdGuardarFactura.Location = New System.Drawing.Point(456, 434)
        Me.cmdGuardarFactura.Name = "cmdGuardarFactura"
        Me.cmdGuardarFactura.Size = New System.Drawing.Size(138, 25)
        Me.cmdGuardarFactura.TabIndex = 541
        Me.cmdGuardarFactura.TabStop = False
        Me.cmdGuardarFactura.Text = "Guardar Aviso"
        Me.cmdGuardarFactura.UseVisualStyleBackColor = False
        '
        'lblTotalFactura
        '
        Me.lblTotalFactura.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFactura.Location = New System.Drawing.Point(695, 28)
        Me.lblTotalFactura.Name = "lblTotalFactura"
        Me.lblTotalFactura.Size = New System.Drawing.Size(81, 19)
        Me.lblTotalFactura.TabIndex = 540
        Me.lblTotalFactura.Text = "0"
        Me.lblTotalFactura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbIRPF
        '
        Me.cmbIRPF.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIRPF.FormattingEnabled = True
        Me.cmbIRPF.Items.AddRange(New Object() {"0", "4", "7", "8", "10", "15", "16", "18", "19", "21"})
        Me.cmbIRPF.Location = New System.Drawing.Point(558, 22)
        Me.cmbIRPF.Name = "cmbIRPF"
        Me.cmbIRPF.Size = New System.Drawing.Size(57, 23)
        Me.cmbIRPF.TabIndex = 538
        Me.cmbIRPF.TabStop = False
        Me.cmbIRPF.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(621, 28)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 16)
        Me.Label14.TabIndex = 539
        Me.Label14.Text = "Total Aviso:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(522, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 16)
        Me.Label12.TabIndex = 537
        Me.Label12.Text = "IRPF:"
        '
        'lblNumeroFactura
        '
        Me.lblNumeroFactura.BackColor = System.Drawing.Color.Transparent
        Me.lblNumeroFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroFactura.Location = New System.Drawing.Point(98, 28)
        Me.lblNumeroFactura.Name = "lblNumeroFactura"
        Me.lblNumeroFactura.Size = New System.Drawing.Size(87, 16)
        Me.lblNumeroFactura.TabIndex = 536
        Me.lblNumeroFactura.Text = "F(2014)-1"
        Me.lblNumeroFactura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 16)
        Me.Label8.TabIndex = 534
        Me.Label8.Text = "Número Aviso:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(226, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 16)
        Me.Label7.TabIndex = 533
        Me.Label7.Text = "Fecha Aviso:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(359, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 16)
        Me.Label3.TabIndex = 532
        Me.Label3.Text = "Forma de Pago"
        Me.Label3.Visible = False
        '
        'cmbFormaPago
        '
        Me.cmbFormaPago.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFormaPago.FormattingEnabled = True
        Me.cmbFormaPago.Location = New System.Drawing.Point(395, 70)
        Me.cmbFormaPago.Name = "cmbFormaPago"
        Me.cmbFormaPago.Size = New System.Drawing.Size(579, 23)
        Me.cmbFormaPago.TabIndex = 531
        Me.cmbFormaPago.TabStop = False
        Me.cmbFormaPago.Visible = False
        '
        'pnlConcepto
        '
        Me.pnlConcepto.Controls.Add(Me.Label30)
        Me.pnlConcepto.Controls.Add(Me.incluir347)
        Me.pnlConcepto.Controls.Add(Me.lbldepartamento)
        Me.pnlConcepto.Controls.Add(Me.departamento)
        Me.pnlConcepto.Controls.Add(Me.lblproyecto)
        Me.pnlConcepto.Controls.Add(Me.proyecto)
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
        Me.pnlConcepto.Location = New System.Drawing.Point(8, 211)
        Me.pnlConcepto.Name = "pnlConcepto"
        Me.pnlConcepto.Size = New System.Drawing.Size(583, 217)
        Me.pnlConcepto.TabIndex = 529
        Me.pnlConcepto.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(15, 167)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(60, 16)
        Me.Label30.TabIndex = 428
        Me.Label30.Text = "Incluir 347"
        '
        'incluir347
        '
        Me.incluir347.AutoSize = True
        Me.incluir347.BackColor = System.Drawing.Color.Transparent
        Me.incluir347.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.incluir347.Location = New System.Drawing.Point(20, 191)
        Me.incluir347.Name = "incluir347"
        Me.incluir347.Size = New System.Drawing.Size(14, 16)
        Me.incluir347.TabIndex = 427
        Me.incluir347.Text = "0"
        '
        'lbldepartamento
        '
        Me.lbldepartamento.AutoSize = True
        Me.lbldepartamento.BackColor = System.Drawing.Color.Transparent
        Me.lbldepartamento.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldepartamento.Location = New System.Drawing.Point(15, 117)
        Me.lbldepartamento.Name = "lbldepartamento"
        Me.lbldepartamento.Size = New System.Drawing.Size(89, 16)
        Me.lbldepartamento.TabIndex = 426
        Me.lbldepartamento.Text = "Departamento"
        '
        'departamento
        '
        Me.departamento.AutoSize = True
        Me.departamento.BackColor = System.Drawing.Color.Transparent
        Me.departamento.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.departamento.Location = New System.Drawing.Point(20, 142)
        Me.departamento.Name = "departamento"
        Me.departamento.Size = New System.Drawing.Size(14, 16)
        Me.departamento.TabIndex = 425
        Me.departamento.Text = "0"
        '
        'lblproyecto
        '
        Me.lblproyecto.AutoSize = True
        Me.lblproyecto.BackColor = System.Drawing.Color.Transparent
        Me.lblproyecto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblproyecto.Location = New System.Drawing.Point(126, 117)
        Me.lblproyecto.Name = "lblproyecto"
        Me.lblproyecto.Size = New System.Drawing.Size(56, 16)
        Me.lblproyecto.TabIndex = 424
        Me.lblproyecto.Text = "Proyecto"
        '
        'proyecto
        '
        Me.proyecto.AutoSize = True
        Me.proyecto.BackColor = System.Drawing.Color.Transparent
        Me.proyecto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.proyecto.Location = New System.Drawing.Point(131, 141)
        Me.proyecto.Name = "proyecto"
        Me.proyecto.Size = New System.Drawing.Size(14, 16)
        Me.proyecto.TabIndex = 423
        Me.proyecto.Text = "0"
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
        Me.cmdRefresh.Visible = False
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
        'cmdMasConceptos
        '
        Me.cmdMasConceptos.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdMasConceptos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdMasConceptos.FlatAppearance.BorderSize = 0
        Me.cmdMasConceptos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMasConceptos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMasConceptos.ForeColor = System.Drawing.Color.White
        Me.cmdMasConceptos.Location = New System.Drawing.Point(8, 180)
        Me.cmdMasConceptos.Name = "cmdMasConceptos"
        Me.cmdMasConceptos.Size = New System.Drawing.Size(31, 25)
        Me.cmdMasConceptos.TabIndex = 528
        Me.cmdMasConceptos.TabStop = False
        Me.cmdMasConceptos.Text = "+"
        Me.cmdMasConceptos.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(5, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(141, 16)
        Me.Label2.TabIndex = 527
        Me.Label2.Text = "Nuevo Aviso Factura"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'datagrid_busqueda
        '
        Me.datagrid_busqueda.AllowUserToAddRows = False
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datagrid_busqueda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle26
        Me.datagrid_busqueda.BackgroundColor = System.Drawing.Color.White
        Me.datagrid_busqueda.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datagrid_busqueda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.datagrid_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.datagrid_busqueda.DefaultCellStyle = DataGridViewCellStyle21
        Me.datagrid_busqueda.Location = New System.Drawing.Point(8, 211)
        Me.datagrid_busqueda.Name = "datagrid_busqueda"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datagrid_busqueda.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.datagrid_busqueda.RowHeadersWidth = 20
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datagrid_busqueda.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.datagrid_busqueda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.datagrid_busqueda.Size = New System.Drawing.Size(768, 217)
        Me.datagrid_busqueda.TabIndex = 530
        Me.datagrid_busqueda.TabStop = False
        '
        'lblExpediente
        '
        Me.lblExpediente.AutoSize = True
        Me.lblExpediente.BackColor = System.Drawing.Color.Transparent
        Me.lblExpediente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpediente.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblExpediente.Location = New System.Drawing.Point(17, 20)
        Me.lblExpediente.Name = "lblExpediente"
        Me.lblExpediente.Size = New System.Drawing.Size(88, 16)
        Me.lblExpediente.TabIndex = 529
        Me.lblExpediente.Text = "Expediente: "
        Me.lblExpediente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdNuevoAvisoFactura
        '
        Me.cmdNuevoAvisoFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoAvisoFactura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoAvisoFactura.FlatAppearance.BorderSize = 0
        Me.cmdNuevoAvisoFactura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoAvisoFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoAvisoFactura.ForeColor = System.Drawing.Color.White
        Me.cmdNuevoAvisoFactura.Location = New System.Drawing.Point(914, 26)
        Me.cmdNuevoAvisoFactura.Name = "cmdNuevoAvisoFactura"
        Me.cmdNuevoAvisoFactura.Size = New System.Drawing.Size(175, 25)
        Me.cmdNuevoAvisoFactura.TabIndex = 530
        Me.cmdNuevoAvisoFactura.TabStop = False
        Me.cmdNuevoAvisoFactura.Text = "Nuevo Aviso o Factura"
        Me.cmdNuevoAvisoFactura.UseVisualStyleBackColor = False
        '
        'gridAvisos
        '
        Me.gridAvisos.AllowUserToAddRows = False
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridAvisos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.gridAvisos.BackgroundColor = System.Drawing.Color.White
        Me.gridAvisos.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAvisos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.gridAvisos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridAvisos.DefaultCellStyle = DataGridViewCellStyle17
        Me.gridAvisos.Location = New System.Drawing.Point(6, 19)
        Me.gridAvisos.Name = "gridAvisos"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAvisos.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.gridAvisos.RowHeadersWidth = 20
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridAvisos.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.gridAvisos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAvisos.Size = New System.Drawing.Size(959, 194)
        Me.gridAvisos.TabIndex = 531
        Me.gridAvisos.TabStop = False
        '
        'GridFActuras
        '
        Me.GridFActuras.AllowUserToAddRows = False
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFActuras.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle20
        Me.GridFActuras.BackgroundColor = System.Drawing.Color.White
        Me.GridFActuras.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridFActuras.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.GridFActuras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridFActuras.DefaultCellStyle = DataGridViewCellStyle14
        Me.GridFActuras.Location = New System.Drawing.Point(6, 257)
        Me.GridFActuras.Name = "GridFActuras"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridFActuras.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.GridFActuras.RowHeadersWidth = 20
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFActuras.RowsDefaultCellStyle = DataGridViewCellStyle23
        Me.GridFActuras.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridFActuras.Size = New System.Drawing.Size(1015, 231)
        Me.GridFActuras.TabIndex = 532
        Me.GridFActuras.TabStop = False
        '
        'lblAvisos
        '
        Me.lblAvisos.AutoSize = True
        Me.lblAvisos.BackColor = System.Drawing.Color.Transparent
        Me.lblAvisos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvisos.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblAvisos.Location = New System.Drawing.Point(6, 0)
        Me.lblAvisos.Name = "lblAvisos"
        Me.lblAvisos.Size = New System.Drawing.Size(49, 16)
        Me.lblAvisos.TabIndex = 533
        Me.lblAvisos.Text = "Avisos"
        Me.lblAvisos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFacturas
        '
        Me.lblFacturas.AutoSize = True
        Me.lblFacturas.BackColor = System.Drawing.Color.Transparent
        Me.lblFacturas.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFacturas.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblFacturas.Location = New System.Drawing.Point(6, 238)
        Me.lblFacturas.Name = "lblFacturas"
        Me.lblFacturas.Size = New System.Drawing.Size(63, 16)
        Me.lblFacturas.TabIndex = 534
        Me.lblFacturas.Text = "Facturas"
        Me.lblFacturas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdImprimirAviso
        '
        Me.cmdImprimirAviso.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirAviso.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirAviso.FlatAppearance.BorderSize = 0
        Me.cmdImprimirAviso.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimirAviso.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimirAviso.ForeColor = System.Drawing.Color.White
        Me.cmdImprimirAviso.Image = CType(resources1.GetObject("cmdImprimirAviso.Image"), System.Drawing.Image)
        Me.cmdImprimirAviso.Location = New System.Drawing.Point(1026, 19)
        Me.cmdImprimirAviso.Name = "cmdImprimirAviso"
        Me.cmdImprimirAviso.Size = New System.Drawing.Size(47, 49)
        Me.cmdImprimirAviso.TabIndex = 535
        Me.cmdImprimirAviso.TabStop = False
        Me.cmdImprimirAviso.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimirAviso.UseVisualStyleBackColor = False
        '
        'panelFacturas
        '
        Me.panelFacturas.BackColor = System.Drawing.Color.White
        Me.panelFacturas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelFacturas.Controls.Add(Me.Button6)
        Me.panelFacturas.Controls.Add(Me.Button5)
        Me.panelFacturas.Controls.Add(Me.Borrar)
        Me.panelFacturas.Controls.Add(Me.cmdNuevaFacturaGastos)
        Me.panelFacturas.Controls.Add(Me.cmdGenerarAviso_carpetaGalvator)
        Me.panelFacturas.Controls.Add(Me.cmdGenerarFactura_carpetaGalvator)
        Me.panelFacturas.Controls.Add(Me.cmdImprimirFactura)
        Me.panelFacturas.Controls.Add(Me.lblFacturas)
        Me.panelFacturas.Controls.Add(Me.cmdImprimirAviso)
        Me.panelFacturas.Controls.Add(Me.lblAvisos)
        Me.panelFacturas.Controls.Add(Me.gridAvisos)
        Me.panelFacturas.Controls.Add(Me.GridFActuras)
        Me.panelFacturas.Location = New System.Drawing.Point(15, 174)
        Me.panelFacturas.Name = "panelFacturas"
        Me.panelFacturas.Size = New System.Drawing.Size(1079, 493)
        Me.panelFacturas.TabIndex = 536
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button6.FlatAppearance.BorderSize = 0
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Image = CType(resources1.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(1026, 306)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(47, 45)
        Me.Button6.TabIndex = 573
        Me.Button6.TabStop = False
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Image = CType(resources1.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(971, 74)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(50, 51)
        Me.Button5.TabIndex = 572
        Me.Button5.TabStop = False
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Borrar
        '
        Me.Borrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Borrar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Borrar.FlatAppearance.BorderSize = 0
        Me.Borrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Borrar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Borrar.ForeColor = System.Drawing.Color.White
        Me.Borrar.Image = CType(resources1.GetObject("Borrar.Image"), System.Drawing.Image)
        Me.Borrar.Location = New System.Drawing.Point(971, 19)
        Me.Borrar.Name = "Borrar"
        Me.Borrar.Size = New System.Drawing.Size(49, 49)
        Me.Borrar.TabIndex = 571
        Me.Borrar.TabStop = False
        Me.Borrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Borrar, "Eliminar Documento de Liquidación Seleccionado")
        Me.Borrar.UseVisualStyleBackColor = False
        '
        'cmdNuevaFacturaGastos
        '
        Me.cmdNuevaFacturaGastos.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevaFacturaGastos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevaFacturaGastos.FlatAppearance.BorderSize = 0
        Me.cmdNuevaFacturaGastos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevaFacturaGastos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevaFacturaGastos.ForeColor = System.Drawing.Color.White
        Me.cmdNuevaFacturaGastos.Location = New System.Drawing.Point(971, 131)
        Me.cmdNuevaFacturaGastos.Name = "cmdNuevaFacturaGastos"
        Me.cmdNuevaFacturaGastos.Size = New System.Drawing.Size(103, 59)
        Me.cmdNuevaFacturaGastos.TabIndex = 569
        Me.cmdNuevaFacturaGastos.TabStop = False
        Me.cmdNuevaFacturaGastos.Text = "Facturar Aviso"
        Me.cmdNuevaFacturaGastos.UseVisualStyleBackColor = False
        '
        'cmdGenerarAviso_carpetaGalvator
        '
        Me.cmdGenerarAviso_carpetaGalvator.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGenerarAviso_carpetaGalvator.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGenerarAviso_carpetaGalvator.FlatAppearance.BorderSize = 0
        Me.cmdGenerarAviso_carpetaGalvator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGenerarAviso_carpetaGalvator.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenerarAviso_carpetaGalvator.ForeColor = System.Drawing.Color.White
        Me.cmdGenerarAviso_carpetaGalvator.Image = CType(resources1.GetObject("cmdGenerarAviso_carpetaGalvator.Image"), System.Drawing.Image)
        Me.cmdGenerarAviso_carpetaGalvator.Location = New System.Drawing.Point(1026, 74)
        Me.cmdGenerarAviso_carpetaGalvator.Name = "cmdGenerarAviso_carpetaGalvator"
        Me.cmdGenerarAviso_carpetaGalvator.Size = New System.Drawing.Size(47, 51)
        Me.cmdGenerarAviso_carpetaGalvator.TabIndex = 538
        Me.cmdGenerarAviso_carpetaGalvator.TabStop = False
        Me.cmdGenerarAviso_carpetaGalvator.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGenerarAviso_carpetaGalvator.UseVisualStyleBackColor = False
        '
        'cmdGenerarFactura_carpetaGalvator
        '
        Me.cmdGenerarFactura_carpetaGalvator.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGenerarFactura_carpetaGalvator.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGenerarFactura_carpetaGalvator.FlatAppearance.BorderSize = 0
        Me.cmdGenerarFactura_carpetaGalvator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGenerarFactura_carpetaGalvator.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenerarFactura_carpetaGalvator.ForeColor = System.Drawing.Color.White
        Me.cmdGenerarFactura_carpetaGalvator.Image = CType(resources1.GetObject("cmdGenerarFactura_carpetaGalvator.Image"), System.Drawing.Image)
        Me.cmdGenerarFactura_carpetaGalvator.Location = New System.Drawing.Point(1026, 359)
        Me.cmdGenerarFactura_carpetaGalvator.Name = "cmdGenerarFactura_carpetaGalvator"
        Me.cmdGenerarFactura_carpetaGalvator.Size = New System.Drawing.Size(47, 45)
        Me.cmdGenerarFactura_carpetaGalvator.TabIndex = 537
        Me.cmdGenerarFactura_carpetaGalvator.TabStop = False
        Me.cmdGenerarFactura_carpetaGalvator.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGenerarFactura_carpetaGalvator.UseVisualStyleBackColor = False
        '
        'cmdImprimirFactura
        '
        Me.cmdImprimirFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirFactura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirFactura.FlatAppearance.BorderSize = 0
        Me.cmdImprimirFactura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimirFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimirFactura.ForeColor = System.Drawing.Color.White
        Me.cmdImprimirFactura.Image = CType(resources1.GetObject("cmdImprimirFactura.Image"), System.Drawing.Image)
        Me.cmdImprimirFactura.Location = New System.Drawing.Point(1026, 255)
        Me.cmdImprimirFactura.Name = "cmdImprimirFactura"
        Me.cmdImprimirFactura.Size = New System.Drawing.Size(47, 45)
        Me.cmdImprimirFactura.TabIndex = 536
        Me.cmdImprimirFactura.TabStop = False
        Me.cmdImprimirFactura.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimirFactura.UseVisualStyleBackColor = False
        '
        'C_Avisos_Facturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1276, 680)
        Me.Controls.Add(Me.cmdNuevoAvisoFactura)
        Me.Controls.Add(Me.lblExpediente)
        Me.Controls.Add(Me.PanelAvisoFactura)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GridColegiados)
        Me.Controls.Add(Me.panelFacturas)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources1.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "C_Avisos_Facturas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Minutas"
        CType(Me.GridColegiados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAvisoFactura.ResumeLayout(False)
        Me.PanelAvisoFactura.PerformLayout()
        Me.pnlConcepto.ResumeLayout(False)
        Me.pnlConcepto.PerformLayout()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridAvisos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridFActuras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelFacturas.ResumeLayout(False)
        Me.panelFacturas.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

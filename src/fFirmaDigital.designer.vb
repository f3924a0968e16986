Partial Class fFirmaDigital
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fFirmaDigital))
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGridFicheros = New System.Windows.Forms.DataGridView()
        Me.TxtX = New System.Windows.Forms.TextBox()
        Me.TxtY = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RBDerecho = New System.Windows.Forms.RadioButton()
        Me.RBInferior = New System.Windows.Forms.RadioButton()
        Me.RBIzquierdo = New System.Windows.Forms.RadioButton()
        Me.CmdCarpeta = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkBloquear = New System.Windows.Forms.CheckBox()
        Me.PANELCOORDENADAS = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.OrientacionAB = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.AltoAB = New System.Windows.Forms.TextBox()
        Me.AnchoAB = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.panelAlicante = New System.Windows.Forms.GroupBox()
        Me.cmdAutomatizado = New System.Windows.Forms.Button()
        Me.chkVisadoTelematico = New System.Windows.Forms.CheckBox()
        Me.txtTextoFirma = New System.Windows.Forms.TextBox()
        Me.HU_EsquinaSupIzq = New System.Windows.Forms.CheckBox()
        Me.cmdVisadoBadajoz = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ALCoordenadas = New System.Windows.Forms.Panel()
        Me.chkRotarlaImagen = New System.Windows.Forms.CheckBox()
        Me.cmdImprimirCoordenadas = New System.Windows.Forms.Label()
        Me.chkALEsquina00 = New System.Windows.Forms.CheckBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ALHorientacion = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ALCorreccionAlto = New System.Windows.Forms.TextBox()
        Me.ALCorreccionAncho = New System.Windows.Forms.TextBox()
        Me.chkALCambiarCoordenadas = New System.Windows.Forms.CheckBox()
        Me.cmdFirmaAlicante = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.panel_FirmaVisible_sinMarcaAgua = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtcoordXCert_sup = New System.Windows.Forms.TextBox()
        Me.txtcoordYCert_sup = New System.Windows.Forms.TextBox()
        Me.chkFirmaVisible = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtPaginaCert = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtcoordXCert = New System.Windows.Forms.TextBox()
        Me.txtcoordYCert = New System.Windows.Forms.TextBox()
        Me.cmdCertificar_sinMarcaAgua = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PanelBurgos = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBurgosX = New System.Windows.Forms.TextBox()
        Me.txtBurgosY = New System.Windows.Forms.TextBox()
        Me.rbBurgosLateral = New System.Windows.Forms.RadioButton()
        Me.rbBurgos_Sello = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelNavarra = New System.Windows.Forms.Panel()
        Me.RBVisadoDocumental_Digital = New System.Windows.Forms.RadioButton()
        Me.RBproyectoDigital = New System.Windows.Forms.RadioButton()
        Me.RBFinObra_con_diligencia = New System.Windows.Forms.RadioButton()
        Me.panelNavarraCoordenadas = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtNa_x_sup = New System.Windows.Forms.TextBox()
        Me.txtNa_y_sup = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtNaPagina = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtNa_x_inf = New System.Windows.Forms.TextBox()
        Me.txtNa_y_inf = New System.Windows.Forms.TextBox()
        Me.RBFinObra_sin_diligencia = New System.Windows.Forms.RadioButton()
        Me.RBVisadoDocumental = New System.Windows.Forms.RadioButton()
        Me.RBNotaEncargoVisar = New System.Windows.Forms.RadioButton()
        Me.RBProyecto = New System.Windows.Forms.RadioButton()
        Me.RBNotaEncargoRegistro = New System.Windows.Forms.RadioButton()
        Me.CmdFirmarSellar = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdCFO = New System.Windows.Forms.Button()
        Me.chkEsquinaSuperiorHU = New System.Windows.Forms.CheckBox()
        Me.CmdRegistar = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdSellar = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkVisibleNavarra = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNavPagina = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtNavX = New System.Windows.Forms.TextBox()
        Me.txtNavY = New System.Windows.Forms.TextBox()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.txtRuta = New System.Windows.Forms.TextBox()
        Me.cmdCalculoAcreditado_CuentaContable = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LblExpediente = New System.Windows.Forms.Label()
        Me.CmdBorrar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.CmdEnviar = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabFirmar = New System.Windows.Forms.TabPage()
        Me.tabVerificar = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtMensaje = New System.Windows.Forms.TextBox()
        Me.dtgridCer = New System.Windows.Forms.DataGridView()
        Me.ruta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdVerificar_v1 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ccodigoCSV = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.cmdIncidencias = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopiarSellar = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiarEnPrivadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DGridFicheros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PANELCOORDENADAS.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.panelAlicante.SuspendLayout()
        Me.ALCoordenadas.SuspendLayout()
        Me.panel_FirmaVisible_sinMarcaAgua.SuspendLayout()
        Me.PanelBurgos.SuspendLayout()
        Me.PanelNavarra.SuspendLayout()
        Me.panelNavarraCoordenadas.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabFirmar.SuspendLayout()
        Me.tabVerificar.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.dtgridCer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGridFicheros
        '
        Me.DGridFicheros.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGridFicheros.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGridFicheros.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGridFicheros.BackgroundColor = System.Drawing.Color.White
        Me.DGridFicheros.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGridFicheros.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGridFicheros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGridFicheros.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGridFicheros.Location = New System.Drawing.Point(12, 170)
        Me.DGridFicheros.Name = "DGridFicheros"
        Me.DGridFicheros.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGridFicheros.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGridFicheros.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGridFicheros.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DGridFicheros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGridFicheros.Size = New System.Drawing.Size(743, 452)
        Me.DGridFicheros.TabIndex = 411
        Me.DGridFicheros.TabStop = False
        '
        'TxtX
        '
        Me.TxtX.Location = New System.Drawing.Point(164, 38)
        Me.TxtX.Name = "TxtX"
        Me.TxtX.Size = New System.Drawing.Size(53, 20)
        Me.TxtX.TabIndex = 412
        Me.TxtX.Text = "0"
        '
        'TxtY
        '
        Me.TxtY.Location = New System.Drawing.Point(164, 66)
        Me.TxtY.Name = "TxtY"
        Me.TxtY.Size = New System.Drawing.Size(53, 20)
        Me.TxtY.TabIndex = 413
        Me.TxtY.Text = "0"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(119, 45)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(14, 13)
        Me.label1.TabIndex = 414
        Me.label1.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(119, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 415
        Me.Label2.Text = "Y"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.RBDerecho)
        Me.GroupBox1.Controls.Add(Me.label1)
        Me.GroupBox1.Controls.Add(Me.RBInferior)
        Me.GroupBox1.Controls.Add(Me.TxtX)
        Me.GroupBox1.Controls.Add(Me.RBIzquierdo)
        Me.GroupBox1.Controls.Add(Me.TxtY)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(242, 135)
        Me.GroupBox1.TabIndex = 416
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Margen"
        '
        'RBDerecho
        '
        Me.RBDerecho.AutoSize = True
        Me.RBDerecho.Location = New System.Drawing.Point(25, 37)
        Me.RBDerecho.Name = "RBDerecho"
        Me.RBDerecho.Size = New System.Drawing.Size(66, 17)
        Me.RBDerecho.TabIndex = 2
        Me.RBDerecho.TabStop = True
        Me.RBDerecho.Text = "Derecho"
        Me.RBDerecho.UseVisualStyleBackColor = True
        '
        'RBInferior
        '
        Me.RBInferior.AutoSize = True
        Me.RBInferior.Location = New System.Drawing.Point(25, 83)
        Me.RBInferior.Name = "RBInferior"
        Me.RBInferior.Size = New System.Drawing.Size(104, 17)
        Me.RBInferior.TabIndex = 1
        Me.RBInferior.TabStop = True
        Me.RBInferior.Text = "Inferior/centrado"
        Me.RBInferior.UseVisualStyleBackColor = True
        '
        'RBIzquierdo
        '
        Me.RBIzquierdo.AutoSize = True
        Me.RBIzquierdo.Location = New System.Drawing.Point(25, 60)
        Me.RBIzquierdo.Name = "RBIzquierdo"
        Me.RBIzquierdo.Size = New System.Drawing.Size(68, 17)
        Me.RBIzquierdo.TabIndex = 0
        Me.RBIzquierdo.TabStop = True
        Me.RBIzquierdo.Text = "Izquierdo"
        Me.RBIzquierdo.UseVisualStyleBackColor = True
        '
        'CmdCarpeta
        '
        Me.CmdCarpeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdCarpeta.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdCarpeta.FlatAppearance.BorderSize = 0
        Me.CmdCarpeta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCarpeta.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCarpeta.ForeColor = System.Drawing.Color.White
        Me.CmdCarpeta.Image = CType(resources.GetObject("CmdCarpeta.Image"), System.Drawing.Image)
        Me.CmdCarpeta.Location = New System.Drawing.Point(302, 52)
        Me.CmdCarpeta.Name = "CmdCarpeta"
        Me.CmdCarpeta.Size = New System.Drawing.Size(79, 84)
        Me.CmdCarpeta.TabIndex = 417
        Me.CmdCarpeta.TabStop = False
        Me.CmdCarpeta.Text = "Carpeta"
        Me.CmdCarpeta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdCarpeta.UseVisualStyleBackColor = False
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
        Me.Button2.Location = New System.Drawing.Point(1008, 16)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 418
        Me.Button2.TabStop = False
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkBloquear)
        Me.Panel1.Controls.Add(Me.PANELCOORDENADAS)
        Me.Panel1.Controls.Add(Me.panelAlicante)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.panel_FirmaVisible_sinMarcaAgua)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.PanelBurgos)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.PanelNavarra)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(934, 469)
        Me.Panel1.TabIndex = 419
        '
        'chkBloquear
        '
        Me.chkBloquear.Location = New System.Drawing.Point(190, 17)
        Me.chkBloquear.Name = "chkBloquear"
        Me.chkBloquear.Size = New System.Drawing.Size(108, 16)
        Me.chkBloquear.TabIndex = 451
        Me.chkBloquear.Text = "Bloquear Fichero"
        Me.chkBloquear.UseVisualStyleBackColor = True
        Me.chkBloquear.Visible = False
        '
        'PANELCOORDENADAS
        '
        Me.PANELCOORDENADAS.Controls.Add(Me.Label31)
        Me.PANELCOORDENADAS.Controls.Add(Me.Label37)
        Me.PANELCOORDENADAS.Controls.Add(Me.Panel7)
        Me.PANELCOORDENADAS.Controls.Add(Me.Label32)
        Me.PANELCOORDENADAS.Controls.Add(Me.Panel5)
        Me.PANELCOORDENADAS.Controls.Add(Me.Button5)
        Me.PANELCOORDENADAS.Location = New System.Drawing.Point(585, 117)
        Me.PANELCOORDENADAS.Name = "PANELCOORDENADAS"
        Me.PANELCOORDENADAS.Size = New System.Drawing.Size(259, 247)
        Me.PANELCOORDENADAS.TabIndex = 443
        Me.PANELCOORDENADAS.TabStop = False
        Me.PANELCOORDENADAS.Text = "PLANOS"
        Me.PANELCOORDENADAS.Visible = False
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label31.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Label31.Location = New System.Drawing.Point(233, 13)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(19, 22)
        Me.Label31.TabIndex = 447
        Me.Label31.Text = "x"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(111, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(83, 69)
        Me.Label37.TabIndex = 446
        Me.Label37.Text = "util solo si todos los folios igual de tamaño"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.Label33)
        Me.Panel7.Controls.Add(Me.OrientacionAB)
        Me.Panel7.Controls.Add(Me.Label34)
        Me.Panel7.Location = New System.Drawing.Point(139, 123)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(107, 99)
        Me.Panel7.TabIndex = 445
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label33.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Label33.Location = New System.Drawing.Point(6, 45)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(69, 45)
        Me.Label33.TabIndex = 443
        Me.Label33.Text = "Generar Prueba"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OrientacionAB
        '
        Me.OrientacionAB.Location = New System.Drawing.Point(76, 65)
        Me.OrientacionAB.MaxLength = 1
        Me.OrientacionAB.Name = "OrientacionAB"
        Me.OrientacionAB.Size = New System.Drawing.Size(27, 20)
        Me.OrientacionAB.TabIndex = 424
        Me.OrientacionAB.Text = "0"
        Me.OrientacionAB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(3, 3)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(103, 42)
        Me.Label34.TabIndex = 441
        Me.Label34.Text = "pagina 1 calcular coordenadas (Orientación 0 o 1) para coordenadas en caso de rot" & _
            "ación"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(177, 85)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(69, 15)
        Me.Label32.TabIndex = 443
        Me.Label32.Text = "ALBACETE"
        Me.Label32.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label38)
        Me.Panel5.Controls.Add(Me.Label35)
        Me.Panel5.Controls.Add(Me.Label36)
        Me.Panel5.Controls.Add(Me.AltoAB)
        Me.Panel5.Controls.Add(Me.AnchoAB)
        Me.Panel5.Location = New System.Drawing.Point(7, 123)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(123, 99)
        Me.Panel5.TabIndex = 426
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(3, 3)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(115, 36)
        Me.Label38.TabIndex = 447
        Me.Label38.Text = "Imprimir por coordenadas"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(21, 68)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(25, 13)
        Me.Label35.TabIndex = 425
        Me.Label35.Text = "Alto"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(21, 42)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(38, 13)
        Me.Label36.TabIndex = 423
        Me.Label36.Text = "Ancho"
        '
        'AltoAB
        '
        Me.AltoAB.Location = New System.Drawing.Point(64, 65)
        Me.AltoAB.Name = "AltoAB"
        Me.AltoAB.Size = New System.Drawing.Size(40, 20)
        Me.AltoAB.TabIndex = 422
        Me.AltoAB.Text = "0"
        Me.AltoAB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AnchoAB
        '
        Me.AnchoAB.Location = New System.Drawing.Point(65, 39)
        Me.AnchoAB.Name = "AnchoAB"
        Me.AnchoAB.Size = New System.Drawing.Size(39, 20)
        Me.AnchoAB.TabIndex = 420
        Me.AnchoAB.Text = "0"
        Me.AnchoAB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(7, 13)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(98, 98)
        Me.Button5.TabIndex = 419
        Me.Button5.TabStop = False
        Me.Button5.Text = "Visad-Regist"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = False
        '
        'panelAlicante
        '
        Me.panelAlicante.Controls.Add(Me.cmdAutomatizado)
        Me.panelAlicante.Controls.Add(Me.chkVisadoTelematico)
        Me.panelAlicante.Controls.Add(Me.txtTextoFirma)
        Me.panelAlicante.Controls.Add(Me.HU_EsquinaSupIzq)
        Me.panelAlicante.Controls.Add(Me.cmdVisadoBadajoz)
        Me.panelAlicante.Controls.Add(Me.Label27)
        Me.panelAlicante.Controls.Add(Me.ALCoordenadas)
        Me.panelAlicante.Controls.Add(Me.chkALCambiarCoordenadas)
        Me.panelAlicante.Controls.Add(Me.cmdFirmaAlicante)
        Me.panelAlicante.Location = New System.Drawing.Point(272, 17)
        Me.panelAlicante.Name = "panelAlicante"
        Me.panelAlicante.Size = New System.Drawing.Size(259, 283)
        Me.panelAlicante.TabIndex = 426
        Me.panelAlicante.TabStop = False
        Me.panelAlicante.Text = "Certificado"
        '
        'cmdAutomatizado
        '
        Me.cmdAutomatizado.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAutomatizado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAutomatizado.FlatAppearance.BorderSize = 0
        Me.cmdAutomatizado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAutomatizado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAutomatizado.ForeColor = System.Drawing.Color.White
        Me.cmdAutomatizado.Image = CType(resources.GetObject("cmdAutomatizado.Image"), System.Drawing.Image)
        Me.cmdAutomatizado.Location = New System.Drawing.Point(198, 11)
        Me.cmdAutomatizado.Name = "cmdAutomatizado"
        Me.cmdAutomatizado.Size = New System.Drawing.Size(98, 98)
        Me.cmdAutomatizado.TabIndex = 450
        Me.cmdAutomatizado.TabStop = False
        Me.cmdAutomatizado.Text = "Automat"
        Me.cmdAutomatizado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAutomatizado.UseVisualStyleBackColor = False
        Me.cmdAutomatizado.Visible = False
        '
        'chkVisadoTelematico
        '
        Me.chkVisadoTelematico.Checked = True
        Me.chkVisadoTelematico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVisadoTelematico.Location = New System.Drawing.Point(172, 9)
        Me.chkVisadoTelematico.Name = "chkVisadoTelematico"
        Me.chkVisadoTelematico.Size = New System.Drawing.Size(84, 33)
        Me.chkVisadoTelematico.TabIndex = 447
        Me.chkVisadoTelematico.Text = "Visado Telemático"
        Me.chkVisadoTelematico.UseVisualStyleBackColor = True
        Me.chkVisadoTelematico.Visible = False
        '
        'txtTextoFirma
        '
        Me.txtTextoFirma.Location = New System.Drawing.Point(6, 243)
        Me.txtTextoFirma.MaxLength = 115
        Me.txtTextoFirma.Multiline = True
        Me.txtTextoFirma.Name = "txtTextoFirma"
        Me.txtTextoFirma.Size = New System.Drawing.Size(247, 36)
        Me.txtTextoFirma.TabIndex = 446
        Me.txtTextoFirma.Visible = False
        '
        'HU_EsquinaSupIzq
        '
        Me.HU_EsquinaSupIzq.Location = New System.Drawing.Point(170, 86)
        Me.HU_EsquinaSupIzq.Name = "HU_EsquinaSupIzq"
        Me.HU_EsquinaSupIzq.Size = New System.Drawing.Size(80, 34)
        Me.HU_EsquinaSupIzq.TabIndex = 445
        Me.HU_EsquinaSupIzq.Text = "Esquina Sup-Dch"
        Me.HU_EsquinaSupIzq.UseVisualStyleBackColor = True
        Me.HU_EsquinaSupIzq.Visible = False
        '
        'cmdVisadoBadajoz
        '
        Me.cmdVisadoBadajoz.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdVisadoBadajoz.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdVisadoBadajoz.FlatAppearance.BorderSize = 0
        Me.cmdVisadoBadajoz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVisadoBadajoz.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVisadoBadajoz.ForeColor = System.Drawing.Color.White
        Me.cmdVisadoBadajoz.Image = CType(resources.GetObject("cmdVisadoBadajoz.Image"), System.Drawing.Image)
        Me.cmdVisadoBadajoz.Location = New System.Drawing.Point(-38, 18)
        Me.cmdVisadoBadajoz.Name = "cmdVisadoBadajoz"
        Me.cmdVisadoBadajoz.Size = New System.Drawing.Size(98, 98)
        Me.cmdVisadoBadajoz.TabIndex = 444
        Me.cmdVisadoBadajoz.TabStop = False
        Me.cmdVisadoBadajoz.Text = "Visado"
        Me.cmdVisadoBadajoz.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdVisadoBadajoz.UseVisualStyleBackColor = False
        Me.cmdVisadoBadajoz.Visible = False
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(170, 23)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 95)
        Me.Label27.TabIndex = 443
        Me.Label27.Text = "albacete - Alicante - LEON - BADAJOZ - ciudad real"
        Me.Label27.Visible = False
        '
        'ALCoordenadas
        '
        Me.ALCoordenadas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ALCoordenadas.Controls.Add(Me.chkRotarlaImagen)
        Me.ALCoordenadas.Controls.Add(Me.cmdImprimirCoordenadas)
        Me.ALCoordenadas.Controls.Add(Me.chkALEsquina00)
        Me.ALCoordenadas.Controls.Add(Me.Label30)
        Me.ALCoordenadas.Controls.Add(Me.Label29)
        Me.ALCoordenadas.Controls.Add(Me.ALHorientacion)
        Me.ALCoordenadas.Controls.Add(Me.Label28)
        Me.ALCoordenadas.Controls.Add(Me.ALCorreccionAlto)
        Me.ALCoordenadas.Controls.Add(Me.ALCorreccionAncho)
        Me.ALCoordenadas.Enabled = False
        Me.ALCoordenadas.Location = New System.Drawing.Point(16, 138)
        Me.ALCoordenadas.Name = "ALCoordenadas"
        Me.ALCoordenadas.Size = New System.Drawing.Size(227, 103)
        Me.ALCoordenadas.TabIndex = 426
        '
        'chkRotarlaImagen
        '
        Me.chkRotarlaImagen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRotarlaImagen.Location = New System.Drawing.Point(5, 5)
        Me.chkRotarlaImagen.Name = "chkRotarlaImagen"
        Me.chkRotarlaImagen.Size = New System.Drawing.Size(133, 19)
        Me.chkRotarlaImagen.TabIndex = 446
        Me.chkRotarlaImagen.Text = "Pie de página"
        Me.chkRotarlaImagen.UseVisualStyleBackColor = True
        '
        'cmdImprimirCoordenadas
        '
        Me.cmdImprimirCoordenadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirCoordenadas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdImprimirCoordenadas.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimirCoordenadas.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdImprimirCoordenadas.Location = New System.Drawing.Point(153, 2)
        Me.cmdImprimirCoordenadas.Name = "cmdImprimirCoordenadas"
        Me.cmdImprimirCoordenadas.Size = New System.Drawing.Size(69, 45)
        Me.cmdImprimirCoordenadas.TabIndex = 443
        Me.cmdImprimirCoordenadas.Text = "PLANOS"
        Me.cmdImprimirCoordenadas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdImprimirCoordenadas.Visible = False
        '
        'chkALEsquina00
        '
        Me.chkALEsquina00.AutoSize = True
        Me.chkALEsquina00.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkALEsquina00.Location = New System.Drawing.Point(142, 78)
        Me.chkALEsquina00.Name = "chkALEsquina00"
        Me.chkALEsquina00.Size = New System.Drawing.Size(79, 17)
        Me.chkALEsquina00.TabIndex = 442
        Me.chkALEsquina00.Text = "Margen Izq"
        Me.chkALEsquina00.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkALEsquina00.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 83)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(61, 13)
        Me.Label30.TabIndex = 441
        Me.Label30.Text = "Orientación"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 56)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(79, 13)
        Me.Label29.TabIndex = 425
        Me.Label29.Text = "Corrección Alto"
        '
        'ALHorientacion
        '
        Me.ALHorientacion.Location = New System.Drawing.Point(98, 78)
        Me.ALHorientacion.MaxLength = 1
        Me.ALHorientacion.Name = "ALHorientacion"
        Me.ALHorientacion.Size = New System.Drawing.Size(27, 20)
        Me.ALHorientacion.TabIndex = 424
        Me.ALHorientacion.Text = "0"
        Me.ALHorientacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 32)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(92, 13)
        Me.Label28.TabIndex = 423
        Me.Label28.Text = "Corrección Ancho"
        '
        'ALCorreccionAlto
        '
        Me.ALCorreccionAlto.Location = New System.Drawing.Point(97, 53)
        Me.ALCorreccionAlto.Name = "ALCorreccionAlto"
        Me.ALCorreccionAlto.Size = New System.Drawing.Size(40, 20)
        Me.ALCorreccionAlto.TabIndex = 422
        Me.ALCorreccionAlto.Text = "0"
        Me.ALCorreccionAlto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ALCorreccionAncho
        '
        Me.ALCorreccionAncho.Location = New System.Drawing.Point(98, 29)
        Me.ALCorreccionAncho.Name = "ALCorreccionAncho"
        Me.ALCorreccionAncho.Size = New System.Drawing.Size(39, 20)
        Me.ALCorreccionAncho.TabIndex = 420
        Me.ALCorreccionAncho.Text = "0"
        Me.ALCorreccionAncho.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkALCambiarCoordenadas
        '
        Me.chkALCambiarCoordenadas.AutoSize = True
        Me.chkALCambiarCoordenadas.Location = New System.Drawing.Point(15, 122)
        Me.chkALCambiarCoordenadas.Name = "chkALCambiarCoordenadas"
        Me.chkALCambiarCoordenadas.Size = New System.Drawing.Size(130, 17)
        Me.chkALCambiarCoordenadas.TabIndex = 440
        Me.chkALCambiarCoordenadas.Text = "Cambiar Coordenadas"
        Me.chkALCambiarCoordenadas.UseVisualStyleBackColor = True
        '
        'cmdFirmaAlicante
        '
        Me.cmdFirmaAlicante.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFirmaAlicante.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFirmaAlicante.FlatAppearance.BorderSize = 0
        Me.cmdFirmaAlicante.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFirmaAlicante.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFirmaAlicante.ForeColor = System.Drawing.Color.White
        Me.cmdFirmaAlicante.Image = CType(resources.GetObject("cmdFirmaAlicante.Image"), System.Drawing.Image)
        Me.cmdFirmaAlicante.Location = New System.Drawing.Point(66, 13)
        Me.cmdFirmaAlicante.Name = "cmdFirmaAlicante"
        Me.cmdFirmaAlicante.Size = New System.Drawing.Size(98, 98)
        Me.cmdFirmaAlicante.TabIndex = 419
        Me.cmdFirmaAlicante.TabStop = False
        Me.cmdFirmaAlicante.Text = "Visad-Regist"
        Me.cmdFirmaAlicante.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFirmaAlicante.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(3, 10)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 23)
        Me.Label17.TabIndex = 442
        Me.Label17.Text = "FIRMAR"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(582, 90)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(123, 13)
        Me.Label16.TabIndex = 427
        Me.Label16.Text = "SOLO PARA ALICANTE"
        Me.Label16.Visible = False
        '
        'panel_FirmaVisible_sinMarcaAgua
        '
        Me.panel_FirmaVisible_sinMarcaAgua.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.Label25)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.Label26)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.txtcoordXCert_sup)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.txtcoordYCert_sup)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.chkFirmaVisible)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.Label15)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.Label12)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.txtPaginaCert)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.Label13)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.Label14)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.txtcoordXCert)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.txtcoordYCert)
        Me.panel_FirmaVisible_sinMarcaAgua.Controls.Add(Me.cmdCertificar_sinMarcaAgua)
        Me.panel_FirmaVisible_sinMarcaAgua.Location = New System.Drawing.Point(17, 319)
        Me.panel_FirmaVisible_sinMarcaAgua.Name = "panel_FirmaVisible_sinMarcaAgua"
        Me.panel_FirmaVisible_sinMarcaAgua.Size = New System.Drawing.Size(246, 143)
        Me.panel_FirmaVisible_sinMarcaAgua.TabIndex = 425
        Me.panel_FirmaVisible_sinMarcaAgua.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(67, 111)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(37, 13)
        Me.Label25.TabIndex = 443
        Me.Label25.Text = "Y_sup"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(67, 89)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(37, 13)
        Me.Label26.TabIndex = 442
        Me.Label26.Text = "X_sup"
        '
        'txtcoordXCert_sup
        '
        Me.txtcoordXCert_sup.Location = New System.Drawing.Point(105, 84)
        Me.txtcoordXCert_sup.Name = "txtcoordXCert_sup"
        Me.txtcoordXCert_sup.Size = New System.Drawing.Size(30, 20)
        Me.txtcoordXCert_sup.TabIndex = 440
        Me.txtcoordXCert_sup.Text = "580"
        '
        'txtcoordYCert_sup
        '
        Me.txtcoordYCert_sup.Location = New System.Drawing.Point(105, 110)
        Me.txtcoordYCert_sup.Name = "txtcoordYCert_sup"
        Me.txtcoordYCert_sup.Size = New System.Drawing.Size(30, 20)
        Me.txtcoordYCert_sup.TabIndex = 441
        Me.txtcoordYCert_sup.Text = "120"
        '
        'chkFirmaVisible
        '
        Me.chkFirmaVisible.AutoSize = True
        Me.chkFirmaVisible.Checked = True
        Me.chkFirmaVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFirmaVisible.Location = New System.Drawing.Point(17, 33)
        Me.chkFirmaVisible.Name = "chkFirmaVisible"
        Me.chkFirmaVisible.Size = New System.Drawing.Size(84, 17)
        Me.chkFirmaVisible.TabIndex = 439
        Me.chkFirmaVisible.Text = "Firma Visible"
        Me.chkFirmaVisible.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(3, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(234, 13)
        Me.Label15.TabIndex = 438
        Me.Label15.Text = "Certificar documento sin Marca de Agua"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 63)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 437
        Me.Label12.Text = "Página"
        '
        'txtPaginaCert
        '
        Me.txtPaginaCert.Location = New System.Drawing.Point(59, 56)
        Me.txtPaginaCert.Name = "txtPaginaCert"
        Me.txtPaginaCert.Size = New System.Drawing.Size(53, 20)
        Me.txtPaginaCert.TabIndex = 436
        Me.txtPaginaCert.Text = "1"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 111)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 435
        Me.Label13.Text = "Y_inf"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 89)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 13)
        Me.Label14.TabIndex = 434
        Me.Label14.Text = "X_inf"
        '
        'txtcoordXCert
        '
        Me.txtcoordXCert.Location = New System.Drawing.Point(37, 84)
        Me.txtcoordXCert.Name = "txtcoordXCert"
        Me.txtcoordXCert.Size = New System.Drawing.Size(30, 20)
        Me.txtcoordXCert.TabIndex = 432
        Me.txtcoordXCert.Text = "400"
        '
        'txtcoordYCert
        '
        Me.txtcoordYCert.Location = New System.Drawing.Point(37, 110)
        Me.txtcoordYCert.Name = "txtcoordYCert"
        Me.txtcoordYCert.Size = New System.Drawing.Size(30, 20)
        Me.txtcoordYCert.TabIndex = 433
        Me.txtcoordYCert.Text = "10"
        '
        'cmdCertificar_sinMarcaAgua
        '
        Me.cmdCertificar_sinMarcaAgua.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCertificar_sinMarcaAgua.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCertificar_sinMarcaAgua.FlatAppearance.BorderSize = 0
        Me.cmdCertificar_sinMarcaAgua.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCertificar_sinMarcaAgua.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCertificar_sinMarcaAgua.ForeColor = System.Drawing.Color.White
        Me.cmdCertificar_sinMarcaAgua.Image = CType(resources.GetObject("cmdCertificar_sinMarcaAgua.Image"), System.Drawing.Image)
        Me.cmdCertificar_sinMarcaAgua.Location = New System.Drawing.Point(140, 31)
        Me.cmdCertificar_sinMarcaAgua.Name = "cmdCertificar_sinMarcaAgua"
        Me.cmdCertificar_sinMarcaAgua.Size = New System.Drawing.Size(98, 98)
        Me.cmdCertificar_sinMarcaAgua.TabIndex = 421
        Me.cmdCertificar_sinMarcaAgua.TabStop = False
        Me.cmdCertificar_sinMarcaAgua.Text = "Certificado"
        Me.cmdCertificar_sinMarcaAgua.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCertificar_sinMarcaAgua.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(571, 291)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 13)
        Me.Label5.TabIndex = 423
        Me.Label5.Text = "SOLO PARA BURGOS"
        Me.Label5.Visible = False
        '
        'PanelBurgos
        '
        Me.PanelBurgos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBurgos.Controls.Add(Me.Label6)
        Me.PanelBurgos.Controls.Add(Me.Label7)
        Me.PanelBurgos.Controls.Add(Me.txtBurgosX)
        Me.PanelBurgos.Controls.Add(Me.txtBurgosY)
        Me.PanelBurgos.Controls.Add(Me.rbBurgosLateral)
        Me.PanelBurgos.Controls.Add(Me.rbBurgos_Sello)
        Me.PanelBurgos.Controls.Add(Me.Button1)
        Me.PanelBurgos.Location = New System.Drawing.Point(570, 312)
        Me.PanelBurgos.Name = "PanelBurgos"
        Me.PanelBurgos.Size = New System.Drawing.Size(246, 132)
        Me.PanelBurgos.TabIndex = 422
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(14, 13)
        Me.Label6.TabIndex = 425
        Me.Label6.Text = "Y"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 13)
        Me.Label7.TabIndex = 424
        Me.Label7.Text = "X"
        '
        'txtBurgosX
        '
        Me.txtBurgosX.Location = New System.Drawing.Point(56, 68)
        Me.txtBurgosX.Name = "txtBurgosX"
        Me.txtBurgosX.Size = New System.Drawing.Size(53, 20)
        Me.txtBurgosX.TabIndex = 422
        Me.txtBurgosX.Text = "255"
        '
        'txtBurgosY
        '
        Me.txtBurgosY.Location = New System.Drawing.Point(56, 96)
        Me.txtBurgosY.Name = "txtBurgosY"
        Me.txtBurgosY.Size = New System.Drawing.Size(53, 20)
        Me.txtBurgosY.TabIndex = 423
        Me.txtBurgosY.Text = "128"
        '
        'rbBurgosLateral
        '
        Me.rbBurgosLateral.AutoSize = True
        Me.rbBurgosLateral.Location = New System.Drawing.Point(12, 42)
        Me.rbBurgosLateral.Name = "rbBurgosLateral"
        Me.rbBurgosLateral.Size = New System.Drawing.Size(90, 17)
        Me.rbBurgosLateral.TabIndex = 421
        Me.rbBurgosLateral.TabStop = True
        Me.rbBurgosLateral.Text = "Marca Lateral"
        Me.rbBurgosLateral.UseVisualStyleBackColor = True
        '
        'rbBurgos_Sello
        '
        Me.rbBurgos_Sello.AutoSize = True
        Me.rbBurgos_Sello.Location = New System.Drawing.Point(12, 15)
        Me.rbBurgos_Sello.Name = "rbBurgos_Sello"
        Me.rbBurgos_Sello.Size = New System.Drawing.Size(97, 17)
        Me.rbBurgos_Sello.TabIndex = 420
        Me.rbBurgos_Sello.TabStop = True
        Me.rbBurgos_Sello.Text = "Sello Cuadrado"
        Me.rbBurgos_Sello.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(143, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 419
        Me.Button1.TabStop = False
        Me.Button1.Text = "Certificado"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(292, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 13)
        Me.Label3.TabIndex = 421
        Me.Label3.Text = "SOLO PARA NAVARRA"
        Me.Label3.Visible = False
        '
        'PanelNavarra
        '
        Me.PanelNavarra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNavarra.Controls.Add(Me.RBVisadoDocumental_Digital)
        Me.PanelNavarra.Controls.Add(Me.RBproyectoDigital)
        Me.PanelNavarra.Controls.Add(Me.RBFinObra_con_diligencia)
        Me.PanelNavarra.Controls.Add(Me.panelNavarraCoordenadas)
        Me.PanelNavarra.Controls.Add(Me.RBFinObra_sin_diligencia)
        Me.PanelNavarra.Controls.Add(Me.RBVisadoDocumental)
        Me.PanelNavarra.Controls.Add(Me.RBNotaEncargoVisar)
        Me.PanelNavarra.Controls.Add(Me.RBProyecto)
        Me.PanelNavarra.Controls.Add(Me.RBNotaEncargoRegistro)
        Me.PanelNavarra.Controls.Add(Me.CmdFirmarSellar)
        Me.PanelNavarra.Location = New System.Drawing.Point(294, 98)
        Me.PanelNavarra.Name = "PanelNavarra"
        Me.PanelNavarra.Size = New System.Drawing.Size(282, 366)
        Me.PanelNavarra.TabIndex = 420
        Me.PanelNavarra.Visible = False
        '
        'RBVisadoDocumental_Digital
        '
        Me.RBVisadoDocumental_Digital.AutoSize = True
        Me.RBVisadoDocumental_Digital.Location = New System.Drawing.Point(3, 125)
        Me.RBVisadoDocumental_Digital.Name = "RBVisadoDocumental_Digital"
        Me.RBVisadoDocumental_Digital.Size = New System.Drawing.Size(162, 17)
        Me.RBVisadoDocumental_Digital.TabIndex = 429
        Me.RBVisadoDocumental_Digital.TabStop = True
        Me.RBVisadoDocumental_Digital.Text = "Visado Documental DIGITAL"
        Me.RBVisadoDocumental_Digital.UseVisualStyleBackColor = True
        '
        'RBproyectoDigital
        '
        Me.RBproyectoDigital.AutoSize = True
        Me.RBproyectoDigital.Location = New System.Drawing.Point(3, 79)
        Me.RBproyectoDigital.Name = "RBproyectoDigital"
        Me.RBproyectoDigital.Size = New System.Drawing.Size(112, 17)
        Me.RBproyectoDigital.TabIndex = 428
        Me.RBproyectoDigital.TabStop = True
        Me.RBproyectoDigital.Text = "Proyecto DIGITAL"
        Me.RBproyectoDigital.UseVisualStyleBackColor = True
        '
        'RBFinObra_con_diligencia
        '
        Me.RBFinObra_con_diligencia.AutoSize = True
        Me.RBFinObra_con_diligencia.Location = New System.Drawing.Point(3, 171)
        Me.RBFinObra_con_diligencia.Name = "RBFinObra_con_diligencia"
        Me.RBFinObra_con_diligencia.Size = New System.Drawing.Size(175, 17)
        Me.RBFinObra_con_diligencia.TabIndex = 427
        Me.RBFinObra_con_diligencia.TabStop = True
        Me.RBFinObra_con_diligencia.Text = "Final de obra CON DILIGENCIA"
        Me.RBFinObra_con_diligencia.UseVisualStyleBackColor = True
        '
        'panelNavarraCoordenadas
        '
        Me.panelNavarraCoordenadas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelNavarraCoordenadas.Controls.Add(Me.Label23)
        Me.panelNavarraCoordenadas.Controls.Add(Me.Label24)
        Me.panelNavarraCoordenadas.Controls.Add(Me.txtNa_x_sup)
        Me.panelNavarraCoordenadas.Controls.Add(Me.txtNa_y_sup)
        Me.panelNavarraCoordenadas.Controls.Add(Me.Panel6)
        Me.panelNavarraCoordenadas.Controls.Add(Me.CheckBox1)
        Me.panelNavarraCoordenadas.Controls.Add(Me.Label19)
        Me.panelNavarraCoordenadas.Controls.Add(Me.Label20)
        Me.panelNavarraCoordenadas.Controls.Add(Me.txtNaPagina)
        Me.panelNavarraCoordenadas.Controls.Add(Me.Label22)
        Me.panelNavarraCoordenadas.Controls.Add(Me.Label21)
        Me.panelNavarraCoordenadas.Controls.Add(Me.txtNa_x_inf)
        Me.panelNavarraCoordenadas.Controls.Add(Me.txtNa_y_inf)
        Me.panelNavarraCoordenadas.Location = New System.Drawing.Point(19, 213)
        Me.panelNavarraCoordenadas.Name = "panelNavarraCoordenadas"
        Me.panelNavarraCoordenadas.Size = New System.Drawing.Size(246, 143)
        Me.panelNavarraCoordenadas.TabIndex = 426
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(202, 35)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 13)
        Me.Label23.TabIndex = 444
        Me.Label23.Text = "Y"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(185, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(14, 13)
        Me.Label24.TabIndex = 443
        Me.Label24.Text = "X"
        '
        'txtNa_x_sup
        '
        Me.txtNa_x_sup.Location = New System.Drawing.Point(198, 7)
        Me.txtNa_x_sup.Name = "txtNa_x_sup"
        Me.txtNa_x_sup.Size = New System.Drawing.Size(29, 20)
        Me.txtNa_x_sup.TabIndex = 441
        Me.txtNa_x_sup.Text = "592"
        '
        'txtNa_y_sup
        '
        Me.txtNa_y_sup.Location = New System.Drawing.Point(215, 28)
        Me.txtNa_y_sup.Name = "txtNa_y_sup"
        Me.txtNa_y_sup.Size = New System.Drawing.Size(26, 20)
        Me.txtNa_y_sup.TabIndex = 442
        Me.txtNa_y_sup.Text = "720"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Gray
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Location = New System.Drawing.Point(154, 33)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(42, 71)
        Me.Panel6.TabIndex = 440
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(6, 117)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox1.TabIndex = 439
        Me.CheckBox1.Text = "Firma Visible"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(182, 13)
        Me.Label19.TabIndex = 438
        Me.Label19.Text = "PRUEBA SOLO CFO Diligencia"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 35)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 13)
        Me.Label20.TabIndex = 437
        Me.Label20.Text = "Página"
        '
        'txtNaPagina
        '
        Me.txtNaPagina.Location = New System.Drawing.Point(58, 28)
        Me.txtNaPagina.Name = "txtNaPagina"
        Me.txtNaPagina.Size = New System.Drawing.Size(32, 20)
        Me.txtNaPagina.TabIndex = 436
        Me.txtNaPagina.Text = "1"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(115, 118)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(14, 13)
        Me.Label22.TabIndex = 435
        Me.Label22.Text = "Y"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(98, 97)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 13)
        Me.Label21.TabIndex = 434
        Me.Label21.Text = "X"
        '
        'txtNa_x_inf
        '
        Me.txtNa_x_inf.Location = New System.Drawing.Point(111, 90)
        Me.txtNa_x_inf.Name = "txtNa_x_inf"
        Me.txtNa_x_inf.Size = New System.Drawing.Size(29, 20)
        Me.txtNa_x_inf.TabIndex = 432
        Me.txtNa_x_inf.Text = "510"
        '
        'txtNa_y_inf
        '
        Me.txtNa_y_inf.Location = New System.Drawing.Point(128, 111)
        Me.txtNa_y_inf.Name = "txtNa_y_inf"
        Me.txtNa_y_inf.Size = New System.Drawing.Size(34, 20)
        Me.txtNa_y_inf.TabIndex = 433
        Me.txtNa_y_inf.Text = "405"
        '
        'RBFinObra_sin_diligencia
        '
        Me.RBFinObra_sin_diligencia.AutoSize = True
        Me.RBFinObra_sin_diligencia.Location = New System.Drawing.Point(3, 148)
        Me.RBFinObra_sin_diligencia.Name = "RBFinObra_sin_diligencia"
        Me.RBFinObra_sin_diligencia.Size = New System.Drawing.Size(170, 17)
        Me.RBFinObra_sin_diligencia.TabIndex = 423
        Me.RBFinObra_sin_diligencia.TabStop = True
        Me.RBFinObra_sin_diligencia.Text = "Final de obra SIN DILIGENCIA"
        Me.RBFinObra_sin_diligencia.UseVisualStyleBackColor = True
        '
        'RBVisadoDocumental
        '
        Me.RBVisadoDocumental.AutoSize = True
        Me.RBVisadoDocumental.Location = New System.Drawing.Point(3, 102)
        Me.RBVisadoDocumental.Name = "RBVisadoDocumental"
        Me.RBVisadoDocumental.Size = New System.Drawing.Size(170, 17)
        Me.RBVisadoDocumental.TabIndex = 422
        Me.RBVisadoDocumental.TabStop = True
        Me.RBVisadoDocumental.Text = "Visado Documental IMPRIMIR"
        Me.RBVisadoDocumental.UseVisualStyleBackColor = True
        '
        'RBNotaEncargoVisar
        '
        Me.RBNotaEncargoVisar.AutoSize = True
        Me.RBNotaEncargoVisar.Location = New System.Drawing.Point(3, 10)
        Me.RBNotaEncargoVisar.Name = "RBNotaEncargoVisar"
        Me.RBNotaEncargoVisar.Size = New System.Drawing.Size(138, 17)
        Me.RBNotaEncargoVisar.TabIndex = 419
        Me.RBNotaEncargoVisar.TabStop = True
        Me.RBNotaEncargoVisar.Text = "Nota Encargo | VISADA"
        Me.RBNotaEncargoVisar.UseVisualStyleBackColor = True
        '
        'RBProyecto
        '
        Me.RBProyecto.AutoSize = True
        Me.RBProyecto.Location = New System.Drawing.Point(3, 56)
        Me.RBProyecto.Name = "RBProyecto"
        Me.RBProyecto.Size = New System.Drawing.Size(120, 17)
        Me.RBProyecto.TabIndex = 420
        Me.RBProyecto.TabStop = True
        Me.RBProyecto.Text = "Proyecto IMPRIMIR"
        Me.RBProyecto.UseVisualStyleBackColor = True
        '
        'RBNotaEncargoRegistro
        '
        Me.RBNotaEncargoRegistro.AutoSize = True
        Me.RBNotaEncargoRegistro.Location = New System.Drawing.Point(3, 33)
        Me.RBNotaEncargoRegistro.Name = "RBNotaEncargoRegistro"
        Me.RBNotaEncargoRegistro.Size = New System.Drawing.Size(169, 17)
        Me.RBNotaEncargoRegistro.TabIndex = 421
        Me.RBNotaEncargoRegistro.TabStop = True
        Me.RBNotaEncargoRegistro.Text = "Nota Encargo | REGISTRADA"
        Me.RBNotaEncargoRegistro.UseVisualStyleBackColor = True
        '
        'CmdFirmarSellar
        '
        Me.CmdFirmarSellar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFirmarSellar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFirmarSellar.FlatAppearance.BorderSize = 0
        Me.CmdFirmarSellar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdFirmarSellar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFirmarSellar.ForeColor = System.Drawing.Color.White
        Me.CmdFirmarSellar.Image = CType(resources.GetObject("CmdFirmarSellar.Image"), System.Drawing.Image)
        Me.CmdFirmarSellar.Location = New System.Drawing.Point(175, 18)
        Me.CmdFirmarSellar.Name = "CmdFirmarSellar"
        Me.CmdFirmarSellar.Size = New System.Drawing.Size(98, 98)
        Me.CmdFirmarSellar.TabIndex = 418
        Me.CmdFirmarSellar.TabStop = False
        Me.CmdFirmarSellar.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdCFO)
        Me.Panel2.Controls.Add(Me.chkEsquinaSuperiorHU)
        Me.Panel2.Controls.Add(Me.CmdRegistar)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.cmdSellar)
        Me.Panel2.Location = New System.Drawing.Point(-4, 186)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(356, 127)
        Me.Panel2.TabIndex = 418
        '
        'cmdCFO
        '
        Me.cmdCFO.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCFO.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCFO.FlatAppearance.BorderSize = 0
        Me.cmdCFO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCFO.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCFO.ForeColor = System.Drawing.Color.White
        Me.cmdCFO.Image = CType(resources.GetObject("cmdCFO.Image"), System.Drawing.Image)
        Me.cmdCFO.Location = New System.Drawing.Point(238, 16)
        Me.cmdCFO.Name = "cmdCFO"
        Me.cmdCFO.Size = New System.Drawing.Size(98, 98)
        Me.cmdCFO.TabIndex = 443
        Me.cmdCFO.TabStop = False
        Me.cmdCFO.Text = "C.F.O."
        Me.cmdCFO.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCFO.UseVisualStyleBackColor = False
        Me.cmdCFO.Visible = False
        '
        'chkEsquinaSuperiorHU
        '
        Me.chkEsquinaSuperiorHU.AutoSize = True
        Me.chkEsquinaSuperiorHU.Location = New System.Drawing.Point(5, 120)
        Me.chkEsquinaSuperiorHU.Name = "chkEsquinaSuperiorHU"
        Me.chkEsquinaSuperiorHU.Size = New System.Drawing.Size(130, 17)
        Me.chkEsquinaSuperiorHU.TabIndex = 441
        Me.chkEsquinaSuperiorHU.Text = "Cambiar Coordenadas"
        Me.chkEsquinaSuperiorHU.UseVisualStyleBackColor = True
        Me.chkEsquinaSuperiorHU.Visible = False
        '
        'CmdRegistar
        '
        Me.CmdRegistar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdRegistar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdRegistar.FlatAppearance.BorderSize = 0
        Me.CmdRegistar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRegistar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRegistar.ForeColor = System.Drawing.Color.White
        Me.CmdRegistar.Image = CType(resources.GetObject("CmdRegistar.Image"), System.Drawing.Image)
        Me.CmdRegistar.Location = New System.Drawing.Point(14, 16)
        Me.CmdRegistar.Name = "CmdRegistar"
        Me.CmdRegistar.Size = New System.Drawing.Size(98, 98)
        Me.CmdRegistar.TabIndex = 419
        Me.CmdRegistar.TabStop = False
        Me.CmdRegistar.Text = "Registrar"
        Me.CmdRegistar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdRegistar.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(57, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 13)
        Me.Label8.TabIndex = 424
        Me.Label8.Text = "SOLO PARA GRANADA Y otros"
        Me.Label8.Visible = False
        '
        'cmdSellar
        '
        Me.cmdSellar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSellar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSellar.FlatAppearance.BorderSize = 0
        Me.cmdSellar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSellar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSellar.ForeColor = System.Drawing.Color.White
        Me.cmdSellar.Image = CType(resources.GetObject("cmdSellar.Image"), System.Drawing.Image)
        Me.cmdSellar.Location = New System.Drawing.Point(172, 16)
        Me.cmdSellar.Name = "cmdSellar"
        Me.cmdSellar.Size = New System.Drawing.Size(98, 98)
        Me.cmdSellar.TabIndex = 418
        Me.cmdSellar.TabStop = False
        Me.cmdSellar.Text = "Visar"
        Me.cmdSellar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSellar.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkVisibleNavarra)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.txtNavPagina)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.txtNavX)
        Me.Panel3.Controls.Add(Me.txtNavY)
        Me.Panel3.Location = New System.Drawing.Point(384, 10)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(240, 88)
        Me.Panel3.TabIndex = 425
        Me.Panel3.Visible = False
        '
        'chkVisibleNavarra
        '
        Me.chkVisibleNavarra.AutoSize = True
        Me.chkVisibleNavarra.Checked = True
        Me.chkVisibleNavarra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVisibleNavarra.Location = New System.Drawing.Point(13, 13)
        Me.chkVisibleNavarra.Name = "chkVisibleNavarra"
        Me.chkVisibleNavarra.Size = New System.Drawing.Size(84, 17)
        Me.chkVisibleNavarra.TabIndex = 440
        Me.chkVisibleNavarra.Text = "Firma Visible"
        Me.chkVisibleNavarra.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(0, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 13)
        Me.Label11.TabIndex = 431
        Me.Label11.Text = "Página"
        '
        'txtNavPagina
        '
        Me.txtNavPagina.Location = New System.Drawing.Point(46, 35)
        Me.txtNavPagina.Name = "txtNavPagina"
        Me.txtNavPagina.Size = New System.Drawing.Size(53, 20)
        Me.txtNavPagina.TabIndex = 430
        Me.txtNavPagina.Text = "1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(128, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(14, 13)
        Me.Label9.TabIndex = 429
        Me.Label9.Text = "Y"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(128, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 13)
        Me.Label10.TabIndex = 428
        Me.Label10.Text = "X"
        '
        'txtNavX
        '
        Me.txtNavX.Location = New System.Drawing.Point(173, 6)
        Me.txtNavX.Name = "txtNavX"
        Me.txtNavX.Size = New System.Drawing.Size(53, 20)
        Me.txtNavX.TabIndex = 426
        Me.txtNavX.Text = "390"
        '
        'txtNavY
        '
        Me.txtNavY.Location = New System.Drawing.Point(173, 39)
        Me.txtNavY.Name = "txtNavY"
        Me.txtNavY.Size = New System.Drawing.Size(53, 20)
        Me.txtNavY.TabIndex = 427
        Me.txtNavY.Text = "130"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLimpiar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLimpiar.FlatAppearance.BorderSize = 0
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLimpiar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.White
        Me.cmdLimpiar.Image = CType(resources.GetObject("cmdLimpiar.Image"), System.Drawing.Image)
        Me.cmdLimpiar.Location = New System.Drawing.Point(492, 52)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(79, 84)
        Me.cmdLimpiar.TabIndex = 437
        Me.cmdLimpiar.TabStop = False
        Me.cmdLimpiar.Text = "Actual."
        Me.cmdLimpiar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'txtRuta
        '
        Me.txtRuta.Location = New System.Drawing.Point(15, 142)
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(697, 20)
        Me.txtRuta.TabIndex = 438
        '
        'cmdCalculoAcreditado_CuentaContable
        '
        Me.cmdCalculoAcreditado_CuentaContable.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCalculoAcreditado_CuentaContable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCalculoAcreditado_CuentaContable.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculoAcreditado_CuentaContable.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCalculoAcreditado_CuentaContable.Location = New System.Drawing.Point(718, 141)
        Me.cmdCalculoAcreditado_CuentaContable.Name = "cmdCalculoAcreditado_CuentaContable"
        Me.cmdCalculoAcreditado_CuentaContable.Size = New System.Drawing.Size(42, 20)
        Me.cmdCalculoAcreditado_CuentaContable.TabIndex = 439
        Me.cmdCalculoAcreditado_CuentaContable.Text = "..."
        Me.cmdCalculoAcreditado_CuentaContable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblExpediente
        '
        Me.LblExpediente.AutoSize = True
        Me.LblExpediente.BackColor = System.Drawing.Color.SteelBlue
        Me.LblExpediente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExpediente.ForeColor = System.Drawing.Color.White
        Me.LblExpediente.Location = New System.Drawing.Point(12, 12)
        Me.LblExpediente.Name = "LblExpediente"
        Me.LblExpediente.Size = New System.Drawing.Size(290, 16)
        Me.LblExpediente.TabIndex = 441
        Me.LblExpediente.Text = "ESPACIO RESERVADO PARA CODEXPEDIENTE"
        '
        'CmdBorrar
        '
        Me.CmdBorrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBorrar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBorrar.FlatAppearance.BorderSize = 0
        Me.CmdBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBorrar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBorrar.ForeColor = System.Drawing.Color.White
        Me.CmdBorrar.Image = CType(resources.GetObject("CmdBorrar.Image"), System.Drawing.Image)
        Me.CmdBorrar.Location = New System.Drawing.Point(397, 52)
        Me.CmdBorrar.Name = "CmdBorrar"
        Me.CmdBorrar.Size = New System.Drawing.Size(79, 84)
        Me.CmdBorrar.TabIndex = 442
        Me.CmdBorrar.TabStop = False
        Me.CmdBorrar.Text = "Eliminar"
        Me.CmdBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdBorrar.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(1198, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(249, 144)
        Me.Label4.TabIndex = 443
        Me.Label4.Text = "ojo las imagenes de marca de agua inferiores a 50KB o el documento final crecerá " & _
            "de tamaño demasiado"
        Me.Label4.Visible = False
        '
        'lblMensaje
        '
        Me.lblMensaje.BackColor = System.Drawing.Color.SteelBlue
        Me.lblMensaje.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.Color.White
        Me.lblMensaje.Location = New System.Drawing.Point(762, 89)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(240, 24)
        Me.lblMensaje.TabIndex = 444
        Me.lblMensaje.Text = "."
        Me.lblMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMensaje.Visible = False
        '
        'CmdEnviar
        '
        Me.CmdEnviar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEnviar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEnviar.FlatAppearance.BorderSize = 0
        Me.CmdEnviar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEnviar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEnviar.ForeColor = System.Drawing.Color.White
        Me.CmdEnviar.Image = CType(resources.GetObject("CmdEnviar.Image"), System.Drawing.Image)
        Me.CmdEnviar.Location = New System.Drawing.Point(17, 52)
        Me.CmdEnviar.Name = "CmdEnviar"
        Me.CmdEnviar.Size = New System.Drawing.Size(79, 84)
        Me.CmdEnviar.TabIndex = 448
        Me.CmdEnviar.TabStop = False
        Me.CmdEnviar.Text = "email"
        Me.CmdEnviar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEnviar.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(814, 29)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(79, 84)
        Me.Button3.TabIndex = 449
        Me.Button3.TabStop = False
        Me.Button3.Text = "WEB"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabFirmar)
        Me.TabControl1.Controls.Add(Me.tabVerificar)
        Me.TabControl1.Location = New System.Drawing.Point(761, 119)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(809, 506)
        Me.TabControl1.TabIndex = 450
        '
        'tabFirmar
        '
        Me.tabFirmar.Controls.Add(Me.Panel1)
        Me.tabFirmar.Location = New System.Drawing.Point(4, 22)
        Me.tabFirmar.Name = "tabFirmar"
        Me.tabFirmar.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFirmar.Size = New System.Drawing.Size(801, 480)
        Me.tabFirmar.TabIndex = 0
        Me.tabFirmar.Text = "Firmar"
        Me.tabFirmar.UseVisualStyleBackColor = True
        '
        'tabVerificar
        '
        Me.tabVerificar.Controls.Add(Me.Panel4)
        Me.tabVerificar.Location = New System.Drawing.Point(4, 22)
        Me.tabVerificar.Name = "tabVerificar"
        Me.tabVerificar.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVerificar.Size = New System.Drawing.Size(801, 480)
        Me.tabVerificar.TabIndex = 1
        Me.tabVerificar.Text = "Verificar"
        Me.tabVerificar.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.txtMensaje)
        Me.Panel4.Controls.Add(Me.dtgridCer)
        Me.Panel4.Controls.Add(Me.cmdVerificar_v1)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Location = New System.Drawing.Point(6, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(333, 468)
        Me.Panel4.TabIndex = 0
        '
        'txtMensaje
        '
        Me.txtMensaje.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMensaje.Location = New System.Drawing.Point(9, 155)
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMensaje.Size = New System.Drawing.Size(319, 206)
        Me.txtMensaje.TabIndex = 446
        '
        'dtgridCer
        '
        Me.dtgridCer.AllowUserToAddRows = False
        Me.dtgridCer.AllowUserToDeleteRows = False
        Me.dtgridCer.AllowUserToResizeColumns = False
        Me.dtgridCer.AllowUserToResizeRows = False
        Me.dtgridCer.BackgroundColor = System.Drawing.Color.White
        Me.dtgridCer.ColumnHeadersHeight = 21
        Me.dtgridCer.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ruta})
        Me.dtgridCer.Location = New System.Drawing.Point(7, 36)
        Me.dtgridCer.Name = "dtgridCer"
        Me.dtgridCer.RowHeadersWidth = 15
        Me.dtgridCer.Size = New System.Drawing.Size(321, 113)
        Me.dtgridCer.TabIndex = 445
        '
        'ruta
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ruta.DefaultCellStyle = DataGridViewCellStyle6
        Me.ruta.HeaderText = "Ruta Certificados Públicos"
        Me.ruta.Name = "ruta"
        Me.ruta.Width = 290
        '
        'cmdVerificar_v1
        '
        Me.cmdVerificar_v1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdVerificar_v1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdVerificar_v1.FlatAppearance.BorderSize = 0
        Me.cmdVerificar_v1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVerificar_v1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVerificar_v1.ForeColor = System.Drawing.Color.White
        Me.cmdVerificar_v1.Image = CType(resources.GetObject("cmdVerificar_v1.Image"), System.Drawing.Image)
        Me.cmdVerificar_v1.Location = New System.Drawing.Point(230, 367)
        Me.cmdVerificar_v1.Name = "cmdVerificar_v1"
        Me.cmdVerificar_v1.Size = New System.Drawing.Size(98, 98)
        Me.cmdVerificar_v1.TabIndex = 444
        Me.cmdVerificar_v1.TabStop = False
        Me.cmdVerificar_v1.Text = "Verificar"
        Me.cmdVerificar_v1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdVerificar_v1.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(5, 10)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(103, 23)
        Me.Label18.TabIndex = 443
        Me.Label18.Text = "VERIFICAR"
        '
        'ccodigoCSV
        '
        Me.ccodigoCSV.BackColor = System.Drawing.Color.Transparent
        Me.ccodigoCSV.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ccodigoCSV.ForeColor = System.Drawing.Color.SteelBlue
        Me.ccodigoCSV.Location = New System.Drawing.Point(375, 12)
        Me.ccodigoCSV.Name = "ccodigoCSV"
        Me.ccodigoCSV.Size = New System.Drawing.Size(166, 19)
        Me.ccodigoCSV.TabIndex = 553
        Me.ccodigoCSV.Text = "Código CSV"
        Me.ccodigoCSV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderSize = 0
        Me.cmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimir.ForeColor = System.Drawing.Color.White
        Me.cmdImprimir.Image = My.Resources.Resources.ayuda
        Me.cmdImprimir.Location = New System.Drawing.Point(587, 52)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(82, 84)
        Me.cmdImprimir.TabIndex = 554
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.Text = "ayuda"
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'cmdIncidencias
        '
        Me.cmdIncidencias.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdIncidencias.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdIncidencias.FlatAppearance.BorderSize = 0
        Me.cmdIncidencias.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIncidencias.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIncidencias.ForeColor = System.Drawing.Color.White
        Me.cmdIncidencias.Image = CType(resources.GetObject("cmdIncidencias.Image"), System.Drawing.Image)
        Me.cmdIncidencias.Location = New System.Drawing.Point(207, 52)
        Me.cmdIncidencias.Name = "cmdIncidencias"
        Me.cmdIncidencias.Size = New System.Drawing.Size(79, 84)
        Me.cmdIncidencias.TabIndex = 555
        Me.cmdIncidencias.TabStop = False
        Me.cmdIncidencias.Text = "inciden."
        Me.cmdIncidencias.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdIncidencias.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(112, 52)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(79, 84)
        Me.Button4.TabIndex = 556
        Me.Button4.TabStop = False
        Me.Button4.Text = "sms"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopiarSellar, Me.CopiarEnPrivadoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(228, 48)
        '
        'CopiarSellar
        '
        Me.CopiarSellar.Name = "CopiarSellar"
        Me.CopiarSellar.Size = New System.Drawing.Size(227, 22)
        Me.CopiarSellar.Text = "Copiar en pendiente de sellar"
        '
        'CopiarEnPrivadoToolStripMenuItem
        '
        Me.CopiarEnPrivadoToolStripMenuItem.Name = "CopiarEnPrivadoToolStripMenuItem"
        Me.CopiarEnPrivadoToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CopiarEnPrivadoToolStripMenuItem.Text = "Copiar en PRIVADO"
        '
        'fFirmaDigital
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1604, 637)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.cmdIncidencias)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.ccodigoCSV)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.CmdEnviar)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CmdBorrar)
        Me.Controls.Add(Me.LblExpediente)
        Me.Controls.Add(Me.cmdCalculoAcreditado_CuentaContable)
        Me.Controls.Add(Me.txtRuta)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CmdCarpeta)
        Me.Controls.Add(Me.DGridFicheros)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fFirmaDigital"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sellar y Certificar"
        CType(Me.DGridFicheros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PANELCOORDENADAS.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.panelAlicante.ResumeLayout(False)
        Me.panelAlicante.PerformLayout()
        Me.ALCoordenadas.ResumeLayout(False)
        Me.ALCoordenadas.PerformLayout()
        Me.panel_FirmaVisible_sinMarcaAgua.ResumeLayout(False)
        Me.panel_FirmaVisible_sinMarcaAgua.PerformLayout()
        Me.PanelBurgos.ResumeLayout(False)
        Me.PanelBurgos.PerformLayout()
        Me.PanelNavarra.ResumeLayout(False)
        Me.PanelNavarra.PerformLayout()
        Me.panelNavarraCoordenadas.ResumeLayout(False)
        Me.panelNavarraCoordenadas.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabFirmar.ResumeLayout(False)
        Me.tabVerificar.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.dtgridCer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

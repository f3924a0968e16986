Partial Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_Contabilidad_v2))
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbEjercicio = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboLineaFacturacion = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdDiario = New System.Windows.Forms.Button()
        Me.cmdSubcuentasColegiados = New System.Windows.Forms.Button()
        Me.txt_PathContabilidad = New System.Windows.Forms.TextBox()
        Me.cmdBuscarFichero1 = New System.Windows.Forms.Button()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMensajesDiario = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ffin = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.finicio = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.txt_PathSubcuentas = New System.Windows.Forms.TextBox()
        Me.cmdBuscarFichero2 = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmd_apertura = New System.Windows.Forms.Button()
        Me.lblapertura = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MigraciónSICAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkpendientes = New System.Windows.Forms.CheckBox()
        Me.lblpendientes = New System.Windows.Forms.Label()
        Me.lbldelegacion = New System.Windows.Forms.Label()
        Me.txtdelegacion = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbl1.Location = New System.Drawing.Point(3, 11)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(134, 16)
        Me.lbl1.TabIndex = 231
        Me.lbl1.Text = "Fichero Subcuentas"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 16)
        Me.Label1.TabIndex = 232
        Me.Label1.Text = "Fichero Diario"
        '
        'cmbEjercicio
        '
        Me.cmbEjercicio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEjercicio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEjercicio.FormattingEnabled = True
        Me.cmbEjercicio.Location = New System.Drawing.Point(3, 68)
        Me.cmbEjercicio.Name = "cmbEjercicio"
        Me.cmbEjercicio.Size = New System.Drawing.Size(98, 23)
        Me.cmbEjercicio.TabIndex = 427
        Me.cmbEjercicio.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(3, 49)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 16)
        Me.Label20.TabIndex = 426
        Me.Label20.Text = "Ejercicio"
        '
        'cboLineaFacturacion
        '
        Me.cboLineaFacturacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLineaFacturacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineaFacturacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLineaFacturacion.FormattingEnabled = True
        Me.cboLineaFacturacion.Location = New System.Drawing.Point(116, 68)
        Me.cboLineaFacturacion.Name = "cboLineaFacturacion"
        Me.cboLineaFacturacion.Size = New System.Drawing.Size(380, 23)
        Me.cboLineaFacturacion.TabIndex = 425
        Me.cboLineaFacturacion.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(113, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 16)
        Me.Label6.TabIndex = 424
        Me.Label6.Text = "Linea de facturación"
        '
        'cmdDiario
        '
        Me.cmdDiario.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdDiario.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdDiario.FlatAppearance.BorderSize = 0
        Me.cmdDiario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDiario.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDiario.ForeColor = System.Drawing.Color.White
        Me.cmdDiario.Location = New System.Drawing.Point(3, 110)
        Me.cmdDiario.Name = "cmdDiario"
        Me.cmdDiario.Size = New System.Drawing.Size(98, 42)
        Me.cmdDiario.TabIndex = 428
        Me.cmdDiario.TabStop = False
        Me.cmdDiario.Text = "Contabilizar"
        Me.cmdDiario.UseVisualStyleBackColor = False
        '
        'cmdSubcuentasColegiados
        '
        Me.cmdSubcuentasColegiados.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSubcuentasColegiados.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSubcuentasColegiados.FlatAppearance.BorderSize = 0
        Me.cmdSubcuentasColegiados.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSubcuentasColegiados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubcuentasColegiados.ForeColor = System.Drawing.Color.White
        Me.cmdSubcuentasColegiados.Location = New System.Drawing.Point(6, 57)
        Me.cmdSubcuentasColegiados.Name = "cmdSubcuentasColegiados"
        Me.cmdSubcuentasColegiados.Size = New System.Drawing.Size(98, 61)
        Me.cmdSubcuentasColegiados.TabIndex = 429
        Me.cmdSubcuentasColegiados.TabStop = False
        Me.cmdSubcuentasColegiados.Text = "Traspaso Subcuentas"
        Me.cmdSubcuentasColegiados.UseVisualStyleBackColor = False
        '
        'txt_PathContabilidad
        '
        Me.txt_PathContabilidad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_PathContabilidad.BackColor = System.Drawing.Color.White
        Me.txt_PathContabilidad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PathContabilidad.Location = New System.Drawing.Point(3, 25)
        Me.txt_PathContabilidad.Name = "txt_PathContabilidad"
        Me.txt_PathContabilidad.ReadOnly = True
        Me.txt_PathContabilidad.Size = New System.Drawing.Size(456, 21)
        Me.txt_PathContabilidad.TabIndex = 430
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
        Me.cmdBuscarFichero1.Location = New System.Drawing.Point(465, 25)
        Me.cmdBuscarFichero1.Name = "cmdBuscarFichero1"
        Me.cmdBuscarFichero1.Size = New System.Drawing.Size(31, 21)
        Me.cmdBuscarFichero1.TabIndex = 431
        Me.cmdBuscarFichero1.TabStop = False
        Me.cmdBuscarFichero1.Text = "..."
        Me.cmdBuscarFichero1.UseVisualStyleBackColor = False
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmpresa.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Location = New System.Drawing.Point(21, 51)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(98, 23)
        Me.cmbEmpresa.TabIndex = 433
        Me.cmbEmpresa.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(21, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 16)
        Me.Label2.TabIndex = 434
        Me.Label2.Text = "EMPRESA"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblMensajesDiario)
        Me.Panel1.Controls.Add(Me.txt_PathContabilidad)
        Me.Panel1.Controls.Add(Me.cmdDiario)
        Me.Panel1.Controls.Add(Me.cmbEjercicio)
        Me.Panel1.Controls.Add(Me.cmdBuscarFichero1)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cboLineaFacturacion)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(21, 125)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(511, 165)
        Me.Panel1.TabIndex = 435
        '
        'lblMensajesDiario
        '
        Me.lblMensajesDiario.BackColor = System.Drawing.Color.Transparent
        Me.lblMensajesDiario.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajesDiario.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajesDiario.Location = New System.Drawing.Point(113, 103)
        Me.lblMensajesDiario.Name = "lblMensajesDiario"
        Me.lblMensajesDiario.Size = New System.Drawing.Size(385, 49)
        Me.lblMensajesDiario.TabIndex = 435
        Me.lblMensajesDiario.Text = "lblMensajesDiario"
        Me.lblMensajesDiario.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(347, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 17)
        Me.Label3.TabIndex = 453
        Me.Label3.Text = "Fecha fin"
        Me.Label3.Visible = False
        '
        'ffin
        '
        Me.ffin.Location = New System.Drawing.Point(418, 51)
        Me.ffin.Name = "ffin"
        Me.ffin.Size = New System.Drawing.Size(100, 20)
        Me.ffin.TabIndex = 452
        Me.ffin.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(141, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 17)
        Me.Label4.TabIndex = 451
        Me.Label4.Text = "Fecha inicio"
        Me.Label4.Visible = False
        '
        'finicio
        '
        Me.finicio.Location = New System.Drawing.Point(230, 51)
        Me.finicio.Name = "finicio"
        Me.finicio.Size = New System.Drawing.Size(100, 20)
        Me.finicio.TabIndex = 450
        Me.finicio.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblMensajes)
        Me.Panel2.Controls.Add(Me.txt_PathSubcuentas)
        Me.Panel2.Controls.Add(Me.cmdBuscarFichero2)
        Me.Panel2.Controls.Add(Me.cmdSubcuentasColegiados)
        Me.Panel2.Controls.Add(Me.lbl1)
        Me.Panel2.Location = New System.Drawing.Point(22, 297)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(510, 168)
        Me.Panel2.TabIndex = 436
        '
        'lblMensajes
        '
        Me.lblMensajes.BackColor = System.Drawing.Color.Transparent
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(112, 57)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(385, 61)
        Me.lblMensajes.TabIndex = 434
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.Visible = False
        '
        'txt_PathSubcuentas
        '
        Me.txt_PathSubcuentas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_PathSubcuentas.BackColor = System.Drawing.Color.White
        Me.txt_PathSubcuentas.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PathSubcuentas.Location = New System.Drawing.Point(5, 30)
        Me.txt_PathSubcuentas.Name = "txt_PathSubcuentas"
        Me.txt_PathSubcuentas.ReadOnly = True
        Me.txt_PathSubcuentas.Size = New System.Drawing.Size(456, 21)
        Me.txt_PathSubcuentas.TabIndex = 432
        '
        'cmdBuscarFichero2
        '
        Me.cmdBuscarFichero2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscarFichero2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarFichero2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarFichero2.FlatAppearance.BorderSize = 0
        Me.cmdBuscarFichero2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarFichero2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscarFichero2.ForeColor = System.Drawing.Color.White
        Me.cmdBuscarFichero2.Location = New System.Drawing.Point(466, 30)
        Me.cmdBuscarFichero2.Name = "cmdBuscarFichero2"
        Me.cmdBuscarFichero2.Size = New System.Drawing.Size(31, 21)
        Me.cmdBuscarFichero2.TabIndex = 433
        Me.cmdBuscarFichero2.TabStop = False
        Me.cmdBuscarFichero2.Text = "..."
        Me.cmdBuscarFichero2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(538, 125)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 98)
        Me.Button3.TabIndex = 437
        Me.Button3.TabStop = False
        Me.Button3.Text = "documentos"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'cmd_apertura
        '
        Me.cmd_apertura.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_apertura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_apertura.FlatAppearance.BorderSize = 0
        Me.cmd_apertura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmd_apertura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_apertura.ForeColor = System.Drawing.Color.White
        Me.cmd_apertura.Location = New System.Drawing.Point(536, 418)
        Me.cmd_apertura.Name = "cmd_apertura"
        Me.cmd_apertura.Size = New System.Drawing.Size(98, 42)
        Me.cmd_apertura.TabIndex = 438
        Me.cmd_apertura.TabStop = False
        Me.cmd_apertura.Text = "As. Apertura"
        Me.cmd_apertura.UseVisualStyleBackColor = False
        Me.cmd_apertura.Visible = False
        '
        'lblapertura
        '
        Me.lblapertura.BackColor = System.Drawing.Color.Transparent
        Me.lblapertura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblapertura.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblapertura.Location = New System.Drawing.Point(535, 395)
        Me.lblapertura.Name = "lblapertura"
        Me.lblapertura.Size = New System.Drawing.Size(101, 21)
        Me.lblapertura.TabIndex = 439
        Me.lblapertura.Text = "lblapertura"
        Me.lblapertura.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(646, 24)
        Me.MenuStrip1.TabIndex = 440
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MigraciónSICAToolStripMenuItem, Me.ToolStripMenuItem1, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.ArchivoToolStripMenuItem.Text = "Archivo"
        '
        'MigraciónSICAToolStripMenuItem
        '
        Me.MigraciónSICAToolStripMenuItem.Name = "MigraciónSICAToolStripMenuItem"
        Me.MigraciónSICAToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MigraciónSICAToolStripMenuItem.Text = "Migración SICA"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(153, 6)
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SalirToolStripMenuItem.Text = "Salir"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(227, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 17)
        Me.Label5.TabIndex = 454
        Me.Label5.Text = "(dd/mm/aaaa)"
        Me.Label5.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label7.Location = New System.Drawing.Point(141, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(159, 16)
        Me.Label7.TabIndex = 455
        Me.Label7.Text = "BÚSQUEDA POR FECHAS"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(421, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 17)
        Me.Label8.TabIndex = 456
        Me.Label8.Text = "(dd/mm/aaaa)"
        Me.Label8.Visible = False
        '
        'chkpendientes
        '
        Me.chkpendientes.AutoSize = True
        Me.chkpendientes.BackColor = System.Drawing.Color.Transparent
        Me.chkpendientes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkpendientes.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpendientes.Location = New System.Drawing.Point(580, 56)
        Me.chkpendientes.Name = "chkpendientes"
        Me.chkpendientes.Size = New System.Drawing.Size(15, 14)
        Me.chkpendientes.TabIndex = 457
        Me.chkpendientes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkpendientes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.chkpendientes.UseVisualStyleBackColor = False
        Me.chkpendientes.Visible = False
        '
        'lblpendientes
        '
        Me.lblpendientes.AutoSize = True
        Me.lblpendientes.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblpendientes.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpendientes.Location = New System.Drawing.Point(537, 31)
        Me.lblpendientes.Name = "lblpendientes"
        Me.lblpendientes.Size = New System.Drawing.Size(103, 17)
        Me.lblpendientes.TabIndex = 458
        Me.lblpendientes.Text = "Solo Pendientes"
        Me.lblpendientes.Visible = False
        '
        'lbldelegacion
        '
        Me.lbldelegacion.AutoSize = True
        Me.lbldelegacion.BackColor = System.Drawing.Color.Transparent
        Me.lbldelegacion.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldelegacion.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbldelegacion.Location = New System.Drawing.Point(21, 82)
        Me.lbldelegacion.Name = "lbldelegacion"
        Me.lbldelegacion.Size = New System.Drawing.Size(93, 16)
        Me.lbldelegacion.TabIndex = 459
        Me.lbldelegacion.Text = "DELEGACIÓN"
        Me.lbldelegacion.Visible = False
        '
        'txtdelegacion
        '
        Me.txtdelegacion.Location = New System.Drawing.Point(21, 101)
        Me.txtdelegacion.Name = "txtdelegacion"
        Me.txtdelegacion.Size = New System.Drawing.Size(100, 20)
        Me.txtdelegacion.TabIndex = 460
        Me.txtdelegacion.Visible = False
        '
        'econ_Contabilidad_v2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.syveZo.My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(646, 477)
        Me.Controls.Add(Me.txtdelegacion)
        Me.Controls.Add(Me.lbldelegacion)
        Me.Controls.Add(Me.lblpendientes)
        Me.Controls.Add(Me.chkpendientes)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblapertura)
        Me.Controls.Add(Me.ffin)
        Me.Controls.Add(Me.cmd_apertura)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.finicio)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbEmpresa)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "econ_Contabilidad_v2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Traspaso Contaplus"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fNuevaTransferencia
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fNuevaTransferencia))
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.lbnif = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbcodigo = New System.Windows.Forms.Label()
        Me.lbProvincia = New System.Windows.Forms.Label()
        Me.lbNomyApelli = New System.Windows.Forms.Label()
        Me.lbntransferencia = New System.Windows.Forms.Label()
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.lbImporte = New System.Windows.Forms.Label()
        Me.lbncbancaria = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.lbConceptos = New System.Windows.Forms.Label()
        Me.tcolegiado47 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_guardar = New System.Windows.Forms.Button()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarTransferenciaActualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirAGENCIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirCOOATIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirFUNDACIONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.label = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.tcolegiado63 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox7
        '
        Me.TextBox7.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox7.Location = New System.Drawing.Point(116, 189)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(156, 21)
        Me.TextBox7.TabIndex = 469
        '
        'lbnif
        '
        Me.lbnif.AutoSize = True
        Me.lbnif.BackColor = System.Drawing.Color.Transparent
        Me.lbnif.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbnif.Location = New System.Drawing.Point(27, 192)
        Me.lbnif.Name = "lbnif"
        Me.lbnif.Size = New System.Drawing.Size(46, 16)
        Me.lbnif.TabIndex = 461
        Me.lbnif.Text = "NIF/CIF"
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox6.Location = New System.Drawing.Point(116, 297)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(156, 21)
        Me.TextBox6.TabIndex = 468
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox3.Location = New System.Drawing.Point(116, 162)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(156, 21)
        Me.TextBox3.TabIndex = 467
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox4.Location = New System.Drawing.Point(116, 324)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(156, 21)
        Me.TextBox4.TabIndex = 466
        '
        'TextBox5
        '
        Me.TextBox5.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox5.Location = New System.Drawing.Point(116, 243)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(156, 21)
        Me.TextBox5.TabIndex = 465
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox2.Location = New System.Drawing.Point(116, 270)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(156, 21)
        Me.TextBox2.TabIndex = 464
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox1.Location = New System.Drawing.Point(116, 216)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(156, 21)
        Me.TextBox1.TabIndex = 463
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label8.Location = New System.Drawing.Point(12, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(111, 16)
        Me.Label8.TabIndex = 462
        Me.Label8.Text = "TRANSFERENCIA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(27, 327)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 16)
        Me.Label2.TabIndex = 460
        Me.Label2.Text = "C.P."
        '
        'lbPoblacion
        '
        Me.lbPoblacion.AutoSize = True
        Me.lbPoblacion.BackColor = System.Drawing.Color.Transparent
        Me.lbPoblacion.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbPoblacion.Location = New System.Drawing.Point(27, 302)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(63, 16)
        Me.lbPoblacion.TabIndex = 459
        Me.lbPoblacion.Text = "Población"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(27, 246)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 457
        Me.Label1.Text = "Direccion"
        '
        'lbcodigo
        '
        Me.lbcodigo.AutoSize = True
        Me.lbcodigo.BackColor = System.Drawing.Color.Transparent
        Me.lbcodigo.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbcodigo.Location = New System.Drawing.Point(27, 165)
        Me.lbcodigo.Name = "lbcodigo"
        Me.lbcodigo.Size = New System.Drawing.Size(41, 16)
        Me.lbcodigo.TabIndex = 458
        Me.lbcodigo.Text = "Nº Col"
        '
        'lbProvincia
        '
        Me.lbProvincia.AutoSize = True
        Me.lbProvincia.BackColor = System.Drawing.Color.Transparent
        Me.lbProvincia.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbProvincia.Location = New System.Drawing.Point(27, 273)
        Me.lbProvincia.Name = "lbProvincia"
        Me.lbProvincia.Size = New System.Drawing.Size(59, 16)
        Me.lbProvincia.TabIndex = 456
        Me.lbProvincia.Text = "Provincia"
        '
        'lbNomyApelli
        '
        Me.lbNomyApelli.AutoSize = True
        Me.lbNomyApelli.BackColor = System.Drawing.Color.Transparent
        Me.lbNomyApelli.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbNomyApelli.Location = New System.Drawing.Point(27, 219)
        Me.lbNomyApelli.Name = "lbNomyApelli"
        Me.lbNomyApelli.Size = New System.Drawing.Size(51, 16)
        Me.lbNomyApelli.TabIndex = 455
        Me.lbNomyApelli.Text = "Nombre"
        '
        'lbntransferencia
        '
        Me.lbntransferencia.AllowDrop = True
        Me.lbntransferencia.AutoSize = True
        Me.lbntransferencia.BackColor = System.Drawing.Color.Transparent
        Me.lbntransferencia.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbntransferencia.Location = New System.Drawing.Point(312, 91)
        Me.lbntransferencia.Name = "lbntransferencia"
        Me.lbntransferencia.Size = New System.Drawing.Size(94, 16)
        Me.lbntransferencia.TabIndex = 470
        Me.lbntransferencia.Text = "Nº Transferencia"
        '
        'lbFecha
        '
        Me.lbFecha.AutoSize = True
        Me.lbFecha.BackColor = System.Drawing.Color.Transparent
        Me.lbFecha.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbFecha.Location = New System.Drawing.Point(312, 112)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(42, 16)
        Me.lbFecha.TabIndex = 471
        Me.lbFecha.Text = "Fecha"
        '
        'lbImporte
        '
        Me.lbImporte.AutoSize = True
        Me.lbImporte.BackColor = System.Drawing.Color.Transparent
        Me.lbImporte.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbImporte.Location = New System.Drawing.Point(464, 112)
        Me.lbImporte.Name = "lbImporte"
        Me.lbImporte.Size = New System.Drawing.Size(50, 16)
        Me.lbImporte.TabIndex = 472
        Me.lbImporte.Text = "Importe"
        '
        'lbncbancaria
        '
        Me.lbncbancaria.AutoSize = True
        Me.lbncbancaria.BackColor = System.Drawing.Color.Transparent
        Me.lbncbancaria.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbncbancaria.Location = New System.Drawing.Point(4, 15)
        Me.lbncbancaria.Name = "lbncbancaria"
        Me.lbncbancaria.Size = New System.Drawing.Size(162, 16)
        Me.lbncbancaria.TabIndex = 473
        Me.lbncbancaria.Text = "Numero de cuentabancaria"
        '
        'TextBox8
        '
        Me.TextBox8.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox8.Location = New System.Drawing.Point(374, 109)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(75, 21)
        Me.TextBox8.TabIndex = 474
        '
        'TextBox9
        '
        Me.TextBox9.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox9.Location = New System.Drawing.Point(539, 109)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(75, 21)
        Me.TextBox9.TabIndex = 475
        '
        'TextBox10
        '
        Me.TextBox10.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox10.Location = New System.Drawing.Point(6, 34)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(292, 21)
        Me.TextBox10.TabIndex = 476
        '
        'lbConceptos
        '
        Me.lbConceptos.AutoSize = True
        Me.lbConceptos.BackColor = System.Drawing.Color.Transparent
        Me.lbConceptos.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lbConceptos.Location = New System.Drawing.Point(309, 215)
        Me.lbConceptos.Name = "lbConceptos"
        Me.lbConceptos.Size = New System.Drawing.Size(64, 16)
        Me.lbConceptos.TabIndex = 477
        Me.lbConceptos.Text = "Concepto"
        '
        'tcolegiado47
        '
        Me.tcolegiado47.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado47.Location = New System.Drawing.Point(387, 212)
        Me.tcolegiado47.MaxLength = 140
        Me.tcolegiado47.Multiline = True
        Me.tcolegiado47.Name = "tcolegiado47"
        Me.tcolegiado47.Size = New System.Drawing.Size(227, 43)
        Me.tcolegiado47.TabIndex = 478
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(591, 253)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 16)
        Me.Label3.TabIndex = 479
        Me.Label3.Text = "140"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = My.Resources.Resources.ayuda
        Me.Button1.Location = New System.Drawing.Point(628, 273)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 482
        Me.Button1.TabStop = False
        Me.Button1.Text = "ayuda"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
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
        Me.btn_guardar.Location = New System.Drawing.Point(628, 166)
        Me.btn_guardar.Name = "btn_guardar"
        Me.btn_guardar.Size = New System.Drawing.Size(98, 98)
        Me.btn_guardar.TabIndex = 481
        Me.btn_guardar.TabStop = False
        Me.btn_guardar.Text = "guardar"
        Me.btn_guardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_guardar.UseVisualStyleBackColor = False
        '
        'TextBox11
        '
        Me.TextBox11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(-170, -187)
        Me.TextBox11.MaxLength = 150
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(241, 52)
        Me.TextBox11.TabIndex = 480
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
        Me.Button2.Location = New System.Drawing.Point(628, 59)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 483
        Me.Button2.TabStop = False
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.ImprimirToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(734, 24)
        Me.MenuStrip1.TabIndex = 485
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BorrarTransferenciaActualToolStripMenuItem, Me.EditarToolStripMenuItem, Me.ToolStripMenuItem1, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.ArchivoToolStripMenuItem.Text = "Archivo"
        '
        'BorrarTransferenciaActualToolStripMenuItem
        '
        Me.BorrarTransferenciaActualToolStripMenuItem.Name = "BorrarTransferenciaActualToolStripMenuItem"
        Me.BorrarTransferenciaActualToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.BorrarTransferenciaActualToolStripMenuItem.Text = "Borrar Transferencia Actual"
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.EditarToolStripMenuItem.Text = "Editar"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(214, 6)
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SalirToolStripMenuItem.Text = "Salir"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirAGENCIAToolStripMenuItem, Me.ImprimirCOOATIToolStripMenuItem, Me.ImprimirFUNDACIONToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'ImprimirAGENCIAToolStripMenuItem
        '
        Me.ImprimirAGENCIAToolStripMenuItem.Name = "ImprimirAGENCIAToolStripMenuItem"
        Me.ImprimirAGENCIAToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ImprimirAGENCIAToolStripMenuItem.Text = "Imprimir AGENCIA"
        '
        'ImprimirCOOATIToolStripMenuItem
        '
        Me.ImprimirCOOATIToolStripMenuItem.Name = "ImprimirCOOATIToolStripMenuItem"
        Me.ImprimirCOOATIToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ImprimirCOOATIToolStripMenuItem.Text = "Imprimir COAAT"
        '
        'ImprimirFUNDACIONToolStripMenuItem
        '
        Me.ImprimirFUNDACIONToolStripMenuItem.Name = "ImprimirFUNDACIONToolStripMenuItem"
        Me.ImprimirFUNDACIONToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ImprimirFUNDACIONToolStripMenuItem.Text = "Imprimir FUNDACION"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(180, 30)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 21)
        Me.Button4.TabIndex = 486
        Me.Button4.TabStop = False
        Me.Button4.Text = "+ "
        Me.Button4.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources._1
        Me.PictureBox2.Location = New System.Drawing.Point(12, 67)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox2.TabIndex = 526
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources._22
        Me.PictureBox3.Location = New System.Drawing.Point(295, 68)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox3.TabIndex = 527
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources._32
        Me.PictureBox4.Location = New System.Drawing.Point(296, 280)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(35, 39)
        Me.PictureBox4.TabIndex = 528
        Me.PictureBox4.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(31, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 16)
        Me.Label4.TabIndex = 529
        Me.Label4.Text = "Importar"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Location = New System.Drawing.Point(180, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 21)
        Me.Button5.TabIndex = 530
        Me.Button5.TabStop = False
        Me.Button5.Text = "+"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.TextBox13)
        Me.Panel1.Controls.Add(Me.TextBox12)
        Me.Panel1.Location = New System.Drawing.Point(27, 97)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(245, 59)
        Me.Panel1.TabIndex = 533
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(16, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 16)
        Me.Label6.TabIndex = 535
        Me.Label6.Text = "Colegiado"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(16, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 16)
        Me.Label5.TabIndex = 534
        Me.Label5.Text = "Cliente"
        '
        'TextBox13
        '
        Me.TextBox13.Enabled = False
        Me.TextBox13.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox13.Location = New System.Drawing.Point(180, 3)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(60, 21)
        Me.TextBox13.TabIndex = 545
        Me.TextBox13.Visible = False
        '
        'TextBox12
        '
        Me.TextBox12.Enabled = False
        Me.TextBox12.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TextBox12.Location = New System.Drawing.Point(180, 30)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(60, 21)
        Me.TextBox12.TabIndex = 544
        Me.TextBox12.Visible = False
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label93.Location = New System.Drawing.Point(90, 165)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(19, 22)
        Me.Label93.TabIndex = 534
        Me.Label93.Text = "*"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label7.Location = New System.Drawing.Point(90, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 22)
        Me.Label7.TabIndex = 535
        Me.Label7.Text = "*"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label9.Location = New System.Drawing.Point(90, 219)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(19, 22)
        Me.Label9.TabIndex = 536
        Me.Label9.Text = "*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label10.Location = New System.Drawing.Point(354, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 22)
        Me.Label10.TabIndex = 537
        Me.Label10.Text = "*"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label11.Location = New System.Drawing.Point(514, 112)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 22)
        Me.Label11.TabIndex = 538
        Me.Label11.Text = "*"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label12.Location = New System.Drawing.Point(172, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 22)
        Me.Label12.TabIndex = 539
        Me.Label12.Text = "*"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label13.Location = New System.Drawing.Point(371, 215)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(19, 22)
        Me.Label13.TabIndex = 540
        Me.Label13.Text = "*"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbncbancaria)
        Me.Panel2.Controls.Add(Me.TextBox10)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Location = New System.Drawing.Point(308, 146)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(306, 63)
        Me.Panel2.TabIndex = 536
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.CheckBox1.Location = New System.Drawing.Point(315, 136)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(239, 20)
        Me.CheckBox1.TabIndex = 542
        Me.CheckBox1.Text = " Nº cuentabancaria Colegiado/Cliente"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'label
        '
        Me.label.AutoSize = True
        Me.label.BackColor = System.Drawing.Color.SteelBlue
        Me.label.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label.ForeColor = System.Drawing.Color.White
        Me.label.Location = New System.Drawing.Point(365, 41)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(253, 16)
        Me.label.TabIndex = 543
        Me.label.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(338, 283)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 16)
        Me.Label14.TabIndex = 544
        Me.Label14.Text = "Observaciones"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.CheckBox2.Location = New System.Drawing.Point(189, 75)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(83, 20)
        Me.CheckBox2.TabIndex = 546
        Me.CheckBox2.Text = "Pendiente"
        Me.CheckBox2.UseVisualStyleBackColor = False
        Me.CheckBox2.Visible = False
        '
        'tcolegiado63
        '
        Me.tcolegiado63.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado63.Location = New System.Drawing.Point(321, 302)
        Me.tcolegiado63.Multiline = True
        Me.tcolegiado63.Name = "tcolegiado63"
        Me.tcolegiado63.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tcolegiado63.Size = New System.Drawing.Size(293, 61)
        Me.tcolegiado63.TabIndex = 547
        '
        'fNuevaTransferencia
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(734, 381)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.tcolegiado63)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.lbImporte)
        Me.Controls.Add(Me.lbFecha)
        Me.Controls.Add(Me.lbntransferencia)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.label)
        Me.Controls.Add(Me.tcolegiado47)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btn_guardar)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbConceptos)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.lbnif)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbPoblacion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbcodigo)
        Me.Controls.Add(Me.lbProvincia)
        Me.Controls.Add(Me.lbNomyApelli)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fNuevaTransferencia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nº Transferencia"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents lbnif As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbPoblacion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbcodigo As System.Windows.Forms.Label
    Friend WithEvents lbProvincia As System.Windows.Forms.Label
    Friend WithEvents lbNomyApelli As System.Windows.Forms.Label
    Friend WithEvents lbntransferencia As System.Windows.Forms.Label
    Friend WithEvents lbFecha As System.Windows.Forms.Label
    Friend WithEvents lbImporte As System.Windows.Forms.Label
    Friend WithEvents lbncbancaria As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents lbConceptos As System.Windows.Forms.Label
    Friend WithEvents tcolegiado47 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_guardar As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirAGENCIAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirCOOATIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirFUNDACIONToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents label As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents tcolegiado63 As System.Windows.Forms.TextBox
    Friend WithEvents EditarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BorrarTransferenciaActualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

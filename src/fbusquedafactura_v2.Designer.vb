Partial Class fbusquedafactura_v2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fbusquedafactura_v2))
        Me.datagrid_busqueda = New System.Windows.Forms.DataGridView()
        Me.LabelResultados = New System.Windows.Forms.Label()
        Me.txt_busqueda2 = New System.Windows.Forms.TextBox()
        Me.lbl_busquedas2 = New System.Windows.Forms.Label()
        Me.txt_busqueda1 = New System.Windows.Forms.TextBox()
        Me.lbl_busquedas1 = New System.Windows.Forms.Label()
        Me.txt_busqueda3 = New System.Windows.Forms.TextBox()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.cmd_buscar = New System.Windows.Forms.Label()
        Me.cbo_busqueda2 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda1 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda3 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda0 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        Me.chkAgregar = New System.Windows.Forms.CheckBox()
        Me.cmdImprimirPDF = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.cmbEjercicio = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdCobros = New System.Windows.Forms.Button()
        Me.lblsumaimporte = New System.Windows.Forms.Label()
        Me.txtpagada = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'datagrid_busqueda
        '
        Me.datagrid_busqueda.AllowUserToAddRows = False
        Me.datagrid_busqueda.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.datagrid_busqueda.BackgroundColor = System.Drawing.Color.White
        Me.datagrid_busqueda.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.datagrid_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datagrid_busqueda.Location = New System.Drawing.Point(12, 259)
        Me.datagrid_busqueda.Name = "datagrid_busqueda"
        Me.datagrid_busqueda.ReadOnly = True
        Me.datagrid_busqueda.Size = New System.Drawing.Size(1252, 330)
        Me.datagrid_busqueda.TabIndex = 186
        '
        'LabelResultados
        '
        Me.LabelResultados.AutoSize = True
        Me.LabelResultados.BackColor = System.Drawing.Color.Transparent
        Me.LabelResultados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelResultados.ForeColor = System.Drawing.Color.SteelBlue
        Me.LabelResultados.Location = New System.Drawing.Point(14, 229)
        Me.LabelResultados.Name = "LabelResultados"
        Me.LabelResultados.Size = New System.Drawing.Size(125, 16)
        Me.LabelResultados.TabIndex = 230
        Me.LabelResultados.Text = "Total resultados: 0"
        '
        'txt_busqueda2
        '
        Me.txt_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda2.Location = New System.Drawing.Point(537, 94)
        Me.txt_busqueda2.Name = "txt_busqueda2"
        Me.txt_busqueda2.Size = New System.Drawing.Size(198, 21)
        Me.txt_busqueda2.TabIndex = 229
        '
        'lbl_busquedas2
        '
        Me.lbl_busquedas2.AutoSize = True
        Me.lbl_busquedas2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas2.Location = New System.Drawing.Point(309, 125)
        Me.lbl_busquedas2.Name = "lbl_busquedas2"
        Me.lbl_busquedas2.Size = New System.Drawing.Size(128, 16)
        Me.lbl_busquedas2.TabIndex = 228
        Me.lbl_busquedas2.Text = "Campo de búsqueda"
        '
        'txt_busqueda1
        '
        Me.txt_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda1.Location = New System.Drawing.Point(537, 44)
        Me.txt_busqueda1.Name = "txt_busqueda1"
        Me.txt_busqueda1.Size = New System.Drawing.Size(198, 21)
        Me.txt_busqueda1.TabIndex = 226
        '
        'lbl_busquedas1
        '
        Me.lbl_busquedas1.AutoSize = True
        Me.lbl_busquedas1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas1.Location = New System.Drawing.Point(309, 75)
        Me.lbl_busquedas1.Name = "lbl_busquedas1"
        Me.lbl_busquedas1.Size = New System.Drawing.Size(128, 16)
        Me.lbl_busquedas1.TabIndex = 225
        Me.lbl_busquedas1.Text = "Campo de búsqueda"
        '
        'txt_busqueda3
        '
        Me.txt_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda3.Location = New System.Drawing.Point(537, 144)
        Me.txt_busqueda3.Name = "txt_busqueda3"
        Me.txt_busqueda3.Size = New System.Drawing.Size(198, 21)
        Me.txt_busqueda3.TabIndex = 223
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas0.Location = New System.Drawing.Point(309, 25)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(128, 16)
        Me.lbl_busquedas0.TabIndex = 222
        Me.lbl_busquedas0.Text = "Campo de búsqueda"
        '
        'cmd_buscar
        '
        Me.cmd_buscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_buscar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd_buscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_buscar.ForeColor = System.Drawing.Color.White
        Me.cmd_buscar.Image = CType(resources.GetObject("cmd_buscar.Image"), System.Drawing.Image)
        Me.cmd_buscar.Location = New System.Drawing.Point(929, 21)
        Me.cmd_buscar.Name = "cmd_buscar"
        Me.cmd_buscar.Size = New System.Drawing.Size(98, 98)
        Me.cmd_buscar.TabIndex = 231
        Me.cmd_buscar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbo_busqueda2
        '
        Me.cbo_busqueda2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda2.FormattingEnabled = True
        Me.cbo_busqueda2.Location = New System.Drawing.Point(312, 91)
        Me.cbo_busqueda2.Name = "cbo_busqueda2"
        Me.cbo_busqueda2.Size = New System.Drawing.Size(219, 24)
        Me.cbo_busqueda2.TabIndex = 234
        Me.cbo_busqueda2.TabStop = False
        '
        'cbo_busqueda1
        '
        Me.cbo_busqueda1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda1.FormattingEnabled = True
        Me.cbo_busqueda1.Location = New System.Drawing.Point(312, 43)
        Me.cbo_busqueda1.Name = "cbo_busqueda1"
        Me.cbo_busqueda1.Size = New System.Drawing.Size(219, 24)
        Me.cbo_busqueda1.TabIndex = 233
        Me.cbo_busqueda1.TabStop = False
        '
        'cbo_busqueda3
        '
        Me.cbo_busqueda3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda3.FormattingEnabled = True
        Me.cbo_busqueda3.Location = New System.Drawing.Point(312, 141)
        Me.cbo_busqueda3.Name = "cbo_busqueda3"
        Me.cbo_busqueda3.Size = New System.Drawing.Size(219, 24)
        Me.cbo_busqueda3.TabIndex = 232
        Me.cbo_busqueda3.TabStop = False
        '
        'cbo_busqueda0
        '
        Me.cbo_busqueda0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda0.FormattingEnabled = True
        Me.cbo_busqueda0.Location = New System.Drawing.Point(14, 142)
        Me.cbo_busqueda0.Name = "cbo_busqueda0"
        Me.cbo_busqueda0.Size = New System.Drawing.Size(287, 23)
        Me.cbo_busqueda0.TabIndex = 238
        Me.cbo_busqueda0.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 16)
        Me.Label2.TabIndex = 237
        Me.Label2.Text = "Linea de facturación"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLimpiar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLimpiar.FlatAppearance.BorderSize = 0
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLimpiar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.White
        Me.cmdLimpiar.Location = New System.Drawing.Point(929, 229)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(98, 25)
        Me.cmdLimpiar.TabIndex = 409
        Me.cmdLimpiar.TabStop = False
        Me.cmdLimpiar.Text = "Renovar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'cmdSalir
        '
        Me.cmdSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSalir.FlatAppearance.BorderSize = 0
        Me.cmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalir.ForeColor = System.Drawing.Color.White
        Me.cmdSalir.Image = CType(resources.GetObject("cmdSalir.Image"), System.Drawing.Image)
        Me.cmdSalir.Location = New System.Drawing.Point(1137, 125)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.cmdSalir.TabIndex = 410
        Me.cmdSalir.TabStop = False
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSalir.UseVisualStyleBackColor = False
        '
        'chkAgregar
        '
        Me.chkAgregar.AutoSize = True
        Me.chkAgregar.BackColor = System.Drawing.Color.Transparent
        Me.chkAgregar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAgregar.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAgregar.Location = New System.Drawing.Point(582, 18)
        Me.chkAgregar.Name = "chkAgregar"
        Me.chkAgregar.Size = New System.Drawing.Size(153, 20)
        Me.chkAgregar.TabIndex = 423
        Me.chkAgregar.Text = "Agregar a la busqueda"
        Me.chkAgregar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAgregar.UseVisualStyleBackColor = False
        Me.chkAgregar.Visible = False
        '
        'cmdImprimirPDF
        '
        Me.cmdImprimirPDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirPDF.FlatAppearance.BorderSize = 0
        Me.cmdImprimirPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimirPDF.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimirPDF.ForeColor = System.Drawing.Color.White
        Me.cmdImprimirPDF.Image = CType(resources.GetObject("cmdImprimirPDF.Image"), System.Drawing.Image)
        Me.cmdImprimirPDF.Location = New System.Drawing.Point(1033, 21)
        Me.cmdImprimirPDF.Name = "cmdImprimirPDF"
        Me.cmdImprimirPDF.Size = New System.Drawing.Size(98, 98)
        Me.cmdImprimirPDF.TabIndex = 424
        Me.cmdImprimirPDF.TabStop = False
        Me.cmdImprimirPDF.Text = "imprimir"
        Me.cmdImprimirPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimirPDF.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(14, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 16)
        Me.Label21.TabIndex = 440
        Me.Label21.Text = "EMPRESA"
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmpresa.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Location = New System.Drawing.Point(14, 43)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(121, 23)
        Me.cmbEmpresa.TabIndex = 439
        Me.cmbEmpresa.TabStop = False
        '
        'cmbEjercicio
        '
        Me.cmbEjercicio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEjercicio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEjercicio.FormattingEnabled = True
        Me.cmbEjercicio.Location = New System.Drawing.Point(14, 91)
        Me.cmbEjercicio.Name = "cmbEjercicio"
        Me.cmbEjercicio.Size = New System.Drawing.Size(120, 23)
        Me.cmbEjercicio.TabIndex = 438
        Me.cmbEjercicio.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(14, 75)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 16)
        Me.Label20.TabIndex = 437
        Me.Label20.Text = "Ejercicio"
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
        Me.Button1.Location = New System.Drawing.Point(1137, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 441
        Me.Button1.TabStop = False
        Me.Button1.Text = "modificar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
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
        Me.Button2.Location = New System.Drawing.Point(1033, 125)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 442
        Me.Button2.TabStop = False
        Me.Button2.Text = "borrar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'cmdCobros
        '
        Me.cmdCobros.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCobros.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCobros.FlatAppearance.BorderSize = 0
        Me.cmdCobros.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCobros.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCobros.ForeColor = System.Drawing.Color.White
        Me.cmdCobros.Image = CType(resources.GetObject("cmdCobros.Image"), System.Drawing.Image)
        Me.cmdCobros.Location = New System.Drawing.Point(929, 125)
        Me.cmdCobros.Name = "cmdCobros"
        Me.cmdCobros.Size = New System.Drawing.Size(98, 98)
        Me.cmdCobros.TabIndex = 443
        Me.cmdCobros.TabStop = False
        Me.cmdCobros.Text = "cobros"
        Me.cmdCobros.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCobros.UseVisualStyleBackColor = False
        '
        'lblsumaimporte
        '
        Me.lblsumaimporte.AutoSize = True
        Me.lblsumaimporte.BackColor = System.Drawing.Color.Transparent
        Me.lblsumaimporte.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsumaimporte.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblsumaimporte.Location = New System.Drawing.Point(616, 229)
        Me.lblsumaimporte.Name = "lblsumaimporte"
        Me.lblsumaimporte.Size = New System.Drawing.Size(119, 16)
        Me.lblsumaimporte.TabIndex = 444
        Me.lblsumaimporte.Text = "Total Importe: 0 €"
        '
        'txtpagada
        '
        Me.txtpagada.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpagada.Location = New System.Drawing.Point(537, 188)
        Me.txtpagada.Name = "txtpagada"
        Me.txtpagada.Size = New System.Drawing.Size(198, 21)
        Me.txtpagada.TabIndex = 445
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(447, 191)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 446
        Me.Label1.Text = "Pagada (S/N)"
        '
        'fbusquedafactura_v2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1276, 621)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtpagada)
        Me.Controls.Add(Me.lblsumaimporte)
        Me.Controls.Add(Me.cmdCobros)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.cmbEmpresa)
        Me.Controls.Add(Me.cmbEjercicio)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmdImprimirPDF)
        Me.Controls.Add(Me.chkAgregar)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cbo_busqueda0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbo_busqueda2)
        Me.Controls.Add(Me.cbo_busqueda1)
        Me.Controls.Add(Me.cbo_busqueda3)
        Me.Controls.Add(Me.cmd_buscar)
        Me.Controls.Add(Me.LabelResultados)
        Me.Controls.Add(Me.txt_busqueda2)
        Me.Controls.Add(Me.lbl_busquedas2)
        Me.Controls.Add(Me.txt_busqueda1)
        Me.Controls.Add(Me.lbl_busquedas1)
        Me.Controls.Add(Me.txt_busqueda3)
        Me.Controls.Add(Me.lbl_busquedas0)
        Me.Controls.Add(Me.datagrid_busqueda)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fbusquedafactura_v2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Busqueda facturas"
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents datagrid_busqueda As System.Windows.Forms.DataGridView
    Friend WithEvents LabelResultados As System.Windows.Forms.Label
    Friend WithEvents txt_busqueda2 As System.Windows.Forms.TextBox
End Class

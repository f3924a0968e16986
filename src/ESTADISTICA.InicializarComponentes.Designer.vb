Partial Class ESTADISTICA
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ESTADISTICA))
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtAnio1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rdMunicipio = New System.Windows.Forms.RadioButton()
        Me.rdLocalidad = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tfecha2 = New System.Windows.Forms.TextBox()
        Me.tFecha1 = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rd3 = New System.Windows.Forms.RadioButton()
        Me.rd2 = New System.Windows.Forms.RadioButton()
        Me.rd1 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chk11 = New System.Windows.Forms.CheckBox()
        Me.chk12 = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chk62 = New System.Windows.Forms.CheckBox()
        Me.chk61 = New System.Windows.Forms.CheckBox()
        Me.chk55 = New System.Windows.Forms.CheckBox()
        Me.chk54 = New System.Windows.Forms.CheckBox()
        Me.chk53 = New System.Windows.Forms.CheckBox()
        Me.chk52 = New System.Windows.Forms.CheckBox()
        Me.chk51 = New System.Windows.Forms.CheckBox()
        Me.chk43 = New System.Windows.Forms.CheckBox()
        Me.chk41 = New System.Windows.Forms.CheckBox()
        Me.chk42 = New System.Windows.Forms.CheckBox()
        Me.chk39 = New System.Windows.Forms.CheckBox()
        Me.chk38 = New System.Windows.Forms.CheckBox()
        Me.chk37 = New System.Windows.Forms.CheckBox()
        Me.chk36 = New System.Windows.Forms.CheckBox()
        Me.chk35 = New System.Windows.Forms.CheckBox()
        Me.chk34 = New System.Windows.Forms.CheckBox()
        Me.chk33 = New System.Windows.Forms.CheckBox()
        Me.chk32 = New System.Windows.Forms.CheckBox()
        Me.chk31 = New System.Windows.Forms.CheckBox()
        Me.chk22 = New System.Windows.Forms.CheckBox()
        Me.chk21 = New System.Windows.Forms.CheckBox()
        Me.chk14 = New System.Windows.Forms.CheckBox()
        Me.chk13 = New System.Windows.Forms.CheckBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LogoDorteno = New System.Windows.Forms.Panel()
        Me.txtCat_Fecha1 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.rdMunicipio_2 = New System.Windows.Forms.RadioButton()
        Me.rdLocalidad_2 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tfecha2_2 = New System.Windows.Forms.TextBox()
        Me.tFecha1_1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CheckBox3_3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1_1 = New System.Windows.Forms.CheckBox()
        Me.Button1_1 = New System.Windows.Forms.Button()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.rd3_3 = New System.Windows.Forms.RadioButton()
        Me.rd2_2 = New System.Windows.Forms.RadioButton()
        Me.rd1_1 = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2_2 = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(10, 15)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 19)
        Me.Label21.TabIndex = 532
        Me.Label21.Text = "ESTADÍSTICAS"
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
        Me.Button3.Location = New System.Drawing.Point(310, 10)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 98)
        Me.Button3.TabIndex = 533
        Me.Button3.TabStop = False
        Me.Button3.Text = "imprimir"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.txtAnio1)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(14, 37)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(413, 114)
        Me.Panel1.TabIndex = 534
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(96, 59)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(36, 16)
        Me.Label25.TabIndex = 536
        Me.Label25.Text = "AÑO:"
        '
        'txtAnio1
        '
        Me.txtAnio1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnio1.Location = New System.Drawing.Point(99, 78)
        Me.txtAnio1.MaxLength = 4
        Me.txtAnio1.Name = "txtAnio1"
        Me.txtAnio1.Size = New System.Drawing.Size(62, 21)
        Me.txtAnio1.TabIndex = 535
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 47)
        Me.Label1.TabIndex = 534
        Me.Label1.Text = "Estadística Anual - Resumen por tipos de Intervención Profesional"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.CheckBox2)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.tfecha2)
        Me.Panel2.Controls.Add(Me.tFecha1)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.CheckBox3)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(14, 161)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(413, 253)
        Me.Panel2.TabIndex = 535
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.rdMunicipio)
        Me.Panel3.Controls.Add(Me.rdLocalidad)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(6, 144)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(397, 42)
        Me.Panel3.TabIndex = 552
        '
        'rdMunicipio
        '
        Me.rdMunicipio.AutoSize = True
        Me.rdMunicipio.Location = New System.Drawing.Point(94, 18)
        Me.rdMunicipio.Name = "rdMunicipio"
        Me.rdMunicipio.Size = New System.Drawing.Size(70, 17)
        Me.rdMunicipio.TabIndex = 547
        Me.rdMunicipio.Text = "Municipio"
        Me.rdMunicipio.UseVisualStyleBackColor = True
        '
        'rdLocalidad
        '
        Me.rdLocalidad.AutoSize = True
        Me.rdLocalidad.Checked = True
        Me.rdLocalidad.Location = New System.Drawing.Point(10, 19)
        Me.rdLocalidad.Name = "rdLocalidad"
        Me.rdLocalidad.Size = New System.Drawing.Size(71, 17)
        Me.rdLocalidad.TabIndex = 546
        Me.rdLocalidad.TabStop = True
        Me.rdLocalidad.Text = "Localidad"
        Me.rdLocalidad.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(223, 16)
        Me.Label5.TabIndex = 545
        Me.Label5.Text = "Búsqueda por Municipios o Localidades"
        '
        'tfecha2
        '
        Me.tfecha2.Location = New System.Drawing.Point(172, 109)
        Me.tfecha2.Name = "tfecha2"
        Me.tfecha2.Size = New System.Drawing.Size(74, 20)
        Me.tfecha2.TabIndex = 551
        '
        'tFecha1
        '
        Me.tFecha1.Location = New System.Drawing.Point(172, 68)
        Me.tFecha1.Name = "tFecha1"
        Me.tFecha1.Size = New System.Drawing.Size(74, 20)
        Me.tFecha1.TabIndex = 550
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.rd3)
        Me.Panel5.Controls.Add(Me.rd2)
        Me.Panel5.Controls.Add(Me.rd1)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Location = New System.Drawing.Point(6, 187)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(397, 55)
        Me.Panel5.TabIndex = 545
        '
        'rd3
        '
        Me.rd3.Location = New System.Drawing.Point(262, 1)
        Me.rd3.Name = "rd3"
        Me.rd3.Size = New System.Drawing.Size(128, 54)
        Me.rd3.TabIndex = 548
        Me.rd3.Text = "Ampliación o Reforma (21, 22, 23, 31, 32, 33, 41)"
        Me.rd3.UseVisualStyleBackColor = True
        '
        'rd2
        '
        Me.rd2.AutoSize = True
        Me.rd2.Location = New System.Drawing.Point(71, 19)
        Me.rd2.Name = "rd2"
        Me.rd2.Size = New System.Drawing.Size(189, 17)
        Me.rd2.TabIndex = 547
        Me.rd2.Text = "Obra Nueva Edificación (11,12,13)"
        Me.rd2.UseVisualStyleBackColor = True
        '
        'rd1
        '
        Me.rd1.AutoSize = True
        Me.rd1.Checked = True
        Me.rd1.Location = New System.Drawing.Point(10, 19)
        Me.rd1.Name = "rd1"
        Me.rd1.Size = New System.Drawing.Size(55, 17)
        Me.rd1.TabIndex = 546
        Me.rd1.TabStop = True
        Me.rd1.Text = "Todas"
        Me.rd1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 16)
        Me.Label7.TabIndex = 545
        Me.Label7.Text = "Tipos de Obra"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(169, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 541
        Me.Label6.Text = "Hasta"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(169, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 16)
        Me.Label2.TabIndex = 539
        Me.Label2.Text = "Desde"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(25, 99)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(121, 17)
        Me.CheckBox3.TabIndex = 537
        Me.CheckBox3.Text = "FINALES DE OBRA"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(25, 52)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(89, 17)
        Me.CheckBox1.TabIndex = 535
        Me.CheckBox1.Text = "REGISTROS"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(300, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 533
        Me.Button1.TabStop = False
        Me.Button1.Text = "imprimir"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Location = New System.Drawing.Point(3, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(278, 47)
        Me.Label3.TabIndex = 534
        Me.Label3.Text = "RESUMEN DE OBRAS POR MUNICIPIO ( por tipo de Destino )"
        '
        'chk11
        '
        Me.chk11.AutoSize = True
        Me.chk11.Checked = True
        Me.chk11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk11.Location = New System.Drawing.Point(2, 3)
        Me.chk11.Name = "chk11"
        Me.chk11.Size = New System.Drawing.Size(153, 17)
        Me.chk11.TabIndex = 543
        Me.chk11.Text = "11- Unifamiliares Adosadas"
        Me.chk11.UseVisualStyleBackColor = True
        '
        'chk12
        '
        Me.chk12.AutoSize = True
        Me.chk12.Checked = True
        Me.chk12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk12.Location = New System.Drawing.Point(2, 22)
        Me.chk12.Name = "chk12"
        Me.chk12.Size = New System.Drawing.Size(148, 17)
        Me.chk12.TabIndex = 542
        Me.chk12.Text = "12 - Unifamiliares Aisladas"
        Me.chk12.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.chk62)
        Me.Panel4.Controls.Add(Me.chk61)
        Me.Panel4.Controls.Add(Me.chk55)
        Me.Panel4.Controls.Add(Me.chk54)
        Me.Panel4.Controls.Add(Me.chk53)
        Me.Panel4.Controls.Add(Me.chk52)
        Me.Panel4.Controls.Add(Me.chk51)
        Me.Panel4.Controls.Add(Me.chk43)
        Me.Panel4.Controls.Add(Me.chk41)
        Me.Panel4.Controls.Add(Me.chk42)
        Me.Panel4.Controls.Add(Me.chk39)
        Me.Panel4.Controls.Add(Me.chk38)
        Me.Panel4.Controls.Add(Me.chk37)
        Me.Panel4.Controls.Add(Me.chk36)
        Me.Panel4.Controls.Add(Me.chk35)
        Me.Panel4.Controls.Add(Me.chk34)
        Me.Panel4.Controls.Add(Me.chk33)
        Me.Panel4.Controls.Add(Me.chk32)
        Me.Panel4.Controls.Add(Me.chk31)
        Me.Panel4.Controls.Add(Me.chk22)
        Me.Panel4.Controls.Add(Me.chk21)
        Me.Panel4.Controls.Add(Me.chk14)
        Me.Panel4.Controls.Add(Me.chk13)
        Me.Panel4.Controls.Add(Me.chk11)
        Me.Panel4.Controls.Add(Me.chk12)
        Me.Panel4.Location = New System.Drawing.Point(750, 354)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(392, 257)
        Me.Panel4.TabIndex = 544
        Me.Panel4.Visible = False
        '
        'chk62
        '
        Me.chk62.AutoSize = True
        Me.chk62.Checked = True
        Me.chk62.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk62.Location = New System.Drawing.Point(211, 212)
        Me.chk62.Name = "chk62"
        Me.chk62.Size = New System.Drawing.Size(105, 17)
        Me.chk62.TabIndex = 566
        Me.chk62.Text = "62 - Monumental"
        Me.chk62.UseVisualStyleBackColor = True
        '
        'chk61
        '
        Me.chk61.AutoSize = True
        Me.chk61.Checked = True
        Me.chk61.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk61.Location = New System.Drawing.Point(211, 193)
        Me.chk61.Name = "chk61"
        Me.chk61.Size = New System.Drawing.Size(91, 17)
        Me.chk61.TabIndex = 565
        Me.chk61.Text = "61 - Funerario"
        Me.chk61.UseVisualStyleBackColor = True
        '
        'chk55
        '
        Me.chk55.AutoSize = True
        Me.chk55.Checked = True
        Me.chk55.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk55.Location = New System.Drawing.Point(211, 174)
        Me.chk55.Name = "chk55"
        Me.chk55.Size = New System.Drawing.Size(163, 17)
        Me.chk55.TabIndex = 564
        Me.chk55.Text = "55 - Instalaciones Deportivas"
        Me.chk55.UseVisualStyleBackColor = True
        '
        'chk54
        '
        Me.chk54.AutoSize = True
        Me.chk54.Checked = True
        Me.chk54.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk54.Location = New System.Drawing.Point(211, 155)
        Me.chk54.Name = "chk54"
        Me.chk54.Size = New System.Drawing.Size(168, 17)
        Me.chk54.TabIndex = 563
        Me.chk54.Text = "54 - Local o Edificio Deportivo"
        Me.chk54.UseVisualStyleBackColor = True
        '
        'chk53
        '
        Me.chk53.AutoSize = True
        Me.chk53.Checked = True
        Me.chk53.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk53.Location = New System.Drawing.Point(211, 136)
        Me.chk53.Name = "chk53"
        Me.chk53.Size = New System.Drawing.Size(142, 17)
        Me.chk53.TabIndex = 562
        Me.chk53.Text = "53 - Vestuarios y Anexos"
        Me.chk53.UseVisualStyleBackColor = True
        '
        'chk52
        '
        Me.chk52.AutoSize = True
        Me.chk52.Checked = True
        Me.chk52.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk52.Location = New System.Drawing.Point(211, 117)
        Me.chk52.Name = "chk52"
        Me.chk52.Size = New System.Drawing.Size(141, 17)
        Me.chk52.TabIndex = 561
        Me.chk52.Text = "52 - Campos de Deporte"
        Me.chk52.UseVisualStyleBackColor = True
        '
        'chk51
        '
        Me.chk51.AutoSize = True
        Me.chk51.Checked = True
        Me.chk51.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk51.Location = New System.Drawing.Point(211, 98)
        Me.chk51.Name = "chk51"
        Me.chk51.Size = New System.Drawing.Size(86, 17)
        Me.chk51.TabIndex = 560
        Me.chk51.Text = "51 - Piscinas"
        Me.chk51.UseVisualStyleBackColor = True
        '
        'chk43
        '
        Me.chk43.AutoSize = True
        Me.chk43.Checked = True
        Me.chk43.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk43.Location = New System.Drawing.Point(211, 79)
        Me.chk43.Name = "chk43"
        Me.chk43.Size = New System.Drawing.Size(136, 17)
        Me.chk43.TabIndex = 559
        Me.chk43.Text = "43 - Transporte Público"
        Me.chk43.UseVisualStyleBackColor = True
        '
        'chk41
        '
        Me.chk41.AutoSize = True
        Me.chk41.Checked = True
        Me.chk41.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk41.Location = New System.Drawing.Point(211, 41)
        Me.chk41.Name = "chk41"
        Me.chk41.Size = New System.Drawing.Size(109, 17)
        Me.chk41.TabIndex = 558
        Me.chk41.Text = "41- Aparcamiento"
        Me.chk41.UseVisualStyleBackColor = True
        '
        'chk42
        '
        Me.chk42.AutoSize = True
        Me.chk42.Checked = True
        Me.chk42.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk42.Location = New System.Drawing.Point(211, 60)
        Me.chk42.Name = "chk42"
        Me.chk42.Size = New System.Drawing.Size(155, 17)
        Me.chk42.TabIndex = 557
        Me.chk42.Text = "42 - Estaciones de Servicio"
        Me.chk42.UseVisualStyleBackColor = True
        '
        'chk39
        '
        Me.chk39.AutoSize = True
        Me.chk39.Checked = True
        Me.chk39.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk39.Location = New System.Drawing.Point(211, 22)
        Me.chk39.Name = "chk39"
        Me.chk39.Size = New System.Drawing.Size(90, 17)
        Me.chk39.TabIndex = 556
        Me.chk39.Text = "39 - Religioso"
        Me.chk39.UseVisualStyleBackColor = True
        '
        'chk38
        '
        Me.chk38.AutoSize = True
        Me.chk38.Checked = True
        Me.chk38.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk38.Location = New System.Drawing.Point(211, 3)
        Me.chk38.Name = "chk38"
        Me.chk38.Size = New System.Drawing.Size(88, 17)
        Me.chk38.TabIndex = 555
        Me.chk38.Text = "38 - Docente"
        Me.chk38.UseVisualStyleBackColor = True
        '
        'chk37
        '
        Me.chk37.AutoSize = True
        Me.chk37.Checked = True
        Me.chk37.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk37.Location = New System.Drawing.Point(2, 231)
        Me.chk37.Name = "chk37"
        Me.chk37.Size = New System.Drawing.Size(88, 17)
        Me.chk37.TabIndex = 554
        Me.chk37.Text = "37 - Sanitario"
        Me.chk37.UseVisualStyleBackColor = True
        '
        'chk36
        '
        Me.chk36.AutoSize = True
        Me.chk36.Checked = True
        Me.chk36.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk36.Location = New System.Drawing.Point(2, 212)
        Me.chk36.Name = "chk36"
        Me.chk36.Size = New System.Drawing.Size(82, 17)
        Me.chk36.TabIndex = 553
        Me.chk36.Text = "36 - Cultural"
        Me.chk36.UseVisualStyleBackColor = True
        '
        'chk35
        '
        Me.chk35.AutoSize = True
        Me.chk35.Checked = True
        Me.chk35.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk35.Location = New System.Drawing.Point(2, 193)
        Me.chk35.Name = "chk35"
        Me.chk35.Size = New System.Drawing.Size(82, 17)
        Me.chk35.TabIndex = 552
        Me.chk35.Text = "35 - Recreo"
        Me.chk35.UseVisualStyleBackColor = True
        '
        'chk34
        '
        Me.chk34.AutoSize = True
        Me.chk34.Checked = True
        Me.chk34.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk34.Location = New System.Drawing.Point(2, 174)
        Me.chk34.Name = "chk34"
        Me.chk34.Size = New System.Drawing.Size(92, 17)
        Me.chk34.TabIndex = 551
        Me.chk34.Text = "34 - Hoteleros"
        Me.chk34.UseVisualStyleBackColor = True
        '
        'chk33
        '
        Me.chk33.AutoSize = True
        Me.chk33.Checked = True
        Me.chk33.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk33.Location = New System.Drawing.Point(2, 155)
        Me.chk33.Name = "chk33"
        Me.chk33.Size = New System.Drawing.Size(85, 17)
        Me.chk33.TabIndex = 550
        Me.chk33.Text = "33 - Oficinas"
        Me.chk33.UseVisualStyleBackColor = True
        '
        'chk32
        '
        Me.chk32.AutoSize = True
        Me.chk32.Checked = True
        Me.chk32.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk32.Location = New System.Drawing.Point(2, 136)
        Me.chk32.Name = "chk32"
        Me.chk32.Size = New System.Drawing.Size(99, 17)
        Me.chk32.TabIndex = 549
        Me.chk32.Text = "32 - Almacenes"
        Me.chk32.UseVisualStyleBackColor = True
        '
        'chk31
        '
        Me.chk31.AutoSize = True
        Me.chk31.Checked = True
        Me.chk31.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk31.Location = New System.Drawing.Point(2, 117)
        Me.chk31.Name = "chk31"
        Me.chk31.Size = New System.Drawing.Size(104, 17)
        Me.chk31.TabIndex = 548
        Me.chk31.Text = "31 - Comerciales"
        Me.chk31.UseVisualStyleBackColor = True
        '
        'chk22
        '
        Me.chk22.AutoSize = True
        Me.chk22.Checked = True
        Me.chk22.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk22.Location = New System.Drawing.Point(2, 98)
        Me.chk22.Name = "chk22"
        Me.chk22.Size = New System.Drawing.Size(89, 17)
        Me.chk22.TabIndex = 547
        Me.chk22.Text = "22 - Industrial"
        Me.chk22.UseVisualStyleBackColor = True
        '
        'chk21
        '
        Me.chk21.AutoSize = True
        Me.chk21.Checked = True
        Me.chk21.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk21.Location = New System.Drawing.Point(2, 79)
        Me.chk21.Name = "chk21"
        Me.chk21.Size = New System.Drawing.Size(110, 17)
        Me.chk21.TabIndex = 546
        Me.chk21.Text = "21 - Agropecuario"
        Me.chk21.UseVisualStyleBackColor = True
        '
        'chk14
        '
        Me.chk14.AutoSize = True
        Me.chk14.Checked = True
        Me.chk14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk14.Location = New System.Drawing.Point(2, 60)
        Me.chk14.Name = "chk14"
        Me.chk14.Size = New System.Drawing.Size(149, 17)
        Me.chk14.TabIndex = 545
        Me.chk14.Text = "14 - Residencial Colectivo"
        Me.chk14.UseVisualStyleBackColor = True
        '
        'chk13
        '
        Me.chk13.AutoSize = True
        Me.chk13.Checked = True
        Me.chk13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk13.Location = New System.Drawing.Point(2, 41)
        Me.chk13.Name = "chk13"
        Me.chk13.Size = New System.Drawing.Size(95, 17)
        Me.chk13.TabIndex = 544
        Me.chk13.Text = "13 - En bloque"
        Me.chk13.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.LogoDorteno)
        Me.Panel6.Controls.Add(Me.txtCat_Fecha1)
        Me.Panel6.Controls.Add(Me.Button4)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Location = New System.Drawing.Point(440, 37)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(413, 140)
        Me.Panel6.TabIndex = 545
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 16)
        Me.Label4.TabIndex = 553
        Me.Label4.Text = "AÑO:"
        '
        'LogoDorteno
        '
        Me.LogoDorteno.BackgroundImage = CType(resources.GetObject("LogoDorteno.BackgroundImage"), System.Drawing.Image)
        Me.LogoDorteno.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LogoDorteno.Enabled = False
        Me.LogoDorteno.Location = New System.Drawing.Point(307, 3)
        Me.LogoDorteno.Name = "LogoDorteno"
        Me.LogoDorteno.Size = New System.Drawing.Size(101, 98)
        Me.LogoDorteno.TabIndex = 552
        '
        'txtCat_Fecha1
        '
        Me.txtCat_Fecha1.Location = New System.Drawing.Point(31, 68)
        Me.txtCat_Fecha1.Name = "txtCat_Fecha1"
        Me.txtCat_Fecha1.Size = New System.Drawing.Size(74, 20)
        Me.txtCat_Fecha1.TabIndex = 550
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(183, 28)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(98, 98)
        Me.Button4.TabIndex = 533
        Me.Button4.TabStop = False
        Me.Button4.Text = "imprimir"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label11.Location = New System.Drawing.Point(3, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(278, 47)
        Me.Label11.TabIndex = 534
        Me.Label11.Text = "RESUMEN DE COMUNICACIONES CATALANA OCCIDENTE"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label8.Location = New System.Drawing.Point(3, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(278, 64)
        Me.Label8.TabIndex = 534
        Me.Label8.Text = "RESUMEN DE OBRAS POR MUNICIPIO ( por tipo de Tipo de Intervención y  Tipo de Obra" &
    " )"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.CheckBox2_2)
        Me.Panel7.Controls.Add(Me.Panel9)
        Me.Panel7.Controls.Add(Me.Panel8)
        Me.Panel7.Controls.Add(Me.tfecha2_2)
        Me.Panel7.Controls.Add(Me.tFecha1_1)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Controls.Add(Me.Label13)
        Me.Panel7.Controls.Add(Me.CheckBox3_3)
        Me.Panel7.Controls.Add(Me.CheckBox1_1)
        Me.Panel7.Controls.Add(Me.Button1_1)
        Me.Panel7.Controls.Add(Me.Label8)
        Me.Panel7.Location = New System.Drawing.Point(440, 183)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(413, 231)
        Me.Panel7.TabIndex = 546
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.rdMunicipio_2)
        Me.Panel8.Controls.Add(Me.rdLocalidad_2)
        Me.Panel8.Controls.Add(Me.Label9)
        Me.Panel8.Location = New System.Drawing.Point(6, 129)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(397, 42)
        Me.Panel8.TabIndex = 552
        '
        'rdMunicipio_2
        '
        Me.rdMunicipio_2.AutoSize = True
        Me.rdMunicipio_2.Location = New System.Drawing.Point(94, 18)
        Me.rdMunicipio_2.Name = "rdMunicipio_2"
        Me.rdMunicipio_2.Size = New System.Drawing.Size(70, 17)
        Me.rdMunicipio_2.TabIndex = 547
        Me.rdMunicipio_2.Text = "Municipio"
        Me.rdMunicipio_2.UseVisualStyleBackColor = True
        '
        'rdLocalidad_2
        '
        Me.rdLocalidad_2.AutoSize = True
        Me.rdLocalidad_2.Checked = True
        Me.rdLocalidad_2.Location = New System.Drawing.Point(10, 19)
        Me.rdLocalidad_2.Name = "rdLocalidad_2"
        Me.rdLocalidad_2.Size = New System.Drawing.Size(71, 17)
        Me.rdLocalidad_2.TabIndex = 546
        Me.rdLocalidad_2.TabStop = True
        Me.rdLocalidad_2.Text = "Localidad"
        Me.rdLocalidad_2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(223, 16)
        Me.Label9.TabIndex = 545
        Me.Label9.Text = "Búsqueda por Municipios o Localidades"
        '
        'tfecha2_2
        '
        Me.tfecha2_2.Location = New System.Drawing.Point(165, 103)
        Me.tfecha2_2.Name = "tfecha2_2"
        Me.tfecha2_2.Size = New System.Drawing.Size(74, 20)
        Me.tfecha2_2.TabIndex = 551
        '
        'tFecha1_1
        '
        Me.tFecha1_1.Location = New System.Drawing.Point(165, 66)
        Me.tFecha1_1.Name = "tFecha1_1"
        Me.tFecha1_1.Size = New System.Drawing.Size(74, 20)
        Me.tFecha1_1.TabIndex = 550
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(162, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 16)
        Me.Label12.TabIndex = 541
        Me.Label12.Text = "Hasta"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(162, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 16)
        Me.Label13.TabIndex = 539
        Me.Label13.Text = "Desde"
        '
        'CheckBox3_3
        '
        Me.CheckBox3_3.AutoSize = True
        Me.CheckBox3_3.Location = New System.Drawing.Point(18, 105)
        Me.CheckBox3_3.Name = "CheckBox3_3"
        Me.CheckBox3_3.Size = New System.Drawing.Size(121, 17)
        Me.CheckBox3_3.TabIndex = 537
        Me.CheckBox3_3.Text = "FINALES DE OBRA"
        Me.CheckBox3_3.UseVisualStyleBackColor = True
        '
        'CheckBox1_1
        '
        Me.CheckBox1_1.AutoSize = True
        Me.CheckBox1_1.Checked = True
        Me.CheckBox1_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1_1.Location = New System.Drawing.Point(18, 64)
        Me.CheckBox1_1.Name = "CheckBox1_1"
        Me.CheckBox1_1.Size = New System.Drawing.Size(89, 17)
        Me.CheckBox1_1.TabIndex = 535
        Me.CheckBox1_1.Text = "REGISTROS"
        Me.CheckBox1_1.UseVisualStyleBackColor = True
        '
        'Button1_1
        '
        Me.Button1_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1_1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1_1.FlatAppearance.BorderSize = 0
        Me.Button1_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1_1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1_1.ForeColor = System.Drawing.Color.White
        Me.Button1_1.Image = CType(resources.GetObject("Button1_1.Image"), System.Drawing.Image)
        Me.Button1_1.Location = New System.Drawing.Point(297, 16)
        Me.Button1_1.Name = "Button1_1"
        Me.Button1_1.Size = New System.Drawing.Size(98, 98)
        Me.Button1_1.TabIndex = 533
        Me.Button1_1.TabStop = False
        Me.Button1_1.Text = "imprimir"
        Me.Button1_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1_1.UseVisualStyleBackColor = False
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel9.Controls.Add(Me.rd3_3)
        Me.Panel9.Controls.Add(Me.rd2_2)
        Me.Panel9.Controls.Add(Me.rd1_1)
        Me.Panel9.Controls.Add(Me.Label10)
        Me.Panel9.Location = New System.Drawing.Point(5, 173)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(397, 55)
        Me.Panel9.TabIndex = 553
        '
        'rd3_3
        '
        Me.rd3_3.Location = New System.Drawing.Point(262, 1)
        Me.rd3_3.Name = "rd3_3"
        Me.rd3_3.Size = New System.Drawing.Size(128, 54)
        Me.rd3_3.TabIndex = 548
        Me.rd3_3.Text = "Ampliación o Reforma (21, 22, 23, 31, 32, 33, 41)"
        Me.rd3_3.UseVisualStyleBackColor = True
        '
        'rd2_2
        '
        Me.rd2_2.AutoSize = True
        Me.rd2_2.Location = New System.Drawing.Point(71, 19)
        Me.rd2_2.Name = "rd2_2"
        Me.rd2_2.Size = New System.Drawing.Size(189, 17)
        Me.rd2_2.TabIndex = 547
        Me.rd2_2.Text = "Obra Nueva Edificación (11,12,13)"
        Me.rd2_2.UseVisualStyleBackColor = True
        '
        'rd1_1
        '
        Me.rd1_1.AutoSize = True
        Me.rd1_1.Checked = True
        Me.rd1_1.Location = New System.Drawing.Point(10, 19)
        Me.rd1_1.Name = "rd1_1"
        Me.rd1_1.Size = New System.Drawing.Size(55, 17)
        Me.rd1_1.TabIndex = 546
        Me.rd1_1.TabStop = True
        Me.rd1_1.Text = "Todas"
        Me.rd1_1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 16)
        Me.Label10.TabIndex = 545
        Me.Label10.Text = "Tipos de Obra"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(25, 76)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox2.TabIndex = 553
        Me.CheckBox2.Text = "VISADOS"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox2_2
        '
        Me.CheckBox2_2.AutoSize = True
        Me.CheckBox2_2.Checked = True
        Me.CheckBox2_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2_2.Location = New System.Drawing.Point(18, 85)
        Me.CheckBox2_2.Name = "CheckBox2_2"
        Me.CheckBox2_2.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox2_2.TabIndex = 554
        Me.CheckBox2_2.Text = "VISADOS"
        Me.CheckBox2_2.UseVisualStyleBackColor = True
        '
        'ESTADISTICA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1153, 642)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label21)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ESTADISTICA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ESTADISTICA"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

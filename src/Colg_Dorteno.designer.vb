<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Colg_Dorteno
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Colg_Dorteno))
        Me.cmbImporteCobertura = New System.Windows.Forms.ComboBox()
        Me.txtZUR_POL = New System.Windows.Forms.TextBox()
        Me.txtZur_Cer = New System.Windows.Forms.TextBox()
        Me.txtZUR_Num_Sin = New System.Windows.Forms.TextBox()
        Me.cmbZUR_MOROS = New System.Windows.Forms.ComboBox()
        Me.ZUR_MOTIVO_BAJA = New System.Windows.Forms.TextBox()
        Me.ZUR_DATA_BAJA = New System.Windows.Forms.TextBox()
        Me.ZUR_DATA_ALTA = New System.Windows.Forms.TextBox()
        Me.cmbZUR_ALTA = New System.Windows.Forms.ComboBox()
        Me.cmbTramo = New System.Windows.Forms.ComboBox()
        Me.cmbColegioResidencia = New System.Windows.Forms.ComboBox()
        Me._Label_10 = New System.Windows.Forms.Label()
        Me._Label_9 = New System.Windows.Forms.Label()
        Me._Label_8 = New System.Windows.Forms.Label()
        Me._Label_7 = New System.Windows.Forms.Label()
        Me._Label_6 = New System.Windows.Forms.Label()
        Me._Label_5 = New System.Windows.Forms.Label()
        Me._Label_4 = New System.Windows.Forms.Label()
        Me._Label_3 = New System.Windows.Forms.Label()
        Me._Label_2 = New System.Windows.Forms.Label()
        Me._Label_1 = New System.Windows.Forms.Label()
        Me._Label_0 = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.btn_guardar = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.label = New System.Windows.Forms.Label()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbImporteCobertura
        '
        Me.cmbImporteCobertura.BackColor = System.Drawing.SystemColors.Window
        Me.cmbImporteCobertura.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbImporteCobertura.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbImporteCobertura.Location = New System.Drawing.Point(390, 311)
        Me.cmbImporteCobertura.Name = "cmbImporteCobertura"
        Me.cmbImporteCobertura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbImporteCobertura.Size = New System.Drawing.Size(145, 21)
        Me.cmbImporteCobertura.TabIndex = 46
        '
        'txtZUR_POL
        '
        Me.txtZUR_POL.AcceptsReturn = True
        Me.txtZUR_POL.BackColor = System.Drawing.SystemColors.Window
        Me.txtZUR_POL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZUR_POL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZUR_POL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZUR_POL.Location = New System.Drawing.Point(390, 271)
        Me.txtZUR_POL.MaxLength = 15
        Me.txtZUR_POL.Name = "txtZUR_POL"
        Me.txtZUR_POL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZUR_POL.Size = New System.Drawing.Size(145, 21)
        Me.txtZUR_POL.TabIndex = 29
        '
        'txtZur_Cer
        '
        Me.txtZur_Cer.AcceptsReturn = True
        Me.txtZur_Cer.BackColor = System.Drawing.SystemColors.Window
        Me.txtZur_Cer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZur_Cer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZur_Cer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZur_Cer.Location = New System.Drawing.Point(390, 232)
        Me.txtZur_Cer.MaxLength = 15
        Me.txtZur_Cer.Name = "txtZur_Cer"
        Me.txtZur_Cer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZur_Cer.Size = New System.Drawing.Size(145, 21)
        Me.txtZur_Cer.TabIndex = 28
        '
        'txtZUR_Num_Sin
        '
        Me.txtZUR_Num_Sin.AcceptsReturn = True
        Me.txtZUR_Num_Sin.BackColor = System.Drawing.SystemColors.Window
        Me.txtZUR_Num_Sin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZUR_Num_Sin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZUR_Num_Sin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZUR_Num_Sin.Location = New System.Drawing.Point(390, 351)
        Me.txtZUR_Num_Sin.MaxLength = 5
        Me.txtZUR_Num_Sin.Name = "txtZUR_Num_Sin"
        Me.txtZUR_Num_Sin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZUR_Num_Sin.Size = New System.Drawing.Size(145, 21)
        Me.txtZUR_Num_Sin.TabIndex = 30
        '
        'cmbZUR_MOROS
        '
        Me.cmbZUR_MOROS.BackColor = System.Drawing.SystemColors.Window
        Me.cmbZUR_MOROS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbZUR_MOROS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbZUR_MOROS.Location = New System.Drawing.Point(430, 151)
        Me.cmbZUR_MOROS.Name = "cmbZUR_MOROS"
        Me.cmbZUR_MOROS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbZUR_MOROS.Size = New System.Drawing.Size(105, 21)
        Me.cmbZUR_MOROS.TabIndex = 26
        '
        'ZUR_MOTIVO_BAJA
        '
        Me.ZUR_MOTIVO_BAJA.AcceptsReturn = True
        Me.ZUR_MOTIVO_BAJA.BackColor = System.Drawing.SystemColors.Window
        Me.ZUR_MOTIVO_BAJA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ZUR_MOTIVO_BAJA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZUR_MOTIVO_BAJA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZUR_MOTIVO_BAJA.Location = New System.Drawing.Point(26, 515)
        Me.ZUR_MOTIVO_BAJA.MaxLength = 255
        Me.ZUR_MOTIVO_BAJA.Multiline = True
        Me.ZUR_MOTIVO_BAJA.Name = "ZUR_MOTIVO_BAJA"
        Me.ZUR_MOTIVO_BAJA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZUR_MOTIVO_BAJA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ZUR_MOTIVO_BAJA.Size = New System.Drawing.Size(509, 102)
        Me.ZUR_MOTIVO_BAJA.TabIndex = 34
        '
        'ZUR_DATA_BAJA
        '
        Me.ZUR_DATA_BAJA.AcceptsReturn = True
        Me.ZUR_DATA_BAJA.BackColor = System.Drawing.SystemColors.Window
        Me.ZUR_DATA_BAJA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ZUR_DATA_BAJA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZUR_DATA_BAJA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZUR_DATA_BAJA.Location = New System.Drawing.Point(390, 471)
        Me.ZUR_DATA_BAJA.MaxLength = 10
        Me.ZUR_DATA_BAJA.Name = "ZUR_DATA_BAJA"
        Me.ZUR_DATA_BAJA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZUR_DATA_BAJA.Size = New System.Drawing.Size(145, 21)
        Me.ZUR_DATA_BAJA.TabIndex = 33
        '
        'ZUR_DATA_ALTA
        '
        Me.ZUR_DATA_ALTA.AcceptsReturn = True
        Me.ZUR_DATA_ALTA.BackColor = System.Drawing.SystemColors.Window
        Me.ZUR_DATA_ALTA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ZUR_DATA_ALTA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZUR_DATA_ALTA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZUR_DATA_ALTA.Location = New System.Drawing.Point(390, 191)
        Me.ZUR_DATA_ALTA.MaxLength = 10
        Me.ZUR_DATA_ALTA.Name = "ZUR_DATA_ALTA"
        Me.ZUR_DATA_ALTA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZUR_DATA_ALTA.Size = New System.Drawing.Size(145, 21)
        Me.ZUR_DATA_ALTA.TabIndex = 27
        '
        'cmbZUR_ALTA
        '
        Me.cmbZUR_ALTA.BackColor = System.Drawing.SystemColors.Window
        Me.cmbZUR_ALTA.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbZUR_ALTA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbZUR_ALTA.Location = New System.Drawing.Point(114, 147)
        Me.cmbZUR_ALTA.Name = "cmbZUR_ALTA"
        Me.cmbZUR_ALTA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbZUR_ALTA.Size = New System.Drawing.Size(105, 21)
        Me.cmbZUR_ALTA.TabIndex = 25
        '
        'cmbTramo
        '
        Me.cmbTramo.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTramo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTramo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTramo.Location = New System.Drawing.Point(390, 431)
        Me.cmbTramo.Name = "cmbTramo"
        Me.cmbTramo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTramo.Size = New System.Drawing.Size(145, 21)
        Me.cmbTramo.TabIndex = 32
        '
        'cmbColegioResidencia
        '
        Me.cmbColegioResidencia.BackColor = System.Drawing.SystemColors.Window
        Me.cmbColegioResidencia.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbColegioResidencia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbColegioResidencia.Location = New System.Drawing.Point(350, 391)
        Me.cmbColegioResidencia.Name = "cmbColegioResidencia"
        Me.cmbColegioResidencia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbColegioResidencia.Size = New System.Drawing.Size(185, 21)
        Me.cmbColegioResidencia.TabIndex = 31
        '
        '_Label_10
        '
        Me._Label_10.BackColor = System.Drawing.Color.White
        Me._Label_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_10.Location = New System.Drawing.Point(26, 315)
        Me._Label_10.Name = "_Label_10"
        Me._Label_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_10.Size = New System.Drawing.Size(345, 17)
        Me._Label_10.TabIndex = 45
        Me._Label_10.Text = "Importe de cobertura: ................................................................."
        '
        '_Label_9
        '
        Me._Label_9.BackColor = System.Drawing.Color.White
        Me._Label_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_9.Location = New System.Drawing.Point(26, 275)
        Me._Label_9.Name = "_Label_9"
        Me._Label_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_9.Size = New System.Drawing.Size(345, 17)
        Me._Label_9.TabIndex = 44
        Me._Label_9.Text = "Numero de póliza en Catalana: .............................................."
        '
        '_Label_8
        '
        Me._Label_8.BackColor = System.Drawing.Color.White
        Me._Label_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_8.Location = New System.Drawing.Point(26, 235)
        Me._Label_8.Name = "_Label_8"
        Me._Label_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_8.Size = New System.Drawing.Size(329, 17)
        Me._Label_8.TabIndex = 43
        Me._Label_8.Text = "Número de certificado adhesión en Catalana: ................."
        '
        '_Label_7
        '
        Me._Label_7.BackColor = System.Drawing.Color.White
        Me._Label_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_7.Location = New System.Drawing.Point(26, 355)
        Me._Label_7.Name = "_Label_7"
        Me._Label_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_7.Size = New System.Drawing.Size(385, 17)
        Me._Label_7.TabIndex = 42
        Me._Label_7.Text = "Número de siniestros: ..................................................................."
        '
        '_Label_6
        '
        Me._Label_6.BackColor = System.Drawing.Color.White
        Me._Label_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_6.Location = New System.Drawing.Point(311, 155)
        Me._Label_6.Name = "_Label_6"
        Me._Label_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_6.Size = New System.Drawing.Size(113, 17)
        Me._Label_6.TabIndex = 41
        Me._Label_6.Text = "Es moroso:  ....."
        '
        '_Label_5
        '
        Me._Label_5.BackColor = System.Drawing.Color.White
        Me._Label_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_5.Location = New System.Drawing.Point(26, 499)
        Me._Label_5.Name = "_Label_5"
        Me._Label_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_5.Size = New System.Drawing.Size(241, 17)
        Me._Label_5.TabIndex = 40
        Me._Label_5.Text = "Motivo de la Baja:"
        '
        '_Label_4
        '
        Me._Label_4.BackColor = System.Drawing.Color.White
        Me._Label_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_4.Location = New System.Drawing.Point(26, 475)
        Me._Label_4.Name = "_Label_4"
        Me._Label_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_4.Size = New System.Drawing.Size(337, 17)
        Me._Label_4.TabIndex = 39
        Me._Label_4.Text = "Fecha Baja en Catalana: .............................................................."
        '
        '_Label_3
        '
        Me._Label_3.BackColor = System.Drawing.Color.White
        Me._Label_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_3.Location = New System.Drawing.Point(26, 195)
        Me._Label_3.Name = "_Label_3"
        Me._Label_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_3.Size = New System.Drawing.Size(345, 17)
        Me._Label_3.TabIndex = 38
        Me._Label_3.Text = "Fecha Alta en Catalana Occidente ...................................."
        '
        '_Label_2
        '
        Me._Label_2.BackColor = System.Drawing.Color.White
        Me._Label_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_2.Location = New System.Drawing.Point(26, 155)
        Me._Label_2.Name = "_Label_2"
        Me._Label_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_2.Size = New System.Drawing.Size(113, 17)
        Me._Label_2.TabIndex = 37
        Me._Label_2.Text = "Estado ALTA:  ....."
        '
        '_Label_1
        '
        Me._Label_1.BackColor = System.Drawing.Color.White
        Me._Label_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_1.Location = New System.Drawing.Point(26, 435)
        Me._Label_1.Name = "_Label_1"
        Me._Label_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_1.Size = New System.Drawing.Size(321, 17)
        Me._Label_1.TabIndex = 36
        Me._Label_1.Text = "Tramo al que pertenece:.........................................................."
        '
        '_Label_0
        '
        Me._Label_0.BackColor = System.Drawing.Color.White
        Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_0.Location = New System.Drawing.Point(26, 395)
        Me._Label_0.Name = "_Label_0"
        Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_0.Size = New System.Drawing.Size(361, 17)
        Me._Label_0.TabIndex = 35
        Me._Label_0.Text = "Colegio Residente del Colegiado: .........................................."
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(26, 25)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(193, 70)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 47
        Me.Image1.TabStop = False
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
        Me.btn_guardar.Location = New System.Drawing.Point(333, 12)
        Me.btn_guardar.Name = "btn_guardar"
        Me.btn_guardar.Size = New System.Drawing.Size(98, 98)
        Me.btn_guardar.TabIndex = 409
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
        Me.Button2.Location = New System.Drawing.Point(437, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 408
        Me.Button2.TabStop = False
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'label
        '
        Me.label.BackColor = System.Drawing.Color.SteelBlue
        Me.label.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label.ForeColor = System.Drawing.Color.White
        Me.label.Location = New System.Drawing.Point(141, 117)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(394, 17)
        Me.label.TabIndex = 410
        Me.label.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label.Visible = False
        '
        'Colg_Dorteno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(556, 665)
        Me.Controls.Add(Me.label)
        Me.Controls.Add(Me.btn_guardar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.cmbImporteCobertura)
        Me.Controls.Add(Me.txtZUR_POL)
        Me.Controls.Add(Me.txtZur_Cer)
        Me.Controls.Add(Me.txtZUR_Num_Sin)
        Me.Controls.Add(Me.cmbZUR_MOROS)
        Me.Controls.Add(Me.ZUR_MOTIVO_BAJA)
        Me.Controls.Add(Me.ZUR_DATA_BAJA)
        Me.Controls.Add(Me.ZUR_DATA_ALTA)
        Me.Controls.Add(Me.cmbZUR_ALTA)
        Me.Controls.Add(Me.cmbTramo)
        Me.Controls.Add(Me.cmbColegioResidencia)
        Me.Controls.Add(Me._Label_10)
        Me.Controls.Add(Me._Label_9)
        Me.Controls.Add(Me._Label_8)
        Me.Controls.Add(Me._Label_7)
        Me.Controls.Add(Me._Label_6)
        Me.Controls.Add(Me._Label_5)
        Me.Controls.Add(Me._Label_4)
        Me.Controls.Add(Me._Label_3)
        Me.Controls.Add(Me._Label_2)
        Me.Controls.Add(Me._Label_1)
        Me.Controls.Add(Me._Label_0)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Colg_Dorteno"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Catalana Occidente"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmbImporteCobertura As System.Windows.Forms.ComboBox
    Public WithEvents txtZUR_POL As System.Windows.Forms.TextBox
    Public WithEvents txtZur_Cer As System.Windows.Forms.TextBox
    Public WithEvents txtZUR_Num_Sin As System.Windows.Forms.TextBox
    Public WithEvents cmbZUR_MOROS As System.Windows.Forms.ComboBox
    Public WithEvents ZUR_MOTIVO_BAJA As System.Windows.Forms.TextBox
    Public WithEvents ZUR_DATA_BAJA As System.Windows.Forms.TextBox
    Public WithEvents ZUR_DATA_ALTA As System.Windows.Forms.TextBox
    Public WithEvents cmbZUR_ALTA As System.Windows.Forms.ComboBox
    Public WithEvents cmbTramo As System.Windows.Forms.ComboBox
    Public WithEvents cmbColegioResidencia As System.Windows.Forms.ComboBox
    Public WithEvents _Label_10 As System.Windows.Forms.Label
    Public WithEvents _Label_9 As System.Windows.Forms.Label
    Public WithEvents _Label_8 As System.Windows.Forms.Label
    Public WithEvents _Label_7 As System.Windows.Forms.Label
    Public WithEvents _Label_6 As System.Windows.Forms.Label
    Public WithEvents _Label_5 As System.Windows.Forms.Label
    Public WithEvents _Label_4 As System.Windows.Forms.Label
    Public WithEvents _Label_3 As System.Windows.Forms.Label
    Public WithEvents _Label_2 As System.Windows.Forms.Label
    Public WithEvents _Label_1 As System.Windows.Forms.Label
    Public WithEvents _Label_0 As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_guardar As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents label As System.Windows.Forms.Label
End Class

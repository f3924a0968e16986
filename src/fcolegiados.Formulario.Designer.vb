Partial Class fcolegiados
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fcolegiados))
        Me.cIBANagenciaAbonos.Location = New System.Drawing.Point(1217, 653)
        Me.cIBANagenciaAbonos.MaxLength = 24
        Me.cIBANagenciaAbonos.Name = "cIBANagenciaAbonos"
        Me.cIBANagenciaAbonos.Size = New System.Drawing.Size(179, 21)
        Me.cIBANagenciaAbonos.TabIndex = 423
        Me.cIBANagenciaAbonos.Visible = False
        Me.cmbIBAN.DropDownHeight = 100
        Me.cmbIBAN.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIBAN.FormattingEnabled = True
        Me.cmbIBAN.IntegralHeight = False
        Me.cmbIBAN.Items.AddRange(New Object() {"COAAT IBAN Cargos", "COAAT IBAN Abonos", "AGENCIA IBAN Cargos", "AGENCIA IBAN Abonos"})
        Me.cmbIBAN.Location = New System.Drawing.Point(1217, 623)
        Me.cmbIBAN.Name = "cmbIBAN"
        Me.cmbIBAN.Size = New System.Drawing.Size(179, 24)
        Me.cmbIBAN.TabIndex = 424
        Me.cmbIBAN.TabStop = False
        Me.cmbIBAN.Text = "COAAT IBAN Cargos"
        Me.cmbIBAN.Visible = False
        Me.regtitulo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.regtitulo.Location = New System.Drawing.Point(1205, 113)
        Me.regtitulo.MaxLength = 100
        Me.regtitulo.Name = "regtitulo"
        Me.regtitulo.Size = New System.Drawing.Size(80, 21)
        Me.regtitulo.TabIndex = 425
        Me.regtitulo.Visible = False
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(1202, 96)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(79, 16)
        Me.Label28.TabIndex = 426
        Me.Label28.Text = "Registro Título"
        Me.Label28.Visible = False
        Me.cmdHistoricoPremaat.AccessibleDescription = "uuu"
        Me.cmdHistoricoPremaat.AccessibleName = "ooo"
        Me.cmdHistoricoPremaat.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdHistoricoPremaat.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdHistoricoPremaat.FlatAppearance.BorderSize = 0
        Me.cmdHistoricoPremaat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHistoricoPremaat.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHistoricoPremaat.ForeColor = System.Drawing.SystemColors.Window
        Me.cmdHistoricoPremaat.Location = New System.Drawing.Point(839, 283)
        Me.cmdHistoricoPremaat.Name = "cmdHistoricoPremaat"
        Me.cmdHistoricoPremaat.Size = New System.Drawing.Size(90, 24)
        Me.cmdHistoricoPremaat.TabIndex = 429
        Me.cmdHistoricoPremaat.Text = "Histórico"
        Me.cmdHistoricoPremaat.UseVisualStyleBackColor = False
        Me.cmdRegistroTitulo.AccessibleDescription = "uuu"
        Me.cmdRegistroTitulo.AccessibleName = "ooo"
        Me.cmdRegistroTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRegistroTitulo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRegistroTitulo.FlatAppearance.BorderSize = 0
        Me.cmdRegistroTitulo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistroTitulo.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistroTitulo.ForeColor = System.Drawing.SystemColors.Window
        Me.cmdRegistroTitulo.Location = New System.Drawing.Point(1177, 363)
        Me.cmdRegistroTitulo.Name = "cmdRegistroTitulo"
        Me.cmdRegistroTitulo.Size = New System.Drawing.Size(108, 26)
        Me.cmdRegistroTitulo.TabIndex = 430
        Me.cmdRegistroTitulo.Text = "Registro Título"
        Me.cmdRegistroTitulo.UseVisualStyleBackColor = False
        Me.cmdRegistroTitulo.Visible = False
        Me.cmdNotasHistorico.AccessibleDescription = "uuu"
        Me.cmdNotasHistorico.AccessibleName = "ooo"
        Me.cmdNotasHistorico.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNotasHistorico.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNotasHistorico.FlatAppearance.BorderSize = 0
        Me.cmdNotasHistorico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNotasHistorico.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNotasHistorico.ForeColor = System.Drawing.SystemColors.Window
        Me.cmdNotasHistorico.Location = New System.Drawing.Point(836, 586)
        Me.cmdNotasHistorico.Name = "cmdNotasHistorico"
        Me.cmdNotasHistorico.Size = New System.Drawing.Size(90, 24)
        Me.cmdNotasHistorico.TabIndex = 431
        Me.cmdNotasHistorico.Text = "Histórico"
        Me.cmdNotasHistorico.UseVisualStyleBackColor = False
        Me.lblTitulacion.AutoSize = True
        Me.lblTitulacion.BackColor = System.Drawing.Color.White
        Me.lblTitulacion.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulacion.ForeColor = System.Drawing.Color.Tan
        Me.lblTitulacion.Location = New System.Drawing.Point(1174, 205)
        Me.lblTitulacion.Name = "lblTitulacion"
        Me.lblTitulacion.Size = New System.Drawing.Size(226, 16)
        Me.lblTitulacion.TabIndex = 432
        Me.lblTitulacion.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.lblTitulacion.Visible = False
        Me.txtTitulacion.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.txtTitulacion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTitulacion.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitulacion.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtTitulacion.Location = New System.Drawing.Point(944, 192)
        Me.txtTitulacion.MaxLength = 10
        Me.txtTitulacion.Multiline = True
        Me.txtTitulacion.Name = "txtTitulacion"
        Me.txtTitulacion.Size = New System.Drawing.Size(202, 50)
        Me.txtTitulacion.TabIndex = 433
        Me.txtTitulacion.Text = "..."
        Me.txtTitulacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.labelEmail2.BackColor = System.Drawing.Color.White
        Me.labelEmail2.Font = New System.Drawing.Font("Arial", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEmail2.ForeColor = System.Drawing.Color.SteelBlue
        Me.labelEmail2.Location = New System.Drawing.Point(38, 404)
        Me.labelEmail2.Name = "labelEmail2"
        Me.labelEmail2.Size = New System.Drawing.Size(57, 25)
        Me.labelEmail2.TabIndex = 434
        Me.labelEmail2.Text = "@"
        Me.labelEmail2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelEmail2.Visible = False
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(11, 670)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(102, 21)
        Me.Label81.TabIndex = 437
        Me.Label81.Text = "IBAN Abonos"
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label87.Location = New System.Drawing.Point(107, 670)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(20, 22)
        Me.Label87.TabIndex = 438
        Me.Label87.Text = "*"
        Me.chkBonoVisado.AutoSize = True
        Me.chkBonoVisado.BackColor = System.Drawing.Color.Transparent
        Me.chkBonoVisado.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBonoVisado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBonoVisado.Location = New System.Drawing.Point(525, 98)
        Me.chkBonoVisado.Name = "chkBonoVisado"
        Me.chkBonoVisado.Size = New System.Drawing.Size(93, 20)
        Me.chkBonoVisado.TabIndex = 440
        Me.chkBonoVisado.Text = "Bono Visado"
        Me.chkBonoVisado.UseVisualStyleBackColor = False
        Me.lblPerteneceSociedad.BackColor = System.Drawing.Color.Transparent
        Me.lblPerteneceSociedad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPerteneceSociedad.Location = New System.Drawing.Point(118, 511)
        Me.lblPerteneceSociedad.Name = "lblPerteneceSociedad"
        Me.lblPerteneceSociedad.Size = New System.Drawing.Size(188, 17)
        Me.lblPerteneceSociedad.TabIndex = 441
        Me.lblPerteneceSociedad.Text = "Pertenece a Sociedad: "
        Me.lblPerteneceSociedad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NoRemesarSRC.AutoSize = True
        Me.NoRemesarSRC.BackColor = System.Drawing.Color.Transparent
        Me.NoRemesarSRC.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NoRemesarSRC.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoRemesarSRC.Location = New System.Drawing.Point(838, 400)
        Me.NoRemesarSRC.Name = "NoRemesarSRC"
        Me.NoRemesarSRC.Size = New System.Drawing.Size(91, 20)
        Me.NoRemesarSRC.TabIndex = 442
        Me.NoRemesarSRC.Text = "No Remesar"
        Me.NoRemesarSRC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NoRemesarSRC.UseVisualStyleBackColor = False
        Me.cporreferencia.AutoSize = True
        Me.cporreferencia.BackColor = System.Drawing.Color.Transparent
        Me.cporreferencia.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cporreferencia.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cporreferencia.Location = New System.Drawing.Point(429, 120)
        Me.cporreferencia.Name = "cporreferencia"
        Me.cporreferencia.Size = New System.Drawing.Size(143, 20)
        Me.cporreferencia.TabIndex = 443
        Me.cporreferencia.Text = "Cobro por Referencia"
        Me.cporreferencia.UseVisualStyleBackColor = False
        Me.cporreferencia.Visible = False
        Me.conPREMAAT.AutoSize = True
        Me.conPREMAAT.BackColor = System.Drawing.Color.Transparent
        Me.conPREMAAT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.conPREMAAT.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conPREMAAT.Location = New System.Drawing.Point(629, 92)
        Me.conPREMAAT.Name = "conPREMAAT"
        Me.conPREMAAT.Size = New System.Drawing.Size(108, 20)
        Me.conPREMAAT.TabIndex = 444
        Me.conPREMAAT.Text = "Tiene PREMAAT"
        Me.conPREMAAT.UseVisualStyleBackColor = False
        Me.cconfiscal.AutoSize = True
        Me.cconfiscal.BackColor = System.Drawing.Color.Transparent
        Me.cconfiscal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cconfiscal.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cconfiscal.Location = New System.Drawing.Point(429, 98)
        Me.cconfiscal.Name = "cconfiscal"
        Me.cconfiscal.Size = New System.Drawing.Size(81, 20)
        Me.cconfiscal.TabIndex = 445
        Me.cconfiscal.Text = "Con Fiscal"
        Me.cconfiscal.UseVisualStyleBackColor = False
        Me.cconfiscal.Visible = False
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = My.Resources.Resources._1
        Me.PictureBox2.Location = New System.Drawing.Point(13, 54)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(47, 46)
        Me.PictureBox2.TabIndex = 526
        Me.PictureBox2.TabStop = False
        Me.PictureBox3.BackColor = System.Drawing.Color.White
        Me.PictureBox3.Image = My.Resources.Resources._2
        Me.PictureBox3.Location = New System.Drawing.Point(322, 52)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(43, 44)
        Me.PictureBox3.TabIndex = 527
        Me.PictureBox3.TabStop = False
        Me.PictureBox4.BackColor = System.Drawing.Color.White
        Me.PictureBox4.Image = My.Resources.Resources._32
        Me.PictureBox4.Location = New System.Drawing.Point(326, 411)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(43, 42)
        Me.PictureBox4.TabIndex = 528
        Me.PictureBox4.TabStop = False
        Me.PictureBox5.BackColor = System.Drawing.Color.White
        Me.PictureBox5.Image = My.Resources.Resources._42
        Me.PictureBox5.Location = New System.Drawing.Point(323, 544)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(56, 26)
        Me.PictureBox5.TabIndex = 529
        Me.PictureBox5.TabStop = False
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = My.Resources.Resources._5
        Me.PictureBox1.Location = New System.Drawing.Point(632, 53)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(43, 40)
        Me.PictureBox1.TabIndex = 530
        Me.PictureBox1.TabStop = False
        Me.PictureBox6.BackColor = System.Drawing.Color.White
        Me.PictureBox6.Image = My.Resources.Resources._6
        Me.PictureBox6.Location = New System.Drawing.Point(632, 380)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(43, 40)
        Me.PictureBox6.TabIndex = 531
        Me.PictureBox6.TabStop = False
        Me.PictureBox7.BackColor = System.Drawing.Color.White
        Me.PictureBox7.Image = My.Resources.Resources._72
        Me.PictureBox7.Location = New System.Drawing.Point(632, 586)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(46, 42)
        Me.PictureBox7.TabIndex = 532
        Me.PictureBox7.TabStop = False
        Me.pnlSRCDorteno.BackColor = System.Drawing.Color.White
        Me.pnlSRCDorteno.Controls.Add(Me.Button4)
        Me.pnlSRCDorteno.Location = New System.Drawing.Point(1104, 515)
        Me.pnlSRCDorteno.Name = "pnlSRCDorteno"
        Me.pnlSRCDorteno.Size = New System.Drawing.Size(292, 166)
        Me.pnlSRCDorteno.TabIndex = 533
        Me.pnlSRCDorteno.Visible = False
        Me.Button4.AccessibleDescription = "uuu"
        Me.Button4.AccessibleName = "ooo"
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.Window
        Me.Button4.Location = New System.Drawing.Point(100, 49)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 46)
        Me.Button4.TabIndex = 432
        Me.Button4.Text = "Catalana Occidente"
        Me.Button4.UseVisualStyleBackColor = False
        Me.CuotaColegial2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CuotaColegial2.Location = New System.Drawing.Point(371, 145)
        Me.CuotaColegial2.MaxLength = 10
        Me.CuotaColegial2.Name = "CuotaColegial2"
        Me.CuotaColegial2.Size = New System.Drawing.Size(38, 21)
        Me.CuotaColegial2.TabIndex = 534
        Me.lblCuotaColegial.AutoSize = True
        Me.lblCuotaColegial.BackColor = System.Drawing.Color.Transparent
        Me.lblCuotaColegial.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuotaColegial.Location = New System.Drawing.Point(320, 148)
        Me.lblCuotaColegial.Name = "lblCuotaColegial"
        Me.lblCuotaColegial.Size = New System.Drawing.Size(108, 16)
        Me.lblCuotaColegial.TabIndex = 535
        Me.lblCuotaColegial.Text = "Consejo                 €"
        Me.cmbDelegacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDelegacion.FormattingEnabled = True
        Me.cmbDelegacion.Location = New System.Drawing.Point(429, 137)
        Me.cmbDelegacion.Name = "cmbDelegacion"
        Me.cmbDelegacion.Size = New System.Drawing.Size(189, 24)
        Me.cmbDelegacion.TabIndex = 536
        Me.lblDelegacion.AutoSize = True
        Me.lblDelegacion.BackColor = System.Drawing.Color.Transparent
        Me.lblDelegacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDelegacion.Location = New System.Drawing.Point(432, 141)
        Me.lblDelegacion.Name = "lblDelegacion"
        Me.lblDelegacion.Size = New System.Drawing.Size(70, 16)
        Me.lblDelegacion.TabIndex = 537
        Me.lblDelegacion.Text = "Delegación"
        Me.PicFotoFirma.Location = New System.Drawing.Point(947, 141)
        Me.PicFotoFirma.Name = "PicFotoFirma"
        Me.PicFotoFirma.Size = New System.Drawing.Size(199, 48)
        Me.PicFotoFirma.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicFotoFirma.TabIndex = 538
        Me.PicFotoFirma.TabStop = False
        Me.cmbPREMAAT.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPREMAAT.FormattingEnabled = True
        Me.cmbPREMAAT.Location = New System.Drawing.Point(784, 136)
        Me.cmbPREMAAT.Name = "cmbPREMAAT"
        Me.cmbPREMAAT.Size = New System.Drawing.Size(142, 24)
        Me.cmbPREMAAT.TabIndex = 539
        Me.lblSMS1.BackColor = System.Drawing.Color.White
        Me.lblSMS1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSMS1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSMS1.ForeColor = System.Drawing.Color.White
        Me.lblSMS1.Image = CType(resources.GetObject("lblSMS1.Image"), System.Drawing.Image)
        Me.lblSMS1.Location = New System.Drawing.Point(72, 332)
        Me.lblSMS1.Name = "lblSMS1"
        Me.lblSMS1.Size = New System.Drawing.Size(21, 21)
        Me.lblSMS1.TabIndex = 540
        Me.lblSMS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRedEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblRedEmail.Font = New System.Drawing.Font("Century Gothic", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRedEmail.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblRedEmail.Location = New System.Drawing.Point(278, 355)
        Me.lblRedEmail.Name = "lblRedEmail"
        Me.lblRedEmail.Size = New System.Drawing.Size(38, 27)
        Me.lblRedEmail.TabIndex = 541
        Me.lblRedEmail.Text = "Red. email"
        Me.lblRedEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRedEmail.Visible = False
        Me.cmbRGPD1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRGPD1.FormattingEnabled = True
        Me.cmbRGPD1.Location = New System.Drawing.Point(2, 27)
        Me.cmbRGPD1.Name = "cmbRGPD1"
        Me.cmbRGPD1.Size = New System.Drawing.Size(81, 24)
        Me.cmbRGPD1.TabIndex = 542
        Me.lblRGPD.AutoSize = True
        Me.lblRGPD.BackColor = System.Drawing.Color.Transparent
        Me.lblRGPD.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRGPD.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblRGPD.Location = New System.Drawing.Point(1, 9)
        Me.lblRGPD.Name = "lblRGPD"
        Me.lblRGPD.Size = New System.Drawing.Size(40, 16)
        Me.lblRGPD.TabIndex = 543
        Me.lblRGPD.Text = "RGPD"
        Me.pnlRGPD.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.pnlRGPD.Controls.Add(Me.lblRGPD)
        Me.pnlRGPD.Controls.Add(Me.cmbRGPD1)
        Me.pnlRGPD.Controls.Add(Me.ProteccionDatos1)
        Me.pnlRGPD.Location = New System.Drawing.Point(225, 254)
        Me.pnlRGPD.Name = "pnlRGPD"
        Me.pnlRGPD.Size = New System.Drawing.Size(86, 62)
        Me.pnlRGPD.TabIndex = 544
        Me.pnlRGPD.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1276, 725)
        Me.Controls.Add(Me.pnlRGPD)
        Me.Controls.Add(Me.lblRedEmail)
        Me.Controls.Add(Me.lblSMS1)
        Me.Controls.Add(Me.cmbPREMAAT)
        Me.Controls.Add(Me.PicFotoFirma)
        Me.Controls.Add(Me.lblDelegacion)
        Me.Controls.Add(Me.cmbDelegacion)
        Me.Controls.Add(Me.CuotaColegial2)
        Me.Controls.Add(Me.pnlSRCDorteno)
        Me.Controls.Add(Me.tcolegiado63)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.cconfiscal)
        Me.Controls.Add(Me.conPREMAAT)
        Me.Controls.Add(Me.cporreferencia)
        Me.Controls.Add(Me.NoRemesarSRC)
        Me.Controls.Add(Me.lblPerteneceSociedad)
        Me.Controls.Add(Me.chkBonoVisado)
        Me.Controls.Add(Me.cColegiadoConSaldo)
        Me.Controls.Add(Me.Label87)
        Me.Controls.Add(Me.Label81)
        Me.Controls.Add(Me.labelEmail2)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.lblTitulacion)
        Me.Controls.Add(Me.tcolegiado51)
        Me.Controls.Add(Me.cmdNotasHistorico)
        Me.Controls.Add(Me.cmdRegistroTitulo)
        Me.Controls.Add(Me.cmdHistoricoPremaat)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.regtitulo)
        Me.Controls.Add(Me.cmbIBAN)
        Me.Controls.Add(Me.NoRemesarPREMAAT)
        Me.Controls.Add(Me.tcolegiado33)
        Me.Controls.Add(Me.Label86)
        Me.Controls.Add(Me.Label71)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.cTipoPoliza)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.cmdCarpetaWeb)
        Me.Controls.Add(Me.cmdVentanillaUnica)
        Me.Controls.Add(Me.cmdEmpleo)
        Me.Controls.Add(Me.cmdFormacion)
        Me.Controls.Add(Me.cmdotros)
        Me.Controls.Add(Me.cmdEconomico)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btn_guardar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.gridPREMAAT)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelSociedad)
        Me.Controls.Add(Me.PanelFechaNacimiento)
        Me.Controls.Add(Me.cmdAsignarCodigo2)
        Me.Controls.Add(Me.cmbEscuelaUniversitaria)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.txtfechabajasrc)
        Me.Controls.Add(Me.txtfechaefectosrc)
        Me.Controls.Add(Me.txtacreedor)
        Me.Controls.Add(Me.Label85)
        Me.Controls.Add(Me.Label84)
        Me.Controls.Add(Me.Label83)
        Me.Controls.Add(Me.tcolegiado0)
        Me.Controls.Add(Me.ProteccionDatos4)
        Me.Controls.Add(Me.ProteccionDatos3)
        Me.Controls.Add(Me.ProteccionDatos2)
        Me.Controls.Add(Me.ProteccionDatos0)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.Label78)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.Label76)
        Me.Controls.Add(Me.Label75)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.PicFoto)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.cboPrimaComplementaria)
        Me.Controls.Add(Me.Label70)
        Me.Controls.Add(Me.tcolegiado29)
        Me.Controls.Add(Me.Label69)
        Me.Controls.Add(Me.tcolegiado42)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.Label66)
        Me.Controls.Add(Me.tcolegiado41)
        Me.Controls.Add(Me.Label67)
        Me.Controls.Add(Me.tcolegiado34)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.tcolegiado32)
        Me.Controls.Add(Me.cmbMUSAATPLUS)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.CMusaat)
        Me.Controls.Add(Me.tcolegiado35)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.Textpremcompanterior)
        Me.Controls.Add(Me.TextPrematanterior)
        Me.Controls.Add(Me.tcolegiado62)
        Me.Controls.Add(Me.tcolegiado61)
        Me.Controls.Add(Me.tcolegiado60)
        Me.Controls.Add(Me.tcolegiado57)
        Me.Controls.Add(Me.tcolegiado58)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.tcolegiado22)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.tcolegiado21)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.cmbGrupo)
        Me.Controls.Add(Me.cmbAgente)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.tcolegiado100)
        Me.Controls.Add(Me.ONatJur3)
        Me.Controls.Add(Me.ONatJur2)
        Me.Controls.Add(Me.ONatJur1)
        Me.Controls.Add(Me.ONatJur0)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.cmbEjerciente)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.cFechaPrimeraColegiacion)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.tcolegiado45)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.tcolegiado44)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.tcolegiado56)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkNoRemesar)
        Me.Controls.Add(Me.cmdCalculoAcreditado_CuentaContable)
        Me.Controls.Add(Me.tcolegiado31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Tcolegiado20)
        Me.Controls.Add(Me.lblCuentas)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.tfacebook)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.tlinkedin)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.ttwitter)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.tweb)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.tcolegiado12)
        Me.Controls.Add(Me.tcolegiado11)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.tcolegiado10)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.tcolegiado8)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.tcolegiado7)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.CSocio)
        Me.Controls.Add(Me.cbocp1)
        Me.Controls.Add(Me.Cbpoblacion1)
        Me.Controls.Add(Me.CboProvincia_Principal)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tcolegiado3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tcolegiado2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MDngalvaTordo)
        Me.Controls.Add(Me.cboAcreditado)
        Me.Controls.Add(Me.lblccolegiado)
        Me.Controls.Add(Me.tcolegiado1)
        Me.Controls.Add(Me.label)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lblCedeDatos)
        Me.Controls.Add(Me.Label89)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label90)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.cIBANagenciaAbonos)
        Me.Controls.Add(Me.cIBANagenciaCargos)
        Me.Controls.Add(Me.tcolegiado19)
        Me.Controls.Add(Me.tcolegiado18)
        Me.Controls.Add(Me.Label80)
        Me.Controls.Add(Me.txtTitulacion)
        Me.Controls.Add(Me.tColegiado52)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.lblCuotaColegial)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fcolegiados"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "COLEGIADOS"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelCausaBaja.ResumeLayout(False)
        Me.PanelCausaBaja.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PicFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFechaNacimiento.ResumeLayout(False)
        Me.PanelFechaNacimiento.PerformLayout()
        Me.PanelSociedad.ResumeLayout(False)
        Me.PanelSociedad.PerformLayout()
        CType(Me.msfcolegiados2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.gridPREMAAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSRCDorteno.ResumeLayout(False)
        CType(Me.PicFotoFirma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRGPD.ResumeLayout(False)
        Me.pnlRGPD.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

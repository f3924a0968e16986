Partial Class C_LibroIncidencias
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C_LibroIncidencias))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LblMensajes = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtContrato = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtVisado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtFecha = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtNumLibro = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtBZpag2 = New System.Windows.Forms.TextBox()
        Me.txtBZpag1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBZ = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtEmplazamiento = New System.Windows.Forms.TextBox()
        Me.TxtNombrePro = New System.Windows.Forms.TextBox()
        Me.TxtTipoObra = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtAutor = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtDirectorObra = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtDirectorEjecucion = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtCoordinador = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtContratista = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.GridLibroIncidencias = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.panelOptimiza = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtLIEproyecto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBadajozRecurso = New System.Windows.Forms.Label()
        Me.txtBadajozFecha = New System.Windows.Forms.Label()
        Me.TxtCoord = New System.Windows.Forms.TextBox()
        Me.lblcoordinador = New System.Windows.Forms.Label()
        Me.lblproyectista = New System.Windows.Forms.Label()
        Me.TxtProyectista = New System.Windows.Forms.TextBox()
        Me.CmdEliminar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdLibroConEtiqueta = New System.Windows.Forms.Button()
        Me.cmdLibroSinEtiqueta = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.GridLibroIncidencias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.panelOptimiza.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblMensajes
        '
        Me.LblMensajes.AutoSize = True
        Me.LblMensajes.BackColor = System.Drawing.Color.SteelBlue
        Me.LblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensajes.ForeColor = System.Drawing.Color.White
        Me.LblMensajes.Location = New System.Drawing.Point(20, 13)
        Me.LblMensajes.Name = "LblMensajes"
        Me.LblMensajes.Size = New System.Drawing.Size(253, 16)
        Me.LblMensajes.TabIndex = 345
        Me.LblMensajes.Text = "ESPACIO RESERVADO PARA MENSAJES"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(361, 15)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 16)
        Me.Label25.TabIndex = 349
        Me.Label25.Text = "CONTRATO:"
        '
        'TxtContrato
        '
        Me.TxtContrato.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContrato.Location = New System.Drawing.Point(439, 12)
        Me.TxtContrato.Name = "TxtContrato"
        Me.TxtContrato.Size = New System.Drawing.Size(100, 21)
        Me.TxtContrato.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(361, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.TabIndex = 351
        Me.Label3.Text = "VISADO:"
        '
        'TxtVisado
        '
        Me.TxtVisado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVisado.Location = New System.Drawing.Point(439, 65)
        Me.TxtVisado.Name = "TxtVisado"
        Me.TxtVisado.Size = New System.Drawing.Size(100, 21)
        Me.TxtVisado.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 16)
        Me.Label4.TabIndex = 353
        Me.Label4.Text = "FECHA:"
        '
        'TxtFecha
        '
        Me.TxtFecha.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFecha.Location = New System.Drawing.Point(60, 65)
        Me.TxtFecha.Name = "TxtFecha"
        Me.TxtFecha.Size = New System.Drawing.Size(100, 21)
        Me.TxtFecha.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(165, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 16)
        Me.Label5.TabIndex = 355
        Me.Label5.Text = "Nº LIBRO:"
        '
        'TxtNumLibro
        '
        Me.TxtNumLibro.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumLibro.Location = New System.Drawing.Point(240, 65)
        Me.TxtNumLibro.Name = "TxtNumLibro"
        Me.TxtNumLibro.Size = New System.Drawing.Size(124, 21)
        Me.TxtNumLibro.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.Controls.Add(Me.txtBZpag2)
        Me.Panel1.Controls.Add(Me.txtBZpag1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TxtNumLibro)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TxtFecha)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TxtVisado)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.TxtContrato)
        Me.Panel1.Controls.Add(Me.lblBZ)
        Me.Panel1.Location = New System.Drawing.Point(114, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(554, 98)
        Me.Panel1.TabIndex = 369
        '
        'txtBZpag2
        '
        Me.txtBZpag2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBZpag2.Location = New System.Drawing.Point(308, 39)
        Me.txtBZpag2.MaxLength = 7
        Me.txtBZpag2.Name = "txtBZpag2"
        Me.txtBZpag2.Size = New System.Drawing.Size(56, 21)
        Me.txtBZpag2.TabIndex = 375
        Me.txtBZpag2.Visible = False
        '
        'txtBZpag1
        '
        Me.txtBZpag1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBZpag1.Location = New System.Drawing.Point(240, 39)
        Me.txtBZpag1.MaxLength = 7
        Me.txtBZpag1.Name = "txtBZpag1"
        Me.txtBZpag1.Size = New System.Drawing.Size(51, 21)
        Me.txtBZpag1.TabIndex = 374
        Me.txtBZpag1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 23)
        Me.Label1.TabIndex = 372
        Me.Label1.Text = "LIBRO DE INCIDENCIAS"
        '
        'lblBZ
        '
        Me.lblBZ.AutoSize = True
        Me.lblBZ.BackColor = System.Drawing.Color.Transparent
        Me.lblBZ.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBZ.Location = New System.Drawing.Point(165, 42)
        Me.lblBZ.Name = "lblBZ"
        Me.lblBZ.Size = New System.Drawing.Size(140, 16)
        Me.lblBZ.TabIndex = 373
        Me.lblBZ.Text = "PÁGINA DE                      A"
        Me.lblBZ.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(8, 169)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(193, 15)
        Me.Label11.TabIndex = 371
        Me.Label11.Text = "DIRECCIÓN EXACTA DE LAS OBRAS:"
        '
        'TxtEmplazamiento
        '
        Me.TxtEmplazamiento.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmplazamiento.Location = New System.Drawing.Point(10, 182)
        Me.TxtEmplazamiento.Name = "TxtEmplazamiento"
        Me.TxtEmplazamiento.Size = New System.Drawing.Size(435, 21)
        Me.TxtEmplazamiento.TabIndex = 5
        '
        'TxtNombrePro
        '
        Me.TxtNombrePro.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNombrePro.Location = New System.Drawing.Point(10, 224)
        Me.TxtNombrePro.Multiline = True
        Me.TxtNombrePro.Name = "TxtNombrePro"
        Me.TxtNombrePro.Size = New System.Drawing.Size(435, 55)
        Me.TxtNombrePro.TabIndex = 6
        '
        'TxtTipoObra
        '
        Me.TxtTipoObra.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTipoObra.Location = New System.Drawing.Point(10, 146)
        Me.TxtTipoObra.Name = "TxtTipoObra"
        Me.TxtTipoObra.Size = New System.Drawing.Size(435, 21)
        Me.TxtTipoObra.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.DimGray
        Me.Label17.Location = New System.Drawing.Point(8, 132)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(81, 15)
        Me.Label17.TabIndex = 377
        Me.Label17.Text = "TIPO DE OBRA"
        '
        'TxtAutor
        '
        Me.TxtAutor.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAutor.Location = New System.Drawing.Point(10, 387)
        Me.TxtAutor.Name = "TxtAutor"
        Me.TxtAutor.Size = New System.Drawing.Size(435, 21)
        Me.TxtAutor.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.DimGray
        Me.Label18.Location = New System.Drawing.Point(8, 373)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(247, 15)
        Me.Label18.TabIndex = 379
        Me.Label18.Text = "AUTOR DEL ESTUDIO O EST. BÁS. SEG. Y SALUD"
        '
        'TxtDirectorObra
        '
        Me.TxtDirectorObra.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDirectorObra.Location = New System.Drawing.Point(487, 163)
        Me.TxtDirectorObra.Multiline = True
        Me.TxtDirectorObra.Name = "TxtDirectorObra"
        Me.TxtDirectorObra.Size = New System.Drawing.Size(548, 53)
        Me.TxtDirectorObra.TabIndex = 10
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.DimGray
        Me.Label19.Location = New System.Drawing.Point(484, 148)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(127, 15)
        Me.Label19.TabIndex = 381
        Me.Label19.Text = "DIRECTOR/ES DE OBRA"
        '
        'TxtDirectorEjecucion
        '
        Me.TxtDirectorEjecucion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDirectorEjecucion.Location = New System.Drawing.Point(487, 234)
        Me.TxtDirectorEjecucion.Multiline = True
        Me.TxtDirectorEjecucion.Name = "TxtDirectorEjecucion"
        Me.TxtDirectorEjecucion.Size = New System.Drawing.Size(548, 53)
        Me.TxtDirectorEjecucion.TabIndex = 11
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.DimGray
        Me.Label20.Location = New System.Drawing.Point(484, 219)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(210, 15)
        Me.Label20.TabIndex = 383
        Me.Label20.Text = "DIRECTOR/ES DE EJECUCIÓN MATERIAL"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DimGray
        Me.Label21.Location = New System.Drawing.Point(484, 289)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(302, 15)
        Me.Label21.TabIndex = 385
        Me.Label21.Text = "COORDINADOR/ES SEG. Y SAL. DURANTE LA EJECUCIÓN"
        '
        'TxtCoordinador
        '
        Me.TxtCoordinador.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCoordinador.Location = New System.Drawing.Point(487, 305)
        Me.TxtCoordinador.Multiline = True
        Me.TxtCoordinador.Name = "TxtCoordinador"
        Me.TxtCoordinador.Size = New System.Drawing.Size(548, 53)
        Me.TxtCoordinador.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DimGray
        Me.Label15.Location = New System.Drawing.Point(8, 210)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 15)
        Me.Label15.TabIndex = 373
        Me.Label15.Text = "PROMOTOR NOMBRE:"
        '
        'TxtContratista
        '
        Me.TxtContratista.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContratista.Location = New System.Drawing.Point(487, 377)
        Me.TxtContratista.Multiline = True
        Me.TxtContratista.Name = "TxtContratista"
        Me.TxtContratista.Size = New System.Drawing.Size(548, 41)
        Me.TxtContratista.TabIndex = 13
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DimGray
        Me.Label22.Location = New System.Drawing.Point(484, 360)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(254, 15)
        Me.Label22.TabIndex = 387
        Me.Label22.Text = "CONTRATISTA TITULAR DEL PLAN DE SEG. Y SAL."
        '
        'CmdSalir
        '
        Me.CmdSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalir.FlatAppearance.BorderSize = 0
        Me.CmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSalir.ForeColor = System.Drawing.Color.White
        Me.CmdSalir.Image = CType(resources.GetObject("CmdSalir.Image"), System.Drawing.Image)
        Me.CmdSalir.Location = New System.Drawing.Point(924, 23)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.CmdSalir.TabIndex = 418
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderSize = 0
        Me.cmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimir.ForeColor = System.Drawing.Color.White
        Me.cmdImprimir.Image = CType(resources.GetObject("cmdImprimir.Image"), System.Drawing.Image)
        Me.cmdImprimir.Location = New System.Drawing.Point(23, 432)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(49, 49)
        Me.cmdImprimir.TabIndex = 421
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'GridLibroIncidencias
        '
        Me.GridLibroIncidencias.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridLibroIncidencias.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.GridLibroIncidencias.BackgroundColor = System.Drawing.Color.White
        Me.GridLibroIncidencias.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridLibroIncidencias.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.GridLibroIncidencias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridLibroIncidencias.DefaultCellStyle = DataGridViewCellStyle3
        Me.GridLibroIncidencias.Location = New System.Drawing.Point(23, 487)
        Me.GridLibroIncidencias.Name = "GridLibroIncidencias"
        Me.GridLibroIncidencias.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridLibroIncidencias.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.GridLibroIncidencias.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridLibroIncidencias.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.GridLibroIncidencias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridLibroIncidencias.Size = New System.Drawing.Size(1023, 212)
        Me.GridLibroIncidencias.TabIndex = 505
        Me.GridLibroIncidencias.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cmdGuardar)
        Me.Panel2.Controls.Add(Me.panelOptimiza)
        Me.Panel2.Controls.Add(Me.txtBadajozRecurso)
        Me.Panel2.Controls.Add(Me.txtBadajozFecha)
        Me.Panel2.Controls.Add(Me.TxtCoord)
        Me.Panel2.Controls.Add(Me.lblcoordinador)
        Me.Panel2.Controls.Add(Me.lblproyectista)
        Me.Panel2.Controls.Add(Me.CmdSalir)
        Me.Panel2.Controls.Add(Me.TxtAutor)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.TxtTipoObra)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.TxtNombrePro)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.TxtEmplazamiento)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.TxtProyectista)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Location = New System.Drawing.Point(12, 9)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1034, 417)
        Me.Panel2.TabIndex = 506
        '
        'cmdGuardar
        '
        Me.cmdGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardar.FlatAppearance.BorderSize = 0
        Me.cmdGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGuardar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGuardar.ForeColor = System.Drawing.Color.White
        Me.cmdGuardar.Image = CType(resources.GetObject("cmdGuardar.Image"), System.Drawing.Image)
        Me.cmdGuardar.Location = New System.Drawing.Point(7, 24)
        Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdGuardar.Size = New System.Drawing.Size(101, 98)
        Me.cmdGuardar.TabIndex = 515
        Me.cmdGuardar.TabStop = False
        Me.cmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGuardar.UseVisualStyleBackColor = False
        '
        'panelOptimiza
        '
        Me.panelOptimiza.BackColor = System.Drawing.Color.LightSteelBlue
        Me.panelOptimiza.Controls.Add(Me.Button1)
        Me.panelOptimiza.Controls.Add(Me.txtLIEproyecto)
        Me.panelOptimiza.Controls.Add(Me.Label6)
        Me.panelOptimiza.Controls.Add(Me.Label2)
        Me.panelOptimiza.Location = New System.Drawing.Point(677, 26)
        Me.panelOptimiza.Name = "panelOptimiza"
        Me.panelOptimiza.Size = New System.Drawing.Size(241, 95)
        Me.panelOptimiza.TabIndex = 514
        Me.panelOptimiza.Visible = False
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
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(137, 13)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 69)
        Me.Button1.TabIndex = 419
        Me.Button1.TabStop = False
        Me.Button1.Text = "Solicitar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'txtLIEproyecto
        '
        Me.txtLIEproyecto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLIEproyecto.Location = New System.Drawing.Point(6, 61)
        Me.txtLIEproyecto.Name = "txtLIEproyecto"
        Me.txtLIEproyecto.Size = New System.Drawing.Size(128, 21)
        Me.txtLIEproyecto.TabIndex = 352
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 16)
        Me.Label6.TabIndex = 351
        Me.Label6.Text = "Nº PROYECTO"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 16)
        Me.Label2.TabIndex = 350
        Me.Label2.Text = "OPTIMIZA"
        '
        'txtBadajozRecurso
        '
        Me.txtBadajozRecurso.AutoSize = True
        Me.txtBadajozRecurso.BackColor = System.Drawing.Color.Transparent
        Me.txtBadajozRecurso.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBadajozRecurso.ForeColor = System.Drawing.Color.DimGray
        Me.txtBadajozRecurso.Location = New System.Drawing.Point(140, 319)
        Me.txtBadajozRecurso.Name = "txtBadajozRecurso"
        Me.txtBadajozRecurso.Size = New System.Drawing.Size(127, 15)
        Me.txtBadajozRecurso.TabIndex = 513
        Me.txtBadajozRecurso.Text = "RECURSO PREVENTIVO"
        '
        'txtBadajozFecha
        '
        Me.txtBadajozFecha.AutoSize = True
        Me.txtBadajozFecha.BackColor = System.Drawing.Color.Transparent
        Me.txtBadajozFecha.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBadajozFecha.ForeColor = System.Drawing.Color.DimGray
        Me.txtBadajozFecha.Location = New System.Drawing.Point(111, 280)
        Me.txtBadajozFecha.Name = "txtBadajozFecha"
        Me.txtBadajozFecha.Size = New System.Drawing.Size(229, 15)
        Me.txtBadajozFecha.TabIndex = 512
        Me.txtBadajozFecha.Text = "FECHA DE APROBACIÓN DEL PLAN DE S.S."
        '
        'TxtCoord
        '
        Me.TxtCoord.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCoord.Location = New System.Drawing.Point(10, 344)
        Me.TxtCoord.Name = "TxtCoord"
        Me.TxtCoord.Size = New System.Drawing.Size(435, 21)
        Me.TxtCoord.TabIndex = 8
        '
        'lblcoordinador
        '
        Me.lblcoordinador.AutoSize = True
        Me.lblcoordinador.BackColor = System.Drawing.Color.Transparent
        Me.lblcoordinador.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcoordinador.ForeColor = System.Drawing.Color.DimGray
        Me.lblcoordinador.Location = New System.Drawing.Point(8, 330)
        Me.lblcoordinador.Name = "lblcoordinador"
        Me.lblcoordinador.Size = New System.Drawing.Size(368, 15)
        Me.lblcoordinador.TabIndex = 510
        Me.lblcoordinador.Text = "COORDINADOR/ES SEG. Y SAL. EN LA ELABORACIÓN DEL PROYECTO"
        '
        'lblproyectista
        '
        Me.lblproyectista.AutoSize = True
        Me.lblproyectista.BackColor = System.Drawing.Color.Transparent
        Me.lblproyectista.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblproyectista.ForeColor = System.Drawing.Color.DimGray
        Me.lblproyectista.Location = New System.Drawing.Point(8, 281)
        Me.lblproyectista.Name = "lblproyectista"
        Me.lblproyectista.Size = New System.Drawing.Size(77, 15)
        Me.lblproyectista.TabIndex = 508
        Me.lblproyectista.Text = "PROYECTISTA"
        '
        'TxtProyectista
        '
        Me.TxtProyectista.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProyectista.Location = New System.Drawing.Point(10, 296)
        Me.TxtProyectista.Name = "TxtProyectista"
        Me.TxtProyectista.Size = New System.Drawing.Size(435, 21)
        Me.TxtProyectista.TabIndex = 7
        '
        'CmdEliminar
        '
        Me.CmdEliminar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar.FlatAppearance.BorderSize = 0
        Me.CmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEliminar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEliminar.ForeColor = System.Drawing.Color.White
        Me.CmdEliminar.Image = CType(resources.GetObject("CmdEliminar.Image"), System.Drawing.Image)
        Me.CmdEliminar.Location = New System.Drawing.Point(78, 432)
        Me.CmdEliminar.Name = "CmdEliminar"
        Me.CmdEliminar.Size = New System.Drawing.Size(49, 49)
        Me.CmdEliminar.TabIndex = 507
        Me.CmdEliminar.TabStop = False
        Me.CmdEliminar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdLibroConEtiqueta
        '
        Me.cmdLibroConEtiqueta.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLibroConEtiqueta.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLibroConEtiqueta.FlatAppearance.BorderSize = 0
        Me.cmdLibroConEtiqueta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLibroConEtiqueta.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLibroConEtiqueta.ForeColor = System.Drawing.Color.White
        Me.cmdLibroConEtiqueta.Image = CType(resources.GetObject("cmdLibroConEtiqueta.Image"), System.Drawing.Image)
        Me.cmdLibroConEtiqueta.Location = New System.Drawing.Point(180, 432)
        Me.cmdLibroConEtiqueta.Name = "cmdLibroConEtiqueta"
        Me.cmdLibroConEtiqueta.Size = New System.Drawing.Size(49, 49)
        Me.cmdLibroConEtiqueta.TabIndex = 508
        Me.cmdLibroConEtiqueta.TabStop = False
        Me.cmdLibroConEtiqueta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLibroConEtiqueta.UseVisualStyleBackColor = False
        Me.cmdLibroConEtiqueta.Visible = False
        '
        'cmdLibroSinEtiqueta
        '
        Me.cmdLibroSinEtiqueta.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLibroSinEtiqueta.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLibroSinEtiqueta.FlatAppearance.BorderSize = 0
        Me.cmdLibroSinEtiqueta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLibroSinEtiqueta.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLibroSinEtiqueta.ForeColor = System.Drawing.Color.White
        Me.cmdLibroSinEtiqueta.Image = CType(resources.GetObject("cmdLibroSinEtiqueta.Image"), System.Drawing.Image)
        Me.cmdLibroSinEtiqueta.Location = New System.Drawing.Point(235, 432)
        Me.cmdLibroSinEtiqueta.Name = "cmdLibroSinEtiqueta"
        Me.cmdLibroSinEtiqueta.Size = New System.Drawing.Size(49, 49)
        Me.cmdLibroSinEtiqueta.TabIndex = 509
        Me.cmdLibroSinEtiqueta.TabStop = False
        Me.cmdLibroSinEtiqueta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLibroSinEtiqueta.UseVisualStyleBackColor = False
        Me.cmdLibroSinEtiqueta.Visible = False
        '
        'C_LibroIncidencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1058, 714)
        Me.Controls.Add(Me.cmdLibroSinEtiqueta)
        Me.Controls.Add(Me.cmdLibroConEtiqueta)
        Me.Controls.Add(Me.CmdEliminar)
        Me.Controls.Add(Me.GridLibroIncidencias)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.TxtContratista)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TxtCoordinador)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TxtDirectorEjecucion)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TxtDirectorObra)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.LblMensajes)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "C_LibroIncidencias"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LIBRO DE INCIDENCIAS"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.GridLibroIncidencias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.panelOptimiza.ResumeLayout(False)
        Me.panelOptimiza.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fListadosEntreFechas))
        Me.PanelFechas = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblPF_mensaje = New System.Windows.Forms.Label()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpFichaFinal = New System.Windows.Forms.DateTimePicker()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.dtpFichaInicial = New System.Windows.Forms.DateTimePicker()
        Me.PanelGeneral = New System.Windows.Forms.Panel()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.DtpFfinal = New System.Windows.Forms.DateTimePicker()
        Me.DtpFinicial = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PGcmdAceptar = New System.Windows.Forms.Button()
        Me.lblPG_mensaje = New System.Windows.Forms.Label()
        Me.PGlblMensaje = New System.Windows.Forms.Label()
        Me.PGtxtParametro1 = New System.Windows.Forms.TextBox()
        Me.PGlblTitulo = New System.Windows.Forms.Label()
        Me.PanelEstadillo = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CmbAnio = New System.Windows.Forms.ComboBox()
        Me.CmbMes = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmdMovimientos = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CmdMovimientosAnuales = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelSituacion = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmdListadoSituacion = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DtpFfin = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DtpFini = New System.Windows.Forms.DateTimePicker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Historico_Consejo = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.LBLTITULO2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.PanelIMC = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PIMCcmdAceptar = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.dtpMovFin = New System.Windows.Forms.DateTimePicker()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.dtpMovIni = New System.Windows.Forms.DateTimePicker()
        Me.PanelFechas.SuspendLayout()
        Me.PanelGeneral.SuspendLayout()
        Me.PanelEstadillo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelSituacion.SuspendLayout()
        Me.Historico_Consejo.SuspendLayout()
        Me.PanelIMC.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFechas
        '
        Me.PanelFechas.BackColor = System.Drawing.Color.Transparent
        Me.PanelFechas.Controls.Add(Me.Button1)
        Me.PanelFechas.Controls.Add(Me.lblPF_mensaje)
        Me.PanelFechas.Controls.Add(Me.lblTitulo)
        Me.PanelFechas.Controls.Add(Me.Label1)
        Me.PanelFechas.Controls.Add(Me.dtpFichaFinal)
        Me.PanelFechas.Controls.Add(Me.lbl_busquedas0)
        Me.PanelFechas.Controls.Add(Me.dtpFichaInicial)
        Me.PanelFechas.Location = New System.Drawing.Point(2, 287)
        Me.PanelFechas.Name = "PanelFechas"
        Me.PanelFechas.Size = New System.Drawing.Size(280, 240)
        Me.PanelFechas.TabIndex = 0
        Me.PanelFechas.Visible = False
        '
        'Button1
        '
        Me.Button1.AccessibleDescription = "uuu"
        Me.Button1.AccessibleName = "ooo"
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.Window
        Me.Button1.Location = New System.Drawing.Point(110, 167)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(79, 41)
        Me.Button1.TabIndex = 330
        Me.Button1.Text = "Generar Listado"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lblPF_mensaje
        '
        Me.lblPF_mensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPF_mensaje.AutoSize = True
        Me.lblPF_mensaje.BackColor = System.Drawing.Color.SteelBlue
        Me.lblPF_mensaje.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPF_mensaje.ForeColor = System.Drawing.Color.White
        Me.lblPF_mensaje.Location = New System.Drawing.Point(13, 212)
        Me.lblPF_mensaje.Name = "lblPF_mensaje"
        Me.lblPF_mensaje.Size = New System.Drawing.Size(253, 16)
        Me.lblPF_mensaje.TabIndex = 323
        Me.lblPF_mensaje.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.lblPF_mensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPF_mensaje.Visible = False
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.Location = New System.Drawing.Point(23, 20)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(0, 15)
        Me.lblTitulo.TabIndex = 191
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(43, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 190
        Me.Label1.Text = "Fecha Final"
        '
        'dtpFichaFinal
        '
        Me.dtpFichaFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFichaFinal.Location = New System.Drawing.Point(110, 133)
        Me.dtpFichaFinal.Name = "dtpFichaFinal"
        Me.dtpFichaFinal.Size = New System.Drawing.Size(102, 20)
        Me.dtpFichaFinal.TabIndex = 189
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas0.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas0.Location = New System.Drawing.Point(43, 85)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(61, 16)
        Me.lbl_busquedas0.TabIndex = 188
        Me.lbl_busquedas0.Text = "Fecha Inicial"
        '
        'dtpFichaInicial
        '
        Me.dtpFichaInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFichaInicial.Location = New System.Drawing.Point(110, 81)
        Me.dtpFichaInicial.Name = "dtpFichaInicial"
        Me.dtpFichaInicial.Size = New System.Drawing.Size(102, 20)
        Me.dtpFichaInicial.TabIndex = 0
        '
        'PanelGeneral
        '
        Me.PanelGeneral.BackColor = System.Drawing.Color.Transparent
        Me.PanelGeneral.Controls.Add(Me.cmbEmpresa)
        Me.PanelGeneral.Controls.Add(Me.Label19)
        Me.PanelGeneral.Controls.Add(Me.Label18)
        Me.PanelGeneral.Controls.Add(Me.Label17)
        Me.PanelGeneral.Controls.Add(Me.Label16)
        Me.PanelGeneral.Controls.Add(Me.DtpFfinal)
        Me.PanelGeneral.Controls.Add(Me.DtpFinicial)
        Me.PanelGeneral.Controls.Add(Me.Label15)
        Me.PanelGeneral.Controls.Add(Me.Label14)
        Me.PanelGeneral.Controls.Add(Me.PGcmdAceptar)
        Me.PanelGeneral.Controls.Add(Me.lblPG_mensaje)
        Me.PanelGeneral.Controls.Add(Me.PGlblMensaje)
        Me.PanelGeneral.Controls.Add(Me.PGtxtParametro1)
        Me.PanelGeneral.Controls.Add(Me.PGlblTitulo)
        Me.PanelGeneral.Location = New System.Drawing.Point(2, 2)
        Me.PanelGeneral.Name = "PanelGeneral"
        Me.PanelGeneral.Size = New System.Drawing.Size(280, 386)
        Me.PanelGeneral.TabIndex = 1
        Me.PanelGeneral.Visible = False
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmpresa.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Location = New System.Drawing.Point(26, 78)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(99, 24)
        Me.cmbEmpresa.TabIndex = 339
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(23, 57)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 17)
        Me.Label19.TabIndex = 338
        Me.Label19.Text = "Empresa:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(23, 190)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(213, 17)
        Me.Label18.TabIndex = 337
        Me.Label18.Text = "Introduzca las fechas de incio y fin:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(23, 127)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(165, 17)
        Me.Label17.TabIndex = 336
        Me.Label17.Text = "Introduzca el nº de remesa"
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label16.Location = New System.Drawing.Point(59, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(170, 16)
        Me.Label16.TabIndex = 335
        Me.Label16.Text = "Listado por nº de remesa"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DtpFfinal
        '
        Me.DtpFfinal.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFfinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFfinal.Location = New System.Drawing.Point(164, 253)
        Me.DtpFfinal.Name = "DtpFfinal"
        Me.DtpFfinal.Size = New System.Drawing.Size(102, 21)
        Me.DtpFfinal.TabIndex = 334
        '
        'DtpFinicial
        '
        Me.DtpFinicial.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFinicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFinicial.Location = New System.Drawing.Point(164, 219)
        Me.DtpFinicial.Name = "DtpFinicial"
        Me.DtpFinicial.Size = New System.Drawing.Size(102, 21)
        Me.DtpFinicial.TabIndex = 333
        Me.DtpFinicial.Value = New Date(2015, 1, 1, 0, 0, 0, 0)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(24, 257)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 17)
        Me.Label15.TabIndex = 333
        Me.Label15.Text = "Fecha Fin"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(24, 222)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 17)
        Me.Label14.TabIndex = 333
        Me.Label14.Text = "Fecha Inicio"
        '
        'PGcmdAceptar
        '
        Me.PGcmdAceptar.AccessibleDescription = "uuu"
        Me.PGcmdAceptar.AccessibleName = "ooo"
        Me.PGcmdAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.PGcmdAceptar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.PGcmdAceptar.FlatAppearance.BorderSize = 0
        Me.PGcmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PGcmdAceptar.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PGcmdAceptar.ForeColor = System.Drawing.SystemColors.Window
        Me.PGcmdAceptar.Location = New System.Drawing.Point(110, 305)
        Me.PGcmdAceptar.Name = "PGcmdAceptar"
        Me.PGcmdAceptar.Size = New System.Drawing.Size(79, 41)
        Me.PGcmdAceptar.TabIndex = 329
        Me.PGcmdAceptar.Text = "Generar Listado"
        Me.PGcmdAceptar.UseVisualStyleBackColor = False
        '
        'lblPG_mensaje
        '
        Me.lblPG_mensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPG_mensaje.AutoSize = True
        Me.lblPG_mensaje.BackColor = System.Drawing.Color.SteelBlue
        Me.lblPG_mensaje.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPG_mensaje.ForeColor = System.Drawing.Color.White
        Me.lblPG_mensaje.Location = New System.Drawing.Point(13, 361)
        Me.lblPG_mensaje.Name = "lblPG_mensaje"
        Me.lblPG_mensaje.Size = New System.Drawing.Size(253, 16)
        Me.lblPG_mensaje.TabIndex = 322
        Me.lblPG_mensaje.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.lblPG_mensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPG_mensaje.Visible = False
        '
        'PGlblMensaje
        '
        Me.PGlblMensaje.AutoSize = True
        Me.PGlblMensaje.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PGlblMensaje.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PGlblMensaje.Location = New System.Drawing.Point(23, 140)
        Me.PGlblMensaje.Name = "PGlblMensaje"
        Me.PGlblMensaje.Size = New System.Drawing.Size(0, 16)
        Me.PGlblMensaje.TabIndex = 194
        '
        'PGtxtParametro1
        '
        Me.PGtxtParametro1.Location = New System.Drawing.Point(22, 147)
        Me.PGtxtParametro1.Name = "PGtxtParametro1"
        Me.PGtxtParametro1.Size = New System.Drawing.Size(200, 20)
        Me.PGtxtParametro1.TabIndex = 193
        '
        'PGlblTitulo
        '
        Me.PGlblTitulo.AutoSize = True
        Me.PGlblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.PGlblTitulo.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PGlblTitulo.Location = New System.Drawing.Point(23, 20)
        Me.PGlblTitulo.Name = "PGlblTitulo"
        Me.PGlblTitulo.Size = New System.Drawing.Size(0, 17)
        Me.PGlblTitulo.TabIndex = 191
        '
        'PanelEstadillo
        '
        Me.PanelEstadillo.BackColor = System.Drawing.Color.Transparent
        Me.PanelEstadillo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelEstadillo.Controls.Add(Me.Panel2)
        Me.PanelEstadillo.Controls.Add(Me.Panel1)
        Me.PanelEstadillo.Controls.Add(Me.Label6)
        Me.PanelEstadillo.Controls.Add(Me.Label3)
        Me.PanelEstadillo.Location = New System.Drawing.Point(12, 533)
        Me.PanelEstadillo.Name = "PanelEstadillo"
        Me.PanelEstadillo.Size = New System.Drawing.Size(280, 240)
        Me.PanelEstadillo.TabIndex = 331
        Me.PanelEstadillo.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.CmbAnio)
        Me.Panel2.Controls.Add(Me.CmbMes)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.CmdMovimientos)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Location = New System.Drawing.Point(5, 29)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(267, 110)
        Me.Panel2.TabIndex = 338
        '
        'CmbAnio
        '
        Me.CmbAnio.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAnio.FormattingEnabled = True
        Me.CmbAnio.Location = New System.Drawing.Point(100, 36)
        Me.CmbAnio.Name = "CmbAnio"
        Me.CmbAnio.Size = New System.Drawing.Size(104, 25)
        Me.CmbAnio.TabIndex = 334
        '
        'CmbMes
        '
        Me.CmbMes.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMes.FormattingEnabled = True
        Me.CmbMes.Location = New System.Drawing.Point(100, 3)
        Me.CmbMes.Name = "CmbMes"
        Me.CmbMes.Size = New System.Drawing.Size(104, 25)
        Me.CmbMes.TabIndex = 333
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(62, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 17)
        Me.Label4.TabIndex = 190
        Me.Label4.Text = "Año"
        '
        'CmdMovimientos
        '
        Me.CmdMovimientos.AccessibleDescription = "uuu"
        Me.CmdMovimientos.AccessibleName = "ooo"
        Me.CmdMovimientos.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdMovimientos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdMovimientos.FlatAppearance.BorderSize = 0
        Me.CmdMovimientos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdMovimientos.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMovimientos.ForeColor = System.Drawing.SystemColors.Window
        Me.CmdMovimientos.Location = New System.Drawing.Point(68, 67)
        Me.CmdMovimientos.Name = "CmdMovimientos"
        Me.CmdMovimientos.Size = New System.Drawing.Size(139, 37)
        Me.CmdMovimientos.TabIndex = 330
        Me.CmdMovimientos.Text = "Movimientos"
        Me.CmdMovimientos.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(62, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 17)
        Me.Label5.TabIndex = 188
        Me.Label5.Text = "Mes"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.CmdMovimientosAnuales)
        Me.Panel1.Location = New System.Drawing.Point(5, 145)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(267, 94)
        Me.Panel1.TabIndex = 337
        '
        'Button3
        '
        Me.Button3.AccessibleDescription = "uuu"
        Me.Button3.AccessibleName = "ooo"
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.Window
        Me.Button3.Location = New System.Drawing.Point(5, 56)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(254, 30)
        Me.Button3.TabIndex = 336
        Me.Button3.Text = "!!! Recalcular Movimientos último mes ¡¡¡"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'CmdMovimientosAnuales
        '
        Me.CmdMovimientosAnuales.AccessibleDescription = "uuu"
        Me.CmdMovimientosAnuales.AccessibleName = "ooo"
        Me.CmdMovimientosAnuales.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdMovimientosAnuales.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdMovimientosAnuales.FlatAppearance.BorderSize = 0
        Me.CmdMovimientosAnuales.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdMovimientosAnuales.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMovimientosAnuales.ForeColor = System.Drawing.SystemColors.Window
        Me.CmdMovimientosAnuales.Location = New System.Drawing.Point(70, 9)
        Me.CmdMovimientosAnuales.Name = "CmdMovimientosAnuales"
        Me.CmdMovimientosAnuales.Size = New System.Drawing.Size(139, 41)
        Me.CmdMovimientosAnuales.TabIndex = 332
        Me.CmdMovimientosAnuales.Text = "Movimientos Anuales"
        Me.CmdMovimientosAnuales.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label6.Location = New System.Drawing.Point(26, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(229, 16)
        Me.Label6.TabIndex = 331
        Me.Label6.Text = "Estadillo Altas y Bajas colegiados"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 15)
        Me.Label3.TabIndex = 191
        '
        'PanelSituacion
        '
        Me.PanelSituacion.BackColor = System.Drawing.Color.Transparent
        Me.PanelSituacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSituacion.Controls.Add(Me.Label10)
        Me.PanelSituacion.Controls.Add(Me.CmdListadoSituacion)
        Me.PanelSituacion.Controls.Add(Me.Label7)
        Me.PanelSituacion.Controls.Add(Me.Label8)
        Me.PanelSituacion.Controls.Add(Me.DtpFfin)
        Me.PanelSituacion.Controls.Add(Me.Label9)
        Me.PanelSituacion.Controls.Add(Me.DtpFini)
        Me.PanelSituacion.Location = New System.Drawing.Point(311, 2)
        Me.PanelSituacion.Name = "PanelSituacion"
        Me.PanelSituacion.Size = New System.Drawing.Size(280, 240)
        Me.PanelSituacion.TabIndex = 331
        Me.PanelSituacion.Visible = False
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label10.Location = New System.Drawing.Point(43, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(180, 16)
        Me.Label10.TabIndex = 332
        Me.Label10.Text = "Listado Cambios Situación"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdListadoSituacion
        '
        Me.CmdListadoSituacion.AccessibleDescription = "uuu"
        Me.CmdListadoSituacion.AccessibleName = "ooo"
        Me.CmdListadoSituacion.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdListadoSituacion.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdListadoSituacion.FlatAppearance.BorderSize = 0
        Me.CmdListadoSituacion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdListadoSituacion.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdListadoSituacion.ForeColor = System.Drawing.SystemColors.Window
        Me.CmdListadoSituacion.Location = New System.Drawing.Point(92, 141)
        Me.CmdListadoSituacion.Name = "CmdListadoSituacion"
        Me.CmdListadoSituacion.Size = New System.Drawing.Size(79, 41)
        Me.CmdListadoSituacion.TabIndex = 330
        Me.CmdListadoSituacion.Text = "Generar Listado"
        Me.CmdListadoSituacion.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(23, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 15)
        Me.Label7.TabIndex = 191
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(25, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 17)
        Me.Label8.TabIndex = 190
        Me.Label8.Text = "Fecha Final"
        '
        'DtpFfin
        '
        Me.DtpFfin.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFfin.Location = New System.Drawing.Point(147, 86)
        Me.DtpFfin.Name = "DtpFfin"
        Me.DtpFfin.Size = New System.Drawing.Size(102, 21)
        Me.DtpFfin.TabIndex = 189
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(25, 57)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 17)
        Me.Label9.TabIndex = 188
        Me.Label9.Text = "Fecha Inicial"
        '
        'DtpFini
        '
        Me.DtpFini.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFini.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFini.Location = New System.Drawing.Point(147, 52)
        Me.DtpFini.Name = "DtpFini"
        Me.DtpFini.Size = New System.Drawing.Size(102, 21)
        Me.DtpFini.TabIndex = 0
        '
        'Historico_Consejo
        '
        Me.Historico_Consejo.BackColor = System.Drawing.Color.Transparent
        Me.Historico_Consejo.Controls.Add(Me.Button4)
        Me.Historico_Consejo.Controls.Add(Me.cmdImprimir)
        Me.Historico_Consejo.Controls.Add(Me.LBLTITULO2)
        Me.Historico_Consejo.Controls.Add(Me.Label2)
        Me.Historico_Consejo.Controls.Add(Me.Label11)
        Me.Historico_Consejo.Controls.Add(Me.Label12)
        Me.Historico_Consejo.Controls.Add(Me.DateTimePicker1)
        Me.Historico_Consejo.Controls.Add(Me.Label13)
        Me.Historico_Consejo.Controls.Add(Me.DateTimePicker2)
        Me.Historico_Consejo.Location = New System.Drawing.Point(311, 287)
        Me.Historico_Consejo.Name = "Historico_Consejo"
        Me.Historico_Consejo.Size = New System.Drawing.Size(280, 240)
        Me.Historico_Consejo.TabIndex = 332
        Me.Historico_Consejo.Visible = False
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
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(16, 111)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(101, 98)
        Me.Button4.TabIndex = 420
        Me.Button4.TabStop = False
        Me.Button4.Text = "generar listado"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = False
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
        Me.cmdImprimir.Location = New System.Drawing.Point(165, 110)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(101, 98)
        Me.cmdImprimir.TabIndex = 419
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.Text = "ayuda"
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'LBLTITULO2
        '
        Me.LBLTITULO2.AutoSize = True
        Me.LBLTITULO2.BackColor = System.Drawing.Color.Transparent
        Me.LBLTITULO2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLTITULO2.Location = New System.Drawing.Point(23, 10)
        Me.LBLTITULO2.Name = "LBLTITULO2"
        Me.LBLTITULO2.Size = New System.Drawing.Size(0, 15)
        Me.LBLTITULO2.TabIndex = 331
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(13, 212)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(253, 16)
        Me.Label2.TabIndex = 323
        Me.Label2.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(23, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(0, 15)
        Me.Label11.TabIndex = 191
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(69, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 190
        Me.Label12.Text = "Fecha Hoy"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(165, 42)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(102, 20)
        Me.DateTimePicker1.TabIndex = 189
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(13, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 16)
        Me.Label13.TabIndex = 188
        Me.Label13.Text = "Fecha Ultima Estadística"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(165, 77)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(102, 20)
        Me.DateTimePicker2.TabIndex = 0
        '
        'PanelIMC
        '
        Me.PanelIMC.BackColor = System.Drawing.Color.Transparent
        Me.PanelIMC.Controls.Add(Me.Label24)
        Me.PanelIMC.Controls.Add(Me.PIMCcmdAceptar)
        Me.PanelIMC.Controls.Add(Me.Label21)
        Me.PanelIMC.Controls.Add(Me.Label22)
        Me.PanelIMC.Controls.Add(Me.dtpMovFin)
        Me.PanelIMC.Controls.Add(Me.Label23)
        Me.PanelIMC.Controls.Add(Me.dtpMovIni)
        Me.PanelIMC.Location = New System.Drawing.Point(291, 490)
        Me.PanelIMC.Name = "PanelIMC"
        Me.PanelIMC.Size = New System.Drawing.Size(280, 240)
        Me.PanelIMC.TabIndex = 331
        Me.PanelIMC.Visible = False
        '
        'Label24
        '
        Me.Label24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label24.Location = New System.Drawing.Point(33, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(210, 16)
        Me.Label24.TabIndex = 339
        Me.Label24.Text = "Informe Movimiento Colegiales"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PIMCcmdAceptar
        '
        Me.PIMCcmdAceptar.AccessibleDescription = "uuu"
        Me.PIMCcmdAceptar.AccessibleName = "ooo"
        Me.PIMCcmdAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.PIMCcmdAceptar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.PIMCcmdAceptar.FlatAppearance.BorderSize = 0
        Me.PIMCcmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PIMCcmdAceptar.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PIMCcmdAceptar.ForeColor = System.Drawing.SystemColors.Window
        Me.PIMCcmdAceptar.Location = New System.Drawing.Point(110, 167)
        Me.PIMCcmdAceptar.Name = "PIMCcmdAceptar"
        Me.PIMCcmdAceptar.Size = New System.Drawing.Size(79, 41)
        Me.PIMCcmdAceptar.TabIndex = 330
        Me.PIMCcmdAceptar.Text = "Generar Informe"
        Me.PIMCcmdAceptar.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(23, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(0, 15)
        Me.Label21.TabIndex = 191
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(33, 116)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(75, 17)
        Me.Label22.TabIndex = 190
        Me.Label22.Text = "Fecha Final"
        '
        'dtpMovFin
        '
        Me.dtpMovFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMovFin.Location = New System.Drawing.Point(152, 115)
        Me.dtpMovFin.Name = "dtpMovFin"
        Me.dtpMovFin.Size = New System.Drawing.Size(102, 20)
        Me.dtpMovFin.TabIndex = 189
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(33, 83)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 17)
        Me.Label23.TabIndex = 188
        Me.Label23.Text = "Fecha Inicio"
        '
        'dtpMovIni
        '
        Me.dtpMovIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMovIni.Location = New System.Drawing.Point(152, 82)
        Me.dtpMovIni.Name = "dtpMovIni"
        Me.dtpMovIni.Size = New System.Drawing.Size(102, 20)
        Me.dtpMovIni.TabIndex = 0
        '
        'fListadosEntreFechas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.Fondopaneles
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(603, 750)
        Me.Controls.Add(Me.PanelGeneral)
        Me.Controls.Add(Me.PanelIMC)
        Me.Controls.Add(Me.PanelFechas)
        Me.Controls.Add(Me.PanelEstadillo)
        Me.Controls.Add(Me.PanelSituacion)
        Me.Controls.Add(Me.Historico_Consejo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fListadosEntreFechas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Búsquedas"
        Me.PanelFechas.ResumeLayout(False)
        Me.PanelFechas.PerformLayout()
        Me.PanelGeneral.ResumeLayout(False)
        Me.PanelGeneral.PerformLayout()
        Me.PanelEstadillo.ResumeLayout(False)
        Me.PanelEstadillo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.PanelSituacion.ResumeLayout(False)
        Me.PanelSituacion.PerformLayout()
        Me.Historico_Consejo.ResumeLayout(False)
        Me.Historico_Consejo.PerformLayout()
        Me.PanelIMC.ResumeLayout(False)
        Me.PanelIMC.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

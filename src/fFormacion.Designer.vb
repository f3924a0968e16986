Partial Class fFormacion
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fFormacion))
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Horario = New System.Windows.Forms.TextBox()
        Me.fLimite = New System.Windows.Forms.DateTimePicker()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.eliminarCurso = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdGuardar = New System.Windows.Forms.Button()
        Me.CmdActualizar = New System.Windows.Forms.Button()
        Me.cmdDuplicar = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.cmdAvisos = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.NumAlumnos = New System.Windows.Forms.Label()
        Me.FechaFinal = New System.Windows.Forms.Label()
        Me.FechaInicio = New System.Windows.Forms.Label()
        Me.IDCurso = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.codCSV = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblCurso = New System.Windows.Forms.Label()
        Me.lblTipoCurso = New System.Windows.Forms.Label()
        Me.FechaCreacion = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.EstadoCurso = New System.Windows.Forms.ComboBox()
        Me.cmdQuitarPonente = New System.Windows.Forms.Button()
        Me.cmdAnadirPonente = New System.Windows.Forms.Button()
        Me.cmdFicheros = New System.Windows.Forms.Button()
        Me.cmdEconomico = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.SesionVideoconf = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.GridPonentes = New System.Windows.Forms.DataGridView()
        Me.AreaTematica = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TipoActividad = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NombreCurso = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdWeb = New System.Windows.Forms.Button()
        Me.CmdFinObra = New System.Windows.Forms.Button()
        Me.cmdHistorico = New System.Windows.Forms.Button()
        Me.gridClientes = New System.Windows.Forms.DataGridView()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdAyuda = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Descripcion = New System.Windows.Forms.TextBox()
        Me.Objetivos = New System.Windows.Forms.TextBox()
        Me.Programa = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ColegioOrg = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Lugar = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TipoInsc = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Requisitos = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Completo = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MaxAlumnos = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Calendario = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.fInicio = New System.Windows.Forms.DateTimePicker()
        Me.fFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Duracion = New System.Windows.Forms.ComboBox()
        Me.Asistencia = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblmensajes = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Inscritos = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PrecioOtros = New System.Windows.Forms.TextBox()
        Me.PrecioNoCol = New System.Windows.Forms.TextBox()
        Me.PrecioCol = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Modalidad = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.MinAlumnos = New System.Windows.Forms.ComboBox()
        Me.calificacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.diploma = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.certificado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.asistenciaMin = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pagado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.formaPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.admitido = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ccolegiado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dni = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codcurso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idcolegiado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idcliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridAlumnos = New System.Windows.Forms.DataGridView()
        Me.GridHistorico = New System.Windows.Forms.DataGridView()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GridPonentes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridAlumnos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridHistorico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Horario
        '
        Me.Horario.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Horario.Location = New System.Drawing.Point(713, 284)
        Me.Horario.Name = "Horario"
        Me.Horario.Size = New System.Drawing.Size(214, 21)
        Me.Horario.TabIndex = 597
        '
        'fLimite
        '
        Me.fLimite.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.fLimite.Location = New System.Drawing.Point(713, 252)
        Me.fLimite.MinDate = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.fLimite.Name = "fLimite"
        Me.fLimite.Size = New System.Drawing.Size(102, 20)
        Me.fLimite.TabIndex = 597
        Me.fLimite.Value = New Date(2016, 10, 5, 0, 0, 0, 0)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.AyudaToolStripMenuItem, Me.SalirToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 27)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuardarToolStripMenuItem, Me.ToolStripMenuItem3, Me.eliminarCurso, Me.ToolStripMenuItem4, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Padding = New System.Windows.Forms.Padding(6, 2, 0, 2)
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(58, 23)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.GuardarToolStripMenuItem.Text = "&Guardar"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(185, 6)
        '
        'eliminarCurso
        '
        Me.eliminarCurso.Name = "eliminarCurso"
        Me.eliminarCurso.Size = New System.Drawing.Size(188, 22)
        Me.eliminarCurso.Text = "Eliminar Curso Actual"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(185, 6)
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 23)
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        '
        'SalirToolStripMenuItem2
        '
        Me.SalirToolStripMenuItem2.Name = "SalirToolStripMenuItem2"
        Me.SalirToolStripMenuItem2.Size = New System.Drawing.Size(41, 23)
        Me.SalirToolStripMenuItem2.Text = "&Salir"
        '
        'CmdGuardar
        '
        Me.CmdGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdGuardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdGuardar.FlatAppearance.BorderSize = 0
        Me.CmdGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdGuardar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGuardar.ForeColor = System.Drawing.Color.White
        Me.CmdGuardar.Image = CType(resources.GetObject("CmdGuardar.Image"), System.Drawing.Image)
        Me.CmdGuardar.Location = New System.Drawing.Point(942, 304)
        Me.CmdGuardar.Name = "CmdGuardar"
        Me.CmdGuardar.Size = New System.Drawing.Size(101, 98)
        Me.CmdGuardar.TabIndex = 417
        Me.CmdGuardar.TabStop = False
        Me.CmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdGuardar.UseVisualStyleBackColor = False
        '
        'CmdActualizar
        '
        Me.CmdActualizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdActualizar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdActualizar.FlatAppearance.BorderSize = 0
        Me.CmdActualizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdActualizar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdActualizar.ForeColor = System.Drawing.Color.White
        Me.CmdActualizar.Image = CType(resources.GetObject("CmdActualizar.Image"), System.Drawing.Image)
        Me.CmdActualizar.Location = New System.Drawing.Point(942, 405)
        Me.CmdActualizar.Name = "CmdActualizar"
        Me.CmdActualizar.Size = New System.Drawing.Size(101, 98)
        Me.CmdActualizar.TabIndex = 434
        Me.CmdActualizar.TabStop = False
        Me.CmdActualizar.Text = "Actualizar"
        Me.CmdActualizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdActualizar.UseVisualStyleBackColor = False
        '
        'cmdDuplicar
        '
        Me.cmdDuplicar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdDuplicar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdDuplicar.FlatAppearance.BorderSize = 0
        Me.cmdDuplicar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDuplicar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicar.ForeColor = System.Drawing.Color.White
        Me.cmdDuplicar.Image = CType(resources.GetObject("cmdDuplicar.Image"), System.Drawing.Image)
        Me.cmdDuplicar.Location = New System.Drawing.Point(942, 506)
        Me.cmdDuplicar.Name = "cmdDuplicar"
        Me.cmdDuplicar.Size = New System.Drawing.Size(101, 98)
        Me.cmdDuplicar.TabIndex = 435
        Me.cmdDuplicar.TabStop = False
        Me.cmdDuplicar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDuplicar.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button21.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button21.FlatAppearance.BorderSize = 0
        Me.Button21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button21.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.ForeColor = System.Drawing.Color.White
        Me.Button21.Image = CType(resources.GetObject("Button21.Image"), System.Drawing.Image)
        Me.Button21.Location = New System.Drawing.Point(1046, 607)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(101, 98)
        Me.Button21.TabIndex = 436
        Me.Button21.TabStop = False
        Me.Button21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button21.UseVisualStyleBackColor = False
        '
        'cmdAvisos
        '
        Me.cmdAvisos.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAvisos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cmdAvisos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAvisos.FlatAppearance.BorderSize = 0
        Me.cmdAvisos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAvisos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAvisos.ForeColor = System.Drawing.Color.White
        Me.cmdAvisos.Image = CType(resources.GetObject("cmdAvisos.Image"), System.Drawing.Image)
        Me.cmdAvisos.Location = New System.Drawing.Point(942, 607)
        Me.cmdAvisos.Name = "cmdAvisos"
        Me.cmdAvisos.Size = New System.Drawing.Size(101, 98)
        Me.cmdAvisos.TabIndex = 438
        Me.cmdAvisos.TabStop = False
        Me.cmdAvisos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAvisos.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.NumAlumnos)
        Me.Panel3.Controls.Add(Me.FechaFinal)
        Me.Panel3.Controls.Add(Me.FechaInicio)
        Me.Panel3.Controls.Add(Me.IDCurso)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.codCSV)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.lblCurso)
        Me.Panel3.Controls.Add(Me.lblTipoCurso)
        Me.Panel3.Controls.Add(Me.FechaCreacion)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(942, 47)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(205, 256)
        Me.Panel3.TabIndex = 444
        '
        'NumAlumnos
        '
        Me.NumAlumnos.BackColor = System.Drawing.Color.Transparent
        Me.NumAlumnos.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumAlumnos.ForeColor = System.Drawing.Color.White
        Me.NumAlumnos.Location = New System.Drawing.Point(133, 160)
        Me.NumAlumnos.Name = "NumAlumnos"
        Me.NumAlumnos.Size = New System.Drawing.Size(66, 15)
        Me.NumAlumnos.TabIndex = 557
        Me.NumAlumnos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FechaFinal
        '
        Me.FechaFinal.BackColor = System.Drawing.Color.Transparent
        Me.FechaFinal.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaFinal.ForeColor = System.Drawing.Color.White
        Me.FechaFinal.Location = New System.Drawing.Point(116, 135)
        Me.FechaFinal.Name = "FechaFinal"
        Me.FechaFinal.Size = New System.Drawing.Size(83, 15)
        Me.FechaFinal.TabIndex = 556
        Me.FechaFinal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FechaInicio
        '
        Me.FechaInicio.BackColor = System.Drawing.Color.Transparent
        Me.FechaInicio.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaInicio.ForeColor = System.Drawing.Color.White
        Me.FechaInicio.Location = New System.Drawing.Point(116, 111)
        Me.FechaInicio.Name = "FechaInicio"
        Me.FechaInicio.Size = New System.Drawing.Size(83, 15)
        Me.FechaInicio.TabIndex = 555
        Me.FechaInicio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IDCurso
        '
        Me.IDCurso.BackColor = System.Drawing.Color.Transparent
        Me.IDCurso.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IDCurso.ForeColor = System.Drawing.Color.White
        Me.IDCurso.Location = New System.Drawing.Point(116, 90)
        Me.IDCurso.Name = "IDCurso"
        Me.IDCurso.Size = New System.Drawing.Size(83, 15)
        Me.IDCurso.TabIndex = 554
        Me.IDCurso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(5, 92)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(194, 15)
        Me.Label16.TabIndex = 553
        Me.Label16.Text = "ID Curso                                              "
        '
        'codCSV
        '
        Me.codCSV.BackColor = System.Drawing.Color.Transparent
        Me.codCSV.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.codCSV.ForeColor = System.Drawing.Color.SteelBlue
        Me.codCSV.Location = New System.Drawing.Point(5, 45)
        Me.codCSV.Name = "codCSV"
        Me.codCSV.Size = New System.Drawing.Size(193, 22)
        Me.codCSV.TabIndex = 552
        Me.codCSV.Text = "Código CSV"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(4, 137)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(197, 15)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "Fecha Final                                          "
        '
        'lblCurso
        '
        Me.lblCurso.BackColor = System.Drawing.Color.Transparent
        Me.lblCurso.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurso.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblCurso.Location = New System.Drawing.Point(5, 3)
        Me.lblCurso.Name = "lblCurso"
        Me.lblCurso.Size = New System.Drawing.Size(242, 22)
        Me.lblCurso.TabIndex = 533
        Me.lblCurso.Text = "Nombre Curso"
        '
        'lblTipoCurso
        '
        Me.lblTipoCurso.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoCurso.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoCurso.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblTipoCurso.Location = New System.Drawing.Point(5, 23)
        Me.lblTipoCurso.Name = "lblTipoCurso"
        Me.lblTipoCurso.Size = New System.Drawing.Size(242, 22)
        Me.lblTipoCurso.TabIndex = 534
        Me.lblTipoCurso.Text = "Tipo Curso"
        '
        'FechaCreacion
        '
        Me.FechaCreacion.BackColor = System.Drawing.Color.Transparent
        Me.FechaCreacion.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaCreacion.ForeColor = System.Drawing.Color.White
        Me.FechaCreacion.Location = New System.Drawing.Point(116, 67)
        Me.FechaCreacion.Name = "FechaCreacion"
        Me.FechaCreacion.Size = New System.Drawing.Size(83, 15)
        Me.FechaCreacion.TabIndex = 29
        Me.FechaCreacion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(4, 113)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(196, 15)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "Fecha Inicio                                         "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(5, 162)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(195, 15)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "Nº Alumnos admitidos                      "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(5, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(196, 15)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Fecha Creación                                  "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(633, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 517
        Me.Label2.Text = "Estado Curso"
        '
        'EstadoCurso
        '
        Me.EstadoCurso.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EstadoCurso.FormattingEnabled = True
        Me.EstadoCurso.Location = New System.Drawing.Point(737, 58)
        Me.EstadoCurso.Name = "EstadoCurso"
        Me.EstadoCurso.Size = New System.Drawing.Size(190, 24)
        Me.EstadoCurso.TabIndex = 19
        '
        'cmdQuitarPonente
        '
        Me.cmdQuitarPonente.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarPonente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarPonente.FlatAppearance.BorderSize = 0
        Me.cmdQuitarPonente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQuitarPonente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitarPonente.ForeColor = System.Drawing.Color.White
        Me.cmdQuitarPonente.Location = New System.Drawing.Point(890, 627)
        Me.cmdQuitarPonente.Name = "cmdQuitarPonente"
        Me.cmdQuitarPonente.Size = New System.Drawing.Size(36, 22)
        Me.cmdQuitarPonente.TabIndex = 514
        Me.cmdQuitarPonente.TabStop = False
        Me.cmdQuitarPonente.Text = "-"
        Me.cmdQuitarPonente.UseVisualStyleBackColor = False
        '
        'cmdAnadirPonente
        '
        Me.cmdAnadirPonente.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAnadirPonente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAnadirPonente.FlatAppearance.BorderSize = 0
        Me.cmdAnadirPonente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnadirPonente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnadirPonente.ForeColor = System.Drawing.Color.White
        Me.cmdAnadirPonente.Location = New System.Drawing.Point(890, 601)
        Me.cmdAnadirPonente.Name = "cmdAnadirPonente"
        Me.cmdAnadirPonente.Size = New System.Drawing.Size(36, 22)
        Me.cmdAnadirPonente.TabIndex = 513
        Me.cmdAnadirPonente.TabStop = False
        Me.cmdAnadirPonente.Text = "+"
        Me.cmdAnadirPonente.UseVisualStyleBackColor = False
        '
        'cmdFicheros
        '
        Me.cmdFicheros.AccessibleDescription = "uuu"
        Me.cmdFicheros.AccessibleName = "ooo"
        Me.cmdFicheros.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFicheros.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFicheros.FlatAppearance.BorderSize = 0
        Me.cmdFicheros.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFicheros.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdFicheros.ForeColor = System.Drawing.Color.White
        Me.cmdFicheros.Location = New System.Drawing.Point(169, 58)
        Me.cmdFicheros.Name = "cmdFicheros"
        Me.cmdFicheros.Size = New System.Drawing.Size(110, 29)
        Me.cmdFicheros.TabIndex = 503
        Me.cmdFicheros.TabStop = False
        Me.cmdFicheros.Text = "FICHEROS"
        Me.cmdFicheros.UseVisualStyleBackColor = False
        '
        'cmdEconomico
        '
        Me.cmdEconomico.AccessibleDescription = "uuu"
        Me.cmdEconomico.AccessibleName = "ooo"
        Me.cmdEconomico.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEconomico.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEconomico.FlatAppearance.BorderSize = 0
        Me.cmdEconomico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEconomico.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEconomico.ForeColor = System.Drawing.Color.White
        Me.cmdEconomico.Location = New System.Drawing.Point(54, 58)
        Me.cmdEconomico.Name = "cmdEconomico"
        Me.cmdEconomico.Size = New System.Drawing.Size(109, 29)
        Me.cmdEconomico.TabIndex = 502
        Me.cmdEconomico.TabStop = False
        Me.cmdEconomico.Text = "ECONOMICO"
        Me.cmdEconomico.UseVisualStyleBackColor = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(295, 302)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(41, 16)
        Me.Label38.TabIndex = 500
        Me.Label38.Text = "Sesión"
        '
        'SesionVideoconf
        '
        Me.SesionVideoconf.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SesionVideoconf.Location = New System.Drawing.Point(384, 308)
        Me.SesionVideoconf.Name = "SesionVideoconf"
        Me.SesionVideoconf.Size = New System.Drawing.Size(232, 21)
        Me.SesionVideoconf.TabIndex = 16
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(295, 316)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(76, 16)
        Me.Label37.TabIndex = 498
        Me.Label37.Text = "Videoconfer."
        '
        'GridPonentes
        '
        Me.GridPonentes.AllowUserToAddRows = False
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridPonentes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle25
        Me.GridPonentes.BackgroundColor = System.Drawing.Color.White
        Me.GridPonentes.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridPonentes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.GridPonentes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridPonentes.DefaultCellStyle = DataGridViewCellStyle32
        Me.GridPonentes.Location = New System.Drawing.Point(38, 600)
        Me.GridPonentes.Name = "GridPonentes"
        Me.GridPonentes.ReadOnly = True
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridPonentes.RowHeadersDefaultCellStyle = DataGridViewCellStyle33
        Me.GridPonentes.RowHeadersWidth = 20
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridPonentes.RowsDefaultCellStyle = DataGridViewCellStyle34
        Me.GridPonentes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridPonentes.Size = New System.Drawing.Size(848, 106)
        Me.GridPonentes.TabIndex = 496
        Me.GridPonentes.TabStop = False
        '
        'AreaTematica
        '
        Me.AreaTematica.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AreaTematica.FormattingEnabled = True
        Me.AreaTematica.Location = New System.Drawing.Point(384, 118)
        Me.AreaTematica.Name = "AreaTematica"
        Me.AreaTematica.Size = New System.Drawing.Size(232, 24)
        Me.AreaTematica.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(294, 146)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(49, 16)
        Me.Label27.TabIndex = 487
        Me.Label27.Text = "Colegio"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(295, 121)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(87, 16)
        Me.Label26.TabIndex = 486
        Me.Label26.Text = "Area Temática"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(294, 86)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 16)
        Me.Label25.TabIndex = 485
        Me.Label25.Text = "Tipo de"
        '
        'TipoActividad
        '
        Me.TipoActividad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TipoActividad.FormattingEnabled = True
        Me.TipoActividad.Location = New System.Drawing.Point(384, 87)
        Me.TipoActividad.Name = "TipoActividad"
        Me.TipoActividad.Size = New System.Drawing.Size(232, 24)
        Me.TipoActividad.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 16)
        Me.Label6.TabIndex = 466
        Me.Label6.Text = "Nombre del Curso - Resumen"
        '
        'NombreCurso
        '
        Me.NombreCurso.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NombreCurso.Location = New System.Drawing.Point(11, 159)
        Me.NombreCurso.MaxLength = 150
        Me.NombreCurso.Name = "NombreCurso"
        Me.NombreCurso.Size = New System.Drawing.Size(268, 21)
        Me.NombreCurso.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(11, 481)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 113)
        Me.PictureBox1.TabIndex = 524
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources._1
        Me.PictureBox2.Location = New System.Drawing.Point(13, 58)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox2.TabIndex = 525
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources._2
        Me.PictureBox3.Location = New System.Drawing.Point(13, 110)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox3.TabIndex = 526
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources._31
        Me.PictureBox4.Location = New System.Drawing.Point(297, 57)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(35, 39)
        Me.PictureBox4.TabIndex = 527
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = My.Resources.Resources._41
        Me.PictureBox5.Location = New System.Drawing.Point(627, 134)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(35, 39)
        Me.PictureBox5.TabIndex = 528
        Me.PictureBox5.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = My.Resources.Resources._5
        Me.PictureBox6.Location = New System.Drawing.Point(628, 353)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox6.TabIndex = 529
        Me.PictureBox6.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(11, 600)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(35, 110)
        Me.PictureBox7.TabIndex = 530
        Me.PictureBox7.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(470, 57)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(142, 19)
        Me.Label21.TabIndex = 531
        Me.Label21.Text = "Datos Expediente"
        '
        'cmdWeb
        '
        Me.cmdWeb.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdWeb.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdWeb.FlatAppearance.BorderSize = 0
        Me.cmdWeb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWeb.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWeb.ForeColor = System.Drawing.Color.White
        Me.cmdWeb.Location = New System.Drawing.Point(810, 90)
        Me.cmdWeb.Name = "cmdWeb"
        Me.cmdWeb.Size = New System.Drawing.Size(117, 27)
        Me.cmdWeb.TabIndex = 537
        Me.cmdWeb.TabStop = False
        Me.cmdWeb.Text = "Mostrar en web"
        Me.cmdWeb.UseVisualStyleBackColor = False
        '
        'CmdFinObra
        '
        Me.CmdFinObra.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFinObra.Enabled = False
        Me.CmdFinObra.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFinObra.FlatAppearance.BorderSize = 0
        Me.CmdFinObra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdFinObra.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFinObra.ForeColor = System.Drawing.Color.White
        Me.CmdFinObra.Location = New System.Drawing.Point(1046, 506)
        Me.CmdFinObra.Name = "CmdFinObra"
        Me.CmdFinObra.Size = New System.Drawing.Size(101, 98)
        Me.CmdFinObra.TabIndex = 543
        Me.CmdFinObra.TabStop = False
        Me.CmdFinObra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdFinObra.UseVisualStyleBackColor = False
        '
        'cmdHistorico
        '
        Me.cmdHistorico.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdHistorico.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdHistorico.FlatAppearance.BorderSize = 0
        Me.cmdHistorico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHistorico.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHistorico.ForeColor = System.Drawing.Color.White
        Me.cmdHistorico.Location = New System.Drawing.Point(842, 353)
        Me.cmdHistorico.Name = "cmdHistorico"
        Me.cmdHistorico.Size = New System.Drawing.Size(86, 24)
        Me.cmdHistorico.TabIndex = 545
        Me.cmdHistorico.TabStop = False
        Me.cmdHistorico.Text = "Histórico"
        Me.cmdHistorico.UseVisualStyleBackColor = False
        '
        'gridClientes
        '
        Me.gridClientes.AllowUserToAddRows = False
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridClientes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle26
        Me.gridClientes.BackgroundColor = System.Drawing.Color.White
        Me.gridClientes.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridClientes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.gridClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridClientes.DefaultCellStyle = DataGridViewCellStyle28
        Me.gridClientes.Location = New System.Drawing.Point(518, 600)
        Me.gridClientes.Name = "gridClientes"
        Me.gridClientes.ReadOnly = True
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridClientes.RowHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.gridClientes.RowHeadersWidth = 20
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridClientes.RowsDefaultCellStyle = DataGridViewCellStyle30
        Me.gridClientes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridClientes.Size = New System.Drawing.Size(372, 106)
        Me.gridClientes.TabIndex = 551
        Me.gridClientes.TabStop = False
        Me.gridClientes.Visible = False
        '
        'lblUsuario
        '
        Me.lblUsuario.BackColor = System.Drawing.Color.Transparent
        Me.lblUsuario.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblUsuario.Location = New System.Drawing.Point(944, 30)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(203, 22)
        Me.lblUsuario.TabIndex = 555
        Me.lblUsuario.Text = "USUARIO"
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
        Me.CmdSalir.Location = New System.Drawing.Point(1046, 304)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(101, 98)
        Me.CmdSalir.TabIndex = 416
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'CmdAyuda
        '
        Me.CmdAyuda.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdAyuda.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdAyuda.FlatAppearance.BorderSize = 0
        Me.CmdAyuda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAyuda.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAyuda.ForeColor = System.Drawing.Color.White
        Me.CmdAyuda.Image = My.Resources.Resources.ayuda
        Me.CmdAyuda.Location = New System.Drawing.Point(1046, 405)
        Me.CmdAyuda.Name = "CmdAyuda"
        Me.CmdAyuda.Size = New System.Drawing.Size(101, 98)
        Me.CmdAyuda.TabIndex = 418
        Me.CmdAyuda.TabStop = False
        Me.CmdAyuda.Text = "ayuda"
        Me.CmdAyuda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdAyuda.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 188)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(183, 16)
        Me.Label7.TabIndex = 558
        Me.Label7.Text = "Introducción - Breve descripción"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 286)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 16)
        Me.Label9.TabIndex = 559
        Me.Label9.Text = "Objetivos"
        '
        'Descripcion
        '
        Me.Descripcion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Descripcion.Location = New System.Drawing.Point(12, 206)
        Me.Descripcion.Multiline = True
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Descripcion.Size = New System.Drawing.Size(268, 71)
        Me.Descripcion.TabIndex = 561
        '
        'Objetivos
        '
        Me.Objetivos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Objetivos.Location = New System.Drawing.Point(11, 304)
        Me.Objetivos.Multiline = True
        Me.Objetivos.Name = "Objetivos"
        Me.Objetivos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Objetivos.Size = New System.Drawing.Size(268, 71)
        Me.Objetivos.TabIndex = 562
        '
        'Programa
        '
        Me.Programa.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Programa.Location = New System.Drawing.Point(11, 400)
        Me.Programa.Multiline = True
        Me.Programa.Name = "Programa"
        Me.Programa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Programa.Size = New System.Drawing.Size(268, 71)
        Me.Programa.TabIndex = 563
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(15, 381)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 16)
        Me.Label11.TabIndex = 564
        Me.Label11.Text = "Programa"
        '
        'ColegioOrg
        '
        Me.ColegioOrg.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColegioOrg.FormattingEnabled = True
        Me.ColegioOrg.Location = New System.Drawing.Point(384, 149)
        Me.ColegioOrg.Name = "ColegioOrg"
        Me.ColegioOrg.Size = New System.Drawing.Size(232, 24)
        Me.ColegioOrg.TabIndex = 567
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(294, 160)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(76, 16)
        Me.Label13.TabIndex = 568
        Me.Label13.Text = "Organizador"
        '
        'Lugar
        '
        Me.Lugar.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lugar.FormattingEnabled = True
        Me.Lugar.Location = New System.Drawing.Point(384, 180)
        Me.Lugar.Name = "Lugar"
        Me.Lugar.Size = New System.Drawing.Size(232, 24)
        Me.Lugar.TabIndex = 569
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(294, 183)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 16)
        Me.Label18.TabIndex = 570
        Me.Label18.Text = "Lugar"
        '
        'TipoInsc
        '
        Me.TipoInsc.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TipoInsc.FormattingEnabled = True
        Me.TipoInsc.Location = New System.Drawing.Point(384, 212)
        Me.TipoInsc.Name = "TipoInsc"
        Me.TipoInsc.Size = New System.Drawing.Size(232, 24)
        Me.TipoInsc.TabIndex = 571
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(294, 210)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 16)
        Me.Label22.TabIndex = 572
        Me.Label22.Text = "Tipo de"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(294, 223)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(65, 16)
        Me.Label23.TabIndex = 573
        Me.Label23.Text = "Inscripción"
        '
        'Requisitos
        '
        Me.Requisitos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Requisitos.FormattingEnabled = True
        Me.Requisitos.Location = New System.Drawing.Point(384, 244)
        Me.Requisitos.Name = "Requisitos"
        Me.Requisitos.Size = New System.Drawing.Size(232, 24)
        Me.Requisitos.TabIndex = 574
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(294, 247)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(60, 16)
        Me.Label24.TabIndex = 575
        Me.Label24.Text = "Requisitos"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(295, 100)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 16)
        Me.Label10.TabIndex = 565
        Me.Label10.Text = "Actividad"
        '
        'Completo
        '
        Me.Completo.AutoSize = True
        Me.Completo.BackColor = System.Drawing.Color.Transparent
        Me.Completo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Completo.Location = New System.Drawing.Point(636, 95)
        Me.Completo.Name = "Completo"
        Me.Completo.Size = New System.Drawing.Size(81, 20)
        Me.Completo.TabIndex = 581
        Me.Completo.Text = "Completo"
        Me.Completo.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(294, 413)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 16)
        Me.Label12.TabIndex = 584
        Me.Label12.Text = "Nº Alumnos"
        '
        'MaxAlumnos
        '
        Me.MaxAlumnos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxAlumnos.FormattingEnabled = True
        Me.MaxAlumnos.Location = New System.Drawing.Point(376, 415)
        Me.MaxAlumnos.Name = "MaxAlumnos"
        Me.MaxAlumnos.Size = New System.Drawing.Size(77, 24)
        Me.MaxAlumnos.TabIndex = 585
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(541, 426)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 16)
        Me.Label14.TabIndex = 586
        Me.Label14.Text = "Inscritos"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label28.Location = New System.Drawing.Point(805, 137)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(121, 19)
        Me.Label28.TabIndex = 589
        Me.Label28.Text = "Programación"
        '
        'Calendario
        '
        Me.Calendario.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calendario.Location = New System.Drawing.Point(713, 166)
        Me.Calendario.Name = "Calendario"
        Me.Calendario.Size = New System.Drawing.Size(214, 21)
        Me.Calendario.TabIndex = 590
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(629, 162)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(69, 16)
        Me.Label29.TabIndex = 591
        Me.Label29.Text = "Calendario"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(629, 174)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 16)
        Me.Label30.TabIndex = 592
        Me.Label30.Text = "(descripción)"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(629, 204)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(73, 16)
        Me.Label31.TabIndex = 593
        Me.Label31.Text = "Fecha Inicio"
        '
        'fInicio
        '
        Me.fInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.fInicio.Location = New System.Drawing.Point(713, 200)
        Me.fInicio.MinDate = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.fInicio.Name = "fInicio"
        Me.fInicio.Size = New System.Drawing.Size(102, 20)
        Me.fInicio.TabIndex = 594
        Me.fInicio.Value = New Date(2016, 10, 5, 0, 0, 0, 0)
        '
        'fFinal
        '
        Me.fFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.fFinal.Location = New System.Drawing.Point(713, 226)
        Me.fFinal.MinDate = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.fFinal.Name = "fFinal"
        Me.fFinal.Size = New System.Drawing.Size(102, 20)
        Me.fFinal.TabIndex = 595
        Me.fFinal.Value = New Date(2016, 10, 5, 0, 0, 0, 0)
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(629, 230)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(69, 16)
        Me.Label32.TabIndex = 596
        Me.Label32.Text = "Fecha Final"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(629, 248)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 16)
        Me.Label20.TabIndex = 598
        Me.Label20.Text = "Fecha límite"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(3, 2)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(64, 16)
        Me.Label33.TabIndex = 599
        Me.Label33.Text = "inscripción"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(629, 280)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(46, 16)
        Me.Label34.TabIndex = 600
        Me.Label34.Text = "Horario"
        '
        'Duracion
        '
        Me.Duracion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Duracion.FormattingEnabled = True
        Me.Duracion.Location = New System.Drawing.Point(692, 314)
        Me.Duracion.Name = "Duracion"
        Me.Duracion.Size = New System.Drawing.Size(77, 24)
        Me.Duracion.TabIndex = 601
        '
        'Asistencia
        '
        Me.Asistencia.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Asistencia.FormattingEnabled = True
        Me.Asistencia.Location = New System.Drawing.Point(850, 314)
        Me.Asistencia.Name = "Asistencia"
        Me.Asistencia.Size = New System.Drawing.Size(77, 24)
        Me.Asistencia.TabIndex = 602
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(629, 312)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(57, 16)
        Me.Label35.TabIndex = 603
        Me.Label35.Text = "Duración"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(629, 324)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(45, 16)
        Me.Label36.TabIndex = 604
        Me.Label36.Text = "(horas)"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(784, 312)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 16)
        Me.Label39.TabIndex = 605
        Me.Label39.Text = "Asistencia"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(784, 324)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(48, 16)
        Me.Label40.TabIndex = 606
        Me.Label40.Text = "Mínima"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(629, 292)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 16)
        Me.Label1.TabIndex = 607
        Me.Label1.Text = "Frecuencia"
        '
        'lblmensajes
        '
        Me.lblmensajes.AutoSize = True
        Me.lblmensajes.BackColor = System.Drawing.Color.SteelBlue
        Me.lblmensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmensajes.ForeColor = System.Drawing.Color.White
        Me.lblmensajes.Location = New System.Drawing.Point(381, 30)
        Me.lblmensajes.Name = "lblmensajes"
        Me.lblmensajes.Size = New System.Drawing.Size(69, 16)
        Me.lblmensajes.TabIndex = 608
        Me.lblmensajes.Text = "Mensajes"
        Me.lblmensajes.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(629, 260)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(64, 16)
        Me.Label41.TabIndex = 609
        Me.Label41.Text = "inscripción"
        '
        'Inscritos
        '
        Me.Inscritos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Inscritos.Location = New System.Drawing.Point(527, 445)
        Me.Inscritos.Name = "Inscritos"
        Me.Inscritos.Size = New System.Drawing.Size(77, 21)
        Me.Inscritos.TabIndex = 610
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(381, 338)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 16)
        Me.Label4.TabIndex = 611
        Me.Label4.Text = "Precio Colegiados"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(381, 365)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 16)
        Me.Label5.TabIndex = 612
        Me.Label5.Text = "Precio No Colegiados"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(381, 392)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 613
        Me.Label8.Text = "Precio Otros"
        '
        'PrecioOtros
        '
        Me.PrecioOtros.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrecioOtros.Location = New System.Drawing.Point(510, 389)
        Me.PrecioOtros.Name = "PrecioOtros"
        Me.PrecioOtros.Size = New System.Drawing.Size(106, 21)
        Me.PrecioOtros.TabIndex = 616
        '
        'PrecioNoCol
        '
        Me.PrecioNoCol.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrecioNoCol.Location = New System.Drawing.Point(510, 362)
        Me.PrecioNoCol.Name = "PrecioNoCol"
        Me.PrecioNoCol.Size = New System.Drawing.Size(106, 21)
        Me.PrecioNoCol.TabIndex = 617
        '
        'PrecioCol
        '
        Me.PrecioCol.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrecioCol.Location = New System.Drawing.Point(510, 335)
        Me.PrecioCol.Name = "PrecioCol"
        Me.PrecioCol.Size = New System.Drawing.Size(106, 21)
        Me.PrecioCol.TabIndex = 618
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(295, 279)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(70, 16)
        Me.Label42.TabIndex = 619
        Me.Label42.Text = "Modalidad"
        '
        'Modalidad
        '
        Me.Modalidad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Modalidad.FormattingEnabled = True
        Me.Modalidad.Location = New System.Drawing.Point(384, 276)
        Me.Modalidad.Name = "Modalidad"
        Me.Modalidad.Size = New System.Drawing.Size(232, 24)
        Me.Modalidad.TabIndex = 620
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(295, 444)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(67, 16)
        Me.Label43.TabIndex = 621
        Me.Label43.Text = "Nº Alumnos"
        '
        'MinAlumnos
        '
        Me.MinAlumnos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinAlumnos.FormattingEnabled = True
        Me.MinAlumnos.Location = New System.Drawing.Point(376, 445)
        Me.MinAlumnos.Name = "MinAlumnos"
        Me.MinAlumnos.Size = New System.Drawing.Size(77, 24)
        Me.MinAlumnos.TabIndex = 622
        '
        'calificacion
        '
        DataGridViewCellStyle2.Format = "N1"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.calificacion.DefaultCellStyle = DataGridViewCellStyle2
        Me.calificacion.HeaderText = "Calificación"
        Me.calificacion.Name = "calificacion"
        '
        'diploma
        '
        Me.diploma.HeaderText = "Diploma"
        Me.diploma.Name = "diploma"
        '
        'certificado
        '
        Me.certificado.HeaderText = "Certificado"
        Me.certificado.Name = "certificado"
        '
        'asistenciaMin
        '
        Me.asistenciaMin.HeaderText = "Asistencia Mínima"
        Me.asistenciaMin.Name = "asistenciaMin"
        '
        'pagado
        '
        Me.pagado.HeaderText = "Pagado"
        Me.pagado.Name = "pagado"
        '
        'formaPago
        '
        Me.formaPago.HeaderText = "Forma Pago"
        Me.formaPago.Name = "formaPago"
        '
        'admitido
        '
        Me.admitido.HeaderText = "Admitido"
        Me.admitido.Name = "admitido"
        '
        'fecha
        '
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.fecha.DefaultCellStyle = DataGridViewCellStyle3
        Me.fecha.HeaderText = "Fecha Inscrip"
        Me.fecha.Name = "fecha"
        Me.fecha.ReadOnly = True
        '
        'ccolegiado
        '
        Me.ccolegiado.HeaderText = "Colegiado"
        Me.ccolegiado.Name = "ccolegiado"
        Me.ccolegiado.ReadOnly = True
        '
        'dni
        '
        Me.dni.HeaderText = "DNI"
        Me.dni.Name = "dni"
        Me.dni.ReadOnly = True
        '
        'nombre
        '
        Me.nombre.HeaderText = "Nombre"
        Me.nombre.Name = "nombre"
        Me.nombre.ReadOnly = True
        '
        'codcurso
        '
        Me.codcurso.HeaderText = "codcurso"
        Me.codcurso.Name = "codcurso"
        Me.codcurso.ReadOnly = True
        Me.codcurso.Visible = False
        '
        'idcolegiado
        '
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.idcolegiado.DefaultCellStyle = DataGridViewCellStyle4
        Me.idcolegiado.HeaderText = "idcolegiado"
        Me.idcolegiado.Name = "idcolegiado"
        Me.idcolegiado.Visible = False
        '
        'idcliente
        '
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.idcliente.DefaultCellStyle = DataGridViewCellStyle5
        Me.idcliente.HeaderText = "idcliente"
        Me.idcliente.Name = "idcliente"
        Me.idcliente.ReadOnly = True
        Me.idcliente.Visible = False
        '
        'GridAlumnos
        '
        Me.GridAlumnos.AllowUserToAddRows = False
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridAlumnos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.GridAlumnos.BackgroundColor = System.Drawing.Color.White
        Me.GridAlumnos.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridAlumnos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.GridAlumnos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridAlumnos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idcliente, Me.idcolegiado, Me.codcurso, Me.nombre, Me.dni, Me.ccolegiado, Me.fecha, Me.admitido, Me.formaPago, Me.pagado, Me.asistenciaMin, Me.certificado, Me.diploma, Me.calificacion})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridAlumnos.DefaultCellStyle = DataGridViewCellStyle1
        Me.GridAlumnos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.GridAlumnos.Location = New System.Drawing.Point(38, 482)
        Me.GridAlumnos.Name = "GridAlumnos"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridAlumnos.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.GridAlumnos.RowHeadersWidth = 20
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridAlumnos.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.GridAlumnos.Size = New System.Drawing.Size(888, 107)
        Me.GridAlumnos.TabIndex = 515
        Me.GridAlumnos.TabStop = False
        '
        'GridHistorico
        '
        Me.GridHistorico.AllowUserToAddRows = False
        Me.GridHistorico.AllowUserToDeleteRows = False
        Me.GridHistorico.BackgroundColor = System.Drawing.Color.White
        Me.GridHistorico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridHistorico.ColumnHeadersVisible = False
        Me.GridHistorico.Location = New System.Drawing.Point(632, 379)
        Me.GridHistorico.Name = "GridHistorico"
        Me.GridHistorico.RowHeadersVisible = False
        Me.GridHistorico.Size = New System.Drawing.Size(296, 90)
        Me.GridHistorico.TabIndex = 623
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(294, 425)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(51, 16)
        Me.Label44.TabIndex = 624
        Me.Label44.Text = "máximo"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(295, 456)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(46, 16)
        Me.Label45.TabIndex = 625
        Me.Label45.Text = "mínimo"
        '
        'fFormacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1276, 722)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.GridHistorico)
        Me.Controls.Add(Me.MinAlumnos)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Modalidad)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.PrecioCol)
        Me.Controls.Add(Me.PrecioNoCol)
        Me.Controls.Add(Me.PrecioOtros)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Inscritos)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.lblmensajes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Asistencia)
        Me.Controls.Add(Me.Duracion)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Horario)
        Me.Controls.Add(Me.fLimite)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.fFinal)
        Me.Controls.Add(Me.fInicio)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Calendario)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.MaxAlumnos)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Completo)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Requisitos)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TipoInsc)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Lugar)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.ColegioOrg)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Programa)
        Me.Controls.Add(Me.Objetivos)
        Me.Controls.Add(Me.Descripcion)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmdHistorico)
        Me.Controls.Add(Me.CmdFinObra)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdWeb)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.EstadoCurso)
        Me.Controls.Add(Me.GridAlumnos)
        Me.Controls.Add(Me.cmdQuitarPonente)
        Me.Controls.Add(Me.cmdAnadirPonente)
        Me.Controls.Add(Me.cmdFicheros)
        Me.Controls.Add(Me.cmdEconomico)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.SesionVideoconf)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.GridPonentes)
        Me.Controls.Add(Me.AreaTematica)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TipoActividad)
        Me.Controls.Add(Me.NombreCurso)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.cmdAvisos)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.cmdDuplicar)
        Me.Controls.Add(Me.CmdActualizar)
        Me.Controls.Add(Me.CmdAyuda)
        Me.Controls.Add(Me.CmdGuardar)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.gridClientes)
        Me.Controls.Add(Me.lblUsuario)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fFormacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FORMACION"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.GridPonentes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridClientes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridAlumnos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridHistorico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Public Class frm_registros_generales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_registros_generales))
        Me.btn_imprimir = New System.Windows.Forms.Label
        Me.cmdImprimir = New System.Windows.Forms.Label
        Me.lbl8 = New System.Windows.Forms.Label
        Me.TB_NContrato2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TB_NContrato1 = New System.Windows.Forms.TextBox
        Me.TB_Fecha = New System.Windows.Forms.TextBox
        Me.L_NTipo = New System.Windows.Forms.Label
        Me.L_FTipo = New System.Windows.Forms.Label
        Me.txt_datos2 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbo_datos = New System.Windows.Forms.ComboBox
        Me.shp_fondo = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.CB_Departamento = New System.Windows.Forms.ComboBox
        Me.txtDatos3 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Busqueda = New System.Windows.Forms.Panel
        Me.TB_Otros = New System.Windows.Forms.TextBox
        Me.Borrar = New System.Windows.Forms.Button
        Me.Otros = New System.Windows.Forms.ComboBox
        Me.buscar = New System.Windows.Forms.Button
        Me.G_Busqueda = New System.Windows.Forms.DataGridView
        Me.NRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Docu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OrigenDestino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Concepto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NExpediente = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NColegiado = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CCliente = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Departamento = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ruta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ccodigoCSV = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Documentacion = New System.Windows.Forms.ComboBox
        Me.Hasta = New System.Windows.Forms.DateTimePicker
        Me.Desde = New System.Windows.Forms.DateTimePicker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TB_Numero = New System.Windows.Forms.Label
        Me.TB_NomCli = New System.Windows.Forms.Label
        Me.TB_NombreCol = New System.Windows.Forms.Label
        Me.lblcsv = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.L_Tipo = New System.Windows.Forms.Label
        Me.B_limpiar = New System.Windows.Forms.Button
        Me.B_ExAbrir = New System.Windows.Forms.Button
        Me.btn_guardar = New System.Windows.Forms.Button
        Me.TB_Fichero = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TB_ccliente = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TB_Ccolegiadooficial = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TB_CColegiado = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.B_Modificar = New System.Windows.Forms.Button
        Me.shp_fondo.SuspendLayout()
        Me.Busqueda.SuspendLayout()
        CType(Me.G_Busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_imprimir
        '
        Me.btn_imprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_imprimir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_imprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_imprimir.ForeColor = System.Drawing.Color.White
        Me.btn_imprimir.Image = CType(resources.GetObject("btn_imprimir.Image"), System.Drawing.Image)
        Me.btn_imprimir.Location = New System.Drawing.Point(115, 8)
        Me.btn_imprimir.Name = "btn_imprimir"
        Me.btn_imprimir.Size = New System.Drawing.Size(49, 49)
        Me.btn_imprimir.TabIndex = 459
        Me.btn_imprimir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimir.ForeColor = System.Drawing.Color.White
        Me.cmdImprimir.Image = CType(resources.GetObject("cmdImprimir.Image"), System.Drawing.Image)
        Me.cmdImprimir.Location = New System.Drawing.Point(693, 3)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(49, 49)
        Me.cmdImprimir.TabIndex = 458
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl8
        '
        Me.lbl8.AutoSize = True
        Me.lbl8.BackColor = System.Drawing.Color.Transparent
        Me.lbl8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Location = New System.Drawing.Point(246, 102)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(90, 16)
        Me.lbl8.TabIndex = 443
        Me.lbl8.Text = "Nº de Contrato"
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_NContrato2
        '
        Me.TB_NContrato2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NContrato2.Location = New System.Drawing.Point(430, 97)
        Me.TB_NContrato2.MaxLength = 5
        Me.TB_NContrato2.Name = "TB_NContrato2"
        Me.TB_NContrato2.Size = New System.Drawing.Size(55, 21)
        Me.TB_NContrato2.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(417, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 16)
        Me.Label5.TabIndex = 431
        Me.Label5.Text = "/"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(346, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 16)
        Me.Label4.TabIndex = 430
        Me.Label4.Text = "C-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 434
        Me.Label6.Text = "Documento"
        '
        'TB_NContrato1
        '
        Me.TB_NContrato1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NContrato1.Location = New System.Drawing.Point(367, 97)
        Me.TB_NContrato1.MaxLength = 4
        Me.TB_NContrato1.Name = "TB_NContrato1"
        Me.TB_NContrato1.Size = New System.Drawing.Size(49, 21)
        Me.TB_NContrato1.TabIndex = 6
        '
        'TB_Fecha
        '
        Me.TB_Fecha.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TB_Fecha.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Fecha.Location = New System.Drawing.Point(101, 121)
        Me.TB_Fecha.Name = "TB_Fecha"
        Me.TB_Fecha.Size = New System.Drawing.Size(136, 21)
        Me.TB_Fecha.TabIndex = 425
        '
        'L_NTipo
        '
        Me.L_NTipo.AutoSize = True
        Me.L_NTipo.BackColor = System.Drawing.Color.Transparent
        Me.L_NTipo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_NTipo.Location = New System.Drawing.Point(6, 98)
        Me.L_NTipo.Name = "L_NTipo"
        Me.L_NTipo.Size = New System.Drawing.Size(60, 16)
        Me.L_NTipo.TabIndex = 426
        Me.L_NTipo.Text = "Nº Salida:"
        '
        'L_FTipo
        '
        Me.L_FTipo.AutoSize = True
        Me.L_FTipo.BackColor = System.Drawing.Color.Transparent
        Me.L_FTipo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_FTipo.Location = New System.Drawing.Point(6, 125)
        Me.L_FTipo.Name = "L_FTipo"
        Me.L_FTipo.Size = New System.Drawing.Size(82, 16)
        Me.L_FTipo.TabIndex = 425
        Me.L_FTipo.Text = "Fecha Salida:"
        '
        'txt_datos2
        '
        Me.txt_datos2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_datos2.Location = New System.Drawing.Point(6, 72)
        Me.txt_datos2.Multiline = True
        Me.txt_datos2.Name = "txt_datos2"
        Me.txt_datos2.Size = New System.Drawing.Size(728, 97)
        Me.txt_datos2.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 436
        Me.Label7.Text = "Concepto"
        '
        'cbo_datos
        '
        Me.cbo_datos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_datos.FormattingEnabled = True
        Me.cbo_datos.Location = New System.Drawing.Point(6, 26)
        Me.cbo_datos.Name = "cbo_datos"
        Me.cbo_datos.Size = New System.Drawing.Size(225, 24)
        Me.cbo_datos.TabIndex = 0
        '
        'shp_fondo
        '
        Me.shp_fondo.BackColor = System.Drawing.Color.White
        Me.shp_fondo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.shp_fondo.Controls.Add(Me.Label15)
        Me.shp_fondo.Controls.Add(Me.CB_Departamento)
        Me.shp_fondo.Controls.Add(Me.txtDatos3)
        Me.shp_fondo.Controls.Add(Me.Label8)
        Me.shp_fondo.Controls.Add(Me.txt_datos2)
        Me.shp_fondo.Controls.Add(Me.Label7)
        Me.shp_fondo.Controls.Add(Me.cbo_datos)
        Me.shp_fondo.Controls.Add(Me.Label6)
        Me.shp_fondo.Controls.Add(Me.Label11)
        Me.shp_fondo.Controls.Add(Me.Label10)
        Me.shp_fondo.Location = New System.Drawing.Point(6, 165)
        Me.shp_fondo.Name = "shp_fondo"
        Me.shp_fondo.Size = New System.Drawing.Size(739, 184)
        Me.shp_fondo.TabIndex = 465
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(239, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 16)
        Me.Label15.TabIndex = 451
        Me.Label15.Text = "Departamento"
        '
        'CB_Departamento
        '
        Me.CB_Departamento.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_Departamento.FormattingEnabled = True
        Me.CB_Departamento.Location = New System.Drawing.Point(239, 26)
        Me.CB_Departamento.Name = "CB_Departamento"
        Me.CB_Departamento.Size = New System.Drawing.Size(194, 24)
        Me.CB_Departamento.TabIndex = 1
        '
        'txtDatos3
        '
        Me.txtDatos3.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.txtDatos3.Location = New System.Drawing.Point(440, 29)
        Me.txtDatos3.MaxLength = 100
        Me.txtDatos3.Name = "txtDatos3"
        Me.txtDatos3.Size = New System.Drawing.Size(294, 21)
        Me.txtDatos3.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(439, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 16)
        Me.Label8.TabIndex = 439
        Me.Label8.Text = "Origen"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label11.Location = New System.Drawing.Point(76, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 22)
        Me.Label11.TabIndex = 449
        Me.Label11.Text = "*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label10.Location = New System.Drawing.Point(76, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 22)
        Me.Label10.TabIndex = 448
        Me.Label10.Text = "*"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 442
        Me.Label9.Text = "Busqueda"
        '
        'Busqueda
        '
        Me.Busqueda.BackColor = System.Drawing.Color.White
        Me.Busqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Busqueda.Controls.Add(Me.TB_Otros)
        Me.Busqueda.Controls.Add(Me.cmdImprimir)
        Me.Busqueda.Controls.Add(Me.Borrar)
        Me.Busqueda.Controls.Add(Me.Label9)
        Me.Busqueda.Controls.Add(Me.Otros)
        Me.Busqueda.Controls.Add(Me.buscar)
        Me.Busqueda.Controls.Add(Me.G_Busqueda)
        Me.Busqueda.Controls.Add(Me.Documentacion)
        Me.Busqueda.Controls.Add(Me.Hasta)
        Me.Busqueda.Controls.Add(Me.Desde)
        Me.Busqueda.Location = New System.Drawing.Point(9, 377)
        Me.Busqueda.Name = "Busqueda"
        Me.Busqueda.Size = New System.Drawing.Size(753, 349)
        Me.Busqueda.TabIndex = 441
        '
        'TB_Otros
        '
        Me.TB_Otros.Location = New System.Drawing.Point(407, 25)
        Me.TB_Otros.Name = "TB_Otros"
        Me.TB_Otros.Size = New System.Drawing.Size(121, 20)
        Me.TB_Otros.TabIndex = 439
        '
        'Borrar
        '
        Me.Borrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Borrar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Borrar.FlatAppearance.BorderSize = 0
        Me.Borrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Borrar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Borrar.ForeColor = System.Drawing.Color.White
        Me.Borrar.Image = CType(resources.GetObject("Borrar.Image"), System.Drawing.Image)
        Me.Borrar.Location = New System.Drawing.Point(637, 3)
        Me.Borrar.Name = "Borrar"
        Me.Borrar.Size = New System.Drawing.Size(49, 49)
        Me.Borrar.TabIndex = 475
        Me.Borrar.TabStop = False
        Me.Borrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Borrar.UseVisualStyleBackColor = False
        '
        'Otros
        '
        Me.Otros.FormattingEnabled = True
        Me.Otros.Location = New System.Drawing.Point(277, 25)
        Me.Otros.Name = "Otros"
        Me.Otros.Size = New System.Drawing.Size(121, 21)
        Me.Otros.TabIndex = 438
        '
        'buscar
        '
        Me.buscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.buscar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.buscar.FlatAppearance.BorderSize = 0
        Me.buscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buscar.ForeColor = System.Drawing.Color.White
        Me.buscar.Image = CType(resources.GetObject("buscar.Image"), System.Drawing.Image)
        Me.buscar.Location = New System.Drawing.Point(581, 3)
        Me.buscar.Name = "buscar"
        Me.buscar.Size = New System.Drawing.Size(49, 49)
        Me.buscar.TabIndex = 474
        Me.buscar.TabStop = False
        Me.buscar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.buscar.UseVisualStyleBackColor = False
        '
        'G_Busqueda
        '
        Me.G_Busqueda.AllowUserToAddRows = False
        Me.G_Busqueda.AllowUserToDeleteRows = False
        Me.G_Busqueda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.G_Busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_Busqueda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NRegistro, Me.Fecha, Me.Docu, Me.OrigenDestino, Me.Concepto, Me.NExpediente, Me.NColegiado, Me.CCliente, Me.Departamento, Me.Ruta, Me.ccodigoCSV})
        Me.G_Busqueda.Location = New System.Drawing.Point(6, 58)
        Me.G_Busqueda.Name = "G_Busqueda"
        Me.G_Busqueda.ReadOnly = True
        Me.G_Busqueda.RowHeadersWidth = 15
        Me.G_Busqueda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.G_Busqueda.Size = New System.Drawing.Size(737, 286)
        Me.G_Busqueda.TabIndex = 3
        '
        'NRegistro
        '
        Me.NRegistro.HeaderText = "Nº Registro"
        Me.NRegistro.Name = "NRegistro"
        Me.NRegistro.ReadOnly = True
        Me.NRegistro.Width = 90
        '
        'Fecha
        '
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.Name = "Fecha"
        Me.Fecha.ReadOnly = True
        Me.Fecha.Width = 115
        '
        'Docu
        '
        Me.Docu.HeaderText = "Documentacion"
        Me.Docu.Name = "Docu"
        Me.Docu.ReadOnly = True
        Me.Docu.Width = 150
        '
        'OrigenDestino
        '
        Me.OrigenDestino.HeaderText = "Origen/Destino"
        Me.OrigenDestino.Name = "OrigenDestino"
        Me.OrigenDestino.ReadOnly = True
        Me.OrigenDestino.Width = 150
        '
        'Concepto
        '
        Me.Concepto.HeaderText = "Concepto"
        Me.Concepto.Name = "Concepto"
        Me.Concepto.ReadOnly = True
        Me.Concepto.Width = 200
        '
        'NExpediente
        '
        Me.NExpediente.HeaderText = "Nº Expediente"
        Me.NExpediente.Name = "NExpediente"
        Me.NExpediente.ReadOnly = True
        '
        'NColegiado
        '
        Me.NColegiado.HeaderText = "Nº Colegiado"
        Me.NColegiado.Name = "NColegiado"
        Me.NColegiado.ReadOnly = True
        Me.NColegiado.Width = 55
        '
        'CCliente
        '
        Me.CCliente.HeaderText = "Nº Cliente"
        Me.CCliente.Name = "CCliente"
        Me.CCliente.ReadOnly = True
        Me.CCliente.Width = 50
        '
        'Departamento
        '
        Me.Departamento.HeaderText = "Departamento"
        Me.Departamento.Name = "Departamento"
        Me.Departamento.ReadOnly = True
        '
        'Ruta
        '
        Me.Ruta.HeaderText = "Ruta"
        Me.Ruta.Name = "Ruta"
        Me.Ruta.ReadOnly = True
        Me.Ruta.Width = 200
        '
        'ccodigoCSV
        '
        Me.ccodigoCSV.HeaderText = "Código CSV"
        Me.ccodigoCSV.Name = "ccodigoCSV"
        Me.ccodigoCSV.ReadOnly = True
        Me.ccodigoCSV.Width = 120
        '
        'Documentacion
        '
        Me.Documentacion.FormattingEnabled = True
        Me.Documentacion.Location = New System.Drawing.Point(183, 24)
        Me.Documentacion.Name = "Documentacion"
        Me.Documentacion.Size = New System.Drawing.Size(88, 21)
        Me.Documentacion.TabIndex = 437
        '
        'Hasta
        '
        Me.Hasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Hasta.Location = New System.Drawing.Point(93, 25)
        Me.Hasta.Name = "Hasta"
        Me.Hasta.Size = New System.Drawing.Size(84, 20)
        Me.Hasta.TabIndex = 436
        '
        'Desde
        '
        Me.Desde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Desde.Location = New System.Drawing.Point(5, 25)
        Me.Desde.Name = "Desde"
        Me.Desde.Size = New System.Drawing.Size(82, 20)
        Me.Desde.TabIndex = 435
        Me.Desde.Value = New Date(1970, 1, 1, 0, 0, 0, 0)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.Controls.Add(Me.B_Modificar)
        Me.Panel1.Controls.Add(Me.TB_Numero)
        Me.Panel1.Controls.Add(Me.TB_NomCli)
        Me.Panel1.Controls.Add(Me.TB_NombreCol)
        Me.Panel1.Controls.Add(Me.lblcsv)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.L_Tipo)
        Me.Panel1.Controls.Add(Me.B_limpiar)
        Me.Panel1.Controls.Add(Me.shp_fondo)
        Me.Panel1.Controls.Add(Me.B_ExAbrir)
        Me.Panel1.Controls.Add(Me.btn_imprimir)
        Me.Panel1.Controls.Add(Me.btn_guardar)
        Me.Panel1.Controls.Add(Me.TB_Fichero)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.TB_ccliente)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TB_Ccolegiadooficial)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lbl8)
        Me.Panel1.Controls.Add(Me.TB_NContrato2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TB_NContrato1)
        Me.Panel1.Controls.Add(Me.TB_Fecha)
        Me.Panel1.Controls.Add(Me.L_NTipo)
        Me.Panel1.Controls.Add(Me.L_FTipo)
        Me.Panel1.Controls.Add(Me.TB_CColegiado)
        Me.Panel1.Location = New System.Drawing.Point(9, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(753, 357)
        Me.Panel1.TabIndex = 461
        '
        'TB_Numero
        '
        Me.TB_Numero.BackColor = System.Drawing.Color.Transparent
        Me.TB_Numero.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Numero.ForeColor = System.Drawing.Color.Black
        Me.TB_Numero.Location = New System.Drawing.Point(106, 92)
        Me.TB_Numero.Name = "TB_Numero"
        Me.TB_Numero.Size = New System.Drawing.Size(134, 26)
        Me.TB_Numero.TabIndex = 482
        Me.TB_Numero.Text = "RE-0000/00000"
        '
        'TB_NomCli
        '
        Me.TB_NomCli.BackColor = System.Drawing.Color.Transparent
        Me.TB_NomCli.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NomCli.Location = New System.Drawing.Point(538, 51)
        Me.TB_NomCli.Name = "TB_NomCli"
        Me.TB_NomCli.Size = New System.Drawing.Size(207, 41)
        Me.TB_NomCli.TabIndex = 481
        Me.TB_NomCli.Text = "Nombre Cliente"
        '
        'TB_NombreCol
        '
        Me.TB_NombreCol.BackColor = System.Drawing.Color.Transparent
        Me.TB_NombreCol.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NombreCol.Location = New System.Drawing.Point(241, 52)
        Me.TB_NombreCol.Name = "TB_NombreCol"
        Me.TB_NombreCol.Size = New System.Drawing.Size(220, 40)
        Me.TB_NombreCol.TabIndex = 480
        Me.TB_NombreCol.Text = "Nombre Colegiado"
        '
        'lblcsv
        '
        Me.lblcsv.AutoSize = True
        Me.lblcsv.BackColor = System.Drawing.Color.Transparent
        Me.lblcsv.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcsv.Location = New System.Drawing.Point(106, 146)
        Me.lblcsv.Name = "lblcsv"
        Me.lblcsv.Size = New System.Drawing.Size(12, 16)
        Me.lblcsv.TabIndex = 479
        Me.lblcsv.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 16)
        Me.Label2.TabIndex = 478
        Me.Label2.Text = "CSV: "
        '
        'L_Tipo
        '
        Me.L_Tipo.AutoSize = True
        Me.L_Tipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_Tipo.ForeColor = System.Drawing.Color.White
        Me.L_Tipo.Location = New System.Drawing.Point(3, 67)
        Me.L_Tipo.Name = "L_Tipo"
        Me.L_Tipo.Size = New System.Drawing.Size(83, 25)
        Me.L_Tipo.TabIndex = 477
        Me.L_Tipo.Text = "NUEVO"
        '
        'B_limpiar
        '
        Me.B_limpiar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.B_limpiar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.B_limpiar.FlatAppearance.BorderSize = 0
        Me.B_limpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_limpiar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_limpiar.ForeColor = System.Drawing.Color.White
        Me.B_limpiar.Image = CType(resources.GetObject("B_limpiar.Image"), System.Drawing.Image)
        Me.B_limpiar.Location = New System.Drawing.Point(5, 8)
        Me.B_limpiar.Name = "B_limpiar"
        Me.B_limpiar.Size = New System.Drawing.Size(49, 49)
        Me.B_limpiar.TabIndex = 476
        Me.B_limpiar.TabStop = False
        Me.B_limpiar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_limpiar.UseVisualStyleBackColor = False
        '
        'B_ExAbrir
        '
        Me.B_ExAbrir.Location = New System.Drawing.Point(667, 130)
        Me.B_ExAbrir.Name = "B_ExAbrir"
        Me.B_ExAbrir.Size = New System.Drawing.Size(75, 21)
        Me.B_ExAbrir.TabIndex = 460
        Me.B_ExAbrir.Text = "Examinar..."
        Me.B_ExAbrir.UseVisualStyleBackColor = True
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
        Me.btn_guardar.Location = New System.Drawing.Point(60, 8)
        Me.btn_guardar.Name = "btn_guardar"
        Me.btn_guardar.Size = New System.Drawing.Size(49, 49)
        Me.btn_guardar.TabIndex = 471
        Me.btn_guardar.TabStop = False
        Me.btn_guardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_guardar.UseVisualStyleBackColor = False
        '
        'TB_Fichero
        '
        Me.TB_Fichero.Font = New System.Drawing.Font("Century Gothic", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Fichero.Location = New System.Drawing.Point(288, 130)
        Me.TB_Fichero.Name = "TB_Fichero"
        Me.TB_Fichero.Size = New System.Drawing.Size(373, 19)
        Me.TB_Fichero.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(245, 133)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 16)
        Me.Label14.TabIndex = 458
        Me.Label14.Text = "Fichero"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(484, 52)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 16)
        Me.Label13.TabIndex = 457
        Me.Label13.Text = "Nombre:"
        '
        'TB_ccliente
        '
        Me.TB_ccliente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_ccliente.Location = New System.Drawing.Point(582, 21)
        Me.TB_ccliente.Name = "TB_ccliente"
        Me.TB_ccliente.Size = New System.Drawing.Size(58, 21)
        Me.TB_ccliente.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(484, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 16)
        Me.Label1.TabIndex = 454
        Me.Label1.Text = "Codigo Cliente"
        '
        'TB_Ccolegiadooficial
        '
        Me.TB_Ccolegiadooficial.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Ccolegiadooficial.Location = New System.Drawing.Point(263, 18)
        Me.TB_Ccolegiadooficial.Name = "TB_Ccolegiadooficial"
        Me.TB_Ccolegiadooficial.Size = New System.Drawing.Size(104, 21)
        Me.TB_Ccolegiadooficial.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label12.Location = New System.Drawing.Point(181, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 16)
        Me.Label12.TabIndex = 450
        Me.Label12.Text = "Nombre:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(181, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 446
        Me.Label3.Text = "Cod Oficial:"
        '
        'TB_CColegiado
        '
        Me.TB_CColegiado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_CColegiado.Enabled = False
        Me.TB_CColegiado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_CColegiado.Location = New System.Drawing.Point(184, 4)
        Me.TB_CColegiado.Name = "TB_CColegiado"
        Me.TB_CColegiado.Size = New System.Drawing.Size(83, 21)
        Me.TB_CColegiado.TabIndex = 456
        Me.TB_CColegiado.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = Global.syveZo.My.Resources.Resources.fondopanelH1
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.Busqueda)
        Me.Panel2.Location = New System.Drawing.Point(6, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(771, 738)
        Me.Panel2.TabIndex = 466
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
        Me.Button2.Location = New System.Drawing.Point(782, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 473
        Me.Button2.TabStop = False
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = Global.syveZo.My.Resources.Resources.ayuda
        Me.Button1.Location = New System.Drawing.Point(783, 116)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 474
        Me.Button1.TabStop = False
        Me.Button1.Text = "ayuda"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'B_Modificar
        '
        Me.B_Modificar.Location = New System.Drawing.Point(666, 99)
        Me.B_Modificar.Name = "B_Modificar"
        Me.B_Modificar.Size = New System.Drawing.Size(75, 21)
        Me.B_Modificar.TabIndex = 483
        Me.B_Modificar.Text = "Modificar..."
        Me.B_Modificar.UseVisualStyleBackColor = True
        Me.B_Modificar.Visible = False
        '
        'frm_registros_generales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(890, 750)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_registros_generales"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REGISTRO DE ENTRADAS"
        Me.shp_fondo.ResumeLayout(False)
        Me.shp_fondo.PerformLayout()
        Me.Busqueda.ResumeLayout(False)
        Me.Busqueda.PerformLayout()
        CType(Me.G_Busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dorteno
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dorteno))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmdEliminar = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.GridDorteno = New System.Windows.Forms.DataGridView()
        Me.txtColegioVisado = New System.Windows.Forms.TextBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.txtDataFitxer = New System.Windows.Forms.TextBox()
        Me.txtFechaFinalObra = New System.Windows.Forms.TextBox()
        Me.txtFO_Porcentaje = New System.Windows.Forms.TextBox()
        Me.cmbDemarcacionVisado = New System.Windows.Forms.ComboBox()
        Me.cmbTipoGestion = New System.Windows.Forms.ComboBox()
        Me.cmbTipoCertificado = New System.Windows.Forms.ComboBox()
        Me.txtFechaSiniestro = New System.Windows.Forms.TextBox()
        Me.txtFR_Porcentaje = New System.Windows.Forms.TextBox()
        Me.txtFecha_Renuncia = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LblMensajes = New System.Windows.Forms.Label()
        Me.cmdNuevo = New System.Windows.Forms.Label()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.ZUR_CLAVE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fichero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoGestion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumColegiado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colegiado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Participacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NifPromotor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Promotor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CFO_FECHA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CFO_PORC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.REN_FECHA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.REN_PORC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SINIESTRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.GridDorteno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 16)
        Me.Label7.TabIndex = 469
        Me.Label7.Text = "Colegio donde se visa"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 16)
        Me.Label1.TabIndex = 470
        Me.Label1.Text = "Demarcación donde realiza la intervención"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 151)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 16)
        Me.Label2.TabIndex = 471
        Me.Label2.Text = "Tipo de gestión"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 183)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 16)
        Me.Label3.TabIndex = 472
        Me.Label3.Text = "Fecha del fichero (mmaaaa)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 219)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 15)
        Me.Label4.TabIndex = 473
        Me.Label4.Text = "FINAL DE OBRA"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 252)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(163, 16)
        Me.Label5.TabIndex = 474
        Me.Label5.Text = "Tipo certificado final de obra"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 285)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(175, 16)
        Me.Label6.TabIndex = 475
        Me.Label6.Text = "Fecha certificado final de obra"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 318)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(161, 16)
        Me.Label8.TabIndex = 476
        Me.Label8.Text = "Porcentaje de participación"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(495, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 15)
        Me.Label9.TabIndex = 477
        Me.Label9.Text = "RENUNCIA"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(495, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 16)
        Me.Label10.TabIndex = 478
        Me.Label10.Text = "Fecha de renuncia"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(495, 86)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(136, 16)
        Me.Label11.TabIndex = 479
        Me.Label11.Text = "Porcentaje de renuncia"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(495, 117)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 15)
        Me.Label12.TabIndex = 480
        Me.Label12.Text = "SINIESTRO"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(495, 154)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 16)
        Me.Label13.TabIndex = 481
        Me.Label13.Text = "Fecha de siniestro"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(495, 187)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(98, 15)
        Me.Label14.TabIndex = 482
        Me.Label14.Text = "OBSERVACIONES"
        '
        'CmdEliminar
        '
        Me.CmdEliminar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar.Enabled = False
        Me.CmdEliminar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar.FlatAppearance.BorderSize = 0
        Me.CmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEliminar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEliminar.ForeColor = System.Drawing.Color.White
        Me.CmdEliminar.Image = CType(resources.GetObject("CmdEliminar.Image"), System.Drawing.Image)
        Me.CmdEliminar.Location = New System.Drawing.Point(869, 454)
        Me.CmdEliminar.Name = "CmdEliminar"
        Me.CmdEliminar.Size = New System.Drawing.Size(98, 98)
        Me.CmdEliminar.TabIndex = 12
        Me.CmdEliminar.TabStop = False
        Me.CmdEliminar.Text = "eliminar"
        Me.CmdEliminar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEliminar.UseVisualStyleBackColor = False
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
        Me.CmdSalir.Location = New System.Drawing.Point(866, 12)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(101, 98)
        Me.CmdSalir.TabIndex = 13
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'GridDorteno
        '
        Me.GridDorteno.AllowUserToAddRows = False
        Me.GridDorteno.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.GridDorteno.BackgroundColor = System.Drawing.Color.White
        Me.GridDorteno.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridDorteno.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.GridDorteno.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ZUR_CLAVE, Me.Fichero, Me.TipoGestion, Me.NumColegiado, Me.Colegiado, Me.Participacion, Me.NifPromotor, Me.Promotor, Me.CFO_FECHA, Me.CFO_PORC, Me.REN_FECHA, Me.REN_PORC, Me.SINIESTRO})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridDorteno.DefaultCellStyle = DataGridViewCellStyle14
        Me.GridDorteno.Location = New System.Drawing.Point(18, 350)
        Me.GridDorteno.Name = "GridDorteno"
        Me.GridDorteno.ReadOnly = True
        Me.GridDorteno.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridDorteno.Size = New System.Drawing.Size(832, 202)
        Me.GridDorteno.TabIndex = 486
        '
        'txtColegioVisado
        '
        Me.txtColegioVisado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColegioVisado.Location = New System.Drawing.Point(262, 82)
        Me.txtColegioVisado.Name = "txtColegioVisado"
        Me.txtColegioVisado.Size = New System.Drawing.Size(209, 21)
        Me.txtColegioVisado.TabIndex = 0
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservaciones.Location = New System.Drawing.Point(491, 207)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(359, 127)
        Me.txtObservaciones.TabIndex = 10
        '
        'txtDataFitxer
        '
        Me.txtDataFitxer.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFitxer.Location = New System.Drawing.Point(262, 181)
        Me.txtDataFitxer.Name = "txtDataFitxer"
        Me.txtDataFitxer.Size = New System.Drawing.Size(209, 21)
        Me.txtDataFitxer.TabIndex = 3
        '
        'txtFechaFinalObra
        '
        Me.txtFechaFinalObra.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaFinalObra.Location = New System.Drawing.Point(262, 283)
        Me.txtFechaFinalObra.Name = "txtFechaFinalObra"
        Me.txtFechaFinalObra.Size = New System.Drawing.Size(209, 21)
        Me.txtFechaFinalObra.TabIndex = 5
        '
        'txtFO_Porcentaje
        '
        Me.txtFO_Porcentaje.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFO_Porcentaje.Location = New System.Drawing.Point(262, 316)
        Me.txtFO_Porcentaje.Name = "txtFO_Porcentaje"
        Me.txtFO_Porcentaje.Size = New System.Drawing.Size(209, 21)
        Me.txtFO_Porcentaje.TabIndex = 6
        '
        'cmbDemarcacionVisado
        '
        Me.cmbDemarcacionVisado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDemarcacionVisado.FormattingEnabled = True
        Me.cmbDemarcacionVisado.Location = New System.Drawing.Point(262, 112)
        Me.cmbDemarcacionVisado.Name = "cmbDemarcacionVisado"
        Me.cmbDemarcacionVisado.Size = New System.Drawing.Size(209, 24)
        Me.cmbDemarcacionVisado.TabIndex = 1
        '
        'cmbTipoGestion
        '
        Me.cmbTipoGestion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoGestion.FormattingEnabled = True
        Me.cmbTipoGestion.Location = New System.Drawing.Point(262, 147)
        Me.cmbTipoGestion.Name = "cmbTipoGestion"
        Me.cmbTipoGestion.Size = New System.Drawing.Size(209, 24)
        Me.cmbTipoGestion.TabIndex = 2
        '
        'cmbTipoCertificado
        '
        Me.cmbTipoCertificado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoCertificado.FormattingEnabled = True
        Me.cmbTipoCertificado.Location = New System.Drawing.Point(262, 248)
        Me.cmbTipoCertificado.Name = "cmbTipoCertificado"
        Me.cmbTipoCertificado.Size = New System.Drawing.Size(209, 24)
        Me.cmbTipoCertificado.TabIndex = 4
        '
        'txtFechaSiniestro
        '
        Me.txtFechaSiniestro.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaSiniestro.Location = New System.Drawing.Point(641, 152)
        Me.txtFechaSiniestro.Name = "txtFechaSiniestro"
        Me.txtFechaSiniestro.Size = New System.Drawing.Size(209, 21)
        Me.txtFechaSiniestro.TabIndex = 9
        '
        'txtFR_Porcentaje
        '
        Me.txtFR_Porcentaje.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFR_Porcentaje.Location = New System.Drawing.Point(641, 84)
        Me.txtFR_Porcentaje.Name = "txtFR_Porcentaje"
        Me.txtFR_Porcentaje.Size = New System.Drawing.Size(209, 21)
        Me.txtFR_Porcentaje.TabIndex = 8
        '
        'txtFecha_Renuncia
        '
        Me.txtFecha_Renuncia.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFecha_Renuncia.Location = New System.Drawing.Point(641, 50)
        Me.txtFecha_Renuncia.Name = "txtFecha_Renuncia"
        Me.txtFecha_Renuncia.Size = New System.Drawing.Size(209, 21)
        Me.txtFecha_Renuncia.TabIndex = 7
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(11, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(193, 70)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 501
        Me.PictureBox1.TabStop = False
        '
        'LblMensajes
        '
        Me.LblMensajes.AutoSize = True
        Me.LblMensajes.BackColor = System.Drawing.Color.Transparent
        Me.LblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.LblMensajes.Location = New System.Drawing.Point(214, 3)
        Me.LblMensajes.Name = "LblMensajes"
        Me.LblMensajes.Size = New System.Drawing.Size(253, 16)
        Me.LblMensajes.TabIndex = 502
        Me.LblMensajes.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.LblMensajes.Visible = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdNuevo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevo.ForeColor = System.Drawing.Color.White
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(869, 350)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(98, 98)
        Me.cmdNuevo.TabIndex = 503
        Me.cmdNuevo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderSize = 0
        Me.cmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimir.ForeColor = System.Drawing.Color.White
        Me.cmdImprimir.Image = Global.syveZo.My.Resources.Resources.ayuda
        Me.cmdImprimir.Location = New System.Drawing.Point(866, 117)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(101, 98)
        Me.cmdImprimir.TabIndex = 504
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.Text = "ayuda"
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'ZUR_CLAVE
        '
        Me.ZUR_CLAVE.HeaderText = "Clave"
        Me.ZUR_CLAVE.Name = "ZUR_CLAVE"
        Me.ZUR_CLAVE.ReadOnly = True
        Me.ZUR_CLAVE.Visible = False
        Me.ZUR_CLAVE.Width = 67
        '
        'Fichero
        '
        Me.Fichero.FillWeight = 57.31875!
        Me.Fichero.HeaderText = "Fichero"
        Me.Fichero.Name = "Fichero"
        Me.Fichero.ReadOnly = True
        Me.Fichero.Width = 71
        '
        'TipoGestion
        '
        Me.TipoGestion.FillWeight = 92.56905!
        Me.TipoGestion.HeaderText = "Tipo Gestión"
        Me.TipoGestion.Name = "TipoGestion"
        Me.TipoGestion.ReadOnly = True
        Me.TipoGestion.Width = 99
        '
        'NumColegiado
        '
        Me.NumColegiado.FillWeight = 93.28569!
        Me.NumColegiado.HeaderText = "Nº Colegiado"
        Me.NumColegiado.Name = "NumColegiado"
        Me.NumColegiado.ReadOnly = True
        Me.NumColegiado.Width = 105
        '
        'Colegiado
        '
        Me.Colegiado.FillWeight = 150.5496!
        Me.Colegiado.HeaderText = "Colegiado"
        Me.Colegiado.Name = "Colegiado"
        Me.Colegiado.ReadOnly = True
        Me.Colegiado.Width = 90
        '
        'Participacion
        '
        Me.Participacion.FillWeight = 78.64001!
        Me.Participacion.HeaderText = "Participación"
        Me.Participacion.Name = "Participacion"
        Me.Participacion.ReadOnly = True
        Me.Participacion.Width = 105
        '
        'NifPromotor
        '
        Me.NifPromotor.FillWeight = 85.50499!
        Me.NifPromotor.HeaderText = "NIF Promo."
        Me.NifPromotor.Name = "NifPromotor"
        Me.NifPromotor.ReadOnly = True
        Me.NifPromotor.Width = 89
        '
        'Promotor
        '
        Me.Promotor.FillWeight = 142.132!
        Me.Promotor.HeaderText = "Nombre Promo."
        Me.Promotor.Name = "Promotor"
        Me.Promotor.ReadOnly = True
        Me.Promotor.Width = 116
        '
        'CFO_FECHA
        '
        Me.CFO_FECHA.HeaderText = "CFO Fecha"
        Me.CFO_FECHA.Name = "CFO_FECHA"
        Me.CFO_FECHA.ReadOnly = True
        Me.CFO_FECHA.Width = 94
        '
        'CFO_PORC
        '
        Me.CFO_PORC.HeaderText = "CFO Porc. Partic."
        Me.CFO_PORC.Name = "CFO_PORC"
        Me.CFO_PORC.ReadOnly = True
        Me.CFO_PORC.Width = 124
        '
        'REN_FECHA
        '
        Me.REN_FECHA.HeaderText = "Renuncia Fecha"
        Me.REN_FECHA.Name = "REN_FECHA"
        Me.REN_FECHA.ReadOnly = True
        Me.REN_FECHA.Width = 122
        '
        'REN_PORC
        '
        Me.REN_PORC.HeaderText = "Renuncia  Porc. Partic."
        Me.REN_PORC.Name = "REN_PORC"
        Me.REN_PORC.ReadOnly = True
        Me.REN_PORC.Width = 155
        '
        'SINIESTRO
        '
        Me.SINIESTRO.HeaderText = "Siniestro Fecha"
        Me.SINIESTRO.Name = "SINIESTRO"
        Me.SINIESTRO.ReadOnly = True
        Me.SINIESTRO.Width = 112
        '
        'Dorteno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(979, 566)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.LblMensajes)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtFecha_Renuncia)
        Me.Controls.Add(Me.txtFR_Porcentaje)
        Me.Controls.Add(Me.txtFechaSiniestro)
        Me.Controls.Add(Me.cmbTipoCertificado)
        Me.Controls.Add(Me.cmbTipoGestion)
        Me.Controls.Add(Me.cmbDemarcacionVisado)
        Me.Controls.Add(Me.txtFO_Porcentaje)
        Me.Controls.Add(Me.txtFechaFinalObra)
        Me.Controls.Add(Me.txtDataFitxer)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.txtColegioVisado)
        Me.Controls.Add(Me.GridDorteno)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.CmdEliminar)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Dorteno"
        Me.Text = "Catalana Occidente"
        CType(Me.GridDorteno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CmdEliminar As System.Windows.Forms.Button
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents GridDorteno As System.Windows.Forms.DataGridView
    Friend WithEvents txtColegioVisado As System.Windows.Forms.TextBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents txtDataFitxer As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaFinalObra As System.Windows.Forms.TextBox
    Friend WithEvents txtFO_Porcentaje As System.Windows.Forms.TextBox
    Friend WithEvents cmbDemarcacionVisado As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTipoGestion As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTipoCertificado As System.Windows.Forms.ComboBox
    Friend WithEvents txtFechaSiniestro As System.Windows.Forms.TextBox
    Friend WithEvents txtFR_Porcentaje As System.Windows.Forms.TextBox
    Friend WithEvents txtFecha_Renuncia As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LblMensajes As System.Windows.Forms.Label
    Friend WithEvents cmdNuevo As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents ZUR_CLAVE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fichero As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoGestion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumColegiado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Colegiado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Participacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NifPromotor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Promotor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CFO_FECHA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CFO_PORC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents REN_FECHA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents REN_PORC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SINIESTRO As System.Windows.Forms.DataGridViewTextBoxColumn

End Class

Partial Class fbusquedacon
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fbusquedacon))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.fxg_busqueda = New System.Windows.Forms.DataGridView()
        Me.cbo_busqueda2 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda1 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda0 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda5 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda4 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda3 = New System.Windows.Forms.ComboBox()
        Me.cmd_buscar = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chk20 = New System.Windows.Forms.CheckBox()
        Me.TxtUltimos = New System.Windows.Forms.TextBox()
        Me.txt_busqueda0 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda3 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda4 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda5 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda2 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda1 = New System.Windows.Forms.TextBox()
        Me.LblResultados = New System.Windows.Forms.Label()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbEstados = New System.Windows.Forms.ComboBox()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ListadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PunteoDeVISADOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PunteoDeVISADOExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PunteoDeFINALESOBRAExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PunteoDeFACTURACIÓNPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PunteoDeContratosRequeridosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.VolcarAExcelLaBúsquedaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.EstadísticaMemoriaAnualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformeMovimientosColegialesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BloqueosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarBloqueoDeContratosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarBloqueoDeVisadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoricoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadísticaDiariaConsejoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadísticaMensualFomentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemoMUSAATGenerarDiscoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemoDORTENOGenerarDiscoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibrosDeÓrdenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibrosDeIncidenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TNumDigital2 = New System.Windows.Forms.TextBox()
        Me.TNumDigital1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TNumContrato2 = New System.Windows.Forms.TextBox()
        Me.TNumObra1 = New System.Windows.Forms.TextBox()
        Me.TNumContrato1 = New System.Windows.Forms.TextBox()
        Me.TnumVisado1 = New System.Windows.Forms.TextBox()
        Me.cmdPruebas = New System.Windows.Forms.Label()
        Me.cmdNuevo = New System.Windows.Forms.Label()
        Me.TNumObra2 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_CoV0 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TnumVisado2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckedListBusqueda = New System.Windows.Forms.CheckedListBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblRefCatastral_origen = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblExpediente = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCodObra_Origen = New System.Windows.Forms.Label()
        Me.cmdEmplazamiento = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCodObra_Nuevo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FechaContrato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodReg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodObra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodVisado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaVisado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodiCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaFO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Urgente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Estado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VisReg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaAnexo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Norma = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Presupuesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colegiados = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Propietarios = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IntervencionProfesional = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoIntervencion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoObra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Municipio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ayuntamiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Emplazamiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.fxg_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'fxg_busqueda
        '
        Me.fxg_busqueda.AllowUserToAddRows = False
        Me.fxg_busqueda.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fxg_busqueda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.fxg_busqueda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.fxg_busqueda.BackgroundColor = System.Drawing.Color.White
        Me.fxg_busqueda.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.fxg_busqueda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.fxg_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fxg_busqueda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FechaContrato, Me.CodReg, Me.CodObra, Me.CodVisado, Me.FechaVisado, Me.CodiCol, Me.FechaFO, Me.Urgente, Me.Estado, Me.VisReg, Me.FechaAnexo, Me.Norma, Me.Presupuesto, Me.Colegiados, Me.Propietarios, Me.IntervencionProfesional, Me.TipoIntervencion, Me.TipoObra, Me.Municipio, Me.Ayuntamiento, Me.Emplazamiento, Me.Column1, Me.Column2, Me.Usuario})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.fxg_busqueda.DefaultCellStyle = DataGridViewCellStyle5
        Me.fxg_busqueda.Location = New System.Drawing.Point(12, 198)
        Me.fxg_busqueda.Name = "fxg_busqueda"
        Me.fxg_busqueda.ReadOnly = True
        Me.fxg_busqueda.RowHeadersWidth = 20
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fxg_busqueda.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.fxg_busqueda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.fxg_busqueda.Size = New System.Drawing.Size(1252, 522)
        Me.fxg_busqueda.TabIndex = 185
        Me.fxg_busqueda.TabStop = False
        '
        'cbo_busqueda2
        '
        Me.cbo_busqueda2.DropDownHeight = 200
        Me.cbo_busqueda2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda2.DropDownWidth = 300
        Me.cbo_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda2.FormattingEnabled = True
        Me.cbo_busqueda2.IntegralHeight = False
        Me.cbo_busqueda2.Location = New System.Drawing.Point(3, 98)
        Me.cbo_busqueda2.Name = "cbo_busqueda2"
        Me.cbo_busqueda2.Size = New System.Drawing.Size(159, 24)
        Me.cbo_busqueda2.TabIndex = 192
        '
        'cbo_busqueda1
        '
        Me.cbo_busqueda1.DropDownHeight = 200
        Me.cbo_busqueda1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda1.DropDownWidth = 300
        Me.cbo_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda1.FormattingEnabled = True
        Me.cbo_busqueda1.IntegralHeight = False
        Me.cbo_busqueda1.Location = New System.Drawing.Point(3, 66)
        Me.cbo_busqueda1.Name = "cbo_busqueda1"
        Me.cbo_busqueda1.Size = New System.Drawing.Size(159, 24)
        Me.cbo_busqueda1.TabIndex = 189
        '
        'cbo_busqueda0
        '
        Me.cbo_busqueda0.DropDownHeight = 200
        Me.cbo_busqueda0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda0.DropDownWidth = 300
        Me.cbo_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda0.FormattingEnabled = True
        Me.cbo_busqueda0.IntegralHeight = False
        Me.cbo_busqueda0.Location = New System.Drawing.Point(3, 35)
        Me.cbo_busqueda0.Name = "cbo_busqueda0"
        Me.cbo_busqueda0.Size = New System.Drawing.Size(159, 24)
        Me.cbo_busqueda0.TabIndex = 186
        '
        'cbo_busqueda5
        '
        Me.cbo_busqueda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_busqueda5.DropDownHeight = 200
        Me.cbo_busqueda5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda5.DropDownWidth = 300
        Me.cbo_busqueda5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda5.FormattingEnabled = True
        Me.cbo_busqueda5.IntegralHeight = False
        Me.cbo_busqueda5.Location = New System.Drawing.Point(337, 98)
        Me.cbo_busqueda5.Name = "cbo_busqueda5"
        Me.cbo_busqueda5.Size = New System.Drawing.Size(135, 24)
        Me.cbo_busqueda5.TabIndex = 201
        '
        'cbo_busqueda4
        '
        Me.cbo_busqueda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_busqueda4.DropDownHeight = 200
        Me.cbo_busqueda4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda4.DropDownWidth = 300
        Me.cbo_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda4.FormattingEnabled = True
        Me.cbo_busqueda4.IntegralHeight = False
        Me.cbo_busqueda4.Location = New System.Drawing.Point(337, 68)
        Me.cbo_busqueda4.Name = "cbo_busqueda4"
        Me.cbo_busqueda4.Size = New System.Drawing.Size(135, 24)
        Me.cbo_busqueda4.TabIndex = 198
        '
        'cbo_busqueda3
        '
        Me.cbo_busqueda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_busqueda3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda3.FormattingEnabled = True
        Me.cbo_busqueda3.Location = New System.Drawing.Point(288, 47)
        Me.cbo_busqueda3.Name = "cbo_busqueda3"
        Me.cbo_busqueda3.Size = New System.Drawing.Size(184, 24)
        Me.cbo_busqueda3.TabIndex = 195
        Me.cbo_busqueda3.Visible = False
        '
        'cmd_buscar
        '
        Me.cmd_buscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_buscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_buscar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd_buscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_buscar.ForeColor = System.Drawing.Color.White
        Me.cmd_buscar.Image = CType(resources.GetObject("cmd_buscar.Image"), System.Drawing.Image)
        Me.cmd_buscar.Location = New System.Drawing.Point(626, 33)
        Me.cmd_buscar.Name = "cmd_buscar"
        Me.cmd_buscar.Size = New System.Drawing.Size(98, 98)
        Me.cmd_buscar.TabIndex = 204
        Me.cmd_buscar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(489, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 16)
        Me.Label18.TabIndex = 211
        Me.Label18.Text = "Últimos"
        '
        'chk20
        '
        Me.chk20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk20.AutoSize = True
        Me.chk20.BackColor = System.Drawing.Color.Transparent
        Me.chk20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk20.Location = New System.Drawing.Point(444, 13)
        Me.chk20.Name = "chk20"
        Me.chk20.Size = New System.Drawing.Size(15, 14)
        Me.chk20.TabIndex = 210
        Me.chk20.UseVisualStyleBackColor = False
        Me.chk20.Visible = False
        '
        'TxtUltimos
        '
        Me.TxtUltimos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtUltimos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUltimos.Location = New System.Drawing.Point(540, 9)
        Me.TxtUltimos.Name = "TxtUltimos"
        Me.TxtUltimos.Size = New System.Drawing.Size(78, 21)
        Me.TxtUltimos.TabIndex = 224
        Me.TxtUltimos.Text = "50"
        '
        'txt_busqueda0
        '
        Me.txt_busqueda0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda0.Location = New System.Drawing.Point(168, 35)
        Me.txt_busqueda0.Name = "txt_busqueda0"
        Me.txt_busqueda0.Size = New System.Drawing.Size(163, 21)
        Me.txt_busqueda0.TabIndex = 188
        '
        'txt_busqueda3
        '
        Me.txt_busqueda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda3.Location = New System.Drawing.Point(478, 47)
        Me.txt_busqueda3.Name = "txt_busqueda3"
        Me.txt_busqueda3.Size = New System.Drawing.Size(141, 21)
        Me.txt_busqueda3.TabIndex = 197
        Me.txt_busqueda3.Visible = False
        '
        'txt_busqueda4
        '
        Me.txt_busqueda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda4.Location = New System.Drawing.Point(479, 69)
        Me.txt_busqueda4.Name = "txt_busqueda4"
        Me.txt_busqueda4.Size = New System.Drawing.Size(140, 21)
        Me.txt_busqueda4.TabIndex = 200
        '
        'txt_busqueda5
        '
        Me.txt_busqueda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda5.Location = New System.Drawing.Point(479, 101)
        Me.txt_busqueda5.Name = "txt_busqueda5"
        Me.txt_busqueda5.Size = New System.Drawing.Size(140, 21)
        Me.txt_busqueda5.TabIndex = 203
        '
        'txt_busqueda2
        '
        Me.txt_busqueda2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda2.Location = New System.Drawing.Point(168, 101)
        Me.txt_busqueda2.Name = "txt_busqueda2"
        Me.txt_busqueda2.Size = New System.Drawing.Size(163, 21)
        Me.txt_busqueda2.TabIndex = 194
        '
        'txt_busqueda1
        '
        Me.txt_busqueda1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda1.Location = New System.Drawing.Point(168, 68)
        Me.txt_busqueda1.Name = "txt_busqueda1"
        Me.txt_busqueda1.Size = New System.Drawing.Size(163, 21)
        Me.txt_busqueda1.TabIndex = 191
        '
        'LblResultados
        '
        Me.LblResultados.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblResultados.BackColor = System.Drawing.Color.Transparent
        Me.LblResultados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblResultados.ForeColor = System.Drawing.Color.SteelBlue
        Me.LblResultados.Location = New System.Drawing.Point(602, 7)
        Me.LblResultados.Name = "LblResultados"
        Me.LblResultados.Size = New System.Drawing.Size(95, 22)
        Me.LblResultados.TabIndex = 443
        Me.LblResultados.Text = "Exp: xxx"
        Me.LblResultados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblResultados.Visible = False
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas0.Location = New System.Drawing.Point(4, 8)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(59, 16)
        Me.lbl_busquedas0.TabIndex = 187
        Me.lbl_busquedas0.Text = "Filtrar por:"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cmbEstados)
        Me.Panel2.Controls.Add(Me.lblMensajes)
        Me.Panel2.Controls.Add(Me.TxtUltimos)
        Me.Panel2.Controls.Add(Me.LblResultados)
        Me.Panel2.Controls.Add(Me.chk20)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.cmd_buscar)
        Me.Panel2.Controls.Add(Me.txt_busqueda5)
        Me.Panel2.Controls.Add(Me.lbl_busquedas0)
        Me.Panel2.Controls.Add(Me.cbo_busqueda5)
        Me.Panel2.Controls.Add(Me.txt_busqueda4)
        Me.Panel2.Controls.Add(Me.cbo_busqueda4)
        Me.Panel2.Controls.Add(Me.txt_busqueda3)
        Me.Panel2.Controls.Add(Me.cbo_busqueda3)
        Me.Panel2.Controls.Add(Me.txt_busqueda2)
        Me.Panel2.Controls.Add(Me.cbo_busqueda2)
        Me.Panel2.Controls.Add(Me.txt_busqueda1)
        Me.Panel2.Controls.Add(Me.cbo_busqueda1)
        Me.Panel2.Controls.Add(Me.txt_busqueda0)
        Me.Panel2.Controls.Add(Me.cbo_busqueda0)
        Me.Panel2.Location = New System.Drawing.Point(529, 54)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(730, 138)
        Me.Panel2.TabIndex = 444
        '
        'cmbEstados
        '
        Me.cmbEstados.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEstados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstados.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEstados.FormattingEnabled = True
        Me.cmbEstados.Location = New System.Drawing.Point(337, 35)
        Me.cmbEstados.Name = "cmbEstados"
        Me.cmbEstados.Size = New System.Drawing.Size(282, 24)
        Me.cmbEstados.TabIndex = 445
        '
        'lblMensajes
        '
        Me.lblMensajes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMensajes.BackColor = System.Drawing.Color.Transparent
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(89, 4)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(394, 22)
        Me.lblMensajes.TabIndex = 444
        Me.lblMensajes.Text = "Exp: xxx"
        Me.lblMensajes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMensajes.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadosToolStripMenuItem, Me.BloqueosToolStripMenuItem, Me.HistoricoToolStripMenuItem, Me.LibrosToolStripMenuItem, Me.AyudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 24)
        Me.MenuStrip1.TabIndex = 446
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ListadosToolStripMenuItem
        '
        Me.ListadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PunteoDeVISADOToolStripMenuItem, Me.PunteoDeVISADOExcelToolStripMenuItem, Me.PunteoDeFINALESOBRAExcelToolStripMenuItem, Me.PunteoDeFACTURACIÓNPDFToolStripMenuItem, Me.PunteoDeContratosRequeridosToolStripMenuItem, Me.FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem, Me.ToolStripMenuItem1, Me.VolcarAExcelLaBúsquedaToolStripMenuItem, Me.ToolStripMenuItem3, Me.EstadísticaMemoriaAnualToolStripMenuItem, Me.ToolStripMenuItem4, Me.InformeMovimientosColegialesToolStripMenuItem})
        Me.ListadosToolStripMenuItem.Name = "ListadosToolStripMenuItem"
        Me.ListadosToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ListadosToolStripMenuItem.Text = "Listados"
        '
        'PunteoDeVISADOToolStripMenuItem
        '
        Me.PunteoDeVISADOToolStripMenuItem.Name = "PunteoDeVISADOToolStripMenuItem"
        Me.PunteoDeVISADOToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.PunteoDeVISADOToolStripMenuItem.Text = "Punteo de VISADO PDF"
        '
        'PunteoDeVISADOExcelToolStripMenuItem
        '
        Me.PunteoDeVISADOExcelToolStripMenuItem.Name = "PunteoDeVISADOExcelToolStripMenuItem"
        Me.PunteoDeVISADOExcelToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.PunteoDeVISADOExcelToolStripMenuItem.Text = "Punteo de VISADO Excel"
        '
        'PunteoDeFINALESOBRAExcelToolStripMenuItem
        '
        Me.PunteoDeFINALESOBRAExcelToolStripMenuItem.Name = "PunteoDeFINALESOBRAExcelToolStripMenuItem"
        Me.PunteoDeFINALESOBRAExcelToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.PunteoDeFINALESOBRAExcelToolStripMenuItem.Text = "Punteo de FINALES OBRA Excel"
        '
        'PunteoDeFACTURACIÓNPDFToolStripMenuItem
        '
        Me.PunteoDeFACTURACIÓNPDFToolStripMenuItem.Name = "PunteoDeFACTURACIÓNPDFToolStripMenuItem"
        Me.PunteoDeFACTURACIÓNPDFToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.PunteoDeFACTURACIÓNPDFToolStripMenuItem.Text = "Punteo de FACTURACIÓN Excel"
        '
        'PunteoDeContratosRequeridosToolStripMenuItem
        '
        Me.PunteoDeContratosRequeridosToolStripMenuItem.Name = "PunteoDeContratosRequeridosToolStripMenuItem"
        Me.PunteoDeContratosRequeridosToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.PunteoDeContratosRequeridosToolStripMenuItem.Text = "Punteo de Contratos Requeridos"
        '
        'FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem
        '
        Me.FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem.Name = "FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem"
        Me.FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem.Text = "Finales de Obra llevados al Colegio de Arquitectos"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(334, 6)
        '
        'VolcarAExcelLaBúsquedaToolStripMenuItem
        '
        Me.VolcarAExcelLaBúsquedaToolStripMenuItem.Name = "VolcarAExcelLaBúsquedaToolStripMenuItem"
        Me.VolcarAExcelLaBúsquedaToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.VolcarAExcelLaBúsquedaToolStripMenuItem.Text = "Volcar a Excel la Búsqueda"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(334, 6)
        '
        'EstadísticaMemoriaAnualToolStripMenuItem
        '
        Me.EstadísticaMemoriaAnualToolStripMenuItem.Name = "EstadísticaMemoriaAnualToolStripMenuItem"
        Me.EstadísticaMemoriaAnualToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.EstadísticaMemoriaAnualToolStripMenuItem.Text = "Informes estadísticos"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(334, 6)
        '
        'InformeMovimientosColegialesToolStripMenuItem
        '
        Me.InformeMovimientosColegialesToolStripMenuItem.Name = "InformeMovimientosColegialesToolStripMenuItem"
        Me.InformeMovimientosColegialesToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.InformeMovimientosColegialesToolStripMenuItem.Text = "Informe Movimientos Colegiales"
        '
        'BloqueosToolStripMenuItem
        '
        Me.BloqueosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EliminarBloqueoDeContratosToolStripMenuItem, Me.EliminarBloqueoDeVisadosToolStripMenuItem, Me.BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem})
        Me.BloqueosToolStripMenuItem.Name = "BloqueosToolStripMenuItem"
        Me.BloqueosToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.BloqueosToolStripMenuItem.Text = "Bloqueos"
        '
        'EliminarBloqueoDeContratosToolStripMenuItem
        '
        Me.EliminarBloqueoDeContratosToolStripMenuItem.Name = "EliminarBloqueoDeContratosToolStripMenuItem"
        Me.EliminarBloqueoDeContratosToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.EliminarBloqueoDeContratosToolStripMenuItem.Text = "Eliminar Bloqueo de Contratos"
        '
        'EliminarBloqueoDeVisadosToolStripMenuItem
        '
        Me.EliminarBloqueoDeVisadosToolStripMenuItem.Name = "EliminarBloqueoDeVisadosToolStripMenuItem"
        Me.EliminarBloqueoDeVisadosToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.EliminarBloqueoDeVisadosToolStripMenuItem.Text = "Eliminar Bloqueo de Visados"
        '
        'BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem
        '
        Me.BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem.Name = "BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem"
        Me.BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem.Text = "Borrar tiempo espera galvaTorCloud"
        '
        'HistoricoToolStripMenuItem
        '
        Me.HistoricoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EstadísticaDiariaConsejoToolStripMenuItem1, Me.EstadísticaMensualFomentoToolStripMenuItem, Me.DemoMUSAATGenerarDiscoToolStripMenuItem, Me.DemoDORTENOGenerarDiscoToolStripMenuItem})
        Me.HistoricoToolStripMenuItem.Name = "HistoricoToolStripMenuItem"
        Me.HistoricoToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.HistoricoToolStripMenuItem.Text = "Historico"
        '
        'EstadísticaDiariaConsejoToolStripMenuItem1
        '
        Me.EstadísticaDiariaConsejoToolStripMenuItem1.Name = "EstadísticaDiariaConsejoToolStripMenuItem1"
        Me.EstadísticaDiariaConsejoToolStripMenuItem1.Size = New System.Drawing.Size(228, 22)
        Me.EstadísticaDiariaConsejoToolStripMenuItem1.Text = "Estadística Diaria Consejo"
        '
        'EstadísticaMensualFomentoToolStripMenuItem
        '
        Me.EstadísticaMensualFomentoToolStripMenuItem.Name = "EstadísticaMensualFomentoToolStripMenuItem"
        Me.EstadísticaMensualFomentoToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.EstadísticaMensualFomentoToolStripMenuItem.Text = "Estadística Mensual Fomento"
        '
        'DemoMUSAATGenerarDiscoToolStripMenuItem
        '
        Me.DemoMUSAATGenerarDiscoToolStripMenuItem.Name = "DemoMUSAATGenerarDiscoToolStripMenuItem"
        Me.DemoMUSAATGenerarDiscoToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.DemoMUSAATGenerarDiscoToolStripMenuItem.Text = "MUSAAT Generar Disco"
        '
        'DemoDORTENOGenerarDiscoToolStripMenuItem
        '
        Me.DemoDORTENOGenerarDiscoToolStripMenuItem.Name = "DemoDORTENOGenerarDiscoToolStripMenuItem"
        Me.DemoDORTENOGenerarDiscoToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.DemoDORTENOGenerarDiscoToolStripMenuItem.Text = "CATALANA Generar Disco"
        '
        'LibrosToolStripMenuItem
        '
        Me.LibrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LibrosDeÓrdenesToolStripMenuItem, Me.LibrosDeIncidenciasToolStripMenuItem})
        Me.LibrosToolStripMenuItem.Name = "LibrosToolStripMenuItem"
        Me.LibrosToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.LibrosToolStripMenuItem.Text = "Libros"
        '
        'LibrosDeÓrdenesToolStripMenuItem
        '
        Me.LibrosDeÓrdenesToolStripMenuItem.Name = "LibrosDeÓrdenesToolStripMenuItem"
        Me.LibrosDeÓrdenesToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.LibrosDeÓrdenesToolStripMenuItem.Text = "Libros de Órdenes"
        '
        'LibrosDeIncidenciasToolStripMenuItem
        '
        Me.LibrosDeIncidenciasToolStripMenuItem.Name = "LibrosDeIncidenciasToolStripMenuItem"
        Me.LibrosDeIncidenciasToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.LibrosDeIncidenciasToolStripMenuItem.Text = "Libros de Incidencias"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(515, 166)
        Me.TabControl1.TabIndex = 447
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage1.Controls.Add(Me.TNumDigital2)
        Me.TabPage1.Controls.Add(Me.TNumDigital1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TNumContrato2)
        Me.TabPage1.Controls.Add(Me.TNumObra1)
        Me.TabPage1.Controls.Add(Me.TNumContrato1)
        Me.TabPage1.Controls.Add(Me.TnumVisado1)
        Me.TabPage1.Controls.Add(Me.cmdPruebas)
        Me.TabPage1.Controls.Add(Me.cmdNuevo)
        Me.TabPage1.Controls.Add(Me.TNumObra2)
        Me.TabPage1.Controls.Add(Me.cmdBuscar_CoV0)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TnumVisado2)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(507, 140)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Buscar Expediente"
        '
        'TNumDigital2
        '
        Me.TNumDigital2.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.TNumDigital2.Location = New System.Drawing.Point(316, 101)
        Me.TNumDigital2.MaxLength = 5
        Me.TNumDigital2.Name = "TNumDigital2"
        Me.TNumDigital2.Size = New System.Drawing.Size(67, 21)
        Me.TNumDigital2.TabIndex = 246
        '
        'TNumDigital1
        '
        Me.TNumDigital1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TNumDigital1.Location = New System.Drawing.Point(262, 99)
        Me.TNumDigital1.Name = "TNumDigital1"
        Me.TNumDigital1.Size = New System.Drawing.Size(41, 21)
        Me.TNumDigital1.TabIndex = 244
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(305, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 16)
        Me.Label1.TabIndex = 245
        Me.Label1.Text = "/"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(244, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 16)
        Me.Label2.TabIndex = 243
        Me.Label2.Text = "D-"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TNumContrato2
        '
        Me.TNumContrato2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TNumContrato2.Location = New System.Drawing.Point(316, 18)
        Me.TNumContrato2.MaxLength = 5
        Me.TNumContrato2.Name = "TNumContrato2"
        Me.TNumContrato2.Size = New System.Drawing.Size(68, 21)
        Me.TNumContrato2.TabIndex = 234
        '
        'TNumObra1
        '
        Me.TNumObra1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TNumObra1.Location = New System.Drawing.Point(262, 72)
        Me.TNumObra1.Name = "TNumObra1"
        Me.TNumObra1.Size = New System.Drawing.Size(41, 21)
        Me.TNumObra1.TabIndex = 240
        '
        'TNumContrato1
        '
        Me.TNumContrato1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TNumContrato1.Location = New System.Drawing.Point(262, 18)
        Me.TNumContrato1.Name = "TNumContrato1"
        Me.TNumContrato1.Size = New System.Drawing.Size(41, 21)
        Me.TNumContrato1.TabIndex = 232
        '
        'TnumVisado1
        '
        Me.TnumVisado1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TnumVisado1.Location = New System.Drawing.Point(262, 45)
        Me.TnumVisado1.Name = "TnumVisado1"
        Me.TnumVisado1.Size = New System.Drawing.Size(41, 21)
        Me.TnumVisado1.TabIndex = 236
        '
        'cmdPruebas
        '
        Me.cmdPruebas.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdPruebas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPruebas.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPruebas.ForeColor = System.Drawing.Color.White
        Me.cmdPruebas.Image = CType(resources.GetObject("cmdPruebas.Image"), System.Drawing.Image)
        Me.cmdPruebas.Location = New System.Drawing.Point(127, 19)
        Me.cmdPruebas.Name = "cmdPruebas"
        Me.cmdPruebas.Size = New System.Drawing.Size(98, 98)
        Me.cmdPruebas.TabIndex = 230
        Me.cmdPruebas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdNuevo
        '
        Me.cmdNuevo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdNuevo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevo.ForeColor = System.Drawing.Color.White
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(9, 19)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(98, 98)
        Me.cmdNuevo.TabIndex = 229
        Me.cmdNuevo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TNumObra2
        '
        Me.TNumObra2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TNumObra2.Location = New System.Drawing.Point(316, 72)
        Me.TNumObra2.MaxLength = 5
        Me.TNumObra2.Name = "TNumObra2"
        Me.TNumObra2.Size = New System.Drawing.Size(68, 21)
        Me.TNumObra2.TabIndex = 242
        '
        'cmdBuscar_CoV0
        '
        Me.cmdBuscar_CoV0.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscar_CoV0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBuscar_CoV0.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscar_CoV0.ForeColor = System.Drawing.Color.White
        Me.cmdBuscar_CoV0.Image = CType(resources.GetObject("cmdBuscar_CoV0.Image"), System.Drawing.Image)
        Me.cmdBuscar_CoV0.Location = New System.Drawing.Point(399, 19)
        Me.cmdBuscar_CoV0.Name = "cmdBuscar_CoV0"
        Me.cmdBuscar_CoV0.Size = New System.Drawing.Size(98, 98)
        Me.cmdBuscar_CoV0.TabIndex = 228
        Me.cmdBuscar_CoV0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(305, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 16)
        Me.Label8.TabIndex = 241
        Me.Label8.Text = "/"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(244, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 16)
        Me.Label6.TabIndex = 231
        Me.Label6.Text = "C-"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(244, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 16)
        Me.Label9.TabIndex = 239
        Me.Label9.Text = "E-"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(305, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 16)
        Me.Label4.TabIndex = 233
        Me.Label4.Text = "/"
        '
        'TnumVisado2
        '
        Me.TnumVisado2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TnumVisado2.Location = New System.Drawing.Point(316, 45)
        Me.TnumVisado2.MaxLength = 5
        Me.TnumVisado2.Name = "TnumVisado2"
        Me.TnumVisado2.Size = New System.Drawing.Size(68, 21)
        Me.TnumVisado2.TabIndex = 238
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(305, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 16)
        Me.Label5.TabIndex = 237
        Me.Label5.Text = "/"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(244, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 16)
        Me.Label7.TabIndex = 235
        Me.Label7.Text = "V-"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.CheckedListBusqueda)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(507, 140)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Generar Excel"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(131, 119)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(94, 17)
        Me.CheckBox1.TabIndex = 411
        Me.CheckBox1.Text = "Sel/Des todos"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(131, 10)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 102)
        Me.Button2.TabIndex = 410
        Me.Button2.TabStop = False
        Me.Button2.Text = "Excel con selección de campos"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'CheckedListBusqueda
        '
        Me.CheckedListBusqueda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBusqueda.FormattingEnabled = True
        Me.CheckedListBusqueda.Location = New System.Drawing.Point(235, 1)
        Me.CheckedListBusqueda.Name = "CheckedListBusqueda"
        Me.CheckedListBusqueda.Size = New System.Drawing.Size(272, 139)
        Me.CheckedListBusqueda.TabIndex = 409
        Me.CheckedListBusqueda.TabStop = False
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
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(6, 10)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 102)
        Me.Button3.TabIndex = 408
        Me.Button3.TabStop = False
        Me.Button3.Text = "Copiar tabla a Excel"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage3.Controls.Add(Me.lblRefCatastral_origen)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.lblExpediente)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.txtCodObra_Origen)
        Me.TabPage3.Controls.Add(Me.cmdEmplazamiento)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.txtCodObra_Nuevo)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(507, 140)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Asignar Expediente"
        '
        'lblRefCatastral_origen
        '
        Me.lblRefCatastral_origen.BackColor = System.Drawing.Color.Transparent
        Me.lblRefCatastral_origen.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefCatastral_origen.Location = New System.Drawing.Point(307, 104)
        Me.lblRefCatastral_origen.Name = "lblRefCatastral_origen"
        Me.lblRefCatastral_origen.Size = New System.Drawing.Size(188, 18)
        Me.lblRefCatastral_origen.TabIndex = 439
        Me.lblRefCatastral_origen.Text = "..."
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(16, 81)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(133, 27)
        Me.Button1.TabIndex = 438
        Me.Button1.TabStop = False
        Me.Button1.Text = "calcular último"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lblExpediente
        '
        Me.lblExpediente.BackColor = System.Drawing.Color.Transparent
        Me.lblExpediente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpediente.Location = New System.Drawing.Point(307, 37)
        Me.lblExpediente.Name = "lblExpediente"
        Me.lblExpediente.Size = New System.Drawing.Size(147, 18)
        Me.lblExpediente.TabIndex = 437
        Me.lblExpediente.Text = "Expediente"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(307, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(147, 18)
        Me.Label11.TabIndex = 436
        Me.Label11.Text = "Expediente"
        '
        'txtCodObra_Origen
        '
        Me.txtCodObra_Origen.BackColor = System.Drawing.Color.Transparent
        Me.txtCodObra_Origen.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodObra_Origen.Location = New System.Drawing.Point(307, 81)
        Me.txtCodObra_Origen.Name = "txtCodObra_Origen"
        Me.txtCodObra_Origen.Size = New System.Drawing.Size(147, 18)
        Me.txtCodObra_Origen.TabIndex = 435
        Me.txtCodObra_Origen.Text = "..."
        '
        'cmdEmplazamiento
        '
        Me.cmdEmplazamiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEmplazamiento.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEmplazamiento.FlatAppearance.BorderSize = 0
        Me.cmdEmplazamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEmplazamiento.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmplazamiento.ForeColor = System.Drawing.Color.White
        Me.cmdEmplazamiento.Location = New System.Drawing.Point(183, 50)
        Me.cmdEmplazamiento.Name = "cmdEmplazamiento"
        Me.cmdEmplazamiento.Size = New System.Drawing.Size(104, 27)
        Me.cmdEmplazamiento.TabIndex = 434
        Me.cmdEmplazamiento.TabStop = False
        Me.cmdEmplazamiento.Text = "asignar >>"
        Me.cmdEmplazamiento.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(138, 16)
        Me.Label10.TabIndex = 433
        Me.Label10.Text = "Nuevo Código de Obra"
        '
        'txtCodObra_Nuevo
        '
        Me.txtCodObra_Nuevo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodObra_Nuevo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodObra_Nuevo.Location = New System.Drawing.Point(16, 53)
        Me.txtCodObra_Nuevo.MaxLength = 12
        Me.txtCodObra_Nuevo.Name = "txtCodObra_Nuevo"
        Me.txtCodObra_Nuevo.Size = New System.Drawing.Size(133, 21)
        Me.txtCodObra_Nuevo.TabIndex = 432
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(307, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 18)
        Me.Label3.TabIndex = 431
        Me.Label3.Text = "Código Obra Actual"
        '
        'FechaContrato
        '
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.FechaContrato.DefaultCellStyle = DataGridViewCellStyle2
        Me.FechaContrato.HeaderText = "Fecha Entrada"
        Me.FechaContrato.Name = "FechaContrato"
        Me.FechaContrato.ReadOnly = True
        '
        'CodReg
        '
        Me.CodReg.HeaderText = "Cod. Reg."
        Me.CodReg.Name = "CodReg"
        Me.CodReg.ReadOnly = True
        '
        'CodObra
        '
        Me.CodObra.HeaderText = "Cod. Obra"
        Me.CodObra.Name = "CodObra"
        Me.CodObra.ReadOnly = True
        '
        'CodVisado
        '
        Me.CodVisado.HeaderText = "Cod. Visado"
        Me.CodVisado.Name = "CodVisado"
        Me.CodVisado.ReadOnly = True
        '
        'FechaVisado
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.FechaVisado.DefaultCellStyle = DataGridViewCellStyle3
        Me.FechaVisado.HeaderText = "Fecha Visado"
        Me.FechaVisado.Name = "FechaVisado"
        Me.FechaVisado.ReadOnly = True
        Me.FechaVisado.Width = 85
        '
        'CodiCol
        '
        Me.CodiCol.HeaderText = "Cod. galvaTor"
        Me.CodiCol.Name = "CodiCol"
        Me.CodiCol.ReadOnly = True
        '
        'FechaFO
        '
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.FechaFO.DefaultCellStyle = DataGridViewCellStyle4
        Me.FechaFO.HeaderText = "Fecha FO"
        Me.FechaFO.Name = "FechaFO"
        Me.FechaFO.ReadOnly = True
        Me.FechaFO.Width = 85
        '
        'Urgente
        '
        Me.Urgente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Urgente.DefaultCellStyle = DataGridViewCellStyle7
        Me.Urgente.HeaderText = "Urgt."
        Me.Urgente.Name = "Urgente"
        Me.Urgente.ReadOnly = True
        Me.Urgente.Width = 61
        '
        'Estado
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Estado.DefaultCellStyle = DataGridViewCellStyle6
        Me.Estado.HeaderText = "Estado"
        Me.Estado.Name = "Estado"
        Me.Estado.ReadOnly = True
        '
        'VisReg
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VisReg.DefaultCellStyle = DataGridViewCellStyle9
        Me.VisReg.HeaderText = "Vis/Reg"
        Me.VisReg.Name = "VisReg"
        Me.VisReg.ReadOnly = True
        Me.VisReg.Width = 60
        '
        'FechaAnexo
        '
        DataGridViewCellStyle10.Format = "d"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.FechaAnexo.DefaultCellStyle = DataGridViewCellStyle10
        Me.FechaAnexo.HeaderText = "Fecha Anexo"
        Me.FechaAnexo.Name = "FechaAnexo"
        Me.FechaAnexo.ReadOnly = True
        '
        'Norma
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "d"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.Norma.DefaultCellStyle = DataGridViewCellStyle11
        Me.Norma.HeaderText = "Norma"
        Me.Norma.Name = "Norma"
        Me.Norma.ReadOnly = True
        '
        'Presupuesto
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Presupuesto.DefaultCellStyle = DataGridViewCellStyle12
        Me.Presupuesto.HeaderText = "Presupuesto"
        Me.Presupuesto.Name = "Presupuesto"
        Me.Presupuesto.ReadOnly = True
        '
        'Colegiados
        '
        Me.Colegiados.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Colegiados.DefaultCellStyle = DataGridViewCellStyle13
        Me.Colegiados.HeaderText = "Colegiados"
        Me.Colegiados.Name = "Colegiados"
        Me.Colegiados.ReadOnly = True
        Me.Colegiados.Width = 150
        '
        'Propietarios
        '
        Me.Propietarios.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Propietarios.DefaultCellStyle = DataGridViewCellStyle16
        Me.Propietarios.HeaderText = "Propietarios"
        Me.Propietarios.Name = "Propietarios"
        Me.Propietarios.ReadOnly = True
        Me.Propietarios.Width = 150
        '
        'IntervencionProfesional
        '
        Me.IntervencionProfesional.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.IntervencionProfesional.DefaultCellStyle = DataGridViewCellStyle17
        Me.IntervencionProfesional.HeaderText = "Intervención Profesional"
        Me.IntervencionProfesional.Name = "IntervencionProfesional"
        Me.IntervencionProfesional.ReadOnly = True
        Me.IntervencionProfesional.Width = 150
        '
        'TipoIntervencion
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TipoIntervencion.DefaultCellStyle = DataGridViewCellStyle18
        Me.TipoIntervencion.HeaderText = "TI"
        Me.TipoIntervencion.Name = "TipoIntervencion"
        Me.TipoIntervencion.ReadOnly = True
        '
        'TipoObra
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TipoObra.DefaultCellStyle = DataGridViewCellStyle19
        Me.TipoObra.HeaderText = "TO"
        Me.TipoObra.Name = "TipoObra"
        Me.TipoObra.ReadOnly = True
        '
        'Municipio
        '
        Me.Municipio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Municipio.HeaderText = "Localidad"
        Me.Municipio.Name = "Municipio"
        Me.Municipio.ReadOnly = True
        Me.Municipio.Width = 120
        '
        'Ayuntamiento
        '
        Me.Ayuntamiento.HeaderText = "Ayuntamiento"
        Me.Ayuntamiento.Name = "Ayuntamiento"
        Me.Ayuntamiento.ReadOnly = True
        '
        'Emplazamiento
        '
        Me.Emplazamiento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Emplazamiento.HeaderText = "Emplazamiento"
        Me.Emplazamiento.Name = "Emplazamiento"
        Me.Emplazamiento.ReadOnly = True
        Me.Emplazamiento.Width = 120
        '
        'Column1
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column1.HeaderText = "Intercol"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle15
        Me.Column2.HeaderText = "Gst.Cobr"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Usuario
        '
        Me.Usuario.HeaderText = "Usuario"
        Me.Usuario.Name = "Usuario"
        Me.Usuario.ReadOnly = True
        '
        'fbusquedacon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1276, 742)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.fxg_busqueda)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "fbusquedacon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BÚSQUEDA DE EXPEDIENTES"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.fxg_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

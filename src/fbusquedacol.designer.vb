Partial Class fbusquedacol
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fbusquedacol))
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtAnadir = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda0 = New System.Windows.Forms.ComboBox()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.txt_busqueda0 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda1 = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda1 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda2 = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda2 = New System.Windows.Forms.ComboBox()
        Me.datagrid_busqueda = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopiarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbl_Resultados = New System.Windows.Forms.Label()
        Me.CheckedListBusqueda = New System.Windows.Forms.CheckedListBox()
        Me.txtcifnifcorrecto = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.BuscarSoloColegiados = New System.Windows.Forms.CheckBox()
        Me.lblOcultarNuevo = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CmdEnviar = New System.Windows.Forms.Button()
        Me.cmdLibroConEtiqueta = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ListadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadilloColegiadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlataformaCompartidaCOAATIESToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaciónMasivaTodosLosColegiadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivatieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AltasDesdeFechaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BajasDesdeFechaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportaciónMasivaTodasLasAltasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AyudaOnlineActivatieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CedeDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResidentesDeAltaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ColegiadosGenerarCSVOutlookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrearFacturasDeCuotaColegialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaComoCrearFacturasCuotaColegialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PREMAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarSábanaPREMAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentanillaÚnicaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerarXMLVentanillaÚnicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ComunicarDatosVentanillaÚnicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AyudaComunicaciónONLINEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.btn_guardar = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmbBusquedaColegiadosAvanzada = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BorraSociedadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(5, 13)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(83, 16)
        Me.Label25.TabIndex = 90
        Me.Label25.Text = "Incluir NIF/CIF:"
        '
        'txtAnadir
        '
        Me.txtAnadir.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnadir.Location = New System.Drawing.Point(8, 34)
        Me.txtAnadir.Name = "txtAnadir"
        Me.txtAnadir.Size = New System.Drawing.Size(144, 21)
        Me.txtAnadir.TabIndex = 3
        '
        'cbo_busqueda0
        '
        Me.cbo_busqueda0.DropDownHeight = 200
        Me.cbo_busqueda0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda0.DropDownWidth = 300
        Me.cbo_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda0.FormattingEnabled = True
        Me.cbo_busqueda0.IntegralHeight = False
        Me.cbo_busqueda0.Location = New System.Drawing.Point(8, 31)
        Me.cbo_busqueda0.Name = "cbo_busqueda0"
        Me.cbo_busqueda0.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda0.TabIndex = 173
        Me.cbo_busqueda0.TabStop = False
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas0.Location = New System.Drawing.Point(13, 12)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(128, 16)
        Me.lbl_busquedas0.TabIndex = 174
        Me.lbl_busquedas0.Text = "Campo de búsqueda"
        '
        'txt_busqueda0
        '
        Me.txt_busqueda0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda0.Location = New System.Drawing.Point(248, 33)
        Me.txt_busqueda0.Name = "txt_busqueda0"
        Me.txt_busqueda0.Size = New System.Drawing.Size(184, 21)
        Me.txt_busqueda0.TabIndex = 0
        '
        'txt_busqueda1
        '
        Me.txt_busqueda1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda1.Location = New System.Drawing.Point(247, 72)
        Me.txt_busqueda1.Name = "txt_busqueda1"
        Me.txt_busqueda1.Size = New System.Drawing.Size(185, 21)
        Me.txt_busqueda1.TabIndex = 1
        '
        'cbo_busqueda1
        '
        Me.cbo_busqueda1.DropDownHeight = 200
        Me.cbo_busqueda1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda1.DropDownWidth = 300
        Me.cbo_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda1.FormattingEnabled = True
        Me.cbo_busqueda1.IntegralHeight = False
        Me.cbo_busqueda1.Location = New System.Drawing.Point(8, 69)
        Me.cbo_busqueda1.Name = "cbo_busqueda1"
        Me.cbo_busqueda1.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda1.TabIndex = 176
        Me.cbo_busqueda1.TabStop = False
        '
        'txt_busqueda2
        '
        Me.txt_busqueda2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda2.Location = New System.Drawing.Point(248, 113)
        Me.txt_busqueda2.Name = "txt_busqueda2"
        Me.txt_busqueda2.Size = New System.Drawing.Size(185, 21)
        Me.txt_busqueda2.TabIndex = 2
        '
        'cbo_busqueda2
        '
        Me.cbo_busqueda2.DropDownHeight = 200
        Me.cbo_busqueda2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda2.DropDownWidth = 300
        Me.cbo_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda2.FormattingEnabled = True
        Me.cbo_busqueda2.IntegralHeight = False
        Me.cbo_busqueda2.Location = New System.Drawing.Point(8, 110)
        Me.cbo_busqueda2.Name = "cbo_busqueda2"
        Me.cbo_busqueda2.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda2.TabIndex = 179
        Me.cbo_busqueda2.TabStop = False
        '
        'datagrid_busqueda
        '
        Me.datagrid_busqueda.AllowUserToAddRows = False
        Me.datagrid_busqueda.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datagrid_busqueda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.datagrid_busqueda.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.datagrid_busqueda.BackgroundColor = System.Drawing.Color.White
        Me.datagrid_busqueda.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datagrid_busqueda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.datagrid_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datagrid_busqueda.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.datagrid_busqueda.DefaultCellStyle = DataGridViewCellStyle3
        Me.datagrid_busqueda.Location = New System.Drawing.Point(8, 168)
        Me.datagrid_busqueda.Name = "datagrid_busqueda"
        Me.datagrid_busqueda.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datagrid_busqueda.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.datagrid_busqueda.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datagrid_busqueda.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.datagrid_busqueda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.datagrid_busqueda.Size = New System.Drawing.Size(942, 234)
        Me.datagrid_busqueda.TabIndex = 184
        Me.datagrid_busqueda.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopiarToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(110, 26)
        '
        'CopiarToolStripMenuItem
        '
        Me.CopiarToolStripMenuItem.Name = "CopiarToolStripMenuItem"
        Me.CopiarToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.CopiarToolStripMenuItem.Text = "Copiar"
        '
        'lbl_Resultados
        '
        Me.lbl_Resultados.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_Resultados.AutoSize = True
        Me.lbl_Resultados.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Resultados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Resultados.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbl_Resultados.Location = New System.Drawing.Point(34, 607)
        Me.lbl_Resultados.Name = "lbl_Resultados"
        Me.lbl_Resultados.Size = New System.Drawing.Size(125, 16)
        Me.lbl_Resultados.TabIndex = 186
        Me.lbl_Resultados.Text = "Total resultados: 0"
        '
        'CheckedListBusqueda
        '
        Me.CheckedListBusqueda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBusqueda.FormattingEnabled = True
        Me.CheckedListBusqueda.Location = New System.Drawing.Point(566, 8)
        Me.CheckedListBusqueda.Name = "CheckedListBusqueda"
        Me.CheckedListBusqueda.Size = New System.Drawing.Size(262, 139)
        Me.CheckedListBusqueda.TabIndex = 230
        Me.CheckedListBusqueda.TabStop = False
        '
        'txtcifnifcorrecto
        '
        Me.txtcifnifcorrecto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcifnifcorrecto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcifnifcorrecto.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtcifnifcorrecto.Location = New System.Drawing.Point(8, 61)
        Me.txtcifnifcorrecto.Multiline = True
        Me.txtcifnifcorrecto.Name = "txtcifnifcorrecto"
        Me.txtcifnifcorrecto.Size = New System.Drawing.Size(286, 37)
        Me.txtcifnifcorrecto.TabIndex = 232
        Me.txtcifnifcorrecto.TabStop = False
        Me.txtcifnifcorrecto.Text = "INTRO, probamos NIF/CIF"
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
        Me.Button2.Location = New System.Drawing.Point(861, 59)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 405
        Me.Button2.TabStop = False
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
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
        Me.Button1.Location = New System.Drawing.Point(450, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 406
        Me.Button1.TabStop = False
        Me.Button1.Text = "buscar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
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
        Me.Button3.Location = New System.Drawing.Point(834, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(56, 48)
        Me.Button3.TabIndex = 407
        Me.Button3.TabStop = False
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(196, 32)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(98, 25)
        Me.Button4.TabIndex = 408
        Me.Button4.TabStop = False
        Me.Button4.Text = "INCLUIR"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'BuscarSoloColegiados
        '
        Me.BuscarSoloColegiados.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BuscarSoloColegiados.AutoSize = True
        Me.BuscarSoloColegiados.BackColor = System.Drawing.Color.Transparent
        Me.BuscarSoloColegiados.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BuscarSoloColegiados.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuscarSoloColegiados.Location = New System.Drawing.Point(283, 8)
        Me.BuscarSoloColegiados.Name = "BuscarSoloColegiados"
        Me.BuscarSoloColegiados.Size = New System.Drawing.Size(149, 20)
        Me.BuscarSoloColegiados.TabIndex = 422
        Me.BuscarSoloColegiados.Text = "Buscar solo Colegiados"
        Me.BuscarSoloColegiados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BuscarSoloColegiados.UseVisualStyleBackColor = False
        '
        'lblOcultarNuevo
        '
        Me.lblOcultarNuevo.BackColor = System.Drawing.Color.White
        Me.lblOcultarNuevo.Location = New System.Drawing.Point(12, 38)
        Me.lblOcultarNuevo.Name = "lblOcultarNuevo"
        Me.lblOcultarNuevo.Size = New System.Drawing.Size(15, 136)
        Me.lblOcultarNuevo.TabIndex = 423
        Me.lblOcultarNuevo.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CmdEnviar)
        Me.Panel1.Controls.Add(Me.cmdLibroConEtiqueta)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.CheckedListBusqueda)
        Me.Panel1.Controls.Add(Me.BuscarSoloColegiados)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cbo_busqueda1)
        Me.Panel1.Controls.Add(Me.txt_busqueda1)
        Me.Panel1.Controls.Add(Me.cbo_busqueda2)
        Me.Panel1.Controls.Add(Me.txt_busqueda2)
        Me.Panel1.Controls.Add(Me.datagrid_busqueda)
        Me.Panel1.Controls.Add(Me.txt_busqueda0)
        Me.Panel1.Controls.Add(Me.cbo_busqueda0)
        Me.Panel1.Controls.Add(Me.lbl_busquedas0)
        Me.Panel1.Location = New System.Drawing.Point(17, 197)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(955, 407)
        Me.Panel1.TabIndex = 424
        '
        'CmdEnviar
        '
        Me.CmdEnviar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEnviar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEnviar.FlatAppearance.BorderSize = 0
        Me.CmdEnviar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEnviar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEnviar.ForeColor = System.Drawing.Color.White
        Me.CmdEnviar.Image = CType(resources.GetObject("CmdEnviar.Image"), System.Drawing.Image)
        Me.CmdEnviar.Location = New System.Drawing.Point(896, 8)
        Me.CmdEnviar.Name = "CmdEnviar"
        Me.CmdEnviar.Size = New System.Drawing.Size(54, 48)
        Me.CmdEnviar.TabIndex = 453
        Me.CmdEnviar.TabStop = False
        Me.CmdEnviar.Text = "email"
        Me.CmdEnviar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEnviar.UseVisualStyleBackColor = False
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
        Me.cmdLibroConEtiqueta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLibroConEtiqueta.Location = New System.Drawing.Point(834, 84)
        Me.cmdLibroConEtiqueta.Name = "cmdLibroConEtiqueta"
        Me.cmdLibroConEtiqueta.Size = New System.Drawing.Size(116, 63)
        Me.cmdLibroConEtiqueta.TabIndex = 509
        Me.cmdLibroConEtiqueta.TabStop = False
        Me.cmdLibroConEtiqueta.Text = "Etiquetas"
        Me.cmdLibroConEtiqueta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLibroConEtiqueta.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(566, 148)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(94, 17)
        Me.CheckBox1.TabIndex = 423
        Me.CheckBox1.Text = "Sel/Des todos"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(33, 178)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(142, 16)
        Me.Label21.TabIndex = 441
        Me.Label21.Text = "BUSCAR COLEGIADO"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(783, 178)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(179, 16)
        Me.Label1.TabIndex = 442
        Me.Label1.Text = "BUSCAR Y GENERAR EXCEL"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Location = New System.Drawing.Point(14, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 16)
        Me.Label3.TabIndex = 444
        Me.Label3.Text = "NUEVO COLEGIADO"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.txtAnadir)
        Me.Panel2.Controls.Add(Me.txtcifnifcorrecto)
        Me.Panel2.Location = New System.Drawing.Point(17, 58)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(308, 103)
        Me.Panel2.TabIndex = 445
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadosToolStripMenuItem, Me.FacturarToolStripMenuItem, Me.PREMAATToolStripMenuItem, Me.VentanillaÚnicaToolStripMenuItem1, Me.AyudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(984, 24)
        Me.MenuStrip1.TabIndex = 446
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ListadosToolStripMenuItem
        '
        Me.ListadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EstadilloColegiadosToolStripMenuItem, Me.PlataformaCompartidaCOAATIESToolStripMenuItem, Me.ActivatieToolStripMenuItem, Me.CedeDatosToolStripMenuItem, Me.ToolStripMenuItem4, Me.ColegiadosGenerarCSVOutlookToolStripMenuItem})
        Me.ListadosToolStripMenuItem.Name = "ListadosToolStripMenuItem"
        Me.ListadosToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ListadosToolStripMenuItem.Text = "Listados"
        '
        'EstadilloColegiadosToolStripMenuItem
        '
        Me.EstadilloColegiadosToolStripMenuItem.Name = "EstadilloColegiadosToolStripMenuItem"
        Me.EstadilloColegiadosToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.EstadilloColegiadosToolStripMenuItem.Text = "Estadillo Colegiados"
        '
        'PlataformaCompartidaCOAATIESToolStripMenuItem
        '
        Me.PlataformaCompartidaCOAATIESToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportaciónMasivaTodosLosColegiadosToolStripMenuItem})
        Me.PlataformaCompartidaCOAATIESToolStripMenuItem.Name = "PlataformaCompartidaCOAATIESToolStripMenuItem"
        Me.PlataformaCompartidaCOAATIESToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.PlataformaCompartidaCOAATIESToolStripMenuItem.Text = "Plataforma Compartida COAATIES"
        '
        'ImportaciónMasivaTodosLosColegiadosToolStripMenuItem
        '
        Me.ImportaciónMasivaTodosLosColegiadosToolStripMenuItem.Name = "ImportaciónMasivaTodosLosColegiadosToolStripMenuItem"
        Me.ImportaciónMasivaTodosLosColegiadosToolStripMenuItem.Size = New System.Drawing.Size(301, 22)
        Me.ImportaciónMasivaTodosLosColegiadosToolStripMenuItem.Text = "Importación masiva (Todos los colegiados)"
        '
        'ActivatieToolStripMenuItem
        '
        Me.ActivatieToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AltasDesdeFechaToolStripMenuItem, Me.BajasDesdeFechaToolStripMenuItem, Me.ToolStripMenuItem1, Me.ImportaciónMasivaTodasLasAltasToolStripMenuItem, Me.ToolStripMenuItem2, Me.AyudaOnlineActivatieToolStripMenuItem})
        Me.ActivatieToolStripMenuItem.Name = "ActivatieToolStripMenuItem"
        Me.ActivatieToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.ActivatieToolStripMenuItem.Text = "Activatie"
        '
        'AltasDesdeFechaToolStripMenuItem
        '
        Me.AltasDesdeFechaToolStripMenuItem.Name = "AltasDesdeFechaToolStripMenuItem"
        Me.AltasDesdeFechaToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.AltasDesdeFechaToolStripMenuItem.Text = "Solo Altas desde fecha Efecto Activatie"
        '
        'BajasDesdeFechaToolStripMenuItem
        '
        Me.BajasDesdeFechaToolStripMenuItem.Name = "BajasDesdeFechaToolStripMenuItem"
        Me.BajasDesdeFechaToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.BajasDesdeFechaToolStripMenuItem.Text = "Solo Bajas desde fecha"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(300, 6)
        '
        'ImportaciónMasivaTodasLasAltasToolStripMenuItem
        '
        Me.ImportaciónMasivaTodasLasAltasToolStripMenuItem.Name = "ImportaciónMasivaTodasLasAltasToolStripMenuItem"
        Me.ImportaciónMasivaTodasLasAltasToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.ImportaciónMasivaTodasLasAltasToolStripMenuItem.Text = "Importación Masiva (Todos los Colegiados)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(300, 6)
        '
        'AyudaOnlineActivatieToolStripMenuItem
        '
        Me.AyudaOnlineActivatieToolStripMenuItem.Name = "AyudaOnlineActivatieToolStripMenuItem"
        Me.AyudaOnlineActivatieToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.AyudaOnlineActivatieToolStripMenuItem.Text = "Ayuda on-line Activatie"
        '
        'CedeDatosToolStripMenuItem
        '
        Me.CedeDatosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResidentesDeAltaToolStripMenuItem})
        Me.CedeDatosToolStripMenuItem.Name = "CedeDatosToolStripMenuItem"
        Me.CedeDatosToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.CedeDatosToolStripMenuItem.Text = "Cede Datos"
        '
        'ResidentesDeAltaToolStripMenuItem
        '
        Me.ResidentesDeAltaToolStripMenuItem.Name = "ResidentesDeAltaToolStripMenuItem"
        Me.ResidentesDeAltaToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ResidentesDeAltaToolStripMenuItem.Text = "Residentes de Alta"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(301, 6)
        '
        'ColegiadosGenerarCSVOutlookToolStripMenuItem
        '
        Me.ColegiadosGenerarCSVOutlookToolStripMenuItem.Name = "ColegiadosGenerarCSVOutlookToolStripMenuItem"
        Me.ColegiadosGenerarCSVOutlookToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.ColegiadosGenerarCSVOutlookToolStripMenuItem.Text = "Colegiados Generar contactos para Outlook"
        '
        'FacturarToolStripMenuItem
        '
        Me.FacturarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrearFacturasDeCuotaColegialToolStripMenuItem, Me.AyudaComoCrearFacturasCuotaColegialToolStripMenuItem})
        Me.FacturarToolStripMenuItem.Name = "FacturarToolStripMenuItem"
        Me.FacturarToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.FacturarToolStripMenuItem.Text = "Facturar"
        '
        'CrearFacturasDeCuotaColegialToolStripMenuItem
        '
        Me.CrearFacturasDeCuotaColegialToolStripMenuItem.Name = "CrearFacturasDeCuotaColegialToolStripMenuItem"
        Me.CrearFacturasDeCuotaColegialToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.CrearFacturasDeCuotaColegialToolStripMenuItem.Text = "Crear Facturas de Cuota Colegial"
        '
        'AyudaComoCrearFacturasCuotaColegialToolStripMenuItem
        '
        Me.AyudaComoCrearFacturasCuotaColegialToolStripMenuItem.Name = "AyudaComoCrearFacturasCuotaColegialToolStripMenuItem"
        Me.AyudaComoCrearFacturasCuotaColegialToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.AyudaComoCrearFacturasCuotaColegialToolStripMenuItem.Text = "? Ayuda como crear facturas Cuota Colegial"
        '
        'PREMAATToolStripMenuItem
        '
        Me.PREMAATToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportarSábanaPREMAATToolStripMenuItem})
        Me.PREMAATToolStripMenuItem.Name = "PREMAATToolStripMenuItem"
        Me.PREMAATToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.PREMAATToolStripMenuItem.Text = "PREMAAT"
        '
        'ImportarSábanaPREMAATToolStripMenuItem
        '
        Me.ImportarSábanaPREMAATToolStripMenuItem.Name = "ImportarSábanaPREMAATToolStripMenuItem"
        Me.ImportarSábanaPREMAATToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ImportarSábanaPREMAATToolStripMenuItem.Text = "Importar Sábana PREMAAT"
        '
        'VentanillaÚnicaToolStripMenuItem1
        '
        Me.VentanillaÚnicaToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GenerarXMLVentanillaÚnicaToolStripMenuItem, Me.ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem, Me.ToolStripMenuItem3, Me.ComunicarDatosVentanillaÚnicaToolStripMenuItem, Me.ToolStripSeparator2, Me.AyudaComunicaciónONLINEToolStripMenuItem, Me.BorraSociedadToolStripMenuItem})
        Me.VentanillaÚnicaToolStripMenuItem1.Name = "VentanillaÚnicaToolStripMenuItem1"
        Me.VentanillaÚnicaToolStripMenuItem1.Size = New System.Drawing.Size(104, 20)
        Me.VentanillaÚnicaToolStripMenuItem1.Text = "Ventanilla Única"
        '
        'GenerarXMLVentanillaÚnicaToolStripMenuItem
        '
        Me.GenerarXMLVentanillaÚnicaToolStripMenuItem.Name = "GenerarXMLVentanillaÚnicaToolStripMenuItem"
        Me.GenerarXMLVentanillaÚnicaToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.GenerarXMLVentanillaÚnicaToolStripMenuItem.Text = "0) Generar XML Ventanilla Única"
        '
        'ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem
        '
        Me.ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem.Name = "ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem"
        Me.ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem.Text = "1) Importar Acreditado de Ventanilla Única"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(311, 6)
        '
        'ComunicarDatosVentanillaÚnicaToolStripMenuItem
        '
        Me.ComunicarDatosVentanillaÚnicaToolStripMenuItem.Name = "ComunicarDatosVentanillaÚnicaToolStripMenuItem"
        Me.ComunicarDatosVentanillaÚnicaToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.ComunicarDatosVentanillaÚnicaToolStripMenuItem.Text = "2) Comunicar datos Ventanilla Única ONLINE "
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(311, 6)
        '
        'AyudaComunicaciónONLINEToolStripMenuItem
        '
        Me.AyudaComunicaciónONLINEToolStripMenuItem.Name = "AyudaComunicaciónONLINEToolStripMenuItem"
        Me.AyudaComunicaciónONLINEToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.AyudaComunicaciónONLINEToolStripMenuItem.Text = "? Ayuda Ventanilla Única"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Image = My.Resources.Resources.ayuda
        Me.Button5.Location = New System.Drawing.Point(757, 59)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(98, 98)
        Me.Button5.TabIndex = 447
        Me.Button5.TabStop = False
        Me.Button5.Text = "ayuda"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button6.FlatAppearance.BorderSize = 0
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(219, 3)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(98, 98)
        Me.Button6.TabIndex = 448
        Me.Button6.TabStop = False
        Me.Button6.Text = "listas seleccion"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.UseVisualStyleBackColor = False
        '
        'btn_guardar
        '
        Me.btn_guardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_guardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_guardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_guardar.FlatAppearance.BorderSize = 0
        Me.btn_guardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_guardar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_guardar.ForeColor = System.Drawing.Color.White
        Me.btn_guardar.Image = CType(resources.GetObject("btn_guardar.Image"), System.Drawing.Image)
        Me.btn_guardar.Location = New System.Drawing.Point(69, 3)
        Me.btn_guardar.Name = "btn_guardar"
        Me.btn_guardar.Size = New System.Drawing.Size(98, 98)
        Me.btn_guardar.TabIndex = 450
        Me.btn_guardar.TabStop = False
        Me.btn_guardar.Text = "lista por busqueda"
        Me.btn_guardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_guardar.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cmbBusquedaColegiadosAvanzada)
        Me.Panel3.Controls.Add(Me.btn_guardar)
        Me.Panel3.Controls.Add(Me.Button6)
        Me.Panel3.Location = New System.Drawing.Point(353, 59)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(391, 132)
        Me.Panel3.TabIndex = 451
        '
        'cmbBusquedaColegiadosAvanzada
        '
        Me.cmbBusquedaColegiadosAvanzada.DropDownHeight = 200
        Me.cmbBusquedaColegiadosAvanzada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBusquedaColegiadosAvanzada.DropDownWidth = 300
        Me.cmbBusquedaColegiadosAvanzada.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBusquedaColegiadosAvanzada.FormattingEnabled = True
        Me.cmbBusquedaColegiadosAvanzada.IntegralHeight = False
        Me.cmbBusquedaColegiadosAvanzada.Location = New System.Drawing.Point(3, 103)
        Me.cmbBusquedaColegiadosAvanzada.Name = "cmbBusquedaColegiadosAvanzada"
        Me.cmbBusquedaColegiadosAvanzada.Size = New System.Drawing.Size(383, 24)
        Me.cmbBusquedaColegiadosAvanzada.TabIndex = 452
        Me.cmbBusquedaColegiadosAvanzada.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label4.Location = New System.Drawing.Point(354, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(167, 16)
        Me.Label4.TabIndex = 452
        Me.Label4.Text = "LISTAS PARAMETRIZADAS"
        '
        'BorraSociedadToolStripMenuItem
        '
        Me.BorraSociedadToolStripMenuItem.Name = "BorraSociedadToolStripMenuItem"
        Me.BorraSociedadToolStripMenuItem.Size = New System.Drawing.Size(314, 22)
        Me.BorraSociedadToolStripMenuItem.Text = "borra sociedad"
        Me.BorraSociedadToolStripMenuItem.Visible = False
        '
        'fbusquedacol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(984, 641)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblOcultarNuevo)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lbl_Resultados)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fbusquedacol"
        Me.Text = "BUSQUEDA DE COLEGIADOS"
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

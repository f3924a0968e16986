<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fbusquedacur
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fbusquedacur))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.fxg_busqueda = New System.Windows.Forms.DataGridView()
        Me.cbo_busqueda2 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda1 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda0 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda4 = New System.Windows.Forms.ComboBox()
        Me.cbo_busqueda3 = New System.Windows.Forms.ComboBox()
        Me.cmd_buscar = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtUltimos = New System.Windows.Forms.TextBox()
        Me.txt_busqueda0 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda3 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda4 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda2 = New System.Windows.Forms.TextBox()
        Me.txt_busqueda1 = New System.Windows.Forms.TextBox()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbEstados = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdNuevo = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.FechaInicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaFinal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaCurso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CCurso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Estado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colegio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.inscritos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.admitidos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.fxg_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.fxg_busqueda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.fxg_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fxg_busqueda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FechaInicio, Me.FechaFinal, Me.FechaCurso, Me.CCurso, Me.Nombre, Me.Estado, Me.Colegio, Me.inscritos, Me.admitidos})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.fxg_busqueda.DefaultCellStyle = DataGridViewCellStyle3
        Me.fxg_busqueda.Location = New System.Drawing.Point(12, 198)
        Me.fxg_busqueda.Name = "fxg_busqueda"
        Me.fxg_busqueda.ReadOnly = True
        Me.fxg_busqueda.RowHeadersWidth = 20
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fxg_busqueda.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.fxg_busqueda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.fxg_busqueda.Size = New System.Drawing.Size(969, 522)
        Me.fxg_busqueda.TabIndex = 185
        Me.fxg_busqueda.TabStop = False
        '
        'cbo_busqueda2
        '
        Me.cbo_busqueda2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda2.FormattingEnabled = True
        Me.cbo_busqueda2.Location = New System.Drawing.Point(3, 98)
        Me.cbo_busqueda2.Name = "cbo_busqueda2"
        Me.cbo_busqueda2.Size = New System.Drawing.Size(159, 24)
        Me.cbo_busqueda2.TabIndex = 192
        '
        'cbo_busqueda1
        '
        Me.cbo_busqueda1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda1.FormattingEnabled = True
        Me.cbo_busqueda1.Location = New System.Drawing.Point(3, 66)
        Me.cbo_busqueda1.Name = "cbo_busqueda1"
        Me.cbo_busqueda1.Size = New System.Drawing.Size(159, 24)
        Me.cbo_busqueda1.TabIndex = 189
        '
        'cbo_busqueda0
        '
        Me.cbo_busqueda0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda0.FormattingEnabled = True
        Me.cbo_busqueda0.Location = New System.Drawing.Point(3, 35)
        Me.cbo_busqueda0.Name = "cbo_busqueda0"
        Me.cbo_busqueda0.Size = New System.Drawing.Size(159, 24)
        Me.cbo_busqueda0.TabIndex = 186
        '
        'cbo_busqueda4
        '
        Me.cbo_busqueda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_busqueda4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda4.FormattingEnabled = True
        Me.cbo_busqueda4.Location = New System.Drawing.Point(317, 98)
        Me.cbo_busqueda4.Name = "cbo_busqueda4"
        Me.cbo_busqueda4.Size = New System.Drawing.Size(135, 24)
        Me.cbo_busqueda4.TabIndex = 201
        '
        'cbo_busqueda3
        '
        Me.cbo_busqueda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_busqueda3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda3.FormattingEnabled = True
        Me.cbo_busqueda3.Location = New System.Drawing.Point(317, 68)
        Me.cbo_busqueda3.Name = "cbo_busqueda3"
        Me.cbo_busqueda3.Size = New System.Drawing.Size(135, 24)
        Me.cbo_busqueda3.TabIndex = 198
        '
        'cmd_buscar
        '
        Me.cmd_buscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_buscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_buscar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd_buscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_buscar.ForeColor = System.Drawing.Color.White
        Me.cmd_buscar.Image = CType(resources.GetObject("cmd_buscar.Image"), System.Drawing.Image)
        Me.cmd_buscar.Location = New System.Drawing.Point(606, 33)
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
        Me.Label18.Location = New System.Drawing.Point(493, 10)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 16)
        Me.Label18.TabIndex = 211
        Me.Label18.Text = "Últimos"
        '
        'TxtUltimos
        '
        Me.TxtUltimos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtUltimos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUltimos.Location = New System.Drawing.Point(541, 9)
        Me.TxtUltimos.Name = "TxtUltimos"
        Me.TxtUltimos.Size = New System.Drawing.Size(57, 21)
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
        Me.txt_busqueda0.Size = New System.Drawing.Size(140, 21)
        Me.txt_busqueda0.TabIndex = 188
        '
        'txt_busqueda3
        '
        Me.txt_busqueda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda3.Location = New System.Drawing.Point(459, 69)
        Me.txt_busqueda3.Name = "txt_busqueda3"
        Me.txt_busqueda3.Size = New System.Drawing.Size(140, 21)
        Me.txt_busqueda3.TabIndex = 200
        '
        'txt_busqueda4
        '
        Me.txt_busqueda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda4.Location = New System.Drawing.Point(459, 101)
        Me.txt_busqueda4.Name = "txt_busqueda4"
        Me.txt_busqueda4.Size = New System.Drawing.Size(140, 21)
        Me.txt_busqueda4.TabIndex = 203
        '
        'txt_busqueda2
        '
        Me.txt_busqueda2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda2.Location = New System.Drawing.Point(168, 101)
        Me.txt_busqueda2.Name = "txt_busqueda2"
        Me.txt_busqueda2.Size = New System.Drawing.Size(140, 21)
        Me.txt_busqueda2.TabIndex = 194
        '
        'txt_busqueda1
        '
        Me.txt_busqueda1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda1.Location = New System.Drawing.Point(168, 68)
        Me.txt_busqueda1.Name = "txt_busqueda1"
        Me.txt_busqueda1.Size = New System.Drawing.Size(140, 21)
        Me.txt_busqueda1.TabIndex = 191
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
        Me.Panel2.Controls.Add(Me.TxtUltimos)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.cmd_buscar)
        Me.Panel2.Controls.Add(Me.txt_busqueda4)
        Me.Panel2.Controls.Add(Me.lbl_busquedas0)
        Me.Panel2.Controls.Add(Me.cbo_busqueda4)
        Me.Panel2.Controls.Add(Me.txt_busqueda3)
        Me.Panel2.Controls.Add(Me.cbo_busqueda3)
        Me.Panel2.Controls.Add(Me.txt_busqueda2)
        Me.Panel2.Controls.Add(Me.cbo_busqueda2)
        Me.Panel2.Controls.Add(Me.txt_busqueda1)
        Me.Panel2.Controls.Add(Me.cbo_busqueda1)
        Me.Panel2.Controls.Add(Me.txt_busqueda0)
        Me.Panel2.Controls.Add(Me.cbo_busqueda0)
        Me.Panel2.Location = New System.Drawing.Point(266, 54)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(710, 138)
        Me.Panel2.TabIndex = 444
        '
        'cmbEstados
        '
        Me.cmbEstados.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEstados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstados.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEstados.FormattingEnabled = True
        Me.cmbEstados.Location = New System.Drawing.Point(317, 35)
        Me.cmbEstados.Name = "cmbEstados"
        Me.cmbEstados.Size = New System.Drawing.Size(282, 24)
        Me.cmbEstados.TabIndex = 445
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AyudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(993, 24)
        Me.MenuStrip1.TabIndex = 446
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage1.Controls.Add(Me.cmdNuevo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(244, 140)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Buscar Curso"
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
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(252, 166)
        Me.TabControl1.TabIndex = 447
        '
        'FechaInicio
        '
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.FechaInicio.DefaultCellStyle = DataGridViewCellStyle4
        Me.FechaInicio.HeaderText = "Fecha Inicio"
        Me.FechaInicio.Name = "FechaInicio"
        Me.FechaInicio.ReadOnly = True
        Me.FechaInicio.Width = 90
        '
        'FechaFinal
        '
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.FechaFinal.DefaultCellStyle = DataGridViewCellStyle5
        Me.FechaFinal.HeaderText = "Fecha Final"
        Me.FechaFinal.Name = "FechaFinal"
        Me.FechaFinal.ReadOnly = True
        Me.FechaFinal.Width = 90
        '
        'FechaCurso
        '
        DataGridViewCellStyle6.Format = "d"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.FechaCurso.DefaultCellStyle = DataGridViewCellStyle6
        Me.FechaCurso.HeaderText = "Fecha Creación"
        Me.FechaCurso.Name = "FechaCurso"
        Me.FechaCurso.ReadOnly = True
        Me.FechaCurso.Width = 90
        '
        'CCurso
        '
        Me.CCurso.HeaderText = "ID Curso"
        Me.CCurso.Name = "CCurso"
        Me.CCurso.ReadOnly = True
        Me.CCurso.Width = 85
        '
        'Nombre
        '
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 500
        '
        'Estado
        '
        Me.Estado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Estado.DefaultCellStyle = DataGridViewCellStyle7
        Me.Estado.HeaderText = "Estado"
        Me.Estado.Name = "Estado"
        Me.Estado.ReadOnly = True
        Me.Estado.Width = 73
        '
        'Colegio
        '
        Me.Colegio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Colegio.HeaderText = "Colegio Organizador"
        Me.Colegio.Name = "Colegio"
        Me.Colegio.ReadOnly = True
        Me.Colegio.Width = 142
        '
        'inscritos
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.NullValue = Nothing
        Me.inscritos.DefaultCellStyle = DataGridViewCellStyle8
        Me.inscritos.HeaderText = "Nº Alumnos Inscritos"
        Me.inscritos.Name = "inscritos"
        Me.inscritos.ReadOnly = True
        Me.inscritos.Width = 80
        '
        'admitidos
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.admitidos.DefaultCellStyle = DataGridViewCellStyle10
        Me.admitidos.HeaderText = "Nº Alumnos Admitidos"
        Me.admitidos.Name = "admitidos"
        Me.admitidos.ReadOnly = True
        Me.admitidos.Width = 80
        '
        'fbusquedacur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(993, 742)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.fxg_busqueda)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "fbusquedacur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BÚSQUEDA DE CURSOS"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.fxg_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbo_busqueda2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_busqueda1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_busqueda0 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_busqueda4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_busqueda3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmd_buscar As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtUltimos As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda0 As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda1 As System.Windows.Forms.TextBox
    Public WithEvents fxg_busqueda As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_busquedas0 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AyudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbEstados As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdNuevo As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents FechaInicio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaFinal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaCurso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CCurso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Estado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Colegio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents inscritos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents admitidos As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fincidencias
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fincidencias))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HojaAyuntamientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblMensajes = New System.Windows.Forms.Label()
        Me.GridIncidencias = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Incidencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdNuevo = New System.Windows.Forms.Button()
        Me.CmdEliminar = New System.Windows.Forms.Button()
        Me.CmdEnviar = New System.Windows.Forms.Button()
        Me.CmdImprimir = New System.Windows.Forms.Button()
        Me.LblMensajes2 = New System.Windows.Forms.Label()
        Me.GridIncidenciasDetectadas = New System.Windows.Forms.DataGridView()
        Me.CmdGuardar = New System.Windows.Forms.Button()
        Me.CmdEliminar2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmd_buscar = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.GridIncidencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridIncidenciasDetectadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.SalirToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1048, 24)
        Me.MenuStrip1.TabIndex = 91
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuardarToolStripMenuItem, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.GuardarToolStripMenuItem.Text = "&Guardar"
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HojaAyuntamientoToolStripMenuItem, Me.GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ImprimirToolStripMenuItem.Text = "&Imprimir"
        '
        'HojaAyuntamientoToolStripMenuItem
        '
        Me.HojaAyuntamientoToolStripMenuItem.Name = "HojaAyuntamientoToolStripMenuItem"
        Me.HojaAyuntamientoToolStripMenuItem.Size = New System.Drawing.Size(301, 22)
        Me.HojaAyuntamientoToolStripMenuItem.Text = "Incidencias"
        '
        'GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem
        '
        Me.GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem.Name = "GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem"
        Me.GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem.Size = New System.Drawing.Size(301, 22)
        Me.GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem.Text = "Generar Documento Denegación de Visado"
        '
        'SalirToolStripMenuItem2
        '
        Me.SalirToolStripMenuItem2.Name = "SalirToolStripMenuItem2"
        Me.SalirToolStripMenuItem2.Size = New System.Drawing.Size(41, 20)
        Me.SalirToolStripMenuItem2.Text = "&Salir"
        '
        'LblMensajes
        '
        Me.LblMensajes.AutoSize = True
        Me.LblMensajes.BackColor = System.Drawing.Color.Transparent
        Me.LblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.LblMensajes.Location = New System.Drawing.Point(59, 58)
        Me.LblMensajes.Name = "LblMensajes"
        Me.LblMensajes.Size = New System.Drawing.Size(253, 16)
        Me.LblMensajes.TabIndex = 92
        Me.LblMensajes.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.LblMensajes.Visible = False
        '
        'GridIncidencias
        '
        Me.GridIncidencias.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridIncidencias.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.GridIncidencias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridIncidencias.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GridIncidencias.BackgroundColor = System.Drawing.Color.White
        Me.GridIncidencias.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridIncidencias.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.GridIncidencias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridIncidencias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Incidencia})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridIncidencias.DefaultCellStyle = DataGridViewCellStyle3
        Me.GridIncidencias.Location = New System.Drawing.Point(62, 190)
        Me.GridIncidencias.Name = "GridIncidencias"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridIncidencias.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.GridIncidencias.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridIncidencias.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.GridIncidencias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridIncidencias.Size = New System.Drawing.Size(865, 175)
        Me.GridIncidencias.TabIndex = 441
        Me.GridIncidencias.TabStop = False
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        '
        'Incidencia
        '
        Me.Incidencia.HeaderText = "Incidencia"
        Me.Incidencia.Name = "Incidencia"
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
        Me.CmdSalir.Location = New System.Drawing.Point(941, 58)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.CmdSalir.TabIndex = 443
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'CmdNuevo
        '
        Me.CmdNuevo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdNuevo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdNuevo.FlatAppearance.BorderSize = 0
        Me.CmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNuevo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNuevo.ForeColor = System.Drawing.Color.White
        Me.CmdNuevo.Image = CType(resources.GetObject("CmdNuevo.Image"), System.Drawing.Image)
        Me.CmdNuevo.Location = New System.Drawing.Point(565, 81)
        Me.CmdNuevo.Name = "CmdNuevo"
        Me.CmdNuevo.Size = New System.Drawing.Size(98, 98)
        Me.CmdNuevo.TabIndex = 445
        Me.CmdNuevo.TabStop = False
        Me.CmdNuevo.Text = "nuevo"
        Me.CmdNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdNuevo.UseVisualStyleBackColor = False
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
        Me.CmdEliminar.Location = New System.Drawing.Point(669, 81)
        Me.CmdEliminar.Name = "CmdEliminar"
        Me.CmdEliminar.Size = New System.Drawing.Size(98, 98)
        Me.CmdEliminar.TabIndex = 446
        Me.CmdEliminar.TabStop = False
        Me.CmdEliminar.Text = "eliminar"
        Me.CmdEliminar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEliminar.UseVisualStyleBackColor = False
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
        Me.CmdEnviar.Location = New System.Drawing.Point(449, 391)
        Me.CmdEnviar.Name = "CmdEnviar"
        Me.CmdEnviar.Size = New System.Drawing.Size(98, 98)
        Me.CmdEnviar.TabIndex = 447
        Me.CmdEnviar.TabStop = False
        Me.CmdEnviar.Text = "email"
        Me.CmdEnviar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEnviar.UseVisualStyleBackColor = False
        '
        'CmdImprimir
        '
        Me.CmdImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdImprimir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdImprimir.FlatAppearance.BorderSize = 0
        Me.CmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdImprimir.ForeColor = System.Drawing.Color.White
        Me.CmdImprimir.Image = CType(resources.GetObject("CmdImprimir.Image"), System.Drawing.Image)
        Me.CmdImprimir.Location = New System.Drawing.Point(655, 391)
        Me.CmdImprimir.Name = "CmdImprimir"
        Me.CmdImprimir.Size = New System.Drawing.Size(98, 98)
        Me.CmdImprimir.TabIndex = 448
        Me.CmdImprimir.TabStop = False
        Me.CmdImprimir.Text = "imprimir"
        Me.CmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdImprimir.UseVisualStyleBackColor = False
        '
        'LblMensajes2
        '
        Me.LblMensajes2.BackColor = System.Drawing.Color.Transparent
        Me.LblMensajes2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblMensajes2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensajes2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LblMensajes2.Location = New System.Drawing.Point(59, 391)
        Me.LblMensajes2.Name = "LblMensajes2"
        Me.LblMensajes2.Size = New System.Drawing.Size(178, 57)
        Me.LblMensajes2.TabIndex = 449
        Me.LblMensajes2.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.LblMensajes2.Visible = False
        '
        'GridIncidenciasDetectadas
        '
        Me.GridIncidenciasDetectadas.AllowUserToAddRows = False
        Me.GridIncidenciasDetectadas.BackgroundColor = System.Drawing.Color.White
        Me.GridIncidenciasDetectadas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridIncidenciasDetectadas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridIncidenciasDetectadas.Location = New System.Drawing.Point(23, 495)
        Me.GridIncidenciasDetectadas.Name = "GridIncidenciasDetectadas"
        Me.GridIncidenciasDetectadas.Size = New System.Drawing.Size(898, 204)
        Me.GridIncidenciasDetectadas.TabIndex = 450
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
        Me.CmdGuardar.Location = New System.Drawing.Point(243, 391)
        Me.CmdGuardar.Name = "CmdGuardar"
        Me.CmdGuardar.Size = New System.Drawing.Size(98, 98)
        Me.CmdGuardar.TabIndex = 451
        Me.CmdGuardar.TabStop = False
        Me.CmdGuardar.Text = "guardar"
        Me.CmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdGuardar.UseVisualStyleBackColor = False
        '
        'CmdEliminar2
        '
        Me.CmdEliminar2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar2.Enabled = False
        Me.CmdEliminar2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar2.FlatAppearance.BorderSize = 0
        Me.CmdEliminar2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEliminar2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEliminar2.ForeColor = System.Drawing.Color.White
        Me.CmdEliminar2.Image = CType(resources.GetObject("CmdEliminar2.Image"), System.Drawing.Image)
        Me.CmdEliminar2.Location = New System.Drawing.Point(346, 391)
        Me.CmdEliminar2.Name = "CmdEliminar2"
        Me.CmdEliminar2.Size = New System.Drawing.Size(98, 98)
        Me.CmdEliminar2.TabIndex = 452
        Me.CmdEliminar2.TabStop = False
        Me.CmdEliminar2.Text = "eliminar"
        Me.CmdEliminar2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEliminar2.UseVisualStyleBackColor = False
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
        Me.Button1.Location = New System.Drawing.Point(552, 391)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 453
        Me.Button1.TabStop = False
        Me.Button1.Text = "sms"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cmd_buscar
        '
        Me.cmd_buscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_buscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_buscar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd_buscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_buscar.ForeColor = System.Drawing.Color.White
        Me.cmd_buscar.Image = CType(resources.GetObject("cmd_buscar.Image"), System.Drawing.Image)
        Me.cmd_buscar.Location = New System.Drawing.Point(382, 3)
        Me.cmd_buscar.Name = "cmd_buscar"
        Me.cmd_buscar.Size = New System.Drawing.Size(98, 98)
        Me.cmd_buscar.TabIndex = 204
        Me.cmd_buscar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Controls.Add(Me.lbl_busquedas0)
        Me.Panel2.Controls.Add(Me.cmd_buscar)
        Me.Panel2.Location = New System.Drawing.Point(62, 77)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(485, 107)
        Me.Panel2.TabIndex = 454
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas0.Location = New System.Drawing.Point(3, 3)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(107, 16)
        Me.lbl_busquedas0.TabIndex = 205
        Me.lbl_busquedas0.Text = "Buscar Incidencia:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(21, 43)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(343, 20)
        Me.TextBox1.TabIndex = 206
        '
        'fincidencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1048, 722)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CmdEliminar2)
        Me.Controls.Add(Me.CmdGuardar)
        Me.Controls.Add(Me.GridIncidenciasDetectadas)
        Me.Controls.Add(Me.LblMensajes2)
        Me.Controls.Add(Me.CmdImprimir)
        Me.Controls.Add(Me.CmdEnviar)
        Me.Controls.Add(Me.CmdEliminar)
        Me.Controls.Add(Me.CmdNuevo)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.GridIncidencias)
        Me.Controls.Add(Me.LblMensajes)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fincidencias"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "INCIDENCIAS CONTRATO"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.GridIncidencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridIncidenciasDetectadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HojaAyuntamientoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblMensajes As System.Windows.Forms.Label
    Public WithEvents GridIncidencias As System.Windows.Forms.DataGridView
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents CmdNuevo As System.Windows.Forms.Button
    Friend WithEvents CmdEliminar As System.Windows.Forms.Button
    Friend WithEvents CmdEnviar As System.Windows.Forms.Button
    Friend WithEvents CmdImprimir As System.Windows.Forms.Button
    Friend WithEvents LblMensajes2 As System.Windows.Forms.Label
    Friend WithEvents GridIncidenciasDetectadas As System.Windows.Forms.DataGridView
    Friend WithEvents CmdGuardar As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Incidencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmdEliminar2 As System.Windows.Forms.Button
    Friend WithEvents GenerarDocumentoDenegaciónDeVisadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmd_buscar As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_busquedas0 As System.Windows.Forms.Label
End Class

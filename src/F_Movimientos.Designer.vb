<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Movimientos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Movimientos))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.GridMovimientos = New System.Windows.Forms.DataGridView()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.cmdEliminarMovimiento = New System.Windows.Forms.Button()
        Me.cmdNuevoMovimiento = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtMovDescripcion = New System.Windows.Forms.TextBox()
        Me.cmbMov = New System.Windows.Forms.ComboBox()
        Me.txtMovFecha = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        CType(Me.GridMovimientos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdSalir
        '
        Me.CmdSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalir.FlatAppearance.BorderSize = 0
        Me.CmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSalir.ForeColor = System.Drawing.Color.White
        Me.CmdSalir.Image = CType(resources.GetObject("CmdSalir.Image"), System.Drawing.Image)
        Me.CmdSalir.Location = New System.Drawing.Point(828, 12)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.CmdSalir.TabIndex = 10
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'GridMovimientos
        '
        Me.GridMovimientos.BackgroundColor = System.Drawing.Color.White
        Me.GridMovimientos.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridMovimientos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridMovimientos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridMovimientos.DefaultCellStyle = DataGridViewCellStyle2
        Me.GridMovimientos.Location = New System.Drawing.Point(14, 116)
        Me.GridMovimientos.Name = "GridMovimientos"
        Me.GridMovimientos.Size = New System.Drawing.Size(912, 342)
        Me.GridMovimientos.TabIndex = 11
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblTitulo.Location = New System.Drawing.Point(14, 12)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(253, 16)
        Me.lblTitulo.TabIndex = 458
        Me.lblTitulo.Text = "ESPACIO RESERVADO PARA MENSAJES"
        '
        'cmdEliminarMovimiento
        '
        Me.cmdEliminarMovimiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEliminarMovimiento.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEliminarMovimiento.FlatAppearance.BorderSize = 0
        Me.cmdEliminarMovimiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEliminarMovimiento.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEliminarMovimiento.ForeColor = System.Drawing.Color.White
        Me.cmdEliminarMovimiento.Image = CType(resources.GetObject("cmdEliminarMovimiento.Image"), System.Drawing.Image)
        Me.cmdEliminarMovimiento.Location = New System.Drawing.Point(0, 0)
        Me.cmdEliminarMovimiento.Name = "cmdEliminarMovimiento"
        Me.cmdEliminarMovimiento.Size = New System.Drawing.Size(46, 56)
        Me.cmdEliminarMovimiento.TabIndex = 462
        Me.cmdEliminarMovimiento.TabStop = False
        Me.cmdEliminarMovimiento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdEliminarMovimiento.UseVisualStyleBackColor = False
        '
        'cmdNuevoMovimiento
        '
        Me.cmdNuevoMovimiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoMovimiento.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoMovimiento.FlatAppearance.BorderSize = 0
        Me.cmdNuevoMovimiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoMovimiento.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoMovimiento.ForeColor = System.Drawing.Color.White
        Me.cmdNuevoMovimiento.Image = CType(resources.GetObject("cmdNuevoMovimiento.Image"), System.Drawing.Image)
        Me.cmdNuevoMovimiento.Location = New System.Drawing.Point(52, 0)
        Me.cmdNuevoMovimiento.Name = "cmdNuevoMovimiento"
        Me.cmdNuevoMovimiento.Size = New System.Drawing.Size(47, 56)
        Me.cmdNuevoMovimiento.TabIndex = 461
        Me.cmdNuevoMovimiento.TabStop = False
        Me.cmdNuevoMovimiento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdNuevoMovimiento.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtMovDescripcion)
        Me.Panel1.Controls.Add(Me.cmbMov)
        Me.Panel1.Controls.Add(Me.txtMovFecha)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.cmdEliminarMovimiento)
        Me.Panel1.Controls.Add(Me.cmdNuevoMovimiento)
        Me.Panel1.Location = New System.Drawing.Point(14, 53)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(742, 56)
        Me.Panel1.TabIndex = 465
        '
        'txtMovDescripcion
        '
        Me.txtMovDescripcion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMovDescripcion.Location = New System.Drawing.Point(251, 30)
        Me.txtMovDescripcion.Name = "txtMovDescripcion"
        Me.txtMovDescripcion.Size = New System.Drawing.Size(484, 21)
        Me.txtMovDescripcion.TabIndex = 466
        '
        'cmbMov
        '
        Me.cmbMov.DropDownHeight = 96
        Me.cmbMov.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMov.FormattingEnabled = True
        Me.cmbMov.IntegralHeight = False
        Me.cmbMov.Location = New System.Drawing.Point(156, 3)
        Me.cmbMov.Name = "cmbMov"
        Me.cmbMov.Size = New System.Drawing.Size(292, 24)
        Me.cmbMov.TabIndex = 465
        '
        'txtMovFecha
        '
        Me.txtMovFecha.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMovFecha.Location = New System.Drawing.Point(156, 30)
        Me.txtMovFecha.Name = "txtMovFecha"
        Me.txtMovFecha.Size = New System.Drawing.Size(89, 21)
        Me.txtMovFecha.TabIndex = 463
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(105, 11)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(45, 16)
        Me.Label43.TabIndex = 464
        Me.Label43.Text = "Nuevo"
        '
        'F_Movimientos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(942, 471)
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.GridMovimientos)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Movimientos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HISTÓRICO"
        CType(Me.GridMovimientos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents GridMovimientos As System.Windows.Forms.DataGridView
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents cmdEliminarMovimiento As System.Windows.Forms.Button
    Friend WithEvents cmdNuevoMovimiento As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtMovFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtMovDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents cmbMov As System.Windows.Forms.ComboBox
End Class

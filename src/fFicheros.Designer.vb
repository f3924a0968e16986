<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fFicheros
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fFicheros))
        Me.DGridFicheros = New System.Windows.Forms.DataGridView()
        Me.CmdCarpeta = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.txtRuta = New System.Windows.Forms.TextBox()
        Me.cmdDirectorio = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LblExpediente = New System.Windows.Forms.Label()
        Me.CmdBorrar = New System.Windows.Forms.Button()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabFirmar = New System.Windows.Forms.TabPage()
        Me.tabVerificar = New System.Windows.Forms.TabPage()
        Me.ccodigoCSV = New System.Windows.Forms.Label()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        CType(Me.DGridFicheros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGridFicheros
        '
        Me.DGridFicheros.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGridFicheros.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGridFicheros.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGridFicheros.BackgroundColor = System.Drawing.Color.White
        Me.DGridFicheros.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGridFicheros.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGridFicheros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGridFicheros.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGridFicheros.Location = New System.Drawing.Point(12, 170)
        Me.DGridFicheros.Name = "DGridFicheros"
        Me.DGridFicheros.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGridFicheros.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGridFicheros.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGridFicheros.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DGridFicheros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGridFicheros.Size = New System.Drawing.Size(577, 452)
        Me.DGridFicheros.TabIndex = 411
        Me.DGridFicheros.TabStop = False
        '
        'CmdCarpeta
        '
        Me.CmdCarpeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdCarpeta.BackgroundImage = CType(resources.GetObject("CmdCarpeta.BackgroundImage"), System.Drawing.Image)
        Me.CmdCarpeta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CmdCarpeta.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdCarpeta.FlatAppearance.BorderSize = 0
        Me.CmdCarpeta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCarpeta.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCarpeta.ForeColor = System.Drawing.Color.White
        Me.CmdCarpeta.Location = New System.Drawing.Point(15, 38)
        Me.CmdCarpeta.Name = "CmdCarpeta"
        Me.CmdCarpeta.Size = New System.Drawing.Size(98, 98)
        Me.CmdCarpeta.TabIndex = 417
        Me.CmdCarpeta.TabStop = False
        Me.CmdCarpeta.Text = "Carpeta"
        Me.CmdCarpeta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdCarpeta.UseVisualStyleBackColor = False
        '
        'btnSalir
        '
        Me.btnSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnSalir.BackgroundImage = CType(resources.GetObject("btnSalir.BackgroundImage"), System.Drawing.Image)
        Me.btnSalir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSalir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnSalir.FlatAppearance.BorderSize = 0
        Me.btnSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalir.ForeColor = System.Drawing.Color.White
        Me.btnSalir.Location = New System.Drawing.Point(442, 38)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(98, 98)
        Me.btnSalir.TabIndex = 418
        Me.btnSalir.TabStop = False
        Me.btnSalir.Text = "salir"
        Me.btnSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSalir.UseVisualStyleBackColor = False
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLimpiar.BackgroundImage = CType(resources.GetObject("cmdLimpiar.BackgroundImage"), System.Drawing.Image)
        Me.cmdLimpiar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdLimpiar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLimpiar.FlatAppearance.BorderSize = 0
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLimpiar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.White
        Me.cmdLimpiar.Location = New System.Drawing.Point(122, 38)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(98, 98)
        Me.cmdLimpiar.TabIndex = 437
        Me.cmdLimpiar.TabStop = False
        Me.cmdLimpiar.Text = "Actualizar"
        Me.cmdLimpiar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'txtRuta
        '
        Me.txtRuta.Location = New System.Drawing.Point(15, 142)
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(526, 20)
        Me.txtRuta.TabIndex = 438
        '
        'cmdDirectorio
        '
        Me.cmdDirectorio.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdDirectorio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDirectorio.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDirectorio.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdDirectorio.Location = New System.Drawing.Point(547, 141)
        Me.cmdDirectorio.Name = "cmdDirectorio"
        Me.cmdDirectorio.Size = New System.Drawing.Size(42, 20)
        Me.cmdDirectorio.TabIndex = 439
        Me.cmdDirectorio.Text = "..."
        Me.cmdDirectorio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblExpediente
        '
        Me.LblExpediente.AutoSize = True
        Me.LblExpediente.BackColor = System.Drawing.Color.SteelBlue
        Me.LblExpediente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExpediente.ForeColor = System.Drawing.Color.White
        Me.LblExpediente.Location = New System.Drawing.Point(12, 12)
        Me.LblExpediente.Name = "LblExpediente"
        Me.LblExpediente.Size = New System.Drawing.Size(261, 16)
        Me.LblExpediente.TabIndex = 441
        Me.LblExpediente.Text = "ESPACIO RESERVADO PARA NUMCURSO"
        '
        'CmdBorrar
        '
        Me.CmdBorrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBorrar.BackgroundImage = CType(resources.GetObject("CmdBorrar.BackgroundImage"), System.Drawing.Image)
        Me.CmdBorrar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CmdBorrar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBorrar.FlatAppearance.BorderSize = 0
        Me.CmdBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBorrar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBorrar.ForeColor = System.Drawing.Color.White
        Me.CmdBorrar.Location = New System.Drawing.Point(229, 38)
        Me.CmdBorrar.Name = "CmdBorrar"
        Me.CmdBorrar.Size = New System.Drawing.Size(98, 98)
        Me.CmdBorrar.TabIndex = 442
        Me.CmdBorrar.TabStop = False
        Me.CmdBorrar.Text = "Eliminar"
        Me.CmdBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdBorrar.UseVisualStyleBackColor = False
        '
        'lblMensaje
        '
        Me.lblMensaje.BackColor = System.Drawing.Color.SteelBlue
        Me.lblMensaje.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.Color.White
        Me.lblMensaje.Location = New System.Drawing.Point(595, 92)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(240, 24)
        Me.lblMensaje.TabIndex = 444
        Me.lblMensaje.Text = "."
        Me.lblMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMensaje.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabFirmar)
        Me.TabControl1.Controls.Add(Me.tabVerificar)
        Me.TabControl1.Location = New System.Drawing.Point(595, 119)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(323, 506)
        Me.TabControl1.TabIndex = 450
        '
        'tabFirmar
        '
        Me.tabFirmar.Location = New System.Drawing.Point(4, 22)
        Me.tabFirmar.Name = "tabFirmar"
        Me.tabFirmar.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFirmar.Size = New System.Drawing.Size(315, 480)
        Me.tabFirmar.TabIndex = 0
        Me.tabFirmar.Text = "Avisos"
        Me.tabFirmar.UseVisualStyleBackColor = True
        '
        'tabVerificar
        '
        Me.tabVerificar.Location = New System.Drawing.Point(4, 22)
        Me.tabVerificar.Name = "tabVerificar"
        Me.tabVerificar.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVerificar.Size = New System.Drawing.Size(315, 480)
        Me.tabVerificar.TabIndex = 1
        Me.tabVerificar.Text = "Verificar"
        Me.tabVerificar.UseVisualStyleBackColor = True
        '
        'ccodigoCSV
        '
        Me.ccodigoCSV.BackColor = System.Drawing.Color.Transparent
        Me.ccodigoCSV.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ccodigoCSV.ForeColor = System.Drawing.Color.SteelBlue
        Me.ccodigoCSV.Location = New System.Drawing.Point(375, 12)
        Me.ccodigoCSV.Name = "ccodigoCSV"
        Me.ccodigoCSV.Size = New System.Drawing.Size(166, 19)
        Me.ccodigoCSV.TabIndex = 553
        Me.ccodigoCSV.Text = "Código CSV"
        Me.ccodigoCSV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.cmdImprimir.Location = New System.Drawing.Point(335, 38)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(101, 98)
        Me.cmdImprimir.TabIndex = 554
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.Text = "ayuda"
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'fFicheros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(926, 637)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.ccodigoCSV)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.CmdBorrar)
        Me.Controls.Add(Me.LblExpediente)
        Me.Controls.Add(Me.cmdDirectorio)
        Me.Controls.Add(Me.txtRuta)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.CmdCarpeta)
        Me.Controls.Add(Me.DGridFicheros)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fFicheros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sellar y Certificar"
        CType(Me.DGridFicheros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents DGridFicheros As System.Windows.Forms.DataGridView
    Friend WithEvents CmdCarpeta As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents txtRuta As System.Windows.Forms.TextBox
    Friend WithEvents cmdDirectorio As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LblExpediente As System.Windows.Forms.Label
    Friend WithEvents CmdBorrar As System.Windows.Forms.Button
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabVerificar As System.Windows.Forms.TabPage
    Friend WithEvents ccodigoCSV As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents tabFirmar As System.Windows.Forms.TabPage
End Class

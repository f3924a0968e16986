<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEmail_Masivo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEmail_Masivo))
        Me.TxtRutaBase = New System.Windows.Forms.TextBox()
        Me.DGEmailMasivo = New System.Windows.Forms.DataGridView()
        Me.Enviar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Fichero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdEnviar = New System.Windows.Forms.Button()
        Me.TxtAsunto = New System.Windows.Forms.TextBox()
        Me.TxtMensaje = New System.Windows.Forms.TextBox()
        Me.LblAsunto = New System.Windows.Forms.Label()
        Me.LblMensaje = New System.Windows.Forms.Label()
        Me.PanelInfoEmail = New System.Windows.Forms.Panel()
        Me.LblMensaje2 = New System.Windows.Forms.Label()
        Me.CmdVerDetalles = New System.Windows.Forms.Button()
        Me.TxtInfoEmail = New System.Windows.Forms.TextBox()
        Me.CmdSalirPanel = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.DGEmailMasivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInfoEmail.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtRutaBase
        '
        Me.TxtRutaBase.BackColor = System.Drawing.Color.White
        Me.TxtRutaBase.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRutaBase.Location = New System.Drawing.Point(21, 24)
        Me.TxtRutaBase.Name = "TxtRutaBase"
        Me.TxtRutaBase.ReadOnly = True
        Me.TxtRutaBase.Size = New System.Drawing.Size(495, 22)
        Me.TxtRutaBase.TabIndex = 0
        '
        'DGEmailMasivo
        '
        Me.DGEmailMasivo.AllowUserToAddRows = False
        Me.DGEmailMasivo.AllowUserToDeleteRows = False
        Me.DGEmailMasivo.BackgroundColor = System.Drawing.Color.White
        Me.DGEmailMasivo.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGEmailMasivo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGEmailMasivo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGEmailMasivo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Enviar, Me.Fichero, Me.Codigo, Me.Nombre, Me.Email})
        Me.DGEmailMasivo.Location = New System.Drawing.Point(21, 238)
        Me.DGEmailMasivo.Name = "DGEmailMasivo"
        Me.DGEmailMasivo.Size = New System.Drawing.Size(650, 306)
        Me.DGEmailMasivo.TabIndex = 1
        '
        'Enviar
        '
        Me.Enviar.HeaderText = "Enviar"
        Me.Enviar.Name = "Enviar"
        '
        'Fichero
        '
        Me.Fichero.HeaderText = "Fichero"
        Me.Fichero.Name = "Fichero"
        '
        'Codigo
        '
        Me.Codigo.HeaderText = "Código"
        Me.Codigo.Name = "Codigo"
        '
        'Nombre
        '
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        '
        'Email
        '
        Me.Email.HeaderText = "Email"
        Me.Email.Name = "Email"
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
        Me.CmdSalir.Location = New System.Drawing.Point(573, 121)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.CmdSalir.TabIndex = 449
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'CmdEnviar
        '
        Me.CmdEnviar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEnviar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEnviar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEnviar.FlatAppearance.BorderSize = 0
        Me.CmdEnviar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEnviar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEnviar.ForeColor = System.Drawing.Color.White
        Me.CmdEnviar.Image = CType(resources.GetObject("CmdEnviar.Image"), System.Drawing.Image)
        Me.CmdEnviar.Location = New System.Drawing.Point(573, 12)
        Me.CmdEnviar.Name = "CmdEnviar"
        Me.CmdEnviar.Size = New System.Drawing.Size(98, 98)
        Me.CmdEnviar.TabIndex = 450
        Me.CmdEnviar.TabStop = False
        Me.CmdEnviar.Text = "enviar"
        Me.CmdEnviar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEnviar.UseVisualStyleBackColor = False
        '
        'TxtAsunto
        '
        Me.TxtAsunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAsunto.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAsunto.Location = New System.Drawing.Point(21, 77)
        Me.TxtAsunto.Name = "TxtAsunto"
        Me.TxtAsunto.Size = New System.Drawing.Size(535, 22)
        Me.TxtAsunto.TabIndex = 451
        '
        'TxtMensaje
        '
        Me.TxtMensaje.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMensaje.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMensaje.Location = New System.Drawing.Point(21, 121)
        Me.TxtMensaje.Multiline = True
        Me.TxtMensaje.Name = "TxtMensaje"
        Me.TxtMensaje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtMensaje.Size = New System.Drawing.Size(535, 109)
        Me.TxtMensaje.TabIndex = 452
        '
        'LblAsunto
        '
        Me.LblAsunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblAsunto.AutoSize = True
        Me.LblAsunto.BackColor = System.Drawing.Color.Transparent
        Me.LblAsunto.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAsunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LblAsunto.Location = New System.Drawing.Point(18, 57)
        Me.LblAsunto.Name = "LblAsunto"
        Me.LblAsunto.Size = New System.Drawing.Size(52, 17)
        Me.LblAsunto.TabIndex = 453
        Me.LblAsunto.Text = "Asunto:"
        '
        'LblMensaje
        '
        Me.LblMensaje.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblMensaje.AutoSize = True
        Me.LblMensaje.BackColor = System.Drawing.Color.Transparent
        Me.LblMensaje.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensaje.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LblMensaje.Location = New System.Drawing.Point(18, 101)
        Me.LblMensaje.Name = "LblMensaje"
        Me.LblMensaje.Size = New System.Drawing.Size(61, 17)
        Me.LblMensaje.TabIndex = 454
        Me.LblMensaje.Text = "Mensaje:"
        '
        'PanelInfoEmail
        '
        Me.PanelInfoEmail.Controls.Add(Me.LblMensaje2)
        Me.PanelInfoEmail.Controls.Add(Me.CmdVerDetalles)
        Me.PanelInfoEmail.Controls.Add(Me.TxtInfoEmail)
        Me.PanelInfoEmail.Controls.Add(Me.CmdSalirPanel)
        Me.PanelInfoEmail.Location = New System.Drawing.Point(3, 315)
        Me.PanelInfoEmail.Name = "PanelInfoEmail"
        Me.PanelInfoEmail.Size = New System.Drawing.Size(677, 235)
        Me.PanelInfoEmail.TabIndex = 455
        Me.PanelInfoEmail.Visible = False
        '
        'LblMensaje2
        '
        Me.LblMensaje2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblMensaje2.AutoSize = True
        Me.LblMensaje2.BackColor = System.Drawing.Color.Transparent
        Me.LblMensaje2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensaje2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LblMensaje2.Location = New System.Drawing.Point(15, 12)
        Me.LblMensaje2.Name = "LblMensaje2"
        Me.LblMensaje2.Size = New System.Drawing.Size(74, 16)
        Me.LblMensaje2.TabIndex = 456
        Me.LblMensaje2.Text = "Enviando ..."
        '
        'CmdVerDetalles
        '
        Me.CmdVerDetalles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdVerDetalles.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdVerDetalles.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdVerDetalles.FlatAppearance.BorderSize = 0
        Me.CmdVerDetalles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdVerDetalles.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdVerDetalles.ForeColor = System.Drawing.Color.White
        Me.CmdVerDetalles.Location = New System.Drawing.Point(570, 116)
        Me.CmdVerDetalles.Name = "CmdVerDetalles"
        Me.CmdVerDetalles.Size = New System.Drawing.Size(98, 42)
        Me.CmdVerDetalles.TabIndex = 454
        Me.CmdVerDetalles.TabStop = False
        Me.CmdVerDetalles.Text = "ver detalles"
        Me.CmdVerDetalles.UseVisualStyleBackColor = False
        Me.CmdVerDetalles.Visible = False
        '
        'TxtInfoEmail
        '
        Me.TxtInfoEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtInfoEmail.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInfoEmail.Location = New System.Drawing.Point(18, 116)
        Me.TxtInfoEmail.Multiline = True
        Me.TxtInfoEmail.Name = "TxtInfoEmail"
        Me.TxtInfoEmail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtInfoEmail.Size = New System.Drawing.Size(535, 408)
        Me.TxtInfoEmail.TabIndex = 453
        Me.TxtInfoEmail.WordWrap = False
        '
        'CmdSalirPanel
        '
        Me.CmdSalirPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSalirPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalirPanel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalirPanel.FlatAppearance.BorderSize = 0
        Me.CmdSalirPanel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalirPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSalirPanel.ForeColor = System.Drawing.Color.White
        Me.CmdSalirPanel.Image = CType(resources.GetObject("CmdSalirPanel.Image"), System.Drawing.Image)
        Me.CmdSalirPanel.Location = New System.Drawing.Point(570, 12)
        Me.CmdSalirPanel.Name = "CmdSalirPanel"
        Me.CmdSalirPanel.Size = New System.Drawing.Size(98, 98)
        Me.CmdSalirPanel.TabIndex = 450
        Me.CmdSalirPanel.TabStop = False
        Me.CmdSalirPanel.Text = "salir"
        Me.CmdSalirPanel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalirPanel.UseVisualStyleBackColor = False
        Me.CmdSalirPanel.Visible = False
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
        Me.Button1.Location = New System.Drawing.Point(522, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(34, 22)
        Me.Button1.TabIndex = 456
        Me.Button1.TabStop = False
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'FrmEmail_Masivo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.syveZo.My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(683, 554)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PanelInfoEmail)
        Me.Controls.Add(Me.LblMensaje)
        Me.Controls.Add(Me.LblAsunto)
        Me.Controls.Add(Me.TxtMensaje)
        Me.Controls.Add(Me.TxtAsunto)
        Me.Controls.Add(Me.CmdEnviar)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.DGEmailMasivo)
        Me.Controls.Add(Me.TxtRutaBase)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEmail_Masivo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "syveZo"
        CType(Me.DGEmailMasivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInfoEmail.ResumeLayout(False)
        Me.PanelInfoEmail.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtRutaBase As TextBox
    Friend WithEvents DGEmailMasivo As DataGridView
    Friend WithEvents CmdSalir As Button
    Friend WithEvents CmdEnviar As Button
    Friend WithEvents TxtAsunto As TextBox
    Friend WithEvents TxtMensaje As TextBox
    Friend WithEvents LblAsunto As Label
    Friend WithEvents LblMensaje As Label
    Friend WithEvents Enviar As DataGridViewCheckBoxColumn
    Friend WithEvents Fichero As DataGridViewTextBoxColumn
    Friend WithEvents Codigo As DataGridViewTextBoxColumn
    Friend WithEvents Nombre As DataGridViewTextBoxColumn
    Friend WithEvents Email As DataGridViewTextBoxColumn
    Friend WithEvents PanelInfoEmail As Panel
    Friend WithEvents TxtInfoEmail As TextBox
    Friend WithEvents CmdSalirPanel As Button
    Friend WithEvents LblMensaje2 As Label
    Friend WithEvents CmdVerDetalles As Button
    Friend WithEvents Button1 As Button
End Class

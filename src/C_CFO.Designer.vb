<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C_CFO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C_CFO))
        Me.GridCFO = New System.Windows.Forms.DataGridView()
        Me.LblMensajes = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cchkCFOSoloAparejador = New System.Windows.Forms.CheckBox()
        Me.CmdFinObra = New System.Windows.Forms.Button()
        Me.TxtFechaFin = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtFechaCertificado = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.ChkUnico = New System.Windows.Forms.CheckBox()
        Me.ChkConjunto = New System.Windows.Forms.CheckBox()
        Me.txtEjecucion = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdEliminar = New System.Windows.Forms.Button()
        Me.CmdGuardar = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdCarpeta = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        CType(Me.GridCFO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridCFO
        '
        Me.GridCFO.BackgroundColor = System.Drawing.Color.White
        Me.GridCFO.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridCFO.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridCFO.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridCFO.DefaultCellStyle = DataGridViewCellStyle2
        Me.GridCFO.Location = New System.Drawing.Point(12, 261)
        Me.GridCFO.Name = "GridCFO"
        Me.GridCFO.Size = New System.Drawing.Size(776, 294)
        Me.GridCFO.TabIndex = 5
        '
        'LblMensajes
        '
        Me.LblMensajes.AutoSize = True
        Me.LblMensajes.BackColor = System.Drawing.Color.Transparent
        Me.LblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.LblMensajes.Location = New System.Drawing.Point(12, 6)
        Me.LblMensajes.Name = "LblMensajes"
        Me.LblMensajes.Size = New System.Drawing.Size(253, 16)
        Me.LblMensajes.TabIndex = 457
        Me.LblMensajes.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.LblMensajes.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cchkCFOSoloAparejador)
        Me.Panel1.Controls.Add(Me.CmdFinObra)
        Me.Panel1.Controls.Add(Me.TxtFechaFin)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.TxtFechaCertificado)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.ChkUnico)
        Me.Panel1.Controls.Add(Me.ChkConjunto)
        Me.Panel1.Location = New System.Drawing.Point(15, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(585, 122)
        Me.Panel1.TabIndex = 458
        '
        'cchkCFOSoloAparejador
        '
        Me.cchkCFOSoloAparejador.AutoSize = True
        Me.cchkCFOSoloAparejador.BackColor = System.Drawing.Color.Transparent
        Me.cchkCFOSoloAparejador.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cchkCFOSoloAparejador.Location = New System.Drawing.Point(256, 80)
        Me.cchkCFOSoloAparejador.Name = "cchkCFOSoloAparejador"
        Me.cchkCFOSoloAparejador.Size = New System.Drawing.Size(168, 20)
        Me.cchkCFOSoloAparejador.TabIndex = 463
        Me.cchkCFOSoloAparejador.Text = "C.F.O. SOLO APAREJADOR"
        Me.cchkCFOSoloAparejador.UseVisualStyleBackColor = False
        '
        'CmdFinObra
        '
        Me.CmdFinObra.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFinObra.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFinObra.FlatAppearance.BorderSize = 0
        Me.CmdFinObra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdFinObra.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFinObra.ForeColor = System.Drawing.Color.White
        Me.CmdFinObra.Image = CType(resources.GetObject("CmdFinObra.Image"), System.Drawing.Image)
        Me.CmdFinObra.Location = New System.Drawing.Point(462, 13)
        Me.CmdFinObra.Name = "CmdFinObra"
        Me.CmdFinObra.Size = New System.Drawing.Size(112, 98)
        Me.CmdFinObra.TabIndex = 0
        Me.CmdFinObra.TabStop = False
        Me.CmdFinObra.Text = "Guardar"
        Me.CmdFinObra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdFinObra.UseVisualStyleBackColor = False
        '
        'TxtFechaFin
        '
        Me.TxtFechaFin.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFechaFin.Location = New System.Drawing.Point(123, 27)
        Me.TxtFechaFin.Name = "TxtFechaFin"
        Me.TxtFechaFin.Size = New System.Drawing.Size(89, 21)
        Me.TxtFechaFin.TabIndex = 1
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(12, 30)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(112, 16)
        Me.Label43.TabIndex = 462
        Me.Label43.Text = "FECHA FIN DE OBRA"
        '
        'TxtFechaCertificado
        '
        Me.TxtFechaCertificado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFechaCertificado.Location = New System.Drawing.Point(355, 27)
        Me.TxtFechaCertificado.Name = "TxtFechaCertificado"
        Me.TxtFechaCertificado.Size = New System.Drawing.Size(89, 21)
        Me.TxtFechaCertificado.TabIndex = 2
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(235, 30)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(79, 16)
        Me.Label42.TabIndex = 458
        Me.Label42.Text = "FECHA C.F.O."
        '
        'ChkUnico
        '
        Me.ChkUnico.AutoSize = True
        Me.ChkUnico.BackColor = System.Drawing.Color.Transparent
        Me.ChkUnico.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUnico.Location = New System.Drawing.Point(148, 80)
        Me.ChkUnico.Name = "ChkUnico"
        Me.ChkUnico.Size = New System.Drawing.Size(101, 20)
        Me.ChkUnico.TabIndex = 4
        Me.ChkUnico.Text = "C.F.O. ÚNICO"
        Me.ChkUnico.UseVisualStyleBackColor = False
        '
        'ChkConjunto
        '
        Me.ChkConjunto.AutoSize = True
        Me.ChkConjunto.BackColor = System.Drawing.Color.Transparent
        Me.ChkConjunto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkConjunto.Location = New System.Drawing.Point(15, 80)
        Me.ChkConjunto.Name = "ChkConjunto"
        Me.ChkConjunto.Size = New System.Drawing.Size(126, 20)
        Me.ChkConjunto.TabIndex = 3
        Me.ChkConjunto.Text = "C.F.O. CONJUNTO"
        Me.ChkConjunto.UseVisualStyleBackColor = False
        '
        'txtEjecucion
        '
        Me.txtEjecucion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEjecucion.Location = New System.Drawing.Point(238, 228)
        Me.txtEjecucion.MaxLength = 1
        Me.txtEjecucion.Name = "txtEjecucion"
        Me.txtEjecucion.Size = New System.Drawing.Size(52, 21)
        Me.txtEjecucion.TabIndex = 459
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(235, 211)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(365, 38)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "EJECUCIÓN (1- Total en una fase. 2- Total varias fases. -3 Parcial)"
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
        Me.CmdEliminar.Location = New System.Drawing.Point(119, 153)
        Me.CmdEliminar.Name = "CmdEliminar"
        Me.CmdEliminar.Size = New System.Drawing.Size(98, 98)
        Me.CmdEliminar.TabIndex = 7
        Me.CmdEliminar.TabStop = False
        Me.CmdEliminar.Text = "eliminar"
        Me.CmdEliminar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEliminar.UseVisualStyleBackColor = False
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
        Me.CmdGuardar.Location = New System.Drawing.Point(15, 153)
        Me.CmdGuardar.Name = "CmdGuardar"
        Me.CmdGuardar.Size = New System.Drawing.Size(98, 98)
        Me.CmdGuardar.TabIndex = 6
        Me.CmdGuardar.TabStop = False
        Me.CmdGuardar.Text = "guardar parciales"
        Me.CmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdGuardar.UseVisualStyleBackColor = False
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
        Me.CmdSalir.Location = New System.Drawing.Point(719, 25)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.CmdSalir.TabIndex = 9
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'CmdCarpeta
        '
        Me.CmdCarpeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdCarpeta.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdCarpeta.FlatAppearance.BorderSize = 0
        Me.CmdCarpeta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCarpeta.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCarpeta.ForeColor = System.Drawing.Color.White
        Me.CmdCarpeta.Image = CType(resources.GetObject("CmdCarpeta.Image"), System.Drawing.Image)
        Me.CmdCarpeta.Location = New System.Drawing.Point(719, 129)
        Me.CmdCarpeta.Name = "CmdCarpeta"
        Me.CmdCarpeta.Size = New System.Drawing.Size(98, 98)
        Me.CmdCarpeta.TabIndex = 8
        Me.CmdCarpeta.TabStop = False
        Me.CmdCarpeta.Text = "CFO"
        Me.CmdCarpeta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdCarpeta.UseVisualStyleBackColor = False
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
        Me.cmdImprimir.Location = New System.Drawing.Point(612, 25)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(101, 98)
        Me.cmdImprimir.TabIndex = 461
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.Text = "ayuda"
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'C_CFO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(829, 567)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.txtEjecucion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblMensajes)
        Me.Controls.Add(Me.CmdEliminar)
        Me.Controls.Add(Me.CmdGuardar)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.GridCFO)
        Me.Controls.Add(Me.CmdCarpeta)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "C_CFO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "C_CFO"
        CType(Me.GridCFO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdCarpeta As System.Windows.Forms.Button
    Friend WithEvents GridCFO As System.Windows.Forms.DataGridView
    Friend WithEvents CmdEliminar As System.Windows.Forms.Button
    Friend WithEvents CmdGuardar As System.Windows.Forms.Button
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents LblMensajes As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CmdFinObra As System.Windows.Forms.Button
    Friend WithEvents TxtFechaFin As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtFechaCertificado As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ChkUnico As System.Windows.Forms.CheckBox
    Friend WithEvents ChkConjunto As System.Windows.Forms.CheckBox
    Friend WithEvents txtEjecucion As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents cchkCFOSoloAparejador As System.Windows.Forms.CheckBox
End Class

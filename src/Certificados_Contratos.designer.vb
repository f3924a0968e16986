<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Certificados_Contratos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Certificados_Contratos))
        Me.LblColegiado = New System.Windows.Forms.Label()
        Me.DTPincio = New System.Windows.Forms.DateTimePicker()
        Me.DTPfin = New System.Windows.Forms.DateTimePicker()
        Me.TxtTipoIntervencion = New System.Windows.Forms.TextBox()
        Me.TxtTipoObra = New System.Windows.Forms.TextBox()
        Me.LblTipoIntervencion = New System.Windows.Forms.Label()
        Me.LblTipoObra = New System.Windows.Forms.Label()
        Me.GroupBoxVisado = New System.Windows.Forms.GroupBox()
        Me.RBAmbos = New System.Windows.Forms.RadioButton()
        Me.RBRegistrado = New System.Windows.Forms.RadioButton()
        Me.RBVisado = New System.Windows.Forms.RadioButton()
        Me.LblFechaContrato = New System.Windows.Forms.Label()
        Me.LblEntre = New System.Windows.Forms.Label()
        Me.Lbly = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbcEstadoDigital = New System.Windows.Forms.ComboBox()
        Me.GroupBoxVisado.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblColegiado
        '
        Me.LblColegiado.AutoSize = True
        Me.LblColegiado.BackColor = System.Drawing.Color.Transparent
        Me.LblColegiado.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblColegiado.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.LblColegiado.Location = New System.Drawing.Point(24, 28)
        Me.LblColegiado.Name = "LblColegiado"
        Me.LblColegiado.Size = New System.Drawing.Size(386, 23)
        Me.LblColegiado.TabIndex = 0
        Me.LblColegiado.Text = "COD COLEGIADO - NOMBRE Y APELLIDOS"
        '
        'DTPincio
        '
        Me.DTPincio.CalendarFont = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPincio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPincio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPincio.Location = New System.Drawing.Point(95, 101)
        Me.DTPincio.Name = "DTPincio"
        Me.DTPincio.Size = New System.Drawing.Size(106, 21)
        Me.DTPincio.TabIndex = 1
        '
        'DTPfin
        '
        Me.DTPfin.CalendarFont = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPfin.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPfin.Location = New System.Drawing.Point(227, 101)
        Me.DTPfin.Name = "DTPfin"
        Me.DTPfin.Size = New System.Drawing.Size(106, 21)
        Me.DTPfin.TabIndex = 2
        '
        'TxtTipoIntervencion
        '
        Me.TxtTipoIntervencion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTipoIntervencion.Location = New System.Drawing.Point(133, 140)
        Me.TxtTipoIntervencion.Name = "TxtTipoIntervencion"
        Me.TxtTipoIntervencion.Size = New System.Drawing.Size(200, 21)
        Me.TxtTipoIntervencion.TabIndex = 3
        '
        'TxtTipoObra
        '
        Me.TxtTipoObra.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTipoObra.Location = New System.Drawing.Point(133, 171)
        Me.TxtTipoObra.Name = "TxtTipoObra"
        Me.TxtTipoObra.Size = New System.Drawing.Size(200, 21)
        Me.TxtTipoObra.TabIndex = 4
        '
        'LblTipoIntervencion
        '
        Me.LblTipoIntervencion.AutoSize = True
        Me.LblTipoIntervencion.BackColor = System.Drawing.Color.Transparent
        Me.LblTipoIntervencion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTipoIntervencion.Location = New System.Drawing.Point(25, 142)
        Me.LblTipoIntervencion.Name = "LblTipoIntervencion"
        Me.LblTipoIntervencion.Size = New System.Drawing.Size(102, 16)
        Me.LblTipoIntervencion.TabIndex = 116
        Me.LblTipoIntervencion.Text = "Tipo Intervención"
        '
        'LblTipoObra
        '
        Me.LblTipoObra.AutoSize = True
        Me.LblTipoObra.BackColor = System.Drawing.Color.Transparent
        Me.LblTipoObra.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTipoObra.Location = New System.Drawing.Point(25, 173)
        Me.LblTipoObra.Name = "LblTipoObra"
        Me.LblTipoObra.Size = New System.Drawing.Size(62, 16)
        Me.LblTipoObra.TabIndex = 117
        Me.LblTipoObra.Text = "Tipo Obra"
        '
        'GroupBoxVisado
        '
        Me.GroupBoxVisado.BackColor = System.Drawing.Color.White
        Me.GroupBoxVisado.Controls.Add(Me.RBAmbos)
        Me.GroupBoxVisado.Controls.Add(Me.RBRegistrado)
        Me.GroupBoxVisado.Controls.Add(Me.RBVisado)
        Me.GroupBoxVisado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxVisado.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBoxVisado.Location = New System.Drawing.Point(28, 269)
        Me.GroupBoxVisado.Name = "GroupBoxVisado"
        Me.GroupBoxVisado.Size = New System.Drawing.Size(305, 51)
        Me.GroupBoxVisado.TabIndex = 5
        Me.GroupBoxVisado.TabStop = False
        Me.GroupBoxVisado.Text = "Tramite"
        '
        'RBAmbos
        '
        Me.RBAmbos.AutoSize = True
        Me.RBAmbos.Checked = True
        Me.RBAmbos.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.RBAmbos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RBAmbos.Location = New System.Drawing.Point(194, 22)
        Me.RBAmbos.Name = "RBAmbos"
        Me.RBAmbos.Size = New System.Drawing.Size(62, 20)
        Me.RBAmbos.TabIndex = 8
        Me.RBAmbos.TabStop = True
        Me.RBAmbos.Text = "Ambos"
        Me.RBAmbos.UseVisualStyleBackColor = True
        '
        'RBRegistrado
        '
        Me.RBRegistrado.AutoSize = True
        Me.RBRegistrado.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.RBRegistrado.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RBRegistrado.Location = New System.Drawing.Point(90, 22)
        Me.RBRegistrado.Name = "RBRegistrado"
        Me.RBRegistrado.Size = New System.Drawing.Size(83, 20)
        Me.RBRegistrado.TabIndex = 7
        Me.RBRegistrado.TabStop = True
        Me.RBRegistrado.Text = "Registrado"
        Me.RBRegistrado.UseVisualStyleBackColor = True
        '
        'RBVisado
        '
        Me.RBVisado.AutoSize = True
        Me.RBVisado.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.RBVisado.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RBVisado.Location = New System.Drawing.Point(22, 22)
        Me.RBVisado.Name = "RBVisado"
        Me.RBVisado.Size = New System.Drawing.Size(62, 20)
        Me.RBVisado.TabIndex = 6
        Me.RBVisado.TabStop = True
        Me.RBVisado.Text = "Visado"
        Me.RBVisado.UseVisualStyleBackColor = True
        '
        'LblFechaContrato
        '
        Me.LblFechaContrato.AutoSize = True
        Me.LblFechaContrato.BackColor = System.Drawing.Color.Transparent
        Me.LblFechaContrato.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFechaContrato.Location = New System.Drawing.Point(25, 82)
        Me.LblFechaContrato.Name = "LblFechaContrato"
        Me.LblFechaContrato.Size = New System.Drawing.Size(94, 16)
        Me.LblFechaContrato.TabIndex = 408
        Me.LblFechaContrato.Text = "Fecha Contrato"
        '
        'LblEntre
        '
        Me.LblEntre.AutoSize = True
        Me.LblEntre.BackColor = System.Drawing.Color.Transparent
        Me.LblEntre.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEntre.Location = New System.Drawing.Point(44, 103)
        Me.LblEntre.Name = "LblEntre"
        Me.LblEntre.Size = New System.Drawing.Size(35, 16)
        Me.LblEntre.TabIndex = 409
        Me.LblEntre.Text = "Entre"
        '
        'Lbly
        '
        Me.Lbly.AutoSize = True
        Me.Lbly.BackColor = System.Drawing.Color.Transparent
        Me.Lbly.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbly.Location = New System.Drawing.Point(207, 103)
        Me.Lbly.Name = "Lbly"
        Me.Lbly.Size = New System.Drawing.Size(14, 16)
        Me.Lbly.TabIndex = 410
        Me.Lbly.Text = "y"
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
        Me.Button1.Location = New System.Drawing.Point(339, 222)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 411
        Me.Button1.TabStop = False
        Me.Button1.Text = "imprimir"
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
        Me.Button3.Location = New System.Drawing.Point(454, 222)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 98)
        Me.Button3.TabIndex = 412
        Me.Button3.TabStop = False
        Me.Button3.Text = "imprimir"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.cmbcEstadoDigital)
        Me.GroupBox1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(28, 213)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(305, 50)
        Me.GroupBox1.TabIndex = 413
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Estado"
        '
        'cmbcEstadoDigital
        '
        Me.cmbcEstadoDigital.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcEstadoDigital.FormattingEnabled = True
        Me.cmbcEstadoDigital.Location = New System.Drawing.Point(6, 20)
        Me.cmbcEstadoDigital.Name = "cmbcEstadoDigital"
        Me.cmbcEstadoDigital.Size = New System.Drawing.Size(293, 24)
        Me.cmbcEstadoDigital.TabIndex = 20
        '
        'Certificados_Contratos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(564, 352)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Lbly)
        Me.Controls.Add(Me.LblEntre)
        Me.Controls.Add(Me.LblFechaContrato)
        Me.Controls.Add(Me.GroupBoxVisado)
        Me.Controls.Add(Me.LblTipoObra)
        Me.Controls.Add(Me.LblTipoIntervencion)
        Me.Controls.Add(Me.TxtTipoObra)
        Me.Controls.Add(Me.TxtTipoIntervencion)
        Me.Controls.Add(Me.DTPfin)
        Me.Controls.Add(Me.DTPincio)
        Me.Controls.Add(Me.LblColegiado)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Certificados_Contratos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Certificados de Expedientes"
        Me.GroupBoxVisado.ResumeLayout(False)
        Me.GroupBoxVisado.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblColegiado As System.Windows.Forms.Label
    Friend WithEvents DTPincio As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtTipoIntervencion As System.Windows.Forms.TextBox
    Friend WithEvents TxtTipoObra As System.Windows.Forms.TextBox
    Friend WithEvents LblTipoIntervencion As System.Windows.Forms.Label
    Friend WithEvents LblTipoObra As System.Windows.Forms.Label
    Friend WithEvents GroupBoxVisado As System.Windows.Forms.GroupBox
    Friend WithEvents RBAmbos As System.Windows.Forms.RadioButton
    Friend WithEvents RBVisado As System.Windows.Forms.RadioButton
    Friend WithEvents RBRegistrado As System.Windows.Forms.RadioButton
    Friend WithEvents LblFechaContrato As System.Windows.Forms.Label
    Friend WithEvents LblEntre As System.Windows.Forms.Label
    Friend WithEvents Lbly As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmbcEstadoDigital As ComboBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class econ_mod182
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_mod182))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.cmdgenerar = New System.Windows.Forms.Button()
        Me.finicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdListadoTXT = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(28, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 441
        Me.Label2.Text = "ENTIDAD"
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmpresa.Enabled = False
        Me.cmbEmpresa.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Items.AddRange(New Object() {"BELLAREX", "AGENCIA"})
        Me.cmbEmpresa.Location = New System.Drawing.Point(28, 44)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(98, 24)
        Me.cmbEmpresa.TabIndex = 440
        Me.cmbEmpresa.TabStop = False
        '
        'cmdgenerar
        '
        Me.cmdgenerar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdgenerar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdgenerar.FlatAppearance.BorderSize = 0
        Me.cmdgenerar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdgenerar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdgenerar.ForeColor = System.Drawing.Color.White
        Me.cmdgenerar.Image = CType(resources.GetObject("cmdgenerar.Image"), System.Drawing.Image)
        Me.cmdgenerar.Location = New System.Drawing.Point(247, 23)
        Me.cmdgenerar.Name = "cmdgenerar"
        Me.cmdgenerar.Size = New System.Drawing.Size(98, 98)
        Me.cmdgenerar.TabIndex = 444
        Me.cmdgenerar.Text = "Listado .XLS"
        Me.cmdgenerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdgenerar.UseVisualStyleBackColor = False
        '
        'finicio
        '
        Me.finicio.Location = New System.Drawing.Point(66, 99)
        Me.finicio.MaxLength = 4
        Me.finicio.Name = "finicio"
        Me.finicio.Size = New System.Drawing.Size(100, 20)
        Me.finicio.TabIndex = 446
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 17)
        Me.Label1.TabIndex = 447
        Me.Label1.Text = "Año"
        '
        'CmdListadoTXT
        '
        Me.CmdListadoTXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdListadoTXT.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdListadoTXT.FlatAppearance.BorderSize = 0
        Me.CmdListadoTXT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdListadoTXT.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdListadoTXT.ForeColor = System.Drawing.Color.White
        Me.CmdListadoTXT.Image = CType(resources.GetObject("CmdListadoTXT.Image"), System.Drawing.Image)
        Me.CmdListadoTXT.Location = New System.Drawing.Point(351, 23)
        Me.CmdListadoTXT.Name = "CmdListadoTXT"
        Me.CmdListadoTXT.Size = New System.Drawing.Size(98, 98)
        Me.CmdListadoTXT.TabIndex = 448
        Me.CmdListadoTXT.Text = "F. AEAT"
        Me.CmdListadoTXT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdListadoTXT.UseVisualStyleBackColor = False
        '
        'econ_mod182
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.syveZo.My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(461, 163)
        Me.Controls.Add(Me.CmdListadoTXT)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.finicio)
        Me.Controls.Add(Me.cmdgenerar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbEmpresa)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "econ_mod182"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DECLARACIÓN INFORMATIVA 182"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents cmdgenerar As System.Windows.Forms.Button
    Friend WithEvents finicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdListadoTXT As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Colg_OtrosGalvator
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Colg_OtrosGalvator))
        Me.lblPG_mensaje = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.clave = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.usuario = New System.Windows.Forms.TextBox()
        Me.cmdAsignarCodigo2 = New System.Windows.Forms.Button()
        Me.LABEL = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPG_mensaje
        '
        Me.lblPG_mensaje.AutoSize = True
        Me.lblPG_mensaje.BackColor = System.Drawing.Color.White
        Me.lblPG_mensaje.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPG_mensaje.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblPG_mensaje.Location = New System.Drawing.Point(33, 9)
        Me.lblPG_mensaje.Name = "lblPG_mensaje"
        Me.lblPG_mensaje.Size = New System.Drawing.Size(278, 16)
        Me.lblPG_mensaje.TabIndex = 323
        Me.lblPG_mensaje.Text = "Actualización de datos en galvaTorCloud"
        Me.lblPG_mensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(30, 43)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 16)
        Me.Label16.TabIndex = 327
        Me.Label16.Text = "Contraseña"
        '
        'clave
        '
        Me.clave.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clave.Location = New System.Drawing.Point(116, 39)
        Me.clave.MaxLength = 15
        Me.clave.Name = "clave"
        Me.clave.Size = New System.Drawing.Size(122, 21)
        Me.clave.TabIndex = 325
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(30, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 16)
        Me.Label15.TabIndex = 326
        Me.Label15.Text = "Usuario"
        '
        'usuario
        '
        Me.usuario.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usuario.Location = New System.Drawing.Point(116, 14)
        Me.usuario.MaxLength = 15
        Me.usuario.Name = "usuario"
        Me.usuario.Size = New System.Drawing.Size(122, 21)
        Me.usuario.TabIndex = 324
        '
        'cmdAsignarCodigo2
        '
        Me.cmdAsignarCodigo2.AccessibleDescription = "uuu"
        Me.cmdAsignarCodigo2.AccessibleName = "ooo"
        Me.cmdAsignarCodigo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAsignarCodigo2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAsignarCodigo2.FlatAppearance.BorderSize = 0
        Me.cmdAsignarCodigo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAsignarCodigo2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAsignarCodigo2.ForeColor = System.Drawing.SystemColors.Window
        Me.cmdAsignarCodigo2.Location = New System.Drawing.Point(70, 37)
        Me.cmdAsignarCodigo2.Name = "cmdAsignarCodigo2"
        Me.cmdAsignarCodigo2.Size = New System.Drawing.Size(205, 23)
        Me.cmdAsignarCodigo2.TabIndex = 328
        Me.cmdAsignarCodigo2.Text = "Actualizar datos / Dar de Alta"
        Me.cmdAsignarCodigo2.UseVisualStyleBackColor = False
        Me.cmdAsignarCodigo2.Visible = False
        '
        'LABEL
        '
        Me.LABEL.BackColor = System.Drawing.Color.SteelBlue
        Me.LABEL.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LABEL.ForeColor = System.Drawing.Color.White
        Me.LABEL.Location = New System.Drawing.Point(33, 204)
        Me.LABEL.Name = "LABEL"
        Me.LABEL.Size = New System.Drawing.Size(289, 17)
        Me.LABEL.TabIndex = 329
        Me.LABEL.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.LABEL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LABEL.Visible = False
        '
        'Button1
        '
        Me.Button1.AccessibleDescription = "uuu"
        Me.Button1.AccessibleName = "ooo"
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.Window
        Me.Button1.Location = New System.Drawing.Point(12, 66)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(262, 23)
        Me.Button1.TabIndex = 330
        Me.Button1.Text = "Actualizar datos, usuario y contraseña"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.clave)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.usuario)
        Me.Panel1.Location = New System.Drawing.Point(36, 75)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(286, 103)
        Me.Panel1.TabIndex = 331
        '
        'Colg_OtrosGalvator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Fondopaneles
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(348, 239)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LABEL)
        Me.Controls.Add(Me.cmdAsignarCodigo2)
        Me.Controls.Add(Me.lblPG_mensaje)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Colg_OtrosGalvator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "galvaTor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPG_mensaje As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents clave As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents usuario As System.Windows.Forms.TextBox
    Friend WithEvents cmdAsignarCodigo2 As System.Windows.Forms.Button
    Friend WithEvents LABEL As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class

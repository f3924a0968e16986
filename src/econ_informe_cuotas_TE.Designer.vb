<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class econ_informe_cuotas_TE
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_informe_cuotas_TE))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdgenerar = New System.Windows.Forms.Button()
        Me.bimestre = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.remesa_c = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.remesa_r = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.remesa_b = New System.Windows.Forms.TextBox()
        Me.txtmensaje = New System.Windows.Forms.Label()
        Me.Año = New System.Windows.Forms.Label()
        Me.ano = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.finicio = New System.Windows.Forms.TextBox()
        Me.ffin = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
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
        Me.Label2.Size = New System.Drawing.Size(215, 16)
        Me.Label2.TabIndex = 441
        Me.Label2.Text = "RESUMEN DE CUOTAS BIMESTRAL"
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
        Me.cmdgenerar.Location = New System.Drawing.Point(344, 167)
        Me.cmdgenerar.Name = "cmdgenerar"
        Me.cmdgenerar.Size = New System.Drawing.Size(98, 98)
        Me.cmdgenerar.TabIndex = 444
        Me.cmdgenerar.Text = "GENERAR"
        Me.cmdgenerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdgenerar.UseVisualStyleBackColor = False
        '
        'bimestre
        '
        Me.bimestre.Location = New System.Drawing.Point(152, 98)
        Me.bimestre.Name = "bimestre"
        Me.bimestre.Size = New System.Drawing.Size(72, 20)
        Me.bimestre.TabIndex = 446
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 17)
        Me.Label1.TabIndex = 447
        Me.Label1.Text = "Nº Bimestre"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 17)
        Me.Label3.TabIndex = 449
        Me.Label3.Text = "Nº Remesa Linea C"
        '
        'remesa_c
        '
        Me.remesa_c.Location = New System.Drawing.Point(152, 132)
        Me.remesa_c.Name = "remesa_c"
        Me.remesa_c.Size = New System.Drawing.Size(72, 20)
        Me.remesa_c.TabIndex = 448
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 17)
        Me.Label4.TabIndex = 451
        Me.Label4.Text = "Nº Remesa Linea R"
        '
        'remesa_r
        '
        Me.remesa_r.Location = New System.Drawing.Point(152, 167)
        Me.remesa_r.Name = "remesa_r"
        Me.remesa_r.Size = New System.Drawing.Size(72, 20)
        Me.remesa_r.TabIndex = 450
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 203)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 17)
        Me.Label5.TabIndex = 453
        Me.Label5.Text = "Nº Remesa Linea B"
        '
        'remesa_b
        '
        Me.remesa_b.Location = New System.Drawing.Point(152, 202)
        Me.remesa_b.Name = "remesa_b"
        Me.remesa_b.Size = New System.Drawing.Size(72, 20)
        Me.remesa_b.TabIndex = 452
        '
        'txtmensaje
        '
        Me.txtmensaje.AutoSize = True
        Me.txtmensaje.BackColor = System.Drawing.Color.Transparent
        Me.txtmensaje.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmensaje.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtmensaje.Location = New System.Drawing.Point(28, 249)
        Me.txtmensaje.Name = "txtmensaje"
        Me.txtmensaje.Size = New System.Drawing.Size(215, 16)
        Me.txtmensaje.TabIndex = 454
        Me.txtmensaje.Text = "RESUMEN DE CUOTAS BIMESTRAL"
        Me.txtmensaje.Visible = False
        '
        'Año
        '
        Me.Año.AutoSize = True
        Me.Año.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Año.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Año.Location = New System.Drawing.Point(28, 63)
        Me.Año.Name = "Año"
        Me.Año.Size = New System.Drawing.Size(32, 17)
        Me.Año.TabIndex = 456
        Me.Año.Text = "Año"
        '
        'ano
        '
        Me.ano.Location = New System.Drawing.Point(152, 62)
        Me.ano.Name = "ano"
        Me.ano.Size = New System.Drawing.Size(72, 20)
        Me.ano.TabIndex = 455
        Me.ano.Text = "2018"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label6.Location = New System.Drawing.Point(368, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 16)
        Me.Label6.TabIndex = 457
        Me.Label6.Text = "METÁLICO"
        '
        'finicio
        '
        Me.finicio.Location = New System.Drawing.Point(370, 60)
        Me.finicio.Name = "finicio"
        Me.finicio.Size = New System.Drawing.Size(72, 20)
        Me.finicio.TabIndex = 458
        '
        'ffin
        '
        Me.ffin.Location = New System.Drawing.Point(370, 99)
        Me.ffin.Name = "ffin"
        Me.ffin.Size = New System.Drawing.Size(72, 20)
        Me.ffin.TabIndex = 459
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(284, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 17)
        Me.Label7.TabIndex = 460
        Me.Label7.Text = "Fecha inicio"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(284, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 17)
        Me.Label8.TabIndex = 461
        Me.Label8.Text = "Fecha fin"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(353, 132)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 17)
        Me.Label9.TabIndex = 462
        Me.Label9.Text = "dd/mm/aaaa"
        '
        'econ_informe_cuotas_TE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(489, 289)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ffin)
        Me.Controls.Add(Me.finicio)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Año)
        Me.Controls.Add(Me.ano)
        Me.Controls.Add(Me.txtmensaje)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.remesa_b)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.remesa_r)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.remesa_c)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bimestre)
        Me.Controls.Add(Me.cmdgenerar)
        Me.Controls.Add(Me.Label2)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "econ_informe_cuotas_TE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "INFORME CUOTAS BIMESTRAL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdgenerar As System.Windows.Forms.Button
    Friend WithEvents bimestre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents remesa_c As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents remesa_r As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents remesa_b As System.Windows.Forms.TextBox
    Friend WithEvents txtmensaje As System.Windows.Forms.Label
    Friend WithEvents Año As System.Windows.Forms.Label
    Friend WithEvents ano As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents finicio As System.Windows.Forms.TextBox
    Friend WithEvents ffin As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class

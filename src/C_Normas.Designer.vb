<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C_Normas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C_Normas))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.miTreeView = New System.Windows.Forms.TreeView()
        Me.lblTarifaV = New System.Windows.Forms.Label()
        Me.lblTarifaR = New System.Windows.Forms.Label()
        Me.lblTarifaVisado = New System.Windows.Forms.Label()
        Me.lblTarifaRegistro = New System.Windows.Forms.Label()
        Me.CmdNorma = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(15, 120)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 20
        Me.DataGridView1.Size = New System.Drawing.Size(915, 335)
        Me.DataGridView1.TabIndex = 0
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
        Me.CmdSalir.Location = New System.Drawing.Point(829, 12)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(101, 98)
        Me.CmdSalir.TabIndex = 417
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'miTreeView
        '
        Me.miTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.miTreeView.Location = New System.Drawing.Point(15, 116)
        Me.miTreeView.Name = "miTreeView"
        Me.miTreeView.Size = New System.Drawing.Size(915, 339)
        Me.miTreeView.TabIndex = 418
        Me.miTreeView.Visible = False
        '
        'lblTarifaV
        '
        Me.lblTarifaV.AutoSize = True
        Me.lblTarifaV.BackColor = System.Drawing.Color.White
        Me.lblTarifaV.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifaV.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblTarifaV.Location = New System.Drawing.Point(133, 23)
        Me.lblTarifaV.Name = "lblTarifaV"
        Me.lblTarifaV.Size = New System.Drawing.Size(106, 16)
        Me.lblTarifaV.TabIndex = 419
        Me.lblTarifaV.Text = "TARIFA VISADO"
        Me.lblTarifaV.Visible = False
        '
        'lblTarifaR
        '
        Me.lblTarifaR.AutoSize = True
        Me.lblTarifaR.BackColor = System.Drawing.Color.White
        Me.lblTarifaR.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifaR.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblTarifaR.Location = New System.Drawing.Point(133, 62)
        Me.lblTarifaR.Name = "lblTarifaR"
        Me.lblTarifaR.Size = New System.Drawing.Size(118, 16)
        Me.lblTarifaR.TabIndex = 420
        Me.lblTarifaR.Text = "TARIFA REGISTRO"
        Me.lblTarifaR.Visible = False
        '
        'lblTarifaVisado
        '
        Me.lblTarifaVisado.AutoSize = True
        Me.lblTarifaVisado.BackColor = System.Drawing.Color.White
        Me.lblTarifaVisado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifaVisado.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblTarifaVisado.Location = New System.Drawing.Point(133, 41)
        Me.lblTarifaVisado.Name = "lblTarifaVisado"
        Me.lblTarifaVisado.Size = New System.Drawing.Size(100, 17)
        Me.lblTarifaVisado.TabIndex = 421
        Me.lblTarifaVisado.Text = "TARIFA VISADO"
        Me.lblTarifaVisado.Visible = False
        '
        'lblTarifaRegistro
        '
        Me.lblTarifaRegistro.AutoSize = True
        Me.lblTarifaRegistro.BackColor = System.Drawing.Color.White
        Me.lblTarifaRegistro.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifaRegistro.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblTarifaRegistro.Location = New System.Drawing.Point(133, 80)
        Me.lblTarifaRegistro.Name = "lblTarifaRegistro"
        Me.lblTarifaRegistro.Size = New System.Drawing.Size(111, 17)
        Me.lblTarifaRegistro.TabIndex = 422
        Me.lblTarifaRegistro.Text = "TARIFA REGISTRO"
        Me.lblTarifaRegistro.Visible = False
        '
        'CmdNorma
        '
        Me.CmdNorma.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdNorma.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdNorma.FlatAppearance.BorderSize = 0
        Me.CmdNorma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNorma.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNorma.ForeColor = System.Drawing.Color.White
        Me.CmdNorma.Location = New System.Drawing.Point(15, 12)
        Me.CmdNorma.Name = "CmdNorma"
        Me.CmdNorma.Size = New System.Drawing.Size(101, 98)
        Me.CmdNorma.TabIndex = 423
        Me.CmdNorma.TabStop = False
        Me.CmdNorma.Text = "asignar tarifa"
        Me.CmdNorma.UseVisualStyleBackColor = False
        Me.CmdNorma.Visible = False
        '
        'C_Normas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(942, 467)
        Me.Controls.Add(Me.CmdNorma)
        Me.Controls.Add(Me.lblTarifaRegistro)
        Me.Controls.Add(Me.lblTarifaVisado)
        Me.Controls.Add(Me.lblTarifaR)
        Me.Controls.Add(Me.lblTarifaV)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.miTreeView)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "C_Normas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "C_Normas"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents miTreeView As System.Windows.Forms.TreeView
    Friend WithEvents lblTarifaV As System.Windows.Forms.Label
    Friend WithEvents lblTarifaR As System.Windows.Forms.Label
    Friend WithEvents lblTarifaVisado As System.Windows.Forms.Label
    Friend WithEvents lblTarifaRegistro As System.Windows.Forms.Label
    Friend WithEvents CmdNorma As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInformes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInformes))
        Me.LblTitulo = New System.Windows.Forms.Label()
        Me.TxtTitulo = New System.Windows.Forms.TextBox()
        Me.GridConsultas = New System.Windows.Forms.DataGridView()
        Me.CmdInforme = New System.Windows.Forms.Button()
        Me.CmdExcel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.NombreConsulta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CONSULTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IMAGEN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parametro1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parametro2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parametro3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parametro4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parametro5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.consultaBDD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.GridConsultas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblTitulo
        '
        Me.LblTitulo.AutoSize = True
        Me.LblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.LblTitulo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitulo.Location = New System.Drawing.Point(16, 60)
        Me.LblTitulo.Name = "LblTitulo"
        Me.LblTitulo.Size = New System.Drawing.Size(78, 16)
        Me.LblTitulo.TabIndex = 0
        Me.LblTitulo.Text = "Título Informe"
        '
        'TxtTitulo
        '
        Me.TxtTitulo.Location = New System.Drawing.Point(17, 79)
        Me.TxtTitulo.Name = "TxtTitulo"
        Me.TxtTitulo.Size = New System.Drawing.Size(416, 20)
        Me.TxtTitulo.TabIndex = 1
        '
        'GridConsultas
        '
        Me.GridConsultas.AllowUserToResizeColumns = False
        Me.GridConsultas.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridConsultas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.GridConsultas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridConsultas.BackgroundColor = System.Drawing.Color.White
        Me.GridConsultas.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridConsultas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.GridConsultas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridConsultas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NombreConsulta, Me.CONSULTA, Me.IMAGEN, Me.Parametro1, Me.Parametro2, Me.Parametro3, Me.Parametro4, Me.Parametro5, Me.consultaBDD})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridConsultas.DefaultCellStyle = DataGridViewCellStyle3
        Me.GridConsultas.Location = New System.Drawing.Point(21, 149)
        Me.GridConsultas.Name = "GridConsultas"
        Me.GridConsultas.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridConsultas.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.GridConsultas.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridConsultas.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.GridConsultas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridConsultas.Size = New System.Drawing.Size(659, 212)
        Me.GridConsultas.TabIndex = 248
        Me.GridConsultas.TabStop = False
        '
        'CmdInforme
        '
        Me.CmdInforme.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdInforme.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdInforme.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdInforme.FlatAppearance.BorderSize = 0
        Me.CmdInforme.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdInforme.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdInforme.ForeColor = System.Drawing.Color.White
        Me.CmdInforme.Image = CType(resources.GetObject("CmdInforme.Image"), System.Drawing.Image)
        Me.CmdInforme.Location = New System.Drawing.Point(439, 3)
        Me.CmdInforme.Name = "CmdInforme"
        Me.CmdInforme.Size = New System.Drawing.Size(98, 98)
        Me.CmdInforme.TabIndex = 421
        Me.CmdInforme.TabStop = False
        Me.CmdInforme.Text = "Informe"
        Me.CmdInforme.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdInforme.UseVisualStyleBackColor = False
        '
        'CmdExcel
        '
        Me.CmdExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdExcel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdExcel.FlatAppearance.BorderSize = 0
        Me.CmdExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExcel.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExcel.ForeColor = System.Drawing.Color.White
        Me.CmdExcel.Image = CType(resources.GetObject("CmdExcel.Image"), System.Drawing.Image)
        Me.CmdExcel.Location = New System.Drawing.Point(575, 11)
        Me.CmdExcel.Name = "CmdExcel"
        Me.CmdExcel.Size = New System.Drawing.Size(98, 98)
        Me.CmdExcel.TabIndex = 420
        Me.CmdExcel.TabStop = False
        Me.CmdExcel.Text = "Imprimir"
        Me.CmdExcel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdExcel.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CmdInforme)
        Me.Panel1.Controls.Add(Me.TxtTitulo)
        Me.Panel1.Controls.Add(Me.LblTitulo)
        Me.Panel1.Location = New System.Drawing.Point(21, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(548, 114)
        Me.Panel1.TabIndex = 422
        '
        'NombreConsulta
        '
        Me.NombreConsulta.HeaderText = "NOMBRE"
        Me.NombreConsulta.Name = "NombreConsulta"
        Me.NombreConsulta.ReadOnly = True
        '
        'CONSULTA
        '
        Me.CONSULTA.HeaderText = "CONSULTA"
        Me.CONSULTA.Name = "CONSULTA"
        Me.CONSULTA.ReadOnly = True
        Me.CONSULTA.Width = 300
        '
        'IMAGEN
        '
        Me.IMAGEN.HeaderText = "IMAGEN"
        Me.IMAGEN.Name = "IMAGEN"
        Me.IMAGEN.ReadOnly = True
        '
        'Parametro1
        '
        Me.Parametro1.HeaderText = "Parametro1"
        Me.Parametro1.Name = "Parametro1"
        Me.Parametro1.ReadOnly = True
        Me.Parametro1.Visible = False
        '
        'Parametro2
        '
        Me.Parametro2.HeaderText = "Parametro2"
        Me.Parametro2.Name = "Parametro2"
        Me.Parametro2.ReadOnly = True
        Me.Parametro2.Visible = False
        '
        'Parametro3
        '
        Me.Parametro3.HeaderText = "Parametro3"
        Me.Parametro3.Name = "Parametro3"
        Me.Parametro3.ReadOnly = True
        Me.Parametro3.Visible = False
        '
        'Parametro4
        '
        Me.Parametro4.HeaderText = "Parametro4"
        Me.Parametro4.Name = "Parametro4"
        Me.Parametro4.ReadOnly = True
        Me.Parametro4.Visible = False
        '
        'Parametro5
        '
        Me.Parametro5.HeaderText = "Parametro5"
        Me.Parametro5.Name = "Parametro5"
        Me.Parametro5.ReadOnly = True
        Me.Parametro5.Visible = False
        '
        'consultaBDD
        '
        Me.consultaBDD.HeaderText = "consultaBDD"
        Me.consultaBDD.Name = "consultaBDD"
        Me.consultaBDD.ReadOnly = True
        Me.consultaBDD.Visible = False
        '
        'FrmInformes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = Global.syveZo.My.Resources.Resources.Fondopaneles
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(696, 373)
        Me.Controls.Add(Me.CmdExcel)
        Me.Controls.Add(Me.GridConsultas)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInformes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informes"
        CType(Me.GridConsultas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblTitulo As System.Windows.Forms.Label
    Friend WithEvents TxtTitulo As System.Windows.Forms.TextBox
    Public WithEvents GridConsultas As System.Windows.Forms.DataGridView
    Friend WithEvents CmdInforme As System.Windows.Forms.Button
    Friend WithEvents CmdExcel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents NombreConsulta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CONSULTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IMAGEN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parametro1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parametro2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parametro3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parametro4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parametro5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents consultaBDD As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

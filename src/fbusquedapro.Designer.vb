<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fbusquedapro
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fbusquedapro))
        Me.lbl_Resultados = New System.Windows.Forms.Label()
        Me.txt_busqueda2 = New System.Windows.Forms.TextBox()
        Me.lbl_busquedas2 = New System.Windows.Forms.Label()
        Me.cbo_busqueda2 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda1 = New System.Windows.Forms.TextBox()
        Me.lbl_busquedas1 = New System.Windows.Forms.Label()
        Me.cbo_busqueda1 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda0 = New System.Windows.Forms.TextBox()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.cbo_busqueda0 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtAnadir = New System.Windows.Forms.TextBox()
        Me.datagrid_busqueda = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckedListBusqueda = New System.Windows.Forms.CheckedListBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtcifnifcorrecto = New System.Windows.Forms.TextBox()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Resultados
        '
        Me.lbl_Resultados.AutoSize = True
        Me.lbl_Resultados.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Resultados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Resultados.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbl_Resultados.Location = New System.Drawing.Point(38, 563)
        Me.lbl_Resultados.Name = "lbl_Resultados"
        Me.lbl_Resultados.Size = New System.Drawing.Size(125, 16)
        Me.lbl_Resultados.TabIndex = 205
        Me.lbl_Resultados.Text = "Total resultados: 0"
        '
        'txt_busqueda2
        '
        Me.txt_busqueda2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda2.Location = New System.Drawing.Point(198, 318)
        Me.txt_busqueda2.Name = "txt_busqueda2"
        Me.txt_busqueda2.Size = New System.Drawing.Size(205, 22)
        Me.txt_busqueda2.TabIndex = 3
        '
        'lbl_busquedas2
        '
        Me.lbl_busquedas2.AutoSize = True
        Me.lbl_busquedas2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas2.Location = New System.Drawing.Point(38, 298)
        Me.lbl_busquedas2.Name = "lbl_busquedas2"
        Me.lbl_busquedas2.Size = New System.Drawing.Size(133, 17)
        Me.lbl_busquedas2.TabIndex = 200
        Me.lbl_busquedas2.Text = "Campo de búsqueda"
        '
        'cbo_busqueda2
        '
        Me.cbo_busqueda2.DropDownHeight = 100
        Me.cbo_busqueda2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbo_busqueda2.FormattingEnabled = True
        Me.cbo_busqueda2.IntegralHeight = False
        Me.cbo_busqueda2.Location = New System.Drawing.Point(41, 318)
        Me.cbo_busqueda2.Name = "cbo_busqueda2"
        Me.cbo_busqueda2.Size = New System.Drawing.Size(147, 25)
        Me.cbo_busqueda2.TabIndex = 199
        '
        'txt_busqueda1
        '
        Me.txt_busqueda1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda1.Location = New System.Drawing.Point(198, 268)
        Me.txt_busqueda1.Name = "txt_busqueda1"
        Me.txt_busqueda1.Size = New System.Drawing.Size(205, 22)
        Me.txt_busqueda1.TabIndex = 2
        '
        'lbl_busquedas1
        '
        Me.lbl_busquedas1.AutoSize = True
        Me.lbl_busquedas1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas1.Location = New System.Drawing.Point(38, 248)
        Me.lbl_busquedas1.Name = "lbl_busquedas1"
        Me.lbl_busquedas1.Size = New System.Drawing.Size(133, 17)
        Me.lbl_busquedas1.TabIndex = 197
        Me.lbl_busquedas1.Text = "Campo de búsqueda"
        '
        'cbo_busqueda1
        '
        Me.cbo_busqueda1.DropDownHeight = 100
        Me.cbo_busqueda1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbo_busqueda1.FormattingEnabled = True
        Me.cbo_busqueda1.IntegralHeight = False
        Me.cbo_busqueda1.Location = New System.Drawing.Point(41, 268)
        Me.cbo_busqueda1.Name = "cbo_busqueda1"
        Me.cbo_busqueda1.Size = New System.Drawing.Size(147, 25)
        Me.cbo_busqueda1.TabIndex = 196
        '
        'txt_busqueda0
        '
        Me.txt_busqueda0.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda0.Location = New System.Drawing.Point(198, 220)
        Me.txt_busqueda0.Name = "txt_busqueda0"
        Me.txt_busqueda0.Size = New System.Drawing.Size(205, 22)
        Me.txt_busqueda0.TabIndex = 1
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas0.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas0.Location = New System.Drawing.Point(38, 200)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(133, 17)
        Me.lbl_busquedas0.TabIndex = 194
        Me.lbl_busquedas0.Text = "Campo de búsqueda"
        '
        'cbo_busqueda0
        '
        Me.cbo_busqueda0.DropDownHeight = 100
        Me.cbo_busqueda0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda0.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbo_busqueda0.FormattingEnabled = True
        Me.cbo_busqueda0.IntegralHeight = False
        Me.cbo_busqueda0.Location = New System.Drawing.Point(41, 220)
        Me.cbo_busqueda0.Name = "cbo_busqueda0"
        Me.cbo_busqueda0.Size = New System.Drawing.Size(147, 25)
        Me.cbo_busqueda0.TabIndex = 193
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(38, 102)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(93, 17)
        Me.Label25.TabIndex = 191
        Me.Label25.Text = "Incluir DNI/CIF:"
        '
        'txtAnadir
        '
        Me.txtAnadir.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnadir.Location = New System.Drawing.Point(145, 99)
        Me.txtAnadir.Name = "txtAnadir"
        Me.txtAnadir.Size = New System.Drawing.Size(174, 22)
        Me.txtAnadir.TabIndex = 0
        '
        'datagrid_busqueda
        '
        Me.datagrid_busqueda.AllowUserToAddRows = False
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.datagrid_busqueda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.datagrid_busqueda.BackgroundColor = System.Drawing.Color.White
        Me.datagrid_busqueda.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datagrid_busqueda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.datagrid_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datagrid_busqueda.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.datagrid_busqueda.DefaultCellStyle = DataGridViewCellStyle8
        Me.datagrid_busqueda.Location = New System.Drawing.Point(49, 354)
        Me.datagrid_busqueda.Name = "datagrid_busqueda"
        Me.datagrid_busqueda.ReadOnly = True
        Me.datagrid_busqueda.Size = New System.Drawing.Size(830, 178)
        Me.datagrid_busqueda.TabIndex = 208
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(110, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(109, 22)
        Me.ToolStripMenuItem1.Text = "Copiar"
        '
        'CheckedListBusqueda
        '
        Me.CheckedListBusqueda.FormattingEnabled = True
        Me.CheckedListBusqueda.Location = New System.Drawing.Point(548, 216)
        Me.CheckedListBusqueda.Name = "CheckedListBusqueda"
        Me.CheckedListBusqueda.Size = New System.Drawing.Size(229, 124)
        Me.CheckedListBusqueda.TabIndex = 210
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Location = New System.Drawing.Point(783, 317)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(98, 25)
        Me.Button5.TabIndex = 414
        Me.Button5.Text = "ETIQUETAS"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(351, 94)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(98, 25)
        Me.Button4.TabIndex = 413
        Me.Button4.Text = "INCLUIR"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(783, 216)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 98)
        Me.Button3.TabIndex = 412
        Me.Button3.Text = "imprimir"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(409, 216)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 411
        Me.Button1.Text = "buscar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(476, 57)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 410
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'txtcifnifcorrecto
        '
        Me.txtcifnifcorrecto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcifnifcorrecto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcifnifcorrecto.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtcifnifcorrecto.Location = New System.Drawing.Point(145, 125)
        Me.txtcifnifcorrecto.Multiline = True
        Me.txtcifnifcorrecto.Name = "txtcifnifcorrecto"
        Me.txtcifnifcorrecto.Size = New System.Drawing.Size(325, 28)
        Me.txtcifnifcorrecto.TabIndex = 415
        Me.txtcifnifcorrecto.TabStop = False
        Me.txtcifnifcorrecto.Text = "INTRO, probamos NIF/CIF"
        '
        'fbusquedapro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(917, 609)
        Me.Controls.Add(Me.txtcifnifcorrecto)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckedListBusqueda)
        Me.Controls.Add(Me.datagrid_busqueda)
        Me.Controls.Add(Me.lbl_Resultados)
        Me.Controls.Add(Me.txt_busqueda2)
        Me.Controls.Add(Me.lbl_busquedas2)
        Me.Controls.Add(Me.cbo_busqueda2)
        Me.Controls.Add(Me.txt_busqueda1)
        Me.Controls.Add(Me.lbl_busquedas1)
        Me.Controls.Add(Me.cbo_busqueda1)
        Me.Controls.Add(Me.txt_busqueda0)
        Me.Controls.Add(Me.lbl_busquedas0)
        Me.Controls.Add(Me.cbo_busqueda0)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtAnadir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fbusquedapro"
        Me.Text = "BÚSQUEDA DE PROPIETARIOS"
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Resultados As System.Windows.Forms.Label
    Friend WithEvents txt_busqueda2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_busquedas2 As System.Windows.Forms.Label
    Friend WithEvents cbo_busqueda2 As System.Windows.Forms.ComboBox
    Friend WithEvents txt_busqueda1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_busquedas1 As System.Windows.Forms.Label
    Friend WithEvents cbo_busqueda1 As System.Windows.Forms.ComboBox
    Friend WithEvents txt_busqueda0 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_busquedas0 As System.Windows.Forms.Label
    Friend WithEvents cbo_busqueda0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtAnadir As System.Windows.Forms.TextBox
    Friend WithEvents datagrid_busqueda As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckedListBusqueda As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtcifnifcorrecto As System.Windows.Forms.TextBox
End Class

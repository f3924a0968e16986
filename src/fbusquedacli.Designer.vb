<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fbusquedacli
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
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtcifnifcorrecto = New System.Windows.Forms.TextBox()
        Me.lblOcultarNuevo = New System.Windows.Forms.Label()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Resultados
        '
        Me.lbl_Resultados.AutoSize = True
        Me.lbl_Resultados.Location = New System.Drawing.Point(12, 110)
        Me.lbl_Resultados.Name = "lbl_Resultados"
        Me.lbl_Resultados.Size = New System.Drawing.Size(100, 13)
        Me.lbl_Resultados.TabIndex = 12
        Me.lbl_Resultados.Text = "Total resultados: 0"
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.Location = New System.Drawing.Point(12, 15)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(40, 13)
        Me.lbl_busquedas0.TabIndex = 0
        Me.lbl_busquedas0.Text = "Buscar"
        '
        'cbo_busqueda0
        '
        Me.cbo_busqueda0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda0.Location = New System.Drawing.Point(60, 12)
        Me.cbo_busqueda0.Name = "cbo_busqueda0"
        Me.cbo_busqueda0.Size = New System.Drawing.Size(140, 21)
        Me.cbo_busqueda0.TabIndex = 1
        '
        'txt_busqueda0
        '
        Me.txt_busqueda0.Location = New System.Drawing.Point(206, 12)
        Me.txt_busqueda0.Name = "txt_busqueda0"
        Me.txt_busqueda0.Size = New System.Drawing.Size(260, 20)
        Me.txt_busqueda0.TabIndex = 2
        '
        'lbl_busquedas1
        '
        Me.lbl_busquedas1.AutoSize = True
        Me.lbl_busquedas1.Location = New System.Drawing.Point(12, 42)
        Me.lbl_busquedas1.Name = "lbl_busquedas1"
        Me.lbl_busquedas1.Size = New System.Drawing.Size(14, 13)
        Me.lbl_busquedas1.TabIndex = 3
        Me.lbl_busquedas1.Text = "Y"
        '
        'cbo_busqueda1
        '
        Me.cbo_busqueda1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda1.Location = New System.Drawing.Point(60, 39)
        Me.cbo_busqueda1.Name = "cbo_busqueda1"
        Me.cbo_busqueda1.Size = New System.Drawing.Size(140, 21)
        Me.cbo_busqueda1.TabIndex = 4
        '
        'txt_busqueda1
        '
        Me.txt_busqueda1.Location = New System.Drawing.Point(206, 39)
        Me.txt_busqueda1.Name = "txt_busqueda1"
        Me.txt_busqueda1.Size = New System.Drawing.Size(260, 20)
        Me.txt_busqueda1.TabIndex = 5
        '
        'lbl_busquedas2
        '
        Me.lbl_busquedas2.AutoSize = True
        Me.lbl_busquedas2.Location = New System.Drawing.Point(12, 69)
        Me.lbl_busquedas2.Name = "lbl_busquedas2"
        Me.lbl_busquedas2.Size = New System.Drawing.Size(14, 13)
        Me.lbl_busquedas2.TabIndex = 6
        Me.lbl_busquedas2.Text = "Y"
        '
        'cbo_busqueda2
        '
        Me.cbo_busqueda2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_busqueda2.Location = New System.Drawing.Point(60, 66)
        Me.cbo_busqueda2.Name = "cbo_busqueda2"
        Me.cbo_busqueda2.Size = New System.Drawing.Size(140, 21)
        Me.cbo_busqueda2.TabIndex = 7
        '
        'txt_busqueda2
        '
        Me.txt_busqueda2.Location = New System.Drawing.Point(206, 66)
        Me.txt_busqueda2.Name = "txt_busqueda2"
        Me.txt_busqueda2.Size = New System.Drawing.Size(260, 20)
        Me.txt_busqueda2.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(476, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 25)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "buscar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(476, 64)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 25)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "salir"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(590, 15)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 13)
        Me.Label25.TabIndex = 13
        Me.Label25.Text = "Nuevo CIF/NIF"
        '
        'txtAnadir
        '
        Me.txtAnadir.Location = New System.Drawing.Point(590, 32)
        Me.txtAnadir.Name = "txtAnadir"
        Me.txtAnadir.Size = New System.Drawing.Size(130, 20)
        Me.txtAnadir.TabIndex = 14
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(726, 30)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(80, 25)
        Me.Button4.TabIndex = 15
        Me.Button4.Text = "INCLUIR"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'txtcifnifcorrecto
        '
        Me.txtcifnifcorrecto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcifnifcorrecto.Location = New System.Drawing.Point(590, 60)
        Me.txtcifnifcorrecto.Multiline = True
        Me.txtcifnifcorrecto.Name = "txtcifnifcorrecto"
        Me.txtcifnifcorrecto.ReadOnly = True
        Me.txtcifnifcorrecto.Size = New System.Drawing.Size(216, 40)
        Me.txtcifnifcorrecto.TabIndex = 16
        '
        'lblOcultarNuevo
        '
        Me.lblOcultarNuevo.Location = New System.Drawing.Point(585, 8)
        Me.lblOcultarNuevo.Name = "lblOcultarNuevo"
        Me.lblOcultarNuevo.Size = New System.Drawing.Size(225, 95)
        Me.lblOcultarNuevo.TabIndex = 17
        Me.lblOcultarNuevo.Visible = False
        '
        'datagrid_busqueda
        '
        Me.datagrid_busqueda.AllowUserToAddRows = False
        Me.datagrid_busqueda.AllowUserToDeleteRows = False
        Me.datagrid_busqueda.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.datagrid_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datagrid_busqueda.ContextMenuStrip = Me.ContextMenuStrip1
        Me.datagrid_busqueda.Location = New System.Drawing.Point(12, 130)
        Me.datagrid_busqueda.Name = "datagrid_busqueda"
        Me.datagrid_busqueda.ReadOnly = True
        Me.datagrid_busqueda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.datagrid_busqueda.Size = New System.Drawing.Size(800, 360)
        Me.datagrid_busqueda.TabIndex = 11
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
        'fbusquedacli
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 502)
        Me.Controls.Add(Me.lblOcultarNuevo)
        Me.Controls.Add(Me.txtcifnifcorrecto)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtAnadir)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.datagrid_busqueda)
        Me.Controls.Add(Me.lbl_Resultados)
        Me.Controls.Add(Me.txt_busqueda2)
        Me.Controls.Add(Me.cbo_busqueda2)
        Me.Controls.Add(Me.lbl_busquedas2)
        Me.Controls.Add(Me.txt_busqueda1)
        Me.Controls.Add(Me.cbo_busqueda1)
        Me.Controls.Add(Me.lbl_busquedas1)
        Me.Controls.Add(Me.txt_busqueda0)
        Me.Controls.Add(Me.cbo_busqueda0)
        Me.Controls.Add(Me.lbl_busquedas0)
        Me.Name = "fbusquedacli"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BÚSQUEDA DE CLIENTES"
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
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtcifnifcorrecto As System.Windows.Forms.TextBox
    Friend WithEvents lblOcultarNuevo As System.Windows.Forms.Label
End Class

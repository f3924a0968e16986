<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Marcadores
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GridMarcadores = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtdescripcion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtArchivo = New System.Windows.Forms.TextBox()
        Me.cmdNotasHistorico = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.GridMarcadores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridMarcadores
        '
        Me.GridMarcadores.AllowUserToAddRows = False
        Me.GridMarcadores.AllowUserToDeleteRows = False
        Me.GridMarcadores.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GridMarcadores.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridMarcadores.Location = New System.Drawing.Point(12, 12)
        Me.GridMarcadores.MultiSelect = False
        Me.GridMarcadores.Name = "GridMarcadores"
        Me.GridMarcadores.ReadOnly = True
        Me.GridMarcadores.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridMarcadores.Size = New System.Drawing.Size(560, 250)
        Me.GridMarcadores.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 278)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Descripción"
        '
        'txtdescripcion
        '
        Me.txtdescripcion.Location = New System.Drawing.Point(90, 275)
        Me.txtdescripcion.Name = "txtdescripcion"
        Me.txtdescripcion.Size = New System.Drawing.Size(300, 20)
        Me.txtdescripcion.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 304)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Archivo"
        '
        'txtArchivo
        '
        Me.txtArchivo.Location = New System.Drawing.Point(90, 301)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.Size = New System.Drawing.Size(300, 20)
        Me.txtArchivo.TabIndex = 4
        '
        'cmdNotasHistorico
        '
        Me.cmdNotasHistorico.Location = New System.Drawing.Point(400, 273)
        Me.cmdNotasHistorico.Name = "cmdNotasHistorico"
        Me.cmdNotasHistorico.Size = New System.Drawing.Size(80, 48)
        Me.cmdNotasHistorico.TabIndex = 5
        Me.cmdNotasHistorico.Text = "Añadir"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(492, 273)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 48)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Ayuda"
        '
        'Marcadores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 334)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.cmdNotasHistorico)
        Me.Controls.Add(Me.txtArchivo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtdescripcion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GridMarcadores)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Marcadores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Marcadores Personalizables"
        CType(Me.GridMarcadores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridMarcadores As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdNotasHistorico As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class

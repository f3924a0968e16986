<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class util_Listas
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbListas = New System.Windows.Forms.ComboBox()
        Me.cmdVer = New System.Windows.Forms.Button()
        Me.cmdExcel = New System.Windows.Forms.Button()
        Me.cmdSMS = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.gridlistas = New System.Windows.Forms.DataGridView()
        Me.lblResultados = New System.Windows.Forms.Label()
        Me.cmdSalir = New System.Windows.Forms.Button()
        CType(Me.gridlistas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Lista:"
        '
        'cmbListas
        '
        Me.cmbListas.Location = New System.Drawing.Point(60, 12)
        Me.cmbListas.Name = "cmbListas"
        Me.cmbListas.Size = New System.Drawing.Size(330, 21)
        Me.cmbListas.TabIndex = 1
        Me.cmbListas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cmdVer
        '
        Me.cmdVer.Location = New System.Drawing.Point(400, 10)
        Me.cmdVer.Name = "cmdVer"
        Me.cmdVer.Size = New System.Drawing.Size(70, 25)
        Me.cmdVer.TabIndex = 2
        Me.cmdVer.Text = "ver"
        Me.cmdVer.UseVisualStyleBackColor = True
        '
        'cmdExcel
        '
        Me.cmdExcel.Location = New System.Drawing.Point(476, 10)
        Me.cmdExcel.Name = "cmdExcel"
        Me.cmdExcel.Size = New System.Drawing.Size(70, 25)
        Me.cmdExcel.TabIndex = 3
        Me.cmdExcel.Text = "Excel"
        Me.cmdExcel.UseVisualStyleBackColor = True
        '
        'cmdSMS
        '
        Me.cmdSMS.Location = New System.Drawing.Point(552, 10)
        Me.cmdSMS.Name = "cmdSMS"
        Me.cmdSMS.Size = New System.Drawing.Size(70, 25)
        Me.cmdSMS.TabIndex = 4
        Me.cmdSMS.Text = "sms"
        Me.cmdSMS.UseVisualStyleBackColor = True
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(628, 10)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(70, 25)
        Me.cmdEliminar.TabIndex = 5
        Me.cmdEliminar.Text = "eliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = True
        '
        'gridlistas
        '
        Me.gridlistas.AllowUserToAddRows = False
        Me.gridlistas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridlistas.Location = New System.Drawing.Point(12, 44)
        Me.gridlistas.Name = "gridlistas"
        Me.gridlistas.Size = New System.Drawing.Size(736, 390)
        Me.gridlistas.TabIndex = 6
        Me.gridlistas.ReadOnly = True
        Me.gridlistas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        '
        'lblResultados
        '
        Me.lblResultados.AutoSize = True
        Me.lblResultados.Location = New System.Drawing.Point(12, 445)
        Me.lblResultados.Name = "lblResultados"
        Me.lblResultados.Size = New System.Drawing.Size(100, 13)
        Me.lblResultados.TabIndex = 7
        Me.lblResultados.Text = "Total resultados: 0"
        '
        'cmdSalir
        '
        Me.cmdSalir.Location = New System.Drawing.Point(658, 440)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(90, 28)
        Me.cmdSalir.TabIndex = 8
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.UseVisualStyleBackColor = True
        '
        'util_Listas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.lblResultados)
        Me.Controls.Add(Me.gridlistas)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdSMS)
        Me.Controls.Add(Me.cmdExcel)
        Me.Controls.Add(Me.cmdVer)
        Me.Controls.Add(Me.cmbListas)
        Me.Controls.Add(Me.Label1)
        Me.Name = "util_Listas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listas de selección"
        CType(Me.gridlistas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbListas As System.Windows.Forms.ComboBox
    Friend WithEvents cmdVer As System.Windows.Forms.Button
    Friend WithEvents cmdExcel As System.Windows.Forms.Button
    Friend WithEvents cmdSMS As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents gridlistas As System.Windows.Forms.DataGridView
    Friend WithEvents lblResultados As System.Windows.Forms.Label
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
End Class

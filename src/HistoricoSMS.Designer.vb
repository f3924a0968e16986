<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistoricoSMS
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
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.gridSMS = New System.Windows.Forms.DataGridView()
        Me.lblResultados = New System.Windows.Forms.Label()
        Me.cmdSalir = New System.Windows.Forms.Button()
        CType(Me.gridSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Filtro:"
        '
        'txtFiltro
        '
        Me.txtFiltro.Location = New System.Drawing.Point(60, 12)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(300, 20)
        Me.txtFiltro.TabIndex = 1
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(370, 9)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(90, 25)
        Me.cmdBuscar.TabIndex = 2
        Me.cmdBuscar.Text = "buscar"
        Me.cmdBuscar.UseVisualStyleBackColor = True
        '
        'gridSMS
        '
        Me.gridSMS.AllowUserToAddRows = False
        Me.gridSMS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSMS.Location = New System.Drawing.Point(12, 42)
        Me.gridSMS.Name = "gridSMS"
        Me.gridSMS.Size = New System.Drawing.Size(876, 430)
        Me.gridSMS.TabIndex = 3
        Me.gridSMS.ReadOnly = True
        Me.gridSMS.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        '
        'lblResultados
        '
        Me.lblResultados.AutoSize = True
        Me.lblResultados.Location = New System.Drawing.Point(12, 485)
        Me.lblResultados.Name = "lblResultados"
        Me.lblResultados.Size = New System.Drawing.Size(100, 13)
        Me.lblResultados.TabIndex = 4
        Me.lblResultados.Text = "Total resultados: 0"
        '
        'cmdSalir
        '
        Me.cmdSalir.Location = New System.Drawing.Point(798, 480)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(90, 28)
        Me.cmdSalir.TabIndex = 5
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.UseVisualStyleBackColor = True
        '
        'HistoricoSMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 520)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.lblResultados)
        Me.Controls.Add(Me.gridSMS)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.txtFiltro)
        Me.Controls.Add(Me.Label1)
        Me.Name = "HistoricoSMS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Histórico SMS"
        CType(Me.gridSMS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents gridSMS As System.Windows.Forms.DataGridView
    Friend WithEvents lblResultados As System.Windows.Forms.Label
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
End Class

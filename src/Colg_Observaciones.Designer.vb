<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Colg_Observaciones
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
        Me.gridObservaciones = New System.Windows.Forms.DataGridView()
        Me.lblResultados = New System.Windows.Forms.Label()
        Me.PanelNota = New System.Windows.Forms.Panel()
        Me.txtNota = New System.Windows.Forms.TextBox()
        Me.cmdAgregar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        CType(Me.gridObservaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNota.SuspendLayout()
        Me.SuspendLayout()
        '
        'gridObservaciones
        '
        Me.gridObservaciones.AllowUserToAddRows = False
        Me.gridObservaciones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridObservaciones.Location = New System.Drawing.Point(12, 12)
        Me.gridObservaciones.Name = "gridObservaciones"
        Me.gridObservaciones.Size = New System.Drawing.Size(596, 300)
        Me.gridObservaciones.TabIndex = 0
        Me.gridObservaciones.ReadOnly = True
        Me.gridObservaciones.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        '
        'lblResultados
        '
        Me.lblResultados.AutoSize = True
        Me.lblResultados.Location = New System.Drawing.Point(12, 318)
        Me.lblResultados.Name = "lblResultados"
        Me.lblResultados.Size = New System.Drawing.Size(50, 13)
        Me.lblResultados.TabIndex = 1
        Me.lblResultados.Text = "Total: 0"
        '
        'PanelNota
        '
        Me.PanelNota.Controls.Add(Me.txtNota)
        Me.PanelNota.Controls.Add(Me.cmdAgregar)
        Me.PanelNota.Location = New System.Drawing.Point(12, 336)
        Me.PanelNota.Name = "PanelNota"
        Me.PanelNota.Size = New System.Drawing.Size(596, 70)
        Me.PanelNota.TabIndex = 2
        '
        'txtNota
        '
        Me.txtNota.Location = New System.Drawing.Point(0, 0)
        Me.txtNota.Name = "txtNota"
        Me.txtNota.Size = New System.Drawing.Size(490, 66)
        Me.txtNota.TabIndex = 3
        Me.txtNota.Multiline = True
        '
        'cmdAgregar
        '
        Me.cmdAgregar.Location = New System.Drawing.Point(500, 0)
        Me.cmdAgregar.Name = "cmdAgregar"
        Me.cmdAgregar.Size = New System.Drawing.Size(90, 28)
        Me.cmdAgregar.TabIndex = 4
        Me.cmdAgregar.Text = "agregar"
        Me.cmdAgregar.UseVisualStyleBackColor = True
        '
        'cmdSalir
        '
        Me.cmdSalir.Location = New System.Drawing.Point(518, 412)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(90, 28)
        Me.cmdSalir.TabIndex = 5
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.UseVisualStyleBackColor = True
        '
        'Colg_Observaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 450)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.PanelNota)
        Me.Controls.Add(Me.lblResultados)
        Me.Controls.Add(Me.gridObservaciones)
        Me.Name = "Colg_Observaciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Histórico"
        CType(Me.gridObservaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNota.ResumeLayout(False)
        Me.PanelNota.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gridObservaciones As System.Windows.Forms.DataGridView
    Friend WithEvents lblResultados As System.Windows.Forms.Label
    Friend WithEvents PanelNota As System.Windows.Forms.Panel
    Friend WithEvents txtNota As System.Windows.Forms.TextBox
    Friend WithEvents cmdAgregar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fTrabajosProfesionales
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
        Me.DGTrabajosProfesionales = New System.Windows.Forms.DataGridView()
        CType(Me.DGTrabajosProfesionales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGTrabajosProfesionales
        '
        Me.DGTrabajosProfesionales.AllowUserToAddRows = False
        Me.DGTrabajosProfesionales.AllowUserToDeleteRows = False
        Me.DGTrabajosProfesionales.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGTrabajosProfesionales.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGTrabajosProfesionales.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGTrabajosProfesionales.Location = New System.Drawing.Point(12, 12)
        Me.DGTrabajosProfesionales.Name = "DGTrabajosProfesionales"
        Me.DGTrabajosProfesionales.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGTrabajosProfesionales.Size = New System.Drawing.Size(604, 238)
        Me.DGTrabajosProfesionales.TabIndex = 0
        '
        'fTrabajosProfesionales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(628, 262)
        Me.Controls.Add(Me.DGTrabajosProfesionales)
        Me.Name = "fTrabajosProfesionales"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TRABAJOS PROFESIONALES"
        CType(Me.DGTrabajosProfesionales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGTrabajosProfesionales As System.Windows.Forms.DataGridView
End Class

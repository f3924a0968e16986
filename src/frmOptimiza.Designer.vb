<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptimiza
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
        Me.gridColegiados = New System.Windows.Forms.DataGridView()
        Me.cmdSolicitar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLIEproyecto = New System.Windows.Forms.TextBox()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        CType(Me.gridColegiados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Colegiado solicitante:"
        '
        'gridColegiados
        '
        Me.gridColegiados.AllowUserToAddRows = False
        Me.gridColegiados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridColegiados.Location = New System.Drawing.Point(12, 30)
        Me.gridColegiados.Name = "gridColegiados"
        Me.gridColegiados.Size = New System.Drawing.Size(536, 180)
        Me.gridColegiados.TabIndex = 1
        Me.gridColegiados.ReadOnly = True
        Me.gridColegiados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridColegiados.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        '
        'cmdSolicitar
        '
        Me.cmdSolicitar.Location = New System.Drawing.Point(12, 220)
        Me.cmdSolicitar.Name = "cmdSolicitar"
        Me.cmdSolicitar.Size = New System.Drawing.Size(120, 28)
        Me.cmdSolicitar.TabIndex = 2
        Me.cmdSolicitar.Text = "solicitar libro"
        Me.cmdSolicitar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 228)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Código proyecto:"
        '
        'txtLIEproyecto
        '
        Me.txtLIEproyecto.Location = New System.Drawing.Point(250, 225)
        Me.txtLIEproyecto.Name = "txtLIEproyecto"
        Me.txtLIEproyecto.Size = New System.Drawing.Size(200, 20)
        Me.txtLIEproyecto.TabIndex = 4
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Location = New System.Drawing.Point(362, 290)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(90, 28)
        Me.cmdAceptar.TabIndex = 5
        Me.cmdAceptar.Text = "aceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = True
        '
        'cmdSalir
        '
        Me.cmdSalir.Location = New System.Drawing.Point(458, 290)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(90, 28)
        Me.cmdSalir.TabIndex = 6
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.UseVisualStyleBackColor = True
        '
        'frmOptimiza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 330)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.cmdAceptar)
        Me.Controls.Add(Me.txtLIEproyecto)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdSolicitar)
        Me.Controls.Add(Me.gridColegiados)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmOptimiza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OPTIMIZA"
        CType(Me.gridColegiados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gridColegiados As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSolicitar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLIEproyecto As System.Windows.Forms.TextBox
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
End Class

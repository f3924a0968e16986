<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Colg_titulo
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
        Me.lblColegiado = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTitulacion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRegTitulo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFechaTitulo = New System.Windows.Forms.TextBox()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblColegiado
        '
        Me.lblColegiado.AutoSize = True
        Me.lblColegiado.Location = New System.Drawing.Point(12, 12)
        Me.lblColegiado.Name = "lblColegiado"
        Me.lblColegiado.Size = New System.Drawing.Size(60, 13)
        Me.lblColegiado.TabIndex = 0
        Me.lblColegiado.Text = "Colegiado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Titulación:"
        '
        'txtTitulacion
        '
        Me.txtTitulacion.Location = New System.Drawing.Point(130, 39)
        Me.txtTitulacion.Name = "txtTitulacion"
        Me.txtTitulacion.Size = New System.Drawing.Size(318, 20)
        Me.txtTitulacion.TabIndex = 2
        Me.txtTitulacion.ReadOnly = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Nº Registro Título:"
        '
        'txtRegTitulo
        '
        Me.txtRegTitulo.Location = New System.Drawing.Point(130, 67)
        Me.txtRegTitulo.Name = "txtRegTitulo"
        Me.txtRegTitulo.Size = New System.Drawing.Size(200, 20)
        Me.txtRegTitulo.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Fecha Título:"
        '
        'txtFechaTitulo
        '
        Me.txtFechaTitulo.Location = New System.Drawing.Point(130, 95)
        Me.txtFechaTitulo.Name = "txtFechaTitulo"
        Me.txtFechaTitulo.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaTitulo.TabIndex = 6
        '
        'cmdGuardar
        '
        Me.cmdGuardar.Location = New System.Drawing.Point(262, 160)
        Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdGuardar.Size = New System.Drawing.Size(90, 28)
        Me.cmdGuardar.TabIndex = 7
        Me.cmdGuardar.Text = "guardar"
        Me.cmdGuardar.UseVisualStyleBackColor = True
        '
        'cmdSalir
        '
        Me.cmdSalir.Location = New System.Drawing.Point(358, 160)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(90, 28)
        Me.cmdSalir.TabIndex = 8
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.UseVisualStyleBackColor = True
        '
        'Colg_titulo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 200)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.cmdGuardar)
        Me.Controls.Add(Me.txtFechaTitulo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRegTitulo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTitulacion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblColegiado)
        Me.Name = "Colg_titulo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registro del Título"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblColegiado As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitulacion As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRegTitulo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFechaTitulo As System.Windows.Forms.TextBox
    Friend WithEvents cmdGuardar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
End Class

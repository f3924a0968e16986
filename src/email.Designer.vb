<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class email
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
        Me.txtPara = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAsunto = New System.Windows.Forms.TextBox()
        Me.txtContenido = New System.Windows.Forms.TextBox()
        Me.cmdAdjuntar = New System.Windows.Forms.Button()
        Me.cmdQuitarAdjunto = New System.Windows.Forms.Button()
        Me.lblAdjunto = New System.Windows.Forms.Label()
        Me.lblDestinatarios = New System.Windows.Forms.Label()
        Me.gridDestinatarios = New System.Windows.Forms.DataGridView()
        Me.cmdEnviar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Enviar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Correo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.gridDestinatarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Para:"
        '
        'txtPara
        '
        Me.txtPara.Location = New System.Drawing.Point(70, 12)
        Me.txtPara.Name = "txtPara"
        Me.txtPara.Size = New System.Drawing.Size(550, 20)
        Me.txtPara.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "CC:"
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(70, 38)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(550, 20)
        Me.txtCC.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Asunto:"
        '
        'txtAsunto
        '
        Me.txtAsunto.Location = New System.Drawing.Point(70, 64)
        Me.txtAsunto.Name = "txtAsunto"
        Me.txtAsunto.Size = New System.Drawing.Size(550, 20)
        Me.txtAsunto.TabIndex = 5
        '
        'txtContenido
        '
        Me.txtContenido.Location = New System.Drawing.Point(12, 92)
        Me.txtContenido.Name = "txtContenido"
        Me.txtContenido.Size = New System.Drawing.Size(608, 220)
        Me.txtContenido.TabIndex = 6
        Me.txtContenido.Multiline = True
        Me.txtContenido.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'cmdAdjuntar
        '
        Me.cmdAdjuntar.Location = New System.Drawing.Point(12, 320)
        Me.cmdAdjuntar.Name = "cmdAdjuntar"
        Me.cmdAdjuntar.Size = New System.Drawing.Size(90, 25)
        Me.cmdAdjuntar.TabIndex = 7
        Me.cmdAdjuntar.Text = "adjuntar"
        Me.cmdAdjuntar.UseVisualStyleBackColor = True
        '
        'cmdQuitarAdjunto
        '
        Me.cmdQuitarAdjunto.Location = New System.Drawing.Point(108, 320)
        Me.cmdQuitarAdjunto.Name = "cmdQuitarAdjunto"
        Me.cmdQuitarAdjunto.Size = New System.Drawing.Size(90, 25)
        Me.cmdQuitarAdjunto.TabIndex = 8
        Me.cmdQuitarAdjunto.Text = "quitar adjunto"
        Me.cmdQuitarAdjunto.UseVisualStyleBackColor = True
        '
        'lblAdjunto
        '
        Me.lblAdjunto.AutoSize = True
        Me.lblAdjunto.Location = New System.Drawing.Point(205, 326)
        Me.lblAdjunto.Name = "lblAdjunto"
        Me.lblAdjunto.Size = New System.Drawing.Size(10, 13)
        Me.lblAdjunto.TabIndex = 9
        Me.lblAdjunto.Text = ""
        '
        'lblDestinatarios
        '
        Me.lblDestinatarios.AutoSize = True
        Me.lblDestinatarios.Location = New System.Drawing.Point(12, 352)
        Me.lblDestinatarios.Name = "lblDestinatarios"
        Me.lblDestinatarios.Size = New System.Drawing.Size(80, 13)
        Me.lblDestinatarios.TabIndex = 10
        Me.lblDestinatarios.Text = "Destinatarios:"
        '
        'gridDestinatarios
        '
        Me.gridDestinatarios.AllowUserToAddRows = False
        Me.gridDestinatarios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDestinatarios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Enviar, Me.Codigo, Me.Nombre, Me.Correo})
        Me.gridDestinatarios.Location = New System.Drawing.Point(12, 368)
        Me.gridDestinatarios.Name = "gridDestinatarios"
        Me.gridDestinatarios.Size = New System.Drawing.Size(608, 105)
        Me.gridDestinatarios.TabIndex = 11
        Me.gridDestinatarios.RowHeadersVisible = False
        Me.gridDestinatarios.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        '
        'cmdEnviar
        '
        Me.cmdEnviar.Location = New System.Drawing.Point(430, 482)
        Me.cmdEnviar.Name = "cmdEnviar"
        Me.cmdEnviar.Size = New System.Drawing.Size(90, 28)
        Me.cmdEnviar.TabIndex = 12
        Me.cmdEnviar.Text = "enviar"
        Me.cmdEnviar.UseVisualStyleBackColor = True
        '
        'cmdSalir
        '
        Me.cmdSalir.Location = New System.Drawing.Point(530, 482)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(90, 28)
        Me.cmdSalir.TabIndex = 13
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        '
        'Enviar
        '
        Me.Enviar.HeaderText = "Enviar"
        Me.Enviar.Name = "Enviar"
        '
        'Codigo
        '
        Me.Codigo.HeaderText = "Código"
        Me.Codigo.Name = "Codigo"
        '
        'Nombre
        '
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        '
        'Correo
        '
        Me.Correo.HeaderText = "Email"
        Me.Correo.Name = "Correo"
        '
        'email
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 520)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.cmdEnviar)
        Me.Controls.Add(Me.gridDestinatarios)
        Me.Controls.Add(Me.lblDestinatarios)
        Me.Controls.Add(Me.lblAdjunto)
        Me.Controls.Add(Me.cmdQuitarAdjunto)
        Me.Controls.Add(Me.cmdAdjuntar)
        Me.Controls.Add(Me.txtContenido)
        Me.Controls.Add(Me.txtAsunto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPara)
        Me.Controls.Add(Me.Label1)
        Me.Name = "email"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enviar correo electrónico"
        CType(Me.gridDestinatarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPara As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAsunto As System.Windows.Forms.TextBox
    Friend WithEvents txtContenido As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdjuntar As System.Windows.Forms.Button
    Friend WithEvents cmdQuitarAdjunto As System.Windows.Forms.Button
    Friend WithEvents lblAdjunto As System.Windows.Forms.Label
    Friend WithEvents lblDestinatarios As System.Windows.Forms.Label
    Friend WithEvents gridDestinatarios As System.Windows.Forms.DataGridView
    Friend WithEvents cmdEnviar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Enviar As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Correo As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

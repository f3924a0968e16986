<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C_Reclamacion_Cartas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C_Reclamacion_Cartas))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CmbImpreso = New System.Windows.Forms.ComboBox()
        Me.TxtColegiado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtPropietario = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmdBuscar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCodExpediente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DtpFfin = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DtpFini = New System.Windows.Forms.DateTimePicker()
        Me.CmdImpPendientes = New System.Windows.Forms.Button()
        Me.midatagrid = New System.Windows.Forms.DataGridView()
        Me.CmdImprimir = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.CmdBorrar = New System.Windows.Forms.Button()
        Me.cmbPagado = New System.Windows.Forms.ComboBox()
        Me.lblPagado = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.midatagrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.Controls.Add(Me.cmbPagado)
        Me.Panel1.Controls.Add(Me.lblPagado)
        Me.Panel1.Controls.Add(Me.CmbImpreso)
        Me.Panel1.Controls.Add(Me.TxtColegiado)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TxtPropietario)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.CmdBuscar)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TxtCodExpediente)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.DtpFfin)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.DtpFini)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(600, 170)
        Me.Panel1.TabIndex = 436
        '
        'CmbImpreso
        '
        Me.CmbImpreso.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbImpreso.FormattingEnabled = True
        Me.CmbImpreso.Items.AddRange(New Object() {"Todos", "Si", "No"})
        Me.CmbImpreso.Location = New System.Drawing.Point(345, 48)
        Me.CmbImpreso.Name = "CmbImpreso"
        Me.CmbImpreso.Size = New System.Drawing.Size(121, 25)
        Me.CmbImpreso.TabIndex = 436
        Me.CmbImpreso.Text = "No"
        '
        'TxtColegiado
        '
        Me.TxtColegiado.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtColegiado.Location = New System.Drawing.Point(125, 136)
        Me.TxtColegiado.Name = "TxtColegiado"
        Me.TxtColegiado.Size = New System.Drawing.Size(341, 22)
        Me.TxtColegiado.TabIndex = 435
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 17)
        Me.Label4.TabIndex = 434
        Me.Label4.Text = "Nombre(Col.)"
        '
        'TxtPropietario
        '
        Me.TxtPropietario.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPropietario.Location = New System.Drawing.Point(125, 106)
        Me.TxtPropietario.Name = "TxtPropietario"
        Me.TxtPropietario.Size = New System.Drawing.Size(341, 22)
        Me.TxtPropietario.TabIndex = 433
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 17)
        Me.Label5.TabIndex = 432
        Me.Label5.Text = "Nombre (Prop.)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(259, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 17)
        Me.Label3.TabIndex = 430
        Me.Label3.Text = "Impreso"
        '
        'CmdBuscar
        '
        Me.CmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdBuscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBuscar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBuscar.FlatAppearance.BorderSize = 0
        Me.CmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBuscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBuscar.ForeColor = System.Drawing.Color.White
        Me.CmdBuscar.Image = CType(resources.GetObject("CmdBuscar.Image"), System.Drawing.Image)
        Me.CmdBuscar.Location = New System.Drawing.Point(495, 7)
        Me.CmdBuscar.Name = "CmdBuscar"
        Me.CmdBuscar.Size = New System.Drawing.Size(98, 98)
        Me.CmdBuscar.TabIndex = 429
        Me.CmdBuscar.TabStop = False
        Me.CmdBuscar.Text = "buscar"
        Me.CmdBuscar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdBuscar.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 17)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Filtrar por:"
        '
        'TxtCodExpediente
        '
        Me.TxtCodExpediente.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodExpediente.Location = New System.Drawing.Point(125, 54)
        Me.TxtCodExpediente.Name = "TxtCodExpediente"
        Me.TxtCodExpediente.Size = New System.Drawing.Size(122, 22)
        Me.TxtCodExpediente.TabIndex = 196
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 17)
        Me.Label1.TabIndex = 195
        Me.Label1.Text = "Expediente"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(273, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 17)
        Me.Label8.TabIndex = 194
        Me.Label8.Text = "hasta"
        '
        'DtpFfin
        '
        Me.DtpFfin.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFfin.Location = New System.Drawing.Point(344, 22)
        Me.DtpFfin.Name = "DtpFfin"
        Me.DtpFfin.Size = New System.Drawing.Size(122, 22)
        Me.DtpFfin.TabIndex = 193
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(30, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 17)
        Me.Label9.TabIndex = 192
        Me.Label9.Text = "desde"
        '
        'DtpFini
        '
        Me.DtpFini.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFini.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFini.Location = New System.Drawing.Point(125, 23)
        Me.DtpFini.Name = "DtpFini"
        Me.DtpFini.Size = New System.Drawing.Size(122, 22)
        Me.DtpFini.TabIndex = 191
        '
        'CmdImpPendientes
        '
        Me.CmdImpPendientes.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdImpPendientes.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdImpPendientes.FlatAppearance.BorderSize = 0
        Me.CmdImpPendientes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdImpPendientes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdImpPendientes.ForeColor = System.Drawing.Color.White
        Me.CmdImpPendientes.Image = CType(resources.GetObject("CmdImpPendientes.Image"), System.Drawing.Image)
        Me.CmdImpPendientes.Location = New System.Drawing.Point(721, 13)
        Me.CmdImpPendientes.Name = "CmdImpPendientes"
        Me.CmdImpPendientes.Size = New System.Drawing.Size(98, 115)
        Me.CmdImpPendientes.TabIndex = 441
        Me.CmdImpPendientes.TabStop = False
        Me.CmdImpPendientes.Text = "imprimir pendientes"
        Me.CmdImpPendientes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdImpPendientes.UseVisualStyleBackColor = False
        '
        'midatagrid
        '
        Me.midatagrid.AllowUserToAddRows = False
        Me.midatagrid.AllowUserToDeleteRows = False
        Me.midatagrid.BackgroundColor = System.Drawing.Color.White
        Me.midatagrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.midatagrid.Location = New System.Drawing.Point(12, 188)
        Me.midatagrid.Name = "midatagrid"
        Me.midatagrid.RowHeadersWidth = 20
        Me.midatagrid.Size = New System.Drawing.Size(1013, 392)
        Me.midatagrid.TabIndex = 440
        '
        'CmdImprimir
        '
        Me.CmdImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdImprimir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdImprimir.FlatAppearance.BorderSize = 0
        Me.CmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdImprimir.ForeColor = System.Drawing.Color.White
        Me.CmdImprimir.Image = CType(resources.GetObject("CmdImprimir.Image"), System.Drawing.Image)
        Me.CmdImprimir.Location = New System.Drawing.Point(824, 13)
        Me.CmdImprimir.Name = "CmdImprimir"
        Me.CmdImprimir.Size = New System.Drawing.Size(98, 115)
        Me.CmdImprimir.TabIndex = 439
        Me.CmdImprimir.TabStop = False
        Me.CmdImprimir.Text = "imprimir carta"
        Me.CmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdImprimir.UseVisualStyleBackColor = False
        '
        'CmdSalir
        '
        Me.CmdSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSalir.FlatAppearance.BorderSize = 0
        Me.CmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSalir.ForeColor = System.Drawing.Color.White
        Me.CmdSalir.Image = CType(resources.GetObject("CmdSalir.Image"), System.Drawing.Image)
        Me.CmdSalir.Location = New System.Drawing.Point(927, 13)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(98, 114)
        Me.CmdSalir.TabIndex = 438
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'lblMensajes
        '
        Me.lblMensajes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMensajes.BackColor = System.Drawing.Color.Azure
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(654, 166)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(373, 19)
        Me.lblMensajes.TabIndex = 437
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmdBorrar
        '
        Me.CmdBorrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBorrar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdBorrar.FlatAppearance.BorderSize = 0
        Me.CmdBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBorrar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBorrar.ForeColor = System.Drawing.Color.White
        Me.CmdBorrar.Image = CType(resources.GetObject("CmdBorrar.Image"), System.Drawing.Image)
        Me.CmdBorrar.Location = New System.Drawing.Point(618, 12)
        Me.CmdBorrar.Name = "CmdBorrar"
        Me.CmdBorrar.Size = New System.Drawing.Size(98, 116)
        Me.CmdBorrar.TabIndex = 443
        Me.CmdBorrar.TabStop = False
        Me.CmdBorrar.Text = "Eliminar"
        Me.CmdBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdBorrar.UseVisualStyleBackColor = False
        '
        'cmbPagado
        '
        Me.cmbPagado.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPagado.FormattingEnabled = True
        Me.cmbPagado.Items.AddRange(New Object() {"Todos", "Si", "No"})
        Me.cmbPagado.Location = New System.Drawing.Point(345, 77)
        Me.cmbPagado.Name = "cmbPagado"
        Me.cmbPagado.Size = New System.Drawing.Size(121, 25)
        Me.cmbPagado.TabIndex = 438
        Me.cmbPagado.Text = "No"
        '
        'lblPagado
        '
        Me.lblPagado.AutoSize = True
        Me.lblPagado.BackColor = System.Drawing.Color.Transparent
        Me.lblPagado.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPagado.Location = New System.Drawing.Point(259, 83)
        Me.lblPagado.Name = "lblPagado"
        Me.lblPagado.Size = New System.Drawing.Size(55, 17)
        Me.lblPagado.TabIndex = 437
        Me.lblPagado.Text = "Pagado"
        '
        'C_Reclamacion_Cartas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1039, 592)
        Me.Controls.Add(Me.CmdBorrar)
        Me.Controls.Add(Me.CmdImpPendientes)
        Me.Controls.Add(Me.midatagrid)
        Me.Controls.Add(Me.CmdImprimir)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.lblMensajes)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "C_Reclamacion_Cartas"
        Me.Text = "CARTAS DE RECLAMACIÓN"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.midatagrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CmbImpreso As System.Windows.Forms.ComboBox
    Friend WithEvents TxtColegiado As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtPropietario As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmdBuscar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtCodExpediente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpFfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DtpFini As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdImpPendientes As System.Windows.Forms.Button
    Friend WithEvents midatagrid As System.Windows.Forms.DataGridView
    Friend WithEvents CmdImprimir As System.Windows.Forms.Button
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents lblMensajes As System.Windows.Forms.Label
    Friend WithEvents CmdBorrar As System.Windows.Forms.Button
    Friend WithEvents cmbPagado As System.Windows.Forms.ComboBox
    Friend WithEvents lblPagado As System.Windows.Forms.Label
End Class

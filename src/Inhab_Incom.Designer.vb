<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Inhab_Incom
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Inhab_Incom))
        Me.Panel_Inhab = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtInh_fecha_fin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbInh_cod_tipo_inhabilitacion = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbInh_cod_origen_inhabilitacion = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtInh_fecha_inicio = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtInh_descripcion = New System.Windows.Forms.TextBox()
        Me.Panel_Incom = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtInc_fecha_inicio = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtInc_organismo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtInc_descripcion = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.btn_guardar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtColegiado = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtInc_fecha_fin = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel_Inhab.SuspendLayout()
        Me.Panel_Incom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Inhab
        '
        Me.Panel_Inhab.BackColor = System.Drawing.Color.White
        Me.Panel_Inhab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Inhab.Controls.Add(Me.Label10)
        Me.Panel_Inhab.Controls.Add(Me.Label5)
        Me.Panel_Inhab.Controls.Add(Me.Label4)
        Me.Panel_Inhab.Controls.Add(Me.txtInh_fecha_fin)
        Me.Panel_Inhab.Controls.Add(Me.Label3)
        Me.Panel_Inhab.Controls.Add(Me.cmbInh_cod_tipo_inhabilitacion)
        Me.Panel_Inhab.Controls.Add(Me.Label2)
        Me.Panel_Inhab.Controls.Add(Me.cmbInh_cod_origen_inhabilitacion)
        Me.Panel_Inhab.Controls.Add(Me.Label38)
        Me.Panel_Inhab.Controls.Add(Me.txtInh_fecha_inicio)
        Me.Panel_Inhab.Controls.Add(Me.Label7)
        Me.Panel_Inhab.Controls.Add(Me.txtInh_descripcion)
        Me.Panel_Inhab.Location = New System.Drawing.Point(18, 64)
        Me.Panel_Inhab.Name = "Panel_Inhab"
        Me.Panel_Inhab.Size = New System.Drawing.Size(310, 376)
        Me.Panel_Inhab.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(79, 155)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(190, 27)
        Me.Label10.TabIndex = 443
        Me.Label10.Text = "En esta fecha fin se anulará automáticamente el estado Inhabilitado"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 441
        Me.Label5.Text = "Descripción"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(26, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 16)
        Me.Label4.TabIndex = 440
        Me.Label4.Text = "Fecha Fin"
        '
        'txtInh_fecha_fin
        '
        Me.txtInh_fecha_fin.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInh_fecha_fin.Location = New System.Drawing.Point(167, 131)
        Me.txtInh_fecha_fin.MaxLength = 10
        Me.txtInh_fecha_fin.Name = "txtInh_fecha_fin"
        Me.txtInh_fecha_fin.Size = New System.Drawing.Size(102, 21)
        Me.txtInh_fecha_fin.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(26, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 16)
        Me.Label3.TabIndex = 438
        Me.Label3.Text = "Fecha Inicio"
        '
        'cmbInh_cod_tipo_inhabilitacion
        '
        Me.cmbInh_cod_tipo_inhabilitacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInh_cod_tipo_inhabilitacion.FormattingEnabled = True
        Me.cmbInh_cod_tipo_inhabilitacion.Items.AddRange(New Object() {"TOTAL", "PARCIAL"})
        Me.cmbInh_cod_tipo_inhabilitacion.Location = New System.Drawing.Point(167, 68)
        Me.cmbInh_cod_tipo_inhabilitacion.Name = "cmbInh_cod_tipo_inhabilitacion"
        Me.cmbInh_cod_tipo_inhabilitacion.Size = New System.Drawing.Size(102, 24)
        Me.cmbInh_cod_tipo_inhabilitacion.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 16)
        Me.Label2.TabIndex = 436
        Me.Label2.Text = "Tipo Inhabilitación"
        '
        'cmbInh_cod_origen_inhabilitacion
        '
        Me.cmbInh_cod_origen_inhabilitacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInh_cod_origen_inhabilitacion.FormattingEnabled = True
        Me.cmbInh_cod_origen_inhabilitacion.Items.AddRange(New Object() {"COLEGIAL", "JUDICIAL"})
        Me.cmbInh_cod_origen_inhabilitacion.Location = New System.Drawing.Point(167, 35)
        Me.cmbInh_cod_origen_inhabilitacion.Name = "cmbInh_cod_origen_inhabilitacion"
        Me.cmbInh_cod_origen_inhabilitacion.Size = New System.Drawing.Size(102, 24)
        Me.cmbInh_cod_origen_inhabilitacion.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(26, 38)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(121, 16)
        Me.Label38.TabIndex = 434
        Me.Label38.Text = "Origen Inhabilitación"
        '
        'txtInh_fecha_inicio
        '
        Me.txtInh_fecha_inicio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInh_fecha_inicio.Location = New System.Drawing.Point(167, 101)
        Me.txtInh_fecha_inicio.MaxLength = 10
        Me.txtInh_fecha_inicio.Name = "txtInh_fecha_inicio"
        Me.txtInh_fecha_inicio.Size = New System.Drawing.Size(102, 21)
        Me.txtInh_fecha_inicio.TabIndex = 2
        Me.txtInh_fecha_inicio.Tag = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 429
        Me.Label7.Text = "Inhabilitación"
        '
        'txtInh_descripcion
        '
        Me.txtInh_descripcion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInh_descripcion.Location = New System.Drawing.Point(5, 202)
        Me.txtInh_descripcion.MaxLength = 255
        Me.txtInh_descripcion.Multiline = True
        Me.txtInh_descripcion.Name = "txtInh_descripcion"
        Me.txtInh_descripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInh_descripcion.Size = New System.Drawing.Size(301, 170)
        Me.txtInh_descripcion.TabIndex = 4
        '
        'Panel_Incom
        '
        Me.Panel_Incom.BackColor = System.Drawing.Color.White
        Me.Panel_Incom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Incom.Controls.Add(Me.txtInc_fecha_fin)
        Me.Panel_Incom.Controls.Add(Me.Label12)
        Me.Panel_Incom.Controls.Add(Me.Label8)
        Me.Panel_Incom.Controls.Add(Me.Label11)
        Me.Panel_Incom.Controls.Add(Me.txtInc_fecha_inicio)
        Me.Panel_Incom.Controls.Add(Me.Label9)
        Me.Panel_Incom.Controls.Add(Me.txtInc_organismo)
        Me.Panel_Incom.Controls.Add(Me.Label6)
        Me.Panel_Incom.Controls.Add(Me.txtInc_descripcion)
        Me.Panel_Incom.Controls.Add(Me.Label1)
        Me.Panel_Incom.Location = New System.Drawing.Point(334, 63)
        Me.Panel_Incom.Name = "Panel_Incom"
        Me.Panel_Incom.Size = New System.Drawing.Size(310, 376)
        Me.Panel_Incom.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 16)
        Me.Label11.TabIndex = 449
        Me.Label11.Text = "Fecha Inicio"
        '
        'txtInc_fecha_inicio
        '
        Me.txtInc_fecha_inicio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInc_fecha_inicio.Location = New System.Drawing.Point(98, 24)
        Me.txtInc_fecha_inicio.MaxLength = 10
        Me.txtInc_fecha_inicio.Name = "txtInc_fecha_inicio"
        Me.txtInc_fecha_inicio.Size = New System.Drawing.Size(82, 21)
        Me.txtInc_fecha_inicio.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 92)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(218, 16)
        Me.Label9.TabIndex = 446
        Me.Label9.Text = "Organismos en los que es Incompatible"
        '
        'txtInc_organismo
        '
        Me.txtInc_organismo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInc_organismo.Location = New System.Drawing.Point(6, 111)
        Me.txtInc_organismo.MaxLength = 255
        Me.txtInc_organismo.Multiline = True
        Me.txtInc_organismo.Name = "txtInc_organismo"
        Me.txtInc_organismo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInc_organismo.Size = New System.Drawing.Size(301, 99)
        Me.txtInc_organismo.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 16)
        Me.Label6.TabIndex = 444
        Me.Label6.Text = "Descripción"
        '
        'txtInc_descripcion
        '
        Me.txtInc_descripcion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInc_descripcion.Location = New System.Drawing.Point(6, 232)
        Me.txtInc_descripcion.MaxLength = 255
        Me.txtInc_descripcion.Multiline = True
        Me.txtInc_descripcion.Name = "txtInc_descripcion"
        Me.txtInc_descripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInc_descripcion.Size = New System.Drawing.Size(301, 140)
        Me.txtInc_descripcion.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 16)
        Me.Label1.TabIndex = 429
        Me.Label1.Text = "Incompatibilidad"
        '
        'lblMensajes
        '
        Me.lblMensajes.AutoSize = True
        Me.lblMensajes.BackColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.White
        Me.lblMensajes.Location = New System.Drawing.Point(24, 12)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(253, 16)
        Me.lblMensajes.TabIndex = 50
        Me.lblMensajes.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.lblMensajes.Visible = False
        '
        'btn_guardar
        '
        Me.btn_guardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_guardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_guardar.FlatAppearance.BorderSize = 0
        Me.btn_guardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_guardar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_guardar.ForeColor = System.Drawing.Color.White
        Me.btn_guardar.Image = CType(resources.GetObject("btn_guardar.Image"), System.Drawing.Image)
        Me.btn_guardar.Location = New System.Drawing.Point(697, 12)
        Me.btn_guardar.Name = "btn_guardar"
        Me.btn_guardar.Size = New System.Drawing.Size(98, 98)
        Me.btn_guardar.TabIndex = 8
        Me.btn_guardar.TabStop = False
        Me.btn_guardar.Text = "guardar"
        Me.btn_guardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_guardar.UseVisualStyleBackColor = False
        '
        'cmdSalir
        '
        Me.cmdSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSalir.FlatAppearance.BorderSize = 0
        Me.cmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalir.ForeColor = System.Drawing.Color.White
        Me.cmdSalir.Image = CType(resources.GetObject("cmdSalir.Image"), System.Drawing.Image)
        Me.cmdSalir.Location = New System.Drawing.Point(697, 114)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.cmdSalir.TabIndex = 9
        Me.cmdSalir.TabStop = False
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSalir.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.syveZo.My.Resources.Resources.Fondopaneles
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.txtColegiado)
        Me.Panel1.Controls.Add(Me.Panel_Inhab)
        Me.Panel1.Controls.Add(Me.Panel_Incom)
        Me.Panel1.Location = New System.Drawing.Point(4, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(668, 455)
        Me.Panel1.TabIndex = 410
        '
        'txtColegiado
        '
        Me.txtColegiado.BackColor = System.Drawing.Color.Transparent
        Me.txtColegiado.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColegiado.Location = New System.Drawing.Point(18, 45)
        Me.txtColegiado.Name = "txtColegiado"
        Me.txtColegiado.Size = New System.Drawing.Size(307, 16)
        Me.txtColegiado.TabIndex = 430
        Me.txtColegiado.Text = "Incompatibilidad"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 16)
        Me.Label8.TabIndex = 451
        Me.Label8.Text = "Fecha Fin"
        '
        'txtInc_fecha_fin
        '
        Me.txtInc_fecha_fin.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInc_fecha_fin.Location = New System.Drawing.Point(98, 57)
        Me.txtInc_fecha_fin.MaxLength = 10
        Me.txtInc_fecha_fin.Name = "txtInc_fecha_fin"
        Me.txtInc_fecha_fin.Size = New System.Drawing.Size(82, 21)
        Me.txtInc_fecha_fin.TabIndex = 450
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(195, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 37)
        Me.Label12.TabIndex = 452
        Me.Label12.Text = "Esta fecha anulará automáticamente el estado"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Inhab_Incom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(807, 540)
        Me.Controls.Add(Me.btn_guardar)
        Me.Controls.Add(Me.lblMensajes)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Inhab_Incom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inhabilitación/Incompatibilidad"
        Me.Panel_Inhab.ResumeLayout(False)
        Me.Panel_Inhab.PerformLayout()
        Me.Panel_Incom.ResumeLayout(False)
        Me.Panel_Incom.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel_Inhab As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel_Incom As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtInh_fecha_inicio As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtInh_fecha_fin As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbInh_cod_tipo_inhabilitacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbInh_cod_origen_inhabilitacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtInh_descripcion As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtInc_fecha_inicio As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtInc_organismo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtInc_descripcion As System.Windows.Forms.TextBox
    Friend WithEvents lblMensajes As System.Windows.Forms.Label
    Friend WithEvents btn_guardar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtColegiado As System.Windows.Forms.Label
    Friend WithEvents txtInc_fecha_fin As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class

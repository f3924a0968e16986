<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class econ_CobroSinFactura_v2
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_CobroSinFactura_v2))
        Me.lblIBANPersonal = New System.Windows.Forms.Label()
        Me.cmdGuardarFactura = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtConceptoGeneral = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TabFormaPago = New System.Windows.Forms.TabPage()
        Me.txtdelegacion = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.btnvenci = New System.Windows.Forms.Button()
        Me.gridvencimientos = New System.Windows.Forms.DataGridView()
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Documento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Formapago = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Bancos = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.pagado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lbltotalvenci = New System.Windows.Forms.Label()
        Me.txttotalvenci = New System.Windows.Forms.TextBox()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.cmbBancos = New System.Windows.Forms.ComboBox()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.tabFacturadoa = New System.Windows.Forms.TabPage()
        Me.cmdQuitarColegiado = New System.Windows.Forms.Button()
        Me.cmdNuevoColegiado = New System.Windows.Forms.Button()
        Me.label1 = New System.Windows.Forms.Label()
        Me.lblColegiado = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.btnprint = New System.Windows.Forms.Button()
        Me.cmdQuitarCliente = New System.Windows.Forms.Button()
        Me.cmdNuevoCliente = New System.Windows.Forms.Button()
        Me.lblcliente = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabFormaPago.SuspendLayout()
        CType(Me.gridvencimientos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFacturadoa.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblIBANPersonal
        '
        Me.lblIBANPersonal.AutoSize = True
        Me.lblIBANPersonal.BackColor = System.Drawing.Color.Transparent
        Me.lblIBANPersonal.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIBANPersonal.Location = New System.Drawing.Point(916, 564)
        Me.lblIBANPersonal.Name = "lblIBANPersonal"
        Me.lblIBANPersonal.Size = New System.Drawing.Size(12, 16)
        Me.lblIBANPersonal.TabIndex = 248
        Me.lblIBANPersonal.Text = "-"
        Me.lblIBANPersonal.Visible = False
        '
        'cmdGuardarFactura
        '
        Me.cmdGuardarFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardarFactura.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardarFactura.FlatAppearance.BorderSize = 0
        Me.cmdGuardarFactura.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGuardarFactura.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGuardarFactura.ForeColor = System.Drawing.Color.White
        Me.cmdGuardarFactura.Location = New System.Drawing.Point(308, 554)
        Me.cmdGuardarFactura.Name = "cmdGuardarFactura"
        Me.cmdGuardarFactura.Size = New System.Drawing.Size(138, 25)
        Me.cmdGuardarFactura.TabIndex = 415
        Me.cmdGuardarFactura.TabStop = False
        Me.cmdGuardarFactura.Text = "Guardar Cobro"
        Me.cmdGuardarFactura.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(452, 554)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 25)
        Me.Button2.TabIndex = 416
        Me.Button2.TabStop = False
        Me.Button2.Text = "Cerrar"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'lblMensajes
        '
        Me.lblMensajes.BackColor = System.Drawing.Color.Azure
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(163, 532)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(373, 19)
        Me.lblMensajes.TabIndex = 420
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMensajes.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(24, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 16)
        Me.Label21.TabIndex = 436
        Me.Label21.Text = "EMPRESA"
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmpresa.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Location = New System.Drawing.Point(24, 38)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(98, 23)
        Me.cmbEmpresa.TabIndex = 435
        Me.cmbEmpresa.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtConceptoGeneral
        '
        Me.txtConceptoGeneral.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConceptoGeneral.Location = New System.Drawing.Point(144, 84)
        Me.txtConceptoGeneral.MaxLength = 145
        Me.txtConceptoGeneral.Name = "txtConceptoGeneral"
        Me.txtConceptoGeneral.Size = New System.Drawing.Size(385, 21)
        Me.txtConceptoGeneral.TabIndex = 441
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(24, 88)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(114, 16)
        Me.Label25.TabIndex = 442
        Me.Label25.Text = "Concepto General:"
        '
        'TabFormaPago
        '
        Me.TabFormaPago.Controls.Add(Me.txtdelegacion)
        Me.TabFormaPago.Controls.Add(Me.Label5)
        Me.TabFormaPago.Controls.Add(Me.Label26)
        Me.TabFormaPago.Controls.Add(Me.btnvenci)
        Me.TabFormaPago.Controls.Add(Me.gridvencimientos)
        Me.TabFormaPago.Controls.Add(Me.lbltotalvenci)
        Me.TabFormaPago.Controls.Add(Me.txttotalvenci)
        Me.TabFormaPago.Controls.Add(Me.RadioButton11)
        Me.TabFormaPago.Controls.Add(Me.RadioButton10)
        Me.TabFormaPago.Controls.Add(Me.RadioButton9)
        Me.TabFormaPago.Controls.Add(Me.RadioButton8)
        Me.TabFormaPago.Controls.Add(Me.cmbBancos)
        Me.TabFormaPago.Controls.Add(Me.RadioButton7)
        Me.TabFormaPago.Controls.Add(Me.RadioButton6)
        Me.TabFormaPago.Controls.Add(Me.RadioButton5)
        Me.TabFormaPago.Controls.Add(Me.RadioButton4)
        Me.TabFormaPago.Controls.Add(Me.RadioButton3)
        Me.TabFormaPago.Controls.Add(Me.RadioButton2)
        Me.TabFormaPago.Controls.Add(Me.RadioButton1)
        Me.TabFormaPago.Location = New System.Drawing.Point(4, 25)
        Me.TabFormaPago.Name = "TabFormaPago"
        Me.TabFormaPago.Size = New System.Drawing.Size(509, 319)
        Me.TabFormaPago.TabIndex = 3
        Me.TabFormaPago.Text = "Cobros"
        Me.TabFormaPago.UseVisualStyleBackColor = True
        '
        'txtdelegacion
        '
        Me.txtdelegacion.Location = New System.Drawing.Point(241, 14)
        Me.txtdelegacion.MaxLength = 2
        Me.txtdelegacion.Name = "txtdelegacion"
        Me.txtdelegacion.Size = New System.Drawing.Size(100, 21)
        Me.txtdelegacion.TabIndex = 454
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(153, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 17)
        Me.Label5.TabIndex = 453
        Me.Label5.Text = "Delegación"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(431, 30)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 13)
        Me.Label26.TabIndex = 414
        Me.Label26.Text = "nook"
        Me.Label26.Visible = False
        '
        'btnvenci
        '
        Me.btnvenci.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnvenci.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnvenci.FlatAppearance.BorderSize = 0
        Me.btnvenci.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnvenci.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnvenci.ForeColor = System.Drawing.Color.White
        Me.btnvenci.Location = New System.Drawing.Point(482, 17)
        Me.btnvenci.Name = "btnvenci"
        Me.btnvenci.Size = New System.Drawing.Size(86, 25)
        Me.btnvenci.TabIndex = 418
        Me.btnvenci.TabStop = False
        Me.btnvenci.Text = "Aceptar"
        Me.btnvenci.UseVisualStyleBackColor = False
        Me.btnvenci.Visible = False
        '
        'gridvencimientos
        '
        Me.gridvencimientos.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridvencimientos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gridvencimientos.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.gridvencimientos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridvencimientos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridvencimientos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Fecha, Me.Documento, Me.Importe, Me.Formapago, Me.Bancos, Me.pagado})
        Me.gridvencimientos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.gridvencimientos.Location = New System.Drawing.Point(3, 47)
        Me.gridvencimientos.Name = "gridvencimientos"
        Me.gridvencimientos.RowHeadersVisible = False
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridvencimientos.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.gridvencimientos.Size = New System.Drawing.Size(503, 402)
        Me.gridvencimientos.TabIndex = 417
        '
        'Fecha
        '
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.Name = "Fecha"
        Me.Fecha.Width = 70
        '
        'Documento
        '
        Me.Documento.HeaderText = "Documento"
        Me.Documento.Name = "Documento"
        Me.Documento.ReadOnly = True
        '
        'Importe
        '
        Me.Importe.HeaderText = "Importe"
        Me.Importe.Name = "Importe"
        Me.Importe.Width = 70
        '
        'Formapago
        '
        Me.Formapago.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Formapago.DisplayStyleForCurrentCellOnly = True
        Me.Formapago.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Formapago.HeaderText = "Forma de pago"
        Me.Formapago.Name = "Formapago"
        Me.Formapago.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Formapago.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Formapago.Width = 135
        '
        'Bancos
        '
        Me.Bancos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Bancos.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Bancos.DisplayStyleForCurrentCellOnly = True
        Me.Bancos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Bancos.HeaderText = "Bancos"
        Me.Bancos.Name = "Bancos"
        '
        'pagado
        '
        Me.pagado.HeaderText = "Pagado"
        Me.pagado.Name = "pagado"
        Me.pagado.Visible = False
        '
        'lbltotalvenci
        '
        Me.lbltotalvenci.AutoSize = True
        Me.lbltotalvenci.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalvenci.Location = New System.Drawing.Point(8, 19)
        Me.lbltotalvenci.Name = "lbltotalvenci"
        Me.lbltotalvenci.Size = New System.Drawing.Size(61, 16)
        Me.lbltotalvenci.TabIndex = 416
        Me.lbltotalvenci.Text = "Nº Cobros"
        '
        'txttotalvenci
        '
        Me.txttotalvenci.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttotalvenci.Location = New System.Drawing.Point(85, 16)
        Me.txttotalvenci.Name = "txttotalvenci"
        Me.txttotalvenci.Size = New System.Drawing.Size(50, 21)
        Me.txttotalvenci.TabIndex = 415
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(20, 423)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(82, 20)
        Me.RadioButton11.TabIndex = 252
        Me.RadioButton11.Text = "Pendiente"
        Me.RadioButton11.UseVisualStyleBackColor = True
        Me.RadioButton11.Visible = False
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(20, 380)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(92, 20)
        Me.RadioButton10.TabIndex = 251
        Me.RadioButton10.Text = "Bono Visado"
        Me.RadioButton10.UseVisualStyleBackColor = True
        Me.RadioButton10.Visible = False
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(20, 208)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(75, 20)
        Me.RadioButton9.TabIndex = 250
        Me.RadioButton9.Text = "TPV Físico"
        Me.RadioButton9.UseVisualStyleBackColor = True
        Me.RadioButton9.Visible = False
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(20, 337)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(104, 20)
        Me.RadioButton8.TabIndex = 249
        Me.RadioButton8.Text = "Saldo Histórico"
        Me.RadioButton8.UseVisualStyleBackColor = True
        Me.RadioButton8.Visible = False
        '
        'cmbBancos
        '
        Me.cmbBancos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBancos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBancos.FormattingEnabled = True
        Me.cmbBancos.Location = New System.Drawing.Point(116, 75)
        Me.cmbBancos.Name = "cmbBancos"
        Me.cmbBancos.Size = New System.Drawing.Size(317, 23)
        Me.cmbBancos.TabIndex = 243
        Me.cmbBancos.TabStop = False
        Me.cmbBancos.Visible = False
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(20, 466)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(97, 20)
        Me.RadioButton7.TabIndex = 6
        Me.RadioButton7.Text = "Vencimientos"
        Me.RadioButton7.UseVisualStyleBackColor = True
        Me.RadioButton7.Visible = False
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(20, 294)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(55, 20)
        Me.RadioButton6.TabIndex = 5
        Me.RadioButton6.Text = "Talón"
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.RadioButton6.Visible = False
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(20, 251)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(53, 20)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.Text = "Caja"
        Me.RadioButton5.UseVisualStyleBackColor = True
        Me.RadioButton5.Visible = False
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(20, 165)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(81, 20)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.Text = "TPV Virtual"
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.RadioButton4.Visible = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(20, 122)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(64, 20)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "PayPal"
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton3.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(20, 79)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(97, 20)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Transferencia"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(43, 99)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(157, 20)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Cargo Cuenta Bancaria"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Visible = False
        '
        'tabFacturadoa
        '
        Me.tabFacturadoa.Controls.Add(Me.cmdQuitarCliente)
        Me.tabFacturadoa.Controls.Add(Me.cmdNuevoCliente)
        Me.tabFacturadoa.Controls.Add(Me.lblcliente)
        Me.tabFacturadoa.Controls.Add(Me.Label2)
        Me.tabFacturadoa.Controls.Add(Me.cmdQuitarColegiado)
        Me.tabFacturadoa.Controls.Add(Me.cmdNuevoColegiado)
        Me.tabFacturadoa.Controls.Add(Me.label1)
        Me.tabFacturadoa.Controls.Add(Me.lblColegiado)
        Me.tabFacturadoa.Location = New System.Drawing.Point(4, 25)
        Me.tabFacturadoa.Name = "tabFacturadoa"
        Me.tabFacturadoa.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFacturadoa.Size = New System.Drawing.Size(509, 388)
        Me.tabFacturadoa.TabIndex = 0
        Me.tabFacturadoa.Text = "Agente"
        Me.tabFacturadoa.UseVisualStyleBackColor = True
        '
        'cmdQuitarColegiado
        '
        Me.cmdQuitarColegiado.BackColor = System.Drawing.Color.Silver
        Me.cmdQuitarColegiado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarColegiado.FlatAppearance.BorderSize = 0
        Me.cmdQuitarColegiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQuitarColegiado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitarColegiado.ForeColor = System.Drawing.Color.White
        Me.cmdQuitarColegiado.Location = New System.Drawing.Point(285, 23)
        Me.cmdQuitarColegiado.Name = "cmdQuitarColegiado"
        Me.cmdQuitarColegiado.Size = New System.Drawing.Size(31, 25)
        Me.cmdQuitarColegiado.TabIndex = 415
        Me.cmdQuitarColegiado.TabStop = False
        Me.cmdQuitarColegiado.Text = "-"
        Me.cmdQuitarColegiado.UseVisualStyleBackColor = False
        '
        'cmdNuevoColegiado
        '
        Me.cmdNuevoColegiado.BackColor = System.Drawing.Color.Silver
        Me.cmdNuevoColegiado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoColegiado.FlatAppearance.BorderSize = 0
        Me.cmdNuevoColegiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoColegiado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoColegiado.ForeColor = System.Drawing.Color.White
        Me.cmdNuevoColegiado.Location = New System.Drawing.Point(248, 23)
        Me.cmdNuevoColegiado.Name = "cmdNuevoColegiado"
        Me.cmdNuevoColegiado.Size = New System.Drawing.Size(31, 25)
        Me.cmdNuevoColegiado.TabIndex = 411
        Me.cmdNuevoColegiado.TabStop = False
        Me.cmdNuevoColegiado.Text = "+"
        Me.cmdNuevoColegiado.UseVisualStyleBackColor = False
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.BackColor = System.Drawing.Color.White
        Me.label1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.label1.Location = New System.Drawing.Point(10, 27)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(77, 16)
        Me.label1.TabIndex = 327
        Me.label1.Text = "Colegiado"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColegiado
        '
        Me.lblColegiado.BackColor = System.Drawing.Color.Transparent
        Me.lblColegiado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColegiado.Location = New System.Drawing.Point(10, 51)
        Me.lblColegiado.Name = "lblColegiado"
        Me.lblColegiado.Size = New System.Drawing.Size(476, 153)
        Me.lblColegiado.TabIndex = 328
        Me.lblColegiado.Text = "Elegir un colegiado previamente creado"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabFacturadoa)
        Me.TabControl1.Controls.Add(Me.TabFormaPago)
        Me.TabControl1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(19, 112)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(517, 417)
        Me.TabControl1.TabIndex = 0
        '
        'btnprint
        '
        Me.btnprint.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnprint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnprint.FlatAppearance.BorderSize = 0
        Me.btnprint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnprint.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnprint.ForeColor = System.Drawing.Color.White
        Me.btnprint.Location = New System.Drawing.Point(166, 554)
        Me.btnprint.Name = "btnprint"
        Me.btnprint.Size = New System.Drawing.Size(138, 25)
        Me.btnprint.TabIndex = 443
        Me.btnprint.TabStop = False
        Me.btnprint.Text = "Imprimir Cobro"
        Me.btnprint.UseVisualStyleBackColor = False
        '
        'cmdQuitarCliente
        '
        Me.cmdQuitarCliente.BackColor = System.Drawing.Color.Silver
        Me.cmdQuitarCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarCliente.FlatAppearance.BorderSize = 0
        Me.cmdQuitarCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQuitarCliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitarCliente.ForeColor = System.Drawing.Color.White
        Me.cmdQuitarCliente.Location = New System.Drawing.Point(285, 226)
        Me.cmdQuitarCliente.Name = "cmdQuitarCliente"
        Me.cmdQuitarCliente.Size = New System.Drawing.Size(31, 25)
        Me.cmdQuitarCliente.TabIndex = 420
        Me.cmdQuitarCliente.TabStop = False
        Me.cmdQuitarCliente.Text = "-"
        Me.cmdQuitarCliente.UseVisualStyleBackColor = False
        '
        'cmdNuevoCliente
        '
        Me.cmdNuevoCliente.BackColor = System.Drawing.Color.Silver
        Me.cmdNuevoCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevoCliente.FlatAppearance.BorderSize = 0
        Me.cmdNuevoCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoCliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoCliente.ForeColor = System.Drawing.Color.White
        Me.cmdNuevoCliente.Location = New System.Drawing.Point(248, 226)
        Me.cmdNuevoCliente.Name = "cmdNuevoCliente"
        Me.cmdNuevoCliente.Size = New System.Drawing.Size(31, 25)
        Me.cmdNuevoCliente.TabIndex = 419
        Me.cmdNuevoCliente.TabStop = False
        Me.cmdNuevoCliente.Text = "+"
        Me.cmdNuevoCliente.UseVisualStyleBackColor = False
        '
        'lblcliente
        '
        Me.lblcliente.BackColor = System.Drawing.Color.Transparent
        Me.lblcliente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcliente.Location = New System.Drawing.Point(10, 254)
        Me.lblcliente.Name = "lblcliente"
        Me.lblcliente.Size = New System.Drawing.Size(489, 131)
        Me.lblcliente.TabIndex = 418
        Me.lblcliente.Text = "Elegir un cliente previamente creado"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(9, 230)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 16)
        Me.Label2.TabIndex = 417
        Me.Label2.Text = "Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'econ_CobroSinFactura_v2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(558, 598)
        Me.Controls.Add(Me.btnprint)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtConceptoGeneral)
        Me.Controls.Add(Me.lblIBANPersonal)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.cmbEmpresa)
        Me.Controls.Add(Me.lblMensajes)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdGuardarFactura)
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "econ_CobroSinFactura_v2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cobros Sin Factura - Cuenta Personal Colegiado"
        Me.TabFormaPago.ResumeLayout(False)
        Me.TabFormaPago.PerformLayout()
        CType(Me.gridvencimientos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFacturadoa.ResumeLayout(False)
        Me.tabFacturadoa.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdGuardarFactura As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblIBANPersonal As System.Windows.Forms.Label
    Friend WithEvents lblMensajes As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtConceptoGeneral As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TabFormaPago As System.Windows.Forms.TabPage
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnvenci As System.Windows.Forms.Button
    Friend WithEvents gridvencimientos As System.Windows.Forms.DataGridView
    Friend WithEvents Fecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Documento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Formapago As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Bancos As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents pagado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents lbltotalvenci As System.Windows.Forms.Label
    Friend WithEvents txttotalvenci As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbBancos As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents tabFacturadoa As System.Windows.Forms.TabPage
    Friend WithEvents cmdQuitarColegiado As System.Windows.Forms.Button
    Friend WithEvents cmdNuevoColegiado As System.Windows.Forms.Button
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblColegiado As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnprint As System.Windows.Forms.Button
    Friend WithEvents txtdelegacion As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdQuitarCliente As System.Windows.Forms.Button
    Friend WithEvents cmdNuevoCliente As System.Windows.Forms.Button
    Friend WithEvents lblcliente As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

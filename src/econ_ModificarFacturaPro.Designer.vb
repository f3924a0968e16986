<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class econ_ModificarFacturaPro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_ModificarFacturaPro))
        Me.LBLFACTURA = New System.Windows.Forms.Label()
        Me.LBLCLIENTE = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tc1_1 = New System.Windows.Forms.TextBox()
        Me.tc1_2 = New System.Windows.Forms.TextBox()
        Me.tc1_3 = New System.Windows.Forms.TextBox()
        Me.tc2_3 = New System.Windows.Forms.TextBox()
        Me.tc2_2 = New System.Windows.Forms.TextBox()
        Me.tc2_1 = New System.Windows.Forms.TextBox()
        Me.tc4_3 = New System.Windows.Forms.TextBox()
        Me.tc4_2 = New System.Windows.Forms.TextBox()
        Me.tc4_1 = New System.Windows.Forms.TextBox()
        Me.tc3_3 = New System.Windows.Forms.TextBox()
        Me.tc3_2 = New System.Windows.Forms.TextBox()
        Me.tc3_1 = New System.Windows.Forms.TextBox()
        Me.tc6_2 = New System.Windows.Forms.TextBox()
        Me.tc5_3 = New System.Windows.Forms.TextBox()
        Me.tc5_2 = New System.Windows.Forms.TextBox()
        Me.tc5_1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdRecalcular = New System.Windows.Forms.Label()
        Me.TEXTTOTAL = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura1 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura2 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura3 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura4 = New System.Windows.Forms.TextBox()
        Me.txtClaveFactura5 = New System.Windows.Forms.TextBox()
        Me.btn_guardar = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.LBLCONTABILIZADA = New System.Windows.Forms.Label()
        Me.LBLREMESADA = New System.Windows.Forms.Label()
        Me.chkPagado = New System.Windows.Forms.CheckBox()
        Me.irpf = New System.Windows.Forms.TextBox()
        Me.iva = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtsubtotal = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LBLFACTURA
        '
        Me.LBLFACTURA.AutoSize = True
        Me.LBLFACTURA.BackColor = System.Drawing.Color.Transparent
        Me.LBLFACTURA.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLFACTURA.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLFACTURA.Location = New System.Drawing.Point(43, 34)
        Me.LBLFACTURA.Name = "LBLFACTURA"
        Me.LBLFACTURA.Size = New System.Drawing.Size(13, 16)
        Me.LBLFACTURA.TabIndex = 441
        Me.LBLFACTURA.Text = "-"
        '
        'LBLCLIENTE
        '
        Me.LBLCLIENTE.AutoSize = True
        Me.LBLCLIENTE.BackColor = System.Drawing.Color.Transparent
        Me.LBLCLIENTE.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCLIENTE.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLCLIENTE.Location = New System.Drawing.Point(43, 69)
        Me.LBLCLIENTE.Name = "LBLCLIENTE"
        Me.LBLCLIENTE.Size = New System.Drawing.Size(13, 16)
        Me.LBLCLIENTE.TabIndex = 442
        Me.LBLCLIENTE.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 138)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 443
        Me.Label2.Text = "CONCEPTO"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(610, 138)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 16)
        Me.Label3.TabIndex = 445
        Me.Label3.Text = "BASE"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(784, 240)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 15)
        Me.Label4.TabIndex = 446
        Me.Label4.Text = "IVA"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(779, 267)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 15)
        Me.Label5.TabIndex = 447
        Me.Label5.Text = "IRPF"
        '
        'tc1_1
        '
        Me.tc1_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_1.Location = New System.Drawing.Point(49, 175)
        Me.tc1_1.Multiline = True
        Me.tc1_1.Name = "tc1_1"
        Me.tc1_1.Size = New System.Drawing.Size(404, 23)
        Me.tc1_1.TabIndex = 449
        '
        'tc1_2
        '
        Me.tc1_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc1_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_2.Location = New System.Drawing.Point(473, 175)
        Me.tc1_2.Multiline = True
        Me.tc1_2.Name = "tc1_2"
        Me.tc1_2.Size = New System.Drawing.Size(110, 21)
        Me.tc1_2.TabIndex = 450
        Me.tc1_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc1_3
        '
        Me.tc1_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc1_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1_3.Location = New System.Drawing.Point(589, 174)
        Me.tc1_3.Multiline = True
        Me.tc1_3.Name = "tc1_3"
        Me.tc1_3.Size = New System.Drawing.Size(79, 23)
        Me.tc1_3.TabIndex = 451
        Me.tc1_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_3
        '
        Me.tc2_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_3.Location = New System.Drawing.Point(589, 201)
        Me.tc2_3.Multiline = True
        Me.tc2_3.Name = "tc2_3"
        Me.tc2_3.Size = New System.Drawing.Size(79, 23)
        Me.tc2_3.TabIndex = 457
        Me.tc2_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc2_2
        '
        Me.tc2_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc2_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_2.Location = New System.Drawing.Point(473, 202)
        Me.tc2_2.Multiline = True
        Me.tc2_2.Name = "tc2_2"
        Me.tc2_2.Size = New System.Drawing.Size(110, 21)
        Me.tc2_2.TabIndex = 456
        Me.tc2_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc2_1
        '
        Me.tc2_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc2_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc2_1.Location = New System.Drawing.Point(49, 202)
        Me.tc2_1.Multiline = True
        Me.tc2_1.Name = "tc2_1"
        Me.tc2_1.Size = New System.Drawing.Size(404, 23)
        Me.tc2_1.TabIndex = 455
        '
        'tc4_3
        '
        Me.tc4_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_3.Location = New System.Drawing.Point(589, 256)
        Me.tc4_3.Multiline = True
        Me.tc4_3.Name = "tc4_3"
        Me.tc4_3.Size = New System.Drawing.Size(79, 23)
        Me.tc4_3.TabIndex = 469
        Me.tc4_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc4_2
        '
        Me.tc4_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc4_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_2.Location = New System.Drawing.Point(473, 257)
        Me.tc4_2.Multiline = True
        Me.tc4_2.Name = "tc4_2"
        Me.tc4_2.Size = New System.Drawing.Size(110, 21)
        Me.tc4_2.TabIndex = 468
        Me.tc4_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc4_1
        '
        Me.tc4_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc4_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc4_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc4_1.Location = New System.Drawing.Point(49, 257)
        Me.tc4_1.Multiline = True
        Me.tc4_1.Name = "tc4_1"
        Me.tc4_1.Size = New System.Drawing.Size(404, 23)
        Me.tc4_1.TabIndex = 467
        '
        'tc3_3
        '
        Me.tc3_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_3.Location = New System.Drawing.Point(589, 229)
        Me.tc3_3.Multiline = True
        Me.tc3_3.Name = "tc3_3"
        Me.tc3_3.Size = New System.Drawing.Size(79, 23)
        Me.tc3_3.TabIndex = 463
        Me.tc3_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc3_2
        '
        Me.tc3_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc3_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_2.Location = New System.Drawing.Point(473, 230)
        Me.tc3_2.Multiline = True
        Me.tc3_2.Name = "tc3_2"
        Me.tc3_2.Size = New System.Drawing.Size(110, 21)
        Me.tc3_2.TabIndex = 462
        Me.tc3_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc3_1
        '
        Me.tc3_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc3_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc3_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc3_1.Location = New System.Drawing.Point(49, 230)
        Me.tc3_1.Multiline = True
        Me.tc3_1.Name = "tc3_1"
        Me.tc3_1.Size = New System.Drawing.Size(404, 23)
        Me.tc3_1.TabIndex = 461
        '
        'tc6_2
        '
        Me.tc6_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc6_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc6_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc6_2.Location = New System.Drawing.Point(473, 312)
        Me.tc6_2.Multiline = True
        Me.tc6_2.Name = "tc6_2"
        Me.tc6_2.Size = New System.Drawing.Size(110, 21)
        Me.tc6_2.TabIndex = 480
        Me.tc6_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc5_3
        '
        Me.tc5_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_3.Location = New System.Drawing.Point(589, 284)
        Me.tc5_3.Multiline = True
        Me.tc5_3.Name = "tc5_3"
        Me.tc5_3.Size = New System.Drawing.Size(79, 23)
        Me.tc5_3.TabIndex = 475
        Me.tc5_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tc5_2
        '
        Me.tc5_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tc5_2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_2.Location = New System.Drawing.Point(473, 285)
        Me.tc5_2.Multiline = True
        Me.tc5_2.Name = "tc5_2"
        Me.tc5_2.Size = New System.Drawing.Size(110, 21)
        Me.tc5_2.TabIndex = 474
        Me.tc5_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tc5_1
        '
        Me.tc5_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc5_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tc5_1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc5_1.Location = New System.Drawing.Point(49, 285)
        Me.tc5_1.Multiline = True
        Me.tc5_1.Name = "tc5_1"
        Me.tc5_1.Size = New System.Drawing.Size(404, 23)
        Me.tc5_1.TabIndex = 473
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(770, 293)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 15)
        Me.Label7.TabIndex = 485
        Me.Label7.Text = "TOTAL"
        '
        'cmdRecalcular
        '
        Me.cmdRecalcular.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRecalcular.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRecalcular.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecalcular.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdRecalcular.Location = New System.Drawing.Point(815, 326)
        Me.cmdRecalcular.Name = "cmdRecalcular"
        Me.cmdRecalcular.Size = New System.Drawing.Size(79, 20)
        Me.cmdRecalcular.TabIndex = 489
        Me.cmdRecalcular.Text = "Recalcular"
        Me.cmdRecalcular.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TEXTTOTAL
        '
        Me.TEXTTOTAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXTTOTAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TEXTTOTAL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXTTOTAL.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXTTOTAL.Location = New System.Drawing.Point(815, 285)
        Me.TEXTTOTAL.Multiline = True
        Me.TEXTTOTAL.Name = "TEXTTOTAL"
        Me.TEXTTOTAL.ReadOnly = True
        Me.TEXTTOTAL.Size = New System.Drawing.Size(79, 23)
        Me.TEXTTOTAL.TabIndex = 490
        Me.TEXTTOTAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtClaveFactura1
        '
        Me.txtClaveFactura1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura1.Location = New System.Drawing.Point(214, 168)
        Me.txtClaveFactura1.Multiline = True
        Me.txtClaveFactura1.Name = "txtClaveFactura1"
        Me.txtClaveFactura1.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura1.TabIndex = 491
        Me.txtClaveFactura1.Text = "txtClaveFactura"
        Me.txtClaveFactura1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura1.Visible = False
        '
        'txtClaveFactura2
        '
        Me.txtClaveFactura2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura2.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura2.Location = New System.Drawing.Point(214, 196)
        Me.txtClaveFactura2.Multiline = True
        Me.txtClaveFactura2.Name = "txtClaveFactura2"
        Me.txtClaveFactura2.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura2.TabIndex = 492
        Me.txtClaveFactura2.Text = "txtClaveFactura"
        Me.txtClaveFactura2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura2.Visible = False
        '
        'txtClaveFactura3
        '
        Me.txtClaveFactura3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura3.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura3.Location = New System.Drawing.Point(214, 224)
        Me.txtClaveFactura3.Multiline = True
        Me.txtClaveFactura3.Name = "txtClaveFactura3"
        Me.txtClaveFactura3.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura3.TabIndex = 493
        Me.txtClaveFactura3.Text = "txtClaveFactura"
        Me.txtClaveFactura3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura3.Visible = False
        '
        'txtClaveFactura4
        '
        Me.txtClaveFactura4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura4.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura4.Location = New System.Drawing.Point(214, 252)
        Me.txtClaveFactura4.Multiline = True
        Me.txtClaveFactura4.Name = "txtClaveFactura4"
        Me.txtClaveFactura4.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura4.TabIndex = 494
        Me.txtClaveFactura4.Text = "txtClaveFactura"
        Me.txtClaveFactura4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura4.Visible = False
        '
        'txtClaveFactura5
        '
        Me.txtClaveFactura5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClaveFactura5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClaveFactura5.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveFactura5.Location = New System.Drawing.Point(214, 280)
        Me.txtClaveFactura5.Multiline = True
        Me.txtClaveFactura5.Name = "txtClaveFactura5"
        Me.txtClaveFactura5.Size = New System.Drawing.Size(110, 21)
        Me.txtClaveFactura5.TabIndex = 495
        Me.txtClaveFactura5.Text = "txtClaveFactura"
        Me.txtClaveFactura5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClaveFactura5.Visible = False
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
        Me.btn_guardar.Location = New System.Drawing.Point(702, 12)
        Me.btn_guardar.Name = "btn_guardar"
        Me.btn_guardar.Size = New System.Drawing.Size(98, 98)
        Me.btn_guardar.TabIndex = 498
        Me.btn_guardar.TabStop = False
        Me.btn_guardar.Text = "guardar"
        Me.btn_guardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_guardar.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(806, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 497
        Me.Button2.TabStop = False
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'lblMensajes
        '
        Me.lblMensajes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMensajes.BackColor = System.Drawing.Color.Transparent
        Me.lblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMensajes.Location = New System.Drawing.Point(395, 89)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(301, 21)
        Me.lblMensajes.TabIndex = 499
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMensajes.Visible = False
        '
        'LBLCONTABILIZADA
        '
        Me.LBLCONTABILIZADA.AutoSize = True
        Me.LBLCONTABILIZADA.BackColor = System.Drawing.Color.Transparent
        Me.LBLCONTABILIZADA.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONTABILIZADA.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLCONTABILIZADA.Location = New System.Drawing.Point(179, 34)
        Me.LBLCONTABILIZADA.Name = "LBLCONTABILIZADA"
        Me.LBLCONTABILIZADA.Size = New System.Drawing.Size(13, 16)
        Me.LBLCONTABILIZADA.TabIndex = 502
        Me.LBLCONTABILIZADA.Text = "-"
        '
        'LBLREMESADA
        '
        Me.LBLREMESADA.AutoSize = True
        Me.LBLREMESADA.BackColor = System.Drawing.Color.Transparent
        Me.LBLREMESADA.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLREMESADA.ForeColor = System.Drawing.Color.SteelBlue
        Me.LBLREMESADA.Location = New System.Drawing.Point(309, 34)
        Me.LBLREMESADA.Name = "LBLREMESADA"
        Me.LBLREMESADA.Size = New System.Drawing.Size(13, 16)
        Me.LBLREMESADA.TabIndex = 503
        Me.LBLREMESADA.Text = "-"
        '
        'chkPagado
        '
        Me.chkPagado.AutoSize = True
        Me.chkPagado.BackColor = System.Drawing.Color.White
        Me.chkPagado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPagado.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkPagado.Location = New System.Drawing.Point(49, 362)
        Me.chkPagado.Name = "chkPagado"
        Me.chkPagado.Size = New System.Drawing.Size(132, 20)
        Me.chkPagado.TabIndex = 506
        Me.chkPagado.Text = "Factura Pagada"
        Me.chkPagado.UseVisualStyleBackColor = False
        '
        'irpf
        '
        Me.irpf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.irpf.BackColor = System.Drawing.Color.White
        Me.irpf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.irpf.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.irpf.Location = New System.Drawing.Point(815, 259)
        Me.irpf.Multiline = True
        Me.irpf.Name = "irpf"
        Me.irpf.Size = New System.Drawing.Size(79, 23)
        Me.irpf.TabIndex = 508
        Me.irpf.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'iva
        '
        Me.iva.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.iva.BackColor = System.Drawing.Color.White
        Me.iva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.iva.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iva.Location = New System.Drawing.Point(815, 232)
        Me.iva.Multiline = True
        Me.iva.Name = "iva"
        Me.iva.Size = New System.Drawing.Size(79, 23)
        Me.iva.TabIndex = 509
        Me.iva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(900, 236)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 16)
        Me.Label1.TabIndex = 510
        Me.Label1.Text = "%"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(900, 263)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 16)
        Me.Label6.TabIndex = 511
        Me.Label6.Text = "%"
        '
        'txtsubtotal
        '
        Me.txtsubtotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtsubtotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtsubtotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsubtotal.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsubtotal.Location = New System.Drawing.Point(815, 205)
        Me.txtsubtotal.Multiline = True
        Me.txtsubtotal.Name = "txtsubtotal"
        Me.txtsubtotal.ReadOnly = True
        Me.txtsubtotal.Size = New System.Drawing.Size(79, 23)
        Me.txtsubtotal.TabIndex = 513
        Me.txtsubtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(750, 213)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 15)
        Me.Label8.TabIndex = 512
        Me.Label8.Text = "SUBTOTAL"
        '
        'econ_ModificarFacturaPro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(933, 429)
        Me.Controls.Add(Me.txtsubtotal)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.iva)
        Me.Controls.Add(Me.irpf)
        Me.Controls.Add(Me.chkPagado)
        Me.Controls.Add(Me.LBLREMESADA)
        Me.Controls.Add(Me.LBLCONTABILIZADA)
        Me.Controls.Add(Me.lblMensajes)
        Me.Controls.Add(Me.btn_guardar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtClaveFactura5)
        Me.Controls.Add(Me.txtClaveFactura4)
        Me.Controls.Add(Me.txtClaveFactura3)
        Me.Controls.Add(Me.txtClaveFactura2)
        Me.Controls.Add(Me.txtClaveFactura1)
        Me.Controls.Add(Me.TEXTTOTAL)
        Me.Controls.Add(Me.cmdRecalcular)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tc6_2)
        Me.Controls.Add(Me.tc5_3)
        Me.Controls.Add(Me.tc5_2)
        Me.Controls.Add(Me.tc5_1)
        Me.Controls.Add(Me.tc4_3)
        Me.Controls.Add(Me.tc4_2)
        Me.Controls.Add(Me.tc4_1)
        Me.Controls.Add(Me.tc3_3)
        Me.Controls.Add(Me.tc3_2)
        Me.Controls.Add(Me.tc3_1)
        Me.Controls.Add(Me.tc2_3)
        Me.Controls.Add(Me.tc2_2)
        Me.Controls.Add(Me.tc2_1)
        Me.Controls.Add(Me.tc1_3)
        Me.Controls.Add(Me.tc1_2)
        Me.Controls.Add(Me.tc1_1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LBLCLIENTE)
        Me.Controls.Add(Me.LBLFACTURA)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "econ_ModificarFacturaPro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modificar Factura"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBLFACTURA As System.Windows.Forms.Label
    Friend WithEvents LBLCLIENTE As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tc1_1 As System.Windows.Forms.TextBox
    Friend WithEvents tc1_2 As System.Windows.Forms.TextBox
    Friend WithEvents tc1_3 As System.Windows.Forms.TextBox
    Friend WithEvents tc2_3 As System.Windows.Forms.TextBox
    Friend WithEvents tc2_2 As System.Windows.Forms.TextBox
    Friend WithEvents tc2_1 As System.Windows.Forms.TextBox
    Friend WithEvents tc4_3 As System.Windows.Forms.TextBox
    Friend WithEvents tc4_2 As System.Windows.Forms.TextBox
    Friend WithEvents tc4_1 As System.Windows.Forms.TextBox
    Friend WithEvents tc3_3 As System.Windows.Forms.TextBox
    Friend WithEvents tc3_2 As System.Windows.Forms.TextBox
    Friend WithEvents tc3_1 As System.Windows.Forms.TextBox
    Friend WithEvents tc6_2 As System.Windows.Forms.TextBox
    Friend WithEvents tc5_3 As System.Windows.Forms.TextBox
    Friend WithEvents tc5_2 As System.Windows.Forms.TextBox
    Friend WithEvents tc5_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdRecalcular As System.Windows.Forms.Label
    Friend WithEvents TEXTTOTAL As System.Windows.Forms.TextBox
    Friend WithEvents txtClaveFactura1 As System.Windows.Forms.TextBox
    Friend WithEvents txtClaveFactura2 As System.Windows.Forms.TextBox
    Friend WithEvents txtClaveFactura3 As System.Windows.Forms.TextBox
    Friend WithEvents txtClaveFactura4 As System.Windows.Forms.TextBox
    Friend WithEvents txtClaveFactura5 As System.Windows.Forms.TextBox
    Friend WithEvents btn_guardar As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblMensajes As System.Windows.Forms.Label
    Friend WithEvents LBLCONTABILIZADA As System.Windows.Forms.Label
    Friend WithEvents LBLREMESADA As System.Windows.Forms.Label
    Friend WithEvents chkPagado As System.Windows.Forms.CheckBox
    Friend WithEvents irpf As System.Windows.Forms.TextBox
    Friend WithEvents iva As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtsubtotal As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class

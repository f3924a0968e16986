<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C_LibroOrdenes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C_LibroOrdenes))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LblMensajes = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtContrato = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtVisado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtFecha = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtNumLibro = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtBZpag2 = New System.Windows.Forms.TextBox()
        Me.txtBZpag1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblBZ = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtEmplazamiento = New System.Windows.Forms.TextBox()
        Me.TxtDirectorObra = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Label()
        Me.GridLibroOrdenes = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtNombrePro = New System.Windows.Forms.TextBox()
        Me.txtBADAJOZ_directorejecucion = New System.Windows.Forms.Label()
        Me.TxtTipoObra = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtColaboradores = New System.Windows.Forms.TextBox()
        Me.TxtResponsable = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtDelegado = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCoordinador = New System.Windows.Forms.TextBox()
        Me.lblcoordinador = New System.Windows.Forms.Label()
        Me.TxtContratista = New System.Windows.Forms.TextBox()
        Me.lblproyectista = New System.Windows.Forms.Label()
        Me.CmdEliminar = New System.Windows.Forms.Button()
        Me.panelOptimiza = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtLOEproyecto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.GridLibroOrdenes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.panelOptimiza.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblMensajes
        '
        Me.LblMensajes.AutoSize = True
        Me.LblMensajes.BackColor = System.Drawing.Color.SteelBlue
        Me.LblMensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensajes.ForeColor = System.Drawing.Color.White
        Me.LblMensajes.Location = New System.Drawing.Point(20, 13)
        Me.LblMensajes.Name = "LblMensajes"
        Me.LblMensajes.Size = New System.Drawing.Size(253, 16)
        Me.LblMensajes.TabIndex = 345
        Me.LblMensajes.Text = "ESPACIO RESERVADO PARA MENSAJES"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(361, 15)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 16)
        Me.Label25.TabIndex = 349
        Me.Label25.Text = "CONTRATO:"
        '
        'TxtContrato
        '
        Me.TxtContrato.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContrato.Location = New System.Drawing.Point(439, 12)
        Me.TxtContrato.Name = "TxtContrato"
        Me.TxtContrato.Size = New System.Drawing.Size(100, 21)
        Me.TxtContrato.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(361, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.TabIndex = 351
        Me.Label3.Text = "VISADO:"
        '
        'TxtVisado
        '
        Me.TxtVisado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVisado.Location = New System.Drawing.Point(439, 65)
        Me.TxtVisado.Name = "TxtVisado"
        Me.TxtVisado.Size = New System.Drawing.Size(100, 21)
        Me.TxtVisado.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 16)
        Me.Label4.TabIndex = 353
        Me.Label4.Text = "FECHA:"
        '
        'TxtFecha
        '
        Me.TxtFecha.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFecha.Location = New System.Drawing.Point(60, 65)
        Me.TxtFecha.Name = "TxtFecha"
        Me.TxtFecha.Size = New System.Drawing.Size(100, 21)
        Me.TxtFecha.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(167, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 16)
        Me.Label5.TabIndex = 355
        Me.Label5.Text = "Nº LIBRO:"
        '
        'TxtNumLibro
        '
        Me.TxtNumLibro.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumLibro.Location = New System.Drawing.Point(234, 65)
        Me.TxtNumLibro.Name = "TxtNumLibro"
        Me.TxtNumLibro.Size = New System.Drawing.Size(121, 21)
        Me.TxtNumLibro.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.Controls.Add(Me.txtBZpag2)
        Me.Panel1.Controls.Add(Me.txtBZpag1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TxtNumLibro)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TxtFecha)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TxtVisado)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.TxtContrato)
        Me.Panel1.Controls.Add(Me.lblBZ)
        Me.Panel1.Location = New System.Drawing.Point(111, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(554, 98)
        Me.Panel1.TabIndex = 369
        '
        'txtBZpag2
        '
        Me.txtBZpag2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBZpag2.Location = New System.Drawing.Point(298, 39)
        Me.txtBZpag2.MaxLength = 7
        Me.txtBZpag2.Name = "txtBZpag2"
        Me.txtBZpag2.Size = New System.Drawing.Size(57, 21)
        Me.txtBZpag2.TabIndex = 378
        Me.txtBZpag2.Visible = False
        '
        'txtBZpag1
        '
        Me.txtBZpag1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBZpag1.Location = New System.Drawing.Point(234, 39)
        Me.txtBZpag1.MaxLength = 7
        Me.txtBZpag1.Name = "txtBZpag1"
        Me.txtBZpag1.Size = New System.Drawing.Size(54, 21)
        Me.txtBZpag1.TabIndex = 377
        Me.txtBZpag1.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(3, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(178, 23)
        Me.Label8.TabIndex = 373
        Me.Label8.Text = "LIBRO DE ÓRDENES"
        '
        'lblBZ
        '
        Me.lblBZ.AutoSize = True
        Me.lblBZ.BackColor = System.Drawing.Color.Transparent
        Me.lblBZ.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBZ.Location = New System.Drawing.Point(167, 42)
        Me.lblBZ.Name = "lblBZ"
        Me.lblBZ.Size = New System.Drawing.Size(134, 16)
        Me.lblBZ.TabIndex = 376
        Me.lblBZ.Text = "PÁGINA DE                    A"
        Me.lblBZ.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(7, 177)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(193, 15)
        Me.Label11.TabIndex = 371
        Me.Label11.Text = "DIRECCIÓN EXACTA DE LAS OBRAS:"
        '
        'TxtEmplazamiento
        '
        Me.TxtEmplazamiento.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmplazamiento.Location = New System.Drawing.Point(10, 192)
        Me.TxtEmplazamiento.Name = "TxtEmplazamiento"
        Me.TxtEmplazamiento.Size = New System.Drawing.Size(435, 21)
        Me.TxtEmplazamiento.TabIndex = 5
        '
        'TxtDirectorObra
        '
        Me.TxtDirectorObra.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDirectorObra.Location = New System.Drawing.Point(471, 153)
        Me.TxtDirectorObra.Multiline = True
        Me.TxtDirectorObra.Name = "TxtDirectorObra"
        Me.TxtDirectorObra.Size = New System.Drawing.Size(557, 53)
        Me.TxtDirectorObra.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.DimGray
        Me.Label19.Location = New System.Drawing.Point(468, 138)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(127, 15)
        Me.Label19.TabIndex = 381
        Me.Label19.Text = "DIRECTOR/ES DE OBRA"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DimGray
        Me.Label15.Location = New System.Drawing.Point(20, 226)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 15)
        Me.Label15.TabIndex = 373
        Me.Label15.Text = "PROMOTOR NOMBRE:"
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
        Me.CmdSalir.Location = New System.Drawing.Point(930, 24)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.CmdSalir.TabIndex = 418
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimir.FlatAppearance.BorderSize = 0
        Me.cmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimir.ForeColor = System.Drawing.Color.White
        Me.cmdImprimir.Image = CType(resources.GetObject("cmdImprimir.Image"), System.Drawing.Image)
        Me.cmdImprimir.Location = New System.Drawing.Point(23, 432)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(49, 49)
        Me.cmdImprimir.TabIndex = 421
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdNuevo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdNuevo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevo.ForeColor = System.Drawing.Color.White
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(20, 34)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(98, 98)
        Me.cmdNuevo.TabIndex = 504
        Me.cmdNuevo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GridLibroOrdenes
        '
        Me.GridLibroOrdenes.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridLibroOrdenes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.GridLibroOrdenes.BackgroundColor = System.Drawing.Color.White
        Me.GridLibroOrdenes.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridLibroOrdenes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.GridLibroOrdenes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridLibroOrdenes.DefaultCellStyle = DataGridViewCellStyle3
        Me.GridLibroOrdenes.Location = New System.Drawing.Point(23, 487)
        Me.GridLibroOrdenes.Name = "GridLibroOrdenes"
        Me.GridLibroOrdenes.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridLibroOrdenes.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.GridLibroOrdenes.RowHeadersWidth = 20
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridLibroOrdenes.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.GridLibroOrdenes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridLibroOrdenes.Size = New System.Drawing.Size(1018, 212)
        Me.GridLibroOrdenes.TabIndex = 505
        Me.GridLibroOrdenes.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.panelOptimiza)
        Me.Panel2.Controls.Add(Me.TxtNombrePro)
        Me.Panel2.Controls.Add(Me.txtBADAJOZ_directorejecucion)
        Me.Panel2.Controls.Add(Me.TxtTipoObra)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.CmdSalir)
        Me.Panel2.Controls.Add(Me.TxtColaboradores)
        Me.Panel2.Controls.Add(Me.TxtResponsable)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.TxtDelegado)
        Me.Panel2.Controls.Add(Me.TxtEmplazamiento)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.TxtDirectorObra)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.TxtCoordinador)
        Me.Panel2.Controls.Add(Me.lblcoordinador)
        Me.Panel2.Controls.Add(Me.TxtContratista)
        Me.Panel2.Controls.Add(Me.lblproyectista)
        Me.Panel2.Location = New System.Drawing.Point(12, 9)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1033, 417)
        Me.Panel2.TabIndex = 506
        '
        'TxtNombrePro
        '
        Me.TxtNombrePro.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNombrePro.Location = New System.Drawing.Point(10, 231)
        Me.TxtNombrePro.Multiline = True
        Me.TxtNombrePro.Name = "TxtNombrePro"
        Me.TxtNombrePro.Size = New System.Drawing.Size(435, 53)
        Me.TxtNombrePro.TabIndex = 6
        '
        'txtBADAJOZ_directorejecucion
        '
        Me.txtBADAJOZ_directorejecucion.AutoSize = True
        Me.txtBADAJOZ_directorejecucion.BackColor = System.Drawing.Color.Transparent
        Me.txtBADAJOZ_directorejecucion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBADAJOZ_directorejecucion.ForeColor = System.Drawing.Color.DimGray
        Me.txtBADAJOZ_directorejecucion.Location = New System.Drawing.Point(687, 247)
        Me.txtBADAJOZ_directorejecucion.Name = "txtBADAJOZ_directorejecucion"
        Me.txtBADAJOZ_directorejecucion.Size = New System.Drawing.Size(155, 15)
        Me.txtBADAJOZ_directorejecucion.TabIndex = 518
        Me.txtBADAJOZ_directorejecucion.Text = "DIRECTOR DE LA EJECUCIÓN"
        '
        'TxtTipoObra
        '
        Me.TxtTipoObra.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTipoObra.Location = New System.Drawing.Point(10, 153)
        Me.TxtTipoObra.Name = "TxtTipoObra"
        Me.TxtTipoObra.Size = New System.Drawing.Size(435, 21)
        Me.TxtTipoObra.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Location = New System.Drawing.Point(7, 138)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 15)
        Me.Label7.TabIndex = 508
        Me.Label7.Text = "TIPO OBRA"
        '
        'TxtColaboradores
        '
        Me.TxtColaboradores.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtColaboradores.Location = New System.Drawing.Point(471, 262)
        Me.TxtColaboradores.Multiline = True
        Me.TxtColaboradores.Name = "TxtColaboradores"
        Me.TxtColaboradores.Size = New System.Drawing.Size(557, 55)
        Me.TxtColaboradores.TabIndex = 10
        '
        'TxtResponsable
        '
        Me.TxtResponsable.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtResponsable.Location = New System.Drawing.Point(471, 372)
        Me.TxtResponsable.Name = "TxtResponsable"
        Me.TxtResponsable.Size = New System.Drawing.Size(557, 21)
        Me.TxtResponsable.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DimGray
        Me.Label6.Location = New System.Drawing.Point(468, 357)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(232, 15)
        Me.Label6.TabIndex = 516
        Me.Label6.Text = "RESPONSABLE PREVENCIÓN CONTRATISTA"
        '
        'TxtDelegado
        '
        Me.TxtDelegado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDelegado.Location = New System.Drawing.Point(471, 334)
        Me.TxtDelegado.Name = "TxtDelegado"
        Me.TxtDelegado.Size = New System.Drawing.Size(557, 21)
        Me.TxtDelegado.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(468, 319)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(215, 15)
        Me.Label2.TabIndex = 514
        Me.Label2.Text = "DELEGADO DEL CONTRATISTA EN OBRA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(468, 248)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 15)
        Me.Label1.TabIndex = 512
        Me.Label1.Text = "COLABORADORES DIRECCIÓN OBRA"
        '
        'TxtCoordinador
        '
        Me.TxtCoordinador.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCoordinador.Location = New System.Drawing.Point(471, 225)
        Me.TxtCoordinador.Name = "TxtCoordinador"
        Me.TxtCoordinador.Size = New System.Drawing.Size(557, 21)
        Me.TxtCoordinador.TabIndex = 9
        '
        'lblcoordinador
        '
        Me.lblcoordinador.AutoSize = True
        Me.lblcoordinador.BackColor = System.Drawing.Color.Transparent
        Me.lblcoordinador.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcoordinador.ForeColor = System.Drawing.Color.DimGray
        Me.lblcoordinador.Location = New System.Drawing.Point(468, 210)
        Me.lblcoordinador.Name = "lblcoordinador"
        Me.lblcoordinador.Size = New System.Drawing.Size(219, 15)
        Me.lblcoordinador.TabIndex = 510
        Me.lblcoordinador.Text = "COORDINADOR/ES SEGURIDAD Y SALUD"
        '
        'TxtContratista
        '
        Me.TxtContratista.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContratista.Location = New System.Drawing.Point(10, 302)
        Me.TxtContratista.Name = "TxtContratista"
        Me.TxtContratista.Size = New System.Drawing.Size(435, 21)
        Me.TxtContratista.TabIndex = 7
        '
        'lblproyectista
        '
        Me.lblproyectista.AutoSize = True
        Me.lblproyectista.BackColor = System.Drawing.Color.Transparent
        Me.lblproyectista.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblproyectista.ForeColor = System.Drawing.Color.DimGray
        Me.lblproyectista.Location = New System.Drawing.Point(7, 287)
        Me.lblproyectista.Name = "lblproyectista"
        Me.lblproyectista.Size = New System.Drawing.Size(79, 15)
        Me.lblproyectista.TabIndex = 508
        Me.lblproyectista.Text = "CONTRATISTA"
        '
        'CmdEliminar
        '
        Me.CmdEliminar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdEliminar.FlatAppearance.BorderSize = 0
        Me.CmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEliminar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEliminar.ForeColor = System.Drawing.Color.White
        Me.CmdEliminar.Image = CType(resources.GetObject("CmdEliminar.Image"), System.Drawing.Image)
        Me.CmdEliminar.Location = New System.Drawing.Point(78, 432)
        Me.CmdEliminar.Name = "CmdEliminar"
        Me.CmdEliminar.Size = New System.Drawing.Size(49, 49)
        Me.CmdEliminar.TabIndex = 507
        Me.CmdEliminar.TabStop = False
        Me.CmdEliminar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdEliminar.UseVisualStyleBackColor = False
        '
        'panelOptimiza
        '
        Me.panelOptimiza.BackColor = System.Drawing.Color.LightSteelBlue
        Me.panelOptimiza.Controls.Add(Me.Button1)
        Me.panelOptimiza.Controls.Add(Me.txtLOEproyecto)
        Me.panelOptimiza.Controls.Add(Me.Label9)
        Me.panelOptimiza.Controls.Add(Me.Label10)
        Me.panelOptimiza.Location = New System.Drawing.Point(671, 24)
        Me.panelOptimiza.Name = "panelOptimiza"
        Me.panelOptimiza.Size = New System.Drawing.Size(241, 98)
        Me.panelOptimiza.TabIndex = 519
        Me.panelOptimiza.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(137, 13)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 69)
        Me.Button1.TabIndex = 419
        Me.Button1.TabStop = False
        Me.Button1.Text = "Solicitar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'txtLOEproyecto
        '
        Me.txtLOEproyecto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLOEproyecto.Location = New System.Drawing.Point(6, 61)
        Me.txtLOEproyecto.Name = "txtLOEproyecto"
        Me.txtLOEproyecto.Size = New System.Drawing.Size(128, 21)
        Me.txtLOEproyecto.TabIndex = 352
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 16)
        Me.Label9.TabIndex = 351
        Me.Label9.Text = "Nº PROYECTO"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 16)
        Me.Label10.TabIndex = 350
        Me.Label10.Text = "OPTIMIZA"
        '
        'C_LibroOrdenes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1057, 714)
        Me.Controls.Add(Me.CmdEliminar)
        Me.Controls.Add(Me.GridLibroOrdenes)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.LblMensajes)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "C_LibroOrdenes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LIBRO DE ORDENES"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.GridLibroOrdenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.panelOptimiza.ResumeLayout(False)
        Me.panelOptimiza.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblMensajes As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtContrato As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtVisado As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtNumLibro As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtEmplazamiento As System.Windows.Forms.TextBox
    Friend WithEvents TxtDirectorObra As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Label
    Public WithEvents GridLibroOrdenes As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmdEliminar As System.Windows.Forms.Button
    Friend WithEvents TxtCoordinador As System.Windows.Forms.TextBox
    Friend WithEvents lblcoordinador As System.Windows.Forms.Label
    Friend WithEvents TxtContratista As System.Windows.Forms.TextBox
    Friend WithEvents lblproyectista As System.Windows.Forms.Label
    Friend WithEvents TxtTipoObra As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtColaboradores As System.Windows.Forms.TextBox
    Friend WithEvents TxtResponsable As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtDelegado As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBADAJOZ_directorejecucion As System.Windows.Forms.Label
    Friend WithEvents TxtNombrePro As System.Windows.Forms.TextBox
    Friend WithEvents txtBZpag2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBZpag1 As System.Windows.Forms.TextBox
    Friend WithEvents lblBZ As System.Windows.Forms.Label
    Friend WithEvents panelOptimiza As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtLOEproyecto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class

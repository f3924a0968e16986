Partial Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_BusquedaCobros_v2))
        Me.DGridRemesas = New System.Windows.Forms.DataGridView()
        Me.rclave = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColegiadoOficial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colegiado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numfact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FormaPago = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Banco = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fvenc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pagado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FechaPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cont = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fcont = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Transferencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.devuelto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fdevol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rnumremesadevolucion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Entidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.anulado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.rpendiente = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.motivodev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cbo_busqueda0 = New System.Windows.Forms.ComboBox()
        Me.lbl_busquedas0 = New System.Windows.Forms.Label()
        Me.txt_busqueda0 = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda1 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda1 = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda2 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda2 = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda3 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda3 = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda4 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda4 = New System.Windows.Forms.TextBox()
        Me.cbo_busqueda5 = New System.Windows.Forms.ComboBox()
        Me.txt_busqueda5 = New System.Windows.Forms.TextBox()
        Me.lbl_Resultados = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblsumaimporte = New System.Windows.Forms.Label()
        Me.cmdImprimirPDF = New System.Windows.Forms.Button()
        Me.CrearCartasDevoluciones = New System.Windows.Forms.CheckBox()
        Me.cksinfactura = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmd_buscar = New System.Windows.Forms.Label()
        Me.cmdCobros = New System.Windows.Forms.Button()
        Me.lblupdate = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TraspasosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasNORRAVIASerieFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasNORRAVIASerieSSinIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasNORRAVIASerieCCuotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.reciboscoaatToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.FacturasAGENCIASerieMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAGENCIASerieGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAGENCIASeriePCuotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecibosAGENCIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAGENCIASerieAASISAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAGENCIASerieEMAPHREToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAGENCIASerieZZURICHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.FacturasFUNDACIÓNSerieDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecibosFUNDACIÓNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeTODASLASLÍNEASToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerarDiscoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestionarRemesasDeDevolucionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AgregarNuevaRemesaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesarRecibosDevueltosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarRecibosDevueltosNORRAVIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesarRecibosDevueltosMARCADOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolcarBúsquedaActualAExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DGridRemesas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGridRemesas
        '
        Me.DGridRemesas.AllowUserToAddRows = False
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGridRemesas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle41
        Me.DGridRemesas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGridRemesas.BackgroundColor = System.Drawing.Color.White
        Me.DGridRemesas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGridRemesas.CausesValidation = False
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGridRemesas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle42
        Me.DGridRemesas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGridRemesas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.rclave, Me.ColegiadoOficial, Me.Colegiado, Me.numfact, Me.FormaPago, Me.Banco, Me.Importe, Me.Fvenc, Me.Pagado, Me.FechaPago, Me.Cont, Me.fcont, Me.Transferencia, Me.devuelto, Me.fdevol, Me.rnumremesadevolucion, Me.Entidad, Me.anulado, Me.rpendiente, Me.motivodev})
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle46.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle46.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle46.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle46.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle46.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGridRemesas.DefaultCellStyle = DataGridViewCellStyle46
        Me.DGridRemesas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGridRemesas.Location = New System.Drawing.Point(16, 201)
        Me.DGridRemesas.Name = "DGridRemesas"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle43.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle43.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle43.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle43.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGridRemesas.RowHeadersDefaultCellStyle = DataGridViewCellStyle43
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGridRemesas.RowsDefaultCellStyle = DataGridViewCellStyle44
        Me.DGridRemesas.Size = New System.Drawing.Size(1248, 408)
        Me.DGridRemesas.TabIndex = 427
        Me.DGridRemesas.TabStop = False
        '
        'rclave
        '
        Me.rclave.HeaderText = "NºCobro"
        Me.rclave.Name = "rclave"
        Me.rclave.ReadOnly = True
        '
        'ColegiadoOficial
        '
        Me.ColegiadoOficial.HeaderText = "NºCol./Cliente"
        Me.ColegiadoOficial.Name = "ColegiadoOficial"
        Me.ColegiadoOficial.ReadOnly = True
        '
        'Colegiado
        '
        Me.Colegiado.HeaderText = "Colegiado/Cliente"
        Me.Colegiado.Name = "Colegiado"
        Me.Colegiado.ReadOnly = True
        '
        'numfact
        '
        Me.numfact.HeaderText = "Nº Fact"
        Me.numfact.Name = "numfact"
        Me.numfact.ReadOnly = True
        '
        'FormaPago
        '
        Me.FormaPago.AutoComplete = False
        Me.FormaPago.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.FormaPago.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FormaPago.HeaderText = "Forma Pago"
        Me.FormaPago.Name = "FormaPago"
        Me.FormaPago.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FormaPago.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FormaPago.Width = 130
        '
        'Banco
        '
        Me.Banco.AutoComplete = False
        Me.Banco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Banco.HeaderText = "Banco"
        Me.Banco.MaxDropDownItems = 20
        Me.Banco.Name = "Banco"
        Me.Banco.Width = 130
        '
        'Importe
        '
        Me.Importe.HeaderText = "Importe"
        Me.Importe.Name = "Importe"
        '
        'Fvenc
        '
        DataGridViewCellStyle39.Format = "d"
        DataGridViewCellStyle39.NullValue = Nothing
        Me.Fvenc.DefaultCellStyle = DataGridViewCellStyle39
        Me.Fvenc.HeaderText = "F.Vencimiento"
        Me.Fvenc.Name = "Fvenc"
        '
        'Pagado
        '
        Me.Pagado.HeaderText = "Pagado"
        Me.Pagado.Name = "Pagado"
        Me.Pagado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Pagado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'FechaPago
        '
        DataGridViewCellStyle40.Format = "d"
        DataGridViewCellStyle40.NullValue = "--/--/----"
        Me.FechaPago.DefaultCellStyle = DataGridViewCellStyle40
        Me.FechaPago.HeaderText = "F. Cobro"
        Me.FechaPago.Name = "FechaPago"
        '
        'Cont
        '
        Me.Cont.HeaderText = "Cont."
        Me.Cont.Name = "Cont"
        Me.Cont.ReadOnly = True
        Me.Cont.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'fcont
        '
        DataGridViewCellStyle35.Format = "d"
        DataGridViewCellStyle35.NullValue = Nothing
        Me.fcont.DefaultCellStyle = DataGridViewCellStyle35
        Me.fcont.HeaderText = "F.Cont"
        Me.fcont.Name = "fcont"
        Me.fcont.ReadOnly = True
        '
        'Transferencia
        '
        Me.Transferencia.HeaderText = "Remesas/Transf."
        Me.Transferencia.Name = "Transferencia"
        Me.Transferencia.ReadOnly = True
        '
        'devuelto
        '
        Me.devuelto.HeaderText = "Devuelto"
        Me.devuelto.Name = "devuelto"
        Me.devuelto.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.devuelto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'fdevol
        '
        DataGridViewCellStyle36.Format = "d"
        DataGridViewCellStyle36.NullValue = Nothing
        Me.fdevol.DefaultCellStyle = DataGridViewCellStyle36
        Me.fdevol.HeaderText = "F.Devolución"
        Me.fdevol.Name = "fdevol"
        '
        'rnumremesadevolucion
        '
        Me.rnumremesadevolucion.HeaderText = "NºRem.Dev."
        Me.rnumremesadevolucion.Name = "rnumremesadevolucion"
        '
        'Entidad
        '
        Me.Entidad.HeaderText = "Entidad"
        Me.Entidad.Name = "Entidad"
        Me.Entidad.ReadOnly = True
        '
        'anulado
        '
        Me.anulado.HeaderText = "Anulado"
        Me.anulado.Name = "anulado"
        Me.anulado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.anulado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'rpendiente
        '
        Me.rpendiente.HeaderText = "Remesar dev."
        Me.rpendiente.Name = "rpendiente"
        Me.rpendiente.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'motivodev
        '
        Me.motivodev.HeaderText = "Motivo Devolución"
        Me.motivodev.Name = "motivodev"
        Me.motivodev.ReadOnly = True
        '
        'cbo_busqueda0
        '
        Me.cbo_busqueda0.DropDownHeight = 100
        Me.cbo_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda0.FormattingEnabled = True
        Me.cbo_busqueda0.IntegralHeight = False
        Me.cbo_busqueda0.Location = New System.Drawing.Point(12, 35)
        Me.cbo_busqueda0.Name = "cbo_busqueda0"
        Me.cbo_busqueda0.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda0.TabIndex = 426
        Me.cbo_busqueda0.TabStop = False
        '
        'lbl_busquedas0
        '
        Me.lbl_busquedas0.AutoSize = True
        Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
        Me.lbl_busquedas0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_busquedas0.Location = New System.Drawing.Point(9, 9)
        Me.lbl_busquedas0.Name = "lbl_busquedas0"
        Me.lbl_busquedas0.Size = New System.Drawing.Size(58, 16)
        Me.lbl_busquedas0.TabIndex = 427
        Me.lbl_busquedas0.Text = "Filtrar Por:"
        '
        'txt_busqueda0
        '
        Me.txt_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda0.Location = New System.Drawing.Point(242, 36)
        Me.txt_busqueda0.Name = "txt_busqueda0"
        Me.txt_busqueda0.Size = New System.Drawing.Size(161, 21)
        Me.txt_busqueda0.TabIndex = 423
        '
        'cbo_busqueda1
        '
        Me.cbo_busqueda1.DropDownHeight = 100
        Me.cbo_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda1.FormattingEnabled = True
        Me.cbo_busqueda1.IntegralHeight = False
        Me.cbo_busqueda1.Location = New System.Drawing.Point(12, 66)
        Me.cbo_busqueda1.Name = "cbo_busqueda1"
        Me.cbo_busqueda1.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda1.TabIndex = 428
        Me.cbo_busqueda1.TabStop = False
        '
        'txt_busqueda1
        '
        Me.txt_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda1.Location = New System.Drawing.Point(242, 67)
        Me.txt_busqueda1.Name = "txt_busqueda1"
        Me.txt_busqueda1.Size = New System.Drawing.Size(161, 21)
        Me.txt_busqueda1.TabIndex = 424
        '
        'cbo_busqueda2
        '
        Me.cbo_busqueda2.DropDownHeight = 100
        Me.cbo_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda2.FormattingEnabled = True
        Me.cbo_busqueda2.IntegralHeight = False
        Me.cbo_busqueda2.Location = New System.Drawing.Point(12, 98)
        Me.cbo_busqueda2.Name = "cbo_busqueda2"
        Me.cbo_busqueda2.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda2.TabIndex = 429
        Me.cbo_busqueda2.TabStop = False
        '
        'txt_busqueda2
        '
        Me.txt_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda2.Location = New System.Drawing.Point(242, 99)
        Me.txt_busqueda2.Name = "txt_busqueda2"
        Me.txt_busqueda2.Size = New System.Drawing.Size(161, 21)
        Me.txt_busqueda2.TabIndex = 425
        '
        'cbo_busqueda3
        '
        Me.cbo_busqueda3.DropDownHeight = 100
        Me.cbo_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda3.FormattingEnabled = True
        Me.cbo_busqueda3.IntegralHeight = False
        Me.cbo_busqueda3.Location = New System.Drawing.Point(409, 36)
        Me.cbo_busqueda3.Name = "cbo_busqueda3"
        Me.cbo_busqueda3.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda3.TabIndex = 433
        Me.cbo_busqueda3.TabStop = False
        '
        'txt_busqueda3
        '
        Me.txt_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda3.Location = New System.Drawing.Point(639, 37)
        Me.txt_busqueda3.Name = "txt_busqueda3"
        Me.txt_busqueda3.Size = New System.Drawing.Size(161, 21)
        Me.txt_busqueda3.TabIndex = 430
        '
        'cbo_busqueda4
        '
        Me.cbo_busqueda4.DropDownHeight = 100
        Me.cbo_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda4.FormattingEnabled = True
        Me.cbo_busqueda4.IntegralHeight = False
        Me.cbo_busqueda4.Location = New System.Drawing.Point(409, 67)
        Me.cbo_busqueda4.Name = "cbo_busqueda4"
        Me.cbo_busqueda4.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda4.TabIndex = 434
        Me.cbo_busqueda4.TabStop = False
        '
        'txt_busqueda4
        '
        Me.txt_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda4.Location = New System.Drawing.Point(639, 68)
        Me.txt_busqueda4.Name = "txt_busqueda4"
        Me.txt_busqueda4.Size = New System.Drawing.Size(161, 21)
        Me.txt_busqueda4.TabIndex = 431
        '
        'cbo_busqueda5
        '
        Me.cbo_busqueda5.DropDownHeight = 100
        Me.cbo_busqueda5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_busqueda5.FormattingEnabled = True
        Me.cbo_busqueda5.IntegralHeight = False
        Me.cbo_busqueda5.Location = New System.Drawing.Point(409, 99)
        Me.cbo_busqueda5.Name = "cbo_busqueda5"
        Me.cbo_busqueda5.Size = New System.Drawing.Size(224, 24)
        Me.cbo_busqueda5.TabIndex = 435
        Me.cbo_busqueda5.TabStop = False
        '
        'txt_busqueda5
        '
        Me.txt_busqueda5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busqueda5.Location = New System.Drawing.Point(639, 100)
        Me.txt_busqueda5.Name = "txt_busqueda5"
        Me.txt_busqueda5.Size = New System.Drawing.Size(161, 21)
        Me.txt_busqueda5.TabIndex = 432
        '
        'lbl_Resultados
        '
        Me.lbl_Resultados.AutoSize = True
        Me.lbl_Resultados.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Resultados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Resultados.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbl_Resultados.Location = New System.Drawing.Point(9, 143)
        Me.lbl_Resultados.Name = "lbl_Resultados"
        Me.lbl_Resultados.Size = New System.Drawing.Size(125, 16)
        Me.lbl_Resultados.TabIndex = 436
        Me.lbl_Resultados.Text = "Total resultados: 0"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblsumaimporte)
        Me.Panel1.Controls.Add(Me.cmdImprimirPDF)
        Me.Panel1.Controls.Add(Me.CrearCartasDevoluciones)
        Me.Panel1.Controls.Add(Me.cksinfactura)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cmd_buscar)
        Me.Panel1.Controls.Add(Me.cmdCobros)
        Me.Panel1.Controls.Add(Me.lblupdate)
        Me.Panel1.Controls.Add(Me.lbl_Resultados)
        Me.Panel1.Controls.Add(Me.txt_busqueda5)
        Me.Panel1.Controls.Add(Me.cbo_busqueda5)
        Me.Panel1.Controls.Add(Me.txt_busqueda4)
        Me.Panel1.Controls.Add(Me.cbo_busqueda4)
        Me.Panel1.Controls.Add(Me.txt_busqueda3)
        Me.Panel1.Controls.Add(Me.cbo_busqueda3)
        Me.Panel1.Controls.Add(Me.txt_busqueda2)
        Me.Panel1.Controls.Add(Me.cbo_busqueda2)
        Me.Panel1.Controls.Add(Me.txt_busqueda1)
        Me.Panel1.Controls.Add(Me.cbo_busqueda1)
        Me.Panel1.Controls.Add(Me.txt_busqueda0)
        Me.Panel1.Controls.Add(Me.lbl_busquedas0)
        Me.Panel1.Controls.Add(Me.cbo_busqueda0)
        Me.Panel1.Location = New System.Drawing.Point(16, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1248, 214)
        Me.Panel1.TabIndex = 425
        '
        'lblsumaimporte
        '
        Me.lblsumaimporte.AutoSize = True
        Me.lblsumaimporte.BackColor = System.Drawing.Color.Transparent
        Me.lblsumaimporte.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsumaimporte.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblsumaimporte.Location = New System.Drawing.Point(607, 143)
        Me.lblsumaimporte.Name = "lblsumaimporte"
        Me.lblsumaimporte.Size = New System.Drawing.Size(119, 16)
        Me.lblsumaimporte.TabIndex = 452
        Me.lblsumaimporte.Text = "Total Importe: 0 €"
        '
        'cmdImprimirPDF
        '
        Me.cmdImprimirPDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImprimirPDF.FlatAppearance.BorderSize = 0
        Me.cmdImprimirPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImprimirPDF.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimirPDF.ForeColor = System.Drawing.Color.White
        Me.cmdImprimirPDF.Image = CType(resources.GetObject("cmdImprimirPDF.Image"), System.Drawing.Image)
        Me.cmdImprimirPDF.Location = New System.Drawing.Point(1029, 11)
        Me.cmdImprimirPDF.Name = "cmdImprimirPDF"
        Me.cmdImprimirPDF.Size = New System.Drawing.Size(98, 98)
        Me.cmdImprimirPDF.TabIndex = 451
        Me.cmdImprimirPDF.TabStop = False
        Me.cmdImprimirPDF.Text = "Cobro s/fac"
        Me.cmdImprimirPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimirPDF.UseVisualStyleBackColor = False
        '
        'CrearCartasDevoluciones
        '
        Me.CrearCartasDevoluciones.AutoSize = True
        Me.CrearCartasDevoluciones.BackColor = System.Drawing.Color.Transparent
        Me.CrearCartasDevoluciones.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CrearCartasDevoluciones.Location = New System.Drawing.Point(815, 112)
        Me.CrearCartasDevoluciones.Name = "CrearCartasDevoluciones"
        Me.CrearCartasDevoluciones.Size = New System.Drawing.Size(124, 20)
        Me.CrearCartasDevoluciones.TabIndex = 450
        Me.CrearCartasDevoluciones.Text = "Carta Devolución"
        Me.CrearCartasDevoluciones.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CrearCartasDevoluciones.UseVisualStyleBackColor = False
        '
        'cksinfactura
        '
        Me.cksinfactura.AutoSize = True
        Me.cksinfactura.BackColor = System.Drawing.Color.Transparent
        Me.cksinfactura.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cksinfactura.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cksinfactura.Location = New System.Drawing.Point(640, 11)
        Me.cksinfactura.Name = "cksinfactura"
        Me.cksinfactura.Size = New System.Drawing.Size(160, 20)
        Me.cksinfactura.TabIndex = 449
        Me.cksinfactura.Text = "Buscar cobros sin factura"
        Me.cksinfactura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cksinfactura.UseVisualStyleBackColor = False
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
        Me.Button1.Location = New System.Drawing.Point(1134, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 98)
        Me.Button1.TabIndex = 448
        Me.Button1.TabStop = False
        Me.Button1.Text = "salir"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cmd_buscar
        '
        Me.cmd_buscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_buscar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd_buscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_buscar.ForeColor = System.Drawing.Color.White
        Me.cmd_buscar.Image = CType(resources.GetObject("cmd_buscar.Image"), System.Drawing.Image)
        Me.cmd_buscar.Location = New System.Drawing.Point(817, 11)
        Me.cmd_buscar.Name = "cmd_buscar"
        Me.cmd_buscar.Size = New System.Drawing.Size(98, 98)
        Me.cmd_buscar.TabIndex = 447
        Me.cmd_buscar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCobros
        '
        Me.cmdCobros.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCobros.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCobros.FlatAppearance.BorderSize = 0
        Me.cmdCobros.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCobros.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCobros.ForeColor = System.Drawing.Color.White
        Me.cmdCobros.Image = CType(resources.GetObject("cmdCobros.Image"), System.Drawing.Image)
        Me.cmdCobros.Location = New System.Drawing.Point(923, 11)
        Me.cmdCobros.Name = "cmdCobros"
        Me.cmdCobros.Size = New System.Drawing.Size(98, 98)
        Me.cmdCobros.TabIndex = 446
        Me.cmdCobros.TabStop = False
        Me.cmdCobros.Text = "Cobro s/fac"
        Me.cmdCobros.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCobros.UseVisualStyleBackColor = False
        '
        'lblupdate
        '
        Me.lblupdate.AutoSize = True
        Me.lblupdate.BackColor = System.Drawing.Color.Transparent
        Me.lblupdate.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblupdate.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblupdate.Location = New System.Drawing.Point(1101, 143)
        Me.lblupdate.Name = "lblupdate"
        Me.lblupdate.Size = New System.Drawing.Size(131, 16)
        Me.lblupdate.TabIndex = 445
        Me.lblupdate.Text = "Cobro Actualizado"
        Me.lblupdate.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TraspasosToolStripMenuItem, Me.RemesasToolStripMenuItem, Me.RemesasToolStripMenuItem2, Me.ListadoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 24)
        Me.MenuStrip1.TabIndex = 517
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TraspasosToolStripMenuItem
        '
        Me.TraspasosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.TraspasosToolStripMenuItem.Name = "TraspasosToolStripMenuItem"
        Me.TraspasosToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.TraspasosToolStripMenuItem.Text = "Traspasos"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturasNORRAVIASerieFToolStripMenuItem, Me.FacturasNORRAVIASerieSSinIvaToolStripMenuItem, Me.FacturasNORRAVIASerieCCuotasToolStripMenuItem, Me.ToolStripMenuItem25, Me.ToolStripMenuItem20, Me.ToolStripMenuItem28, Me.reciboscoaatToolStripMenuItem1, Me.ToolStripSeparator4, Me.FacturasAGENCIASerieMToolStripMenuItem, Me.FacturasAGENCIASerieGToolStripMenuItem, Me.FacturasAGENCIASeriePCuotasToolStripMenuItem, Me.FacturasAGENCIASerieSSinIVAToolStripMenuItem, Me.RecibosAGENCIAToolStripMenuItem, Me.FacturasAGENCIASerieAASISAToolStripMenuItem, Me.FacturasAGENCIASerieEMAPHREToolStripMenuItem, Me.FacturasAGENCIASerieZZURICHToolStripMenuItem, Me.ToolStripSeparator7, Me.FacturasFUNDACIÓNSerieDToolStripMenuItem, Me.RecibosFUNDACIÓNToolStripMenuItem, Me.ToolStripSeparator1, Me.DeTODASLASLÍNEASToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem2.Text = "COBROS"
        '
        'FacturasNORRAVIASerieFToolStripMenuItem
        '
        Me.FacturasNORRAVIASerieFToolStripMenuItem.Name = "FacturasNORRAVIASerieFToolStripMenuItem"
        Me.FacturasNORRAVIASerieFToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasNORRAVIASerieFToolStripMenuItem.Text = "Facturas BELLAREX ( Serie F )"
        '
        'FacturasNORRAVIASerieSSinIvaToolStripMenuItem
        '
        Me.FacturasNORRAVIASerieSSinIvaToolStripMenuItem.Name = "FacturasNORRAVIASerieSSinIvaToolStripMenuItem"
        Me.FacturasNORRAVIASerieSSinIvaToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasNORRAVIASerieSSinIvaToolStripMenuItem.Text = "Facturas BELLAREX ( Serie S )"
        '
        'FacturasNORRAVIASerieCCuotasToolStripMenuItem
        '
        Me.FacturasNORRAVIASerieCCuotasToolStripMenuItem.Name = "FacturasNORRAVIASerieCCuotasToolStripMenuItem"
        Me.FacturasNORRAVIASerieCCuotasToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasNORRAVIASerieCCuotasToolStripMenuItem.Text = "Facturas BELLAREX ( Serie C )"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem25.Text = "Facturas BELLAREX ( Serie B )"
        Me.ToolStripMenuItem25.Visible = False
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem20.Text = "Facturas BELLAREX ( Serie V )"
        '
        'reciboscoaatToolStripMenuItem1
        '
        Me.reciboscoaatToolStripMenuItem1.Name = "reciboscoaatToolStripMenuItem1"
        Me.reciboscoaatToolStripMenuItem1.Size = New System.Drawing.Size(273, 22)
        Me.reciboscoaatToolStripMenuItem1.Text = "Recibos BELLAREX"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(270, 6)
        '
        'FacturasAGENCIASerieMToolStripMenuItem
        '
        Me.FacturasAGENCIASerieMToolStripMenuItem.Name = "FacturasAGENCIASerieMToolStripMenuItem"
        Me.FacturasAGENCIASerieMToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasAGENCIASerieMToolStripMenuItem.Text = "Facturas AGENCIA ( Serie M )"
        '
        'FacturasAGENCIASerieGToolStripMenuItem
        '
        Me.FacturasAGENCIASerieGToolStripMenuItem.Name = "FacturasAGENCIASerieGToolStripMenuItem"
        Me.FacturasAGENCIASerieGToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasAGENCIASerieGToolStripMenuItem.Text = "Facturas AGENCIA ( Serie G )"
        '
        'FacturasAGENCIASeriePCuotasToolStripMenuItem
        '
        Me.FacturasAGENCIASeriePCuotasToolStripMenuItem.Name = "FacturasAGENCIASeriePCuotasToolStripMenuItem"
        Me.FacturasAGENCIASeriePCuotasToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasAGENCIASeriePCuotasToolStripMenuItem.Text = "Facturas AGENCIA ( Serie P )"
        '
        'FacturasAGENCIASerieSSinIVAToolStripMenuItem
        '
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItem.Name = "FacturasAGENCIASerieSSinIVAToolStripMenuItem"
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItem.Text = "Facturas AGENCIA ( Serie S )"
        '
        'RecibosAGENCIAToolStripMenuItem
        '
        Me.RecibosAGENCIAToolStripMenuItem.Name = "RecibosAGENCIAToolStripMenuItem"
        Me.RecibosAGENCIAToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.RecibosAGENCIAToolStripMenuItem.Text = "Recibos AGENCIA"
        '
        'FacturasAGENCIASerieAASISAToolStripMenuItem
        '
        Me.FacturasAGENCIASerieAASISAToolStripMenuItem.Name = "FacturasAGENCIASerieAASISAToolStripMenuItem"
        Me.FacturasAGENCIASerieAASISAToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasAGENCIASerieAASISAToolStripMenuItem.Text = "Facturas AGENCIA ( Serie A ) ASISA"
        '
        'FacturasAGENCIASerieEMAPHREToolStripMenuItem
        '
        Me.FacturasAGENCIASerieEMAPHREToolStripMenuItem.Name = "FacturasAGENCIASerieEMAPHREToolStripMenuItem"
        Me.FacturasAGENCIASerieEMAPHREToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasAGENCIASerieEMAPHREToolStripMenuItem.Text = "Facturas AGENCIA ( Serie E ) MAPHRE"
        '
        'FacturasAGENCIASerieZZURICHToolStripMenuItem
        '
        Me.FacturasAGENCIASerieZZURICHToolStripMenuItem.Name = "FacturasAGENCIASerieZZURICHToolStripMenuItem"
        Me.FacturasAGENCIASerieZZURICHToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasAGENCIASerieZZURICHToolStripMenuItem.Text = "Facturas AGENCIA ( Serie Z ) DORTENO"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(270, 6)
        '
        'FacturasFUNDACIÓNSerieDToolStripMenuItem
        '
        Me.FacturasFUNDACIÓNSerieDToolStripMenuItem.Name = "FacturasFUNDACIÓNSerieDToolStripMenuItem"
        Me.FacturasFUNDACIÓNSerieDToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.FacturasFUNDACIÓNSerieDToolStripMenuItem.Text = "Facturas FUNDACIÓN ( Serie D )"
        '
        'RecibosFUNDACIÓNToolStripMenuItem
        '
        Me.RecibosFUNDACIÓNToolStripMenuItem.Name = "RecibosFUNDACIÓNToolStripMenuItem"
        Me.RecibosFUNDACIÓNToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.RecibosFUNDACIÓNToolStripMenuItem.Text = "Recibos FUNDACIÓN"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(270, 6)
        '
        'DeTODASLASLÍNEASToolStripMenuItem
        '
        Me.DeTODASLASLÍNEASToolStripMenuItem.Name = "DeTODASLASLÍNEASToolStripMenuItem"
        Me.DeTODASLASLÍNEASToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.DeTODASLASLÍNEASToolStripMenuItem.Text = "De TODAS LAS LÍNEAS"
        '
        'RemesasToolStripMenuItem
        '
        Me.RemesasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GenerarDiscoToolStripMenuItem})
        Me.RemesasToolStripMenuItem.Name = "RemesasToolStripMenuItem"
        Me.RemesasToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.RemesasToolStripMenuItem.Text = "Remesas"
        '
        'GenerarDiscoToolStripMenuItem
        '
        Me.GenerarDiscoToolStripMenuItem.Name = "GenerarDiscoToolStripMenuItem"
        Me.GenerarDiscoToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.GenerarDiscoToolStripMenuItem.Text = "Generar Disco"
        '
        'RemesasToolStripMenuItem2
        '
        Me.RemesasToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GestionarRemesasDeDevolucionesToolStripMenuItem, Me.ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem, Me.DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem, Me.ToolStripMenuItem1, Me.AgregarNuevaRemesaToolStripMenuItem, Me.RemesarRecibosDevueltosToolStripMenuItem, Me.RemesarRecibosDevueltosMARCADOSToolStripMenuItem})
        Me.RemesasToolStripMenuItem2.Name = "RemesasToolStripMenuItem2"
        Me.RemesasToolStripMenuItem2.Size = New System.Drawing.Size(90, 20)
        Me.RemesasToolStripMenuItem2.Text = "Devoluciones"
        '
        'GestionarRemesasDeDevolucionesToolStripMenuItem
        '
        Me.GestionarRemesasDeDevolucionesToolStripMenuItem.Name = "GestionarRemesasDeDevolucionesToolStripMenuItem"
        Me.GestionarRemesasDeDevolucionesToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.GestionarRemesasDeDevolucionesToolStripMenuItem.Text = "Gestionar Remesas de Devoluciones"
        '
        'ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem
        '
        Me.ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem.Name = "ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem"
        Me.ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem.Text = "Procesar Discos SEPA XML de Devoluciones"
        '
        'DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem
        '
        Me.DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem.Name = "DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem"
        Me.DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem.Text = "DEMO Procesar Disco SEPA XML Devoluciones"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(316, 6)
        '
        'AgregarNuevaRemesaToolStripMenuItem
        '
        Me.AgregarNuevaRemesaToolStripMenuItem.Name = "AgregarNuevaRemesaToolStripMenuItem"
        Me.AgregarNuevaRemesaToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.AgregarNuevaRemesaToolStripMenuItem.Text = "Remesa Devolución Manual"
        '
        'RemesarRecibosDevueltosToolStripMenuItem
        '
        Me.RemesarRecibosDevueltosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargarRecibosDevueltosNORRAVIAToolStripMenuItem, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem26, Me.ToolStripMenuItem22, Me.ToolStripMenuItem5, Me.ToolStripMenuItem29, Me.ToolStripSeparator5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10, Me.ToolStripMenuItem11, Me.ToolStripMenuItem12, Me.ToolStripSeparator2, Me.CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem, Me.ToolStripMenuItem23})
        Me.RemesarRecibosDevueltosToolStripMenuItem.Name = "RemesarRecibosDevueltosToolStripMenuItem"
        Me.RemesarRecibosDevueltosToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.RemesarRecibosDevueltosToolStripMenuItem.Text = "Remesar recibos devueltos"
        '
        'CargarRecibosDevueltosNORRAVIAToolStripMenuItem
        '
        Me.CargarRecibosDevueltosNORRAVIAToolStripMenuItem.Name = "CargarRecibosDevueltosNORRAVIAToolStripMenuItem"
        Me.CargarRecibosDevueltosNORRAVIAToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.CargarRecibosDevueltosNORRAVIAToolStripMenuItem.Text = "Cargar recibos devueltos BELLAREX ( Serie F ) "
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem3.Text = "Cargar recibos devueltos BELLAREX ( Serie S ) sin iva"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem4.Text = "Cargar recibos devueltos BELLAREX ( Serie C ) Cuotas"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem26.Text = "Cargar recibos devueltos BELLAREX ( Serie B ) Com. Dev."
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem22.Text = "Cargar recibos devueltos BELLAREX ( Serie V )"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem5.Text = "Cargar recibos devueltos BELLAREX  ( Serie Recibos ) "
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(358, 6)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem6.Text = "Cargar recibos devueltos AGENCIA ( Serie M )"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem7.Text = "Cargar recibos devueltos AGENCIA ( Serie G ) Con IVA"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem8.Text = "Cargar recibos devueltos AGENCIA ( Serie P ) Cuotas"
        '
        'FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem
        '
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Name = "FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem"
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Text = "Cargar recibos devueltos AGENCIA ( Serie S ) Sin IVA"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem9.Text = "Cargar recibos devueltos AGENCIA ( Serie Recibos )"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem10.Text = "Cargar recibos devueltos AGENCIA ( Serie A ) ASISA"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem11.Text = "Cargar recibos devueltos AGENCIA ( Serie E ) MAPHRE"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem12.Text = "Cargar recibos devueltos AGENCIA ( Serie Z ) DORTENO"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(358, 6)
        '
        'CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem
        '
        Me.CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem.Name = "CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem"
        Me.CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem.Text = "Cargar recibos devueltos FUNDACIÓN ( Serie D )"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem23.Text = "Cargar recibos devueltos FUNDACIÓN ( Serie Recibos )"
        '
        'RemesarRecibosDevueltosMARCADOSToolStripMenuItem
        '
        Me.RemesarRecibosDevueltosMARCADOSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem, Me.CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem, Me.CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem, Me.ToolStripMenuItem27, Me.ToolStripMenuItem21, Me.CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem, Me.ToolStripMenuItem30, Me.ToolStripSeparator6, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17, Me.ToolStripMenuItem18, Me.ToolStripMenuItem19, Me.ToolStripSeparator3, Me.CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem, Me.ToolStripMenuItem24})
        Me.RemesarRecibosDevueltosMARCADOSToolStripMenuItem.Name = "RemesarRecibosDevueltosMARCADOSToolStripMenuItem"
        Me.RemesarRecibosDevueltosMARCADOSToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.RemesarRecibosDevueltosMARCADOSToolStripMenuItem.Text = "Remesar recibos devueltos MARCADOS"
        '
        'CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem
        '
        Me.CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem.Name = "CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem"
        Me.CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem.Size = New System.Drawing.Size(445, 22)
        Me.CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem.Text = "Cargar recibos devueltos MARCADOS de BELLAREX ( Serie F ) "
        '
        'CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem
        '
        Me.CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem.Name = "CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem"
        Me.CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem.Size = New System.Drawing.Size(445, 22)
        Me.CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem.Text = "Cargar recibos devueltos MARCADOS de BELLAREX ( Serie S ) sin iva"
        '
        'CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem
        '
        Me.CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem.Name = "CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem"
        Me.CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem.Size = New System.Drawing.Size(445, 22)
        Me.CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem.Text = "Cargar recibos devueltos MARCADOS de BELLAREX ( Serie C ) Cuotas"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem27.Text = "Cargar recibos devueltos MARCADOS de BELLAREX ( Serie B ) Com. Dev."
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem21.Text = "Cargar recibos devueltos MARCADOS de BELLAREX ( Serie V )"
        '
        'CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem
        '
        Me.CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem.Name = "CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem"
        Me.CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem.Size = New System.Drawing.Size(445, 22)
        Me.CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem.Text = "Cargar recibos devueltos MARCADOS de BELLAREX  ( Serie Recibos ) "
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(442, 6)
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem13.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie M )"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem14.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie G ) Con IVA"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem15.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie P ) Cuotas"
        '
        'CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem
        '
        Me.CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Name = "CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem"
        Me.CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Size = New System.Drawing.Size(445, 22)
        Me.CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie S ) Sin IVA"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem16.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie Recibos )"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem17.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie A ) ASISA"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem18.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie E ) MAPHRE"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem19.Text = "Cargar recibos devueltos MARCADOS de AGENCIA ( Serie Z ) DORTENO"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(442, 6)
        '
        'CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem
        '
        Me.CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem.Name = "CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem"
        Me.CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem.Size = New System.Drawing.Size(445, 22)
        Me.CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem.Text = "Cargar recibos devueltos MARCADOS de FUNDACIÓN ( Serie D )"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem24.Text = "Cargar recibos devueltos MARCADOS de FUNDACIÓN ( Serie Recibos )"
        '
        'ListadoToolStripMenuItem
        '
        Me.ListadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VolcarBúsquedaActualAExcelToolStripMenuItem})
        Me.ListadoToolStripMenuItem.Name = "ListadoToolStripMenuItem"
        Me.ListadoToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.ListadoToolStripMenuItem.Text = "Listado"
        '
        'VolcarBúsquedaActualAExcelToolStripMenuItem
        '
        Me.VolcarBúsquedaActualAExcelToolStripMenuItem.Name = "VolcarBúsquedaActualAExcelToolStripMenuItem"
        Me.VolcarBúsquedaActualAExcelToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.VolcarBúsquedaActualAExcelToolStripMenuItem.Text = "Volcar búsqueda actual a Excel"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(273, 22)
        Me.ToolStripMenuItem28.Text = "Facturas BELLAREX ( Serie A )"
        Me.ToolStripMenuItem28.Visible = False
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(361, 22)
        Me.ToolStripMenuItem29.Text = "Cargar recibos devueltos BELLAREX  ( Serie A ) "
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(445, 22)
        Me.ToolStripMenuItem30.Text = "Cargar recibos devueltos MARCADOS de BELLAREX  ( Serie A ) "
        '
        'econ_BusquedaCobros_v2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1276, 621)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.DGridRemesas)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "econ_BusquedaCobros_v2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Búsqueda de Cobros"
        CType(Me.DGridRemesas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

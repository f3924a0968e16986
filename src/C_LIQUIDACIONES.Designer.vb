Partial Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.lblExpediente = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GridColegiados = New System.Windows.Forms.DataGridView()
        Me.cmdNuevoAvisoFactura = New System.Windows.Forms.Button()
        Me.PanelAvisoFactura = New System.Windows.Forms.Panel()
        Me.panelFacturas = New System.Windows.Forms.Panel()
        Me.PanelFactVisadosPropietarios = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.lblColegiado = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPorcentaje = New System.Windows.Forms.TextBox()
        Me.ccolegiadoTEMP = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gridClientes = New System.Windows.Forms.DataGridView()
        Me.txtClientePorcentaje = New System.Windows.Forms.TextBox()
        Me.cmdAgregarCliente = New System.Windows.Forms.Button()
        Me.cmdEliminarCliente = New System.Windows.Forms.Button()
        Me.codPropietarioTEMP = New System.Windows.Forms.Label()
        Me.lblPromotor = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPorcentajePro = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFechaFactura = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblNumeroFactura = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtHonorarios = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtConceptoHonorarios = New System.Windows.Forms.TextBox()
        Me.chkPagado = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFormaPago = New System.Windows.Forms.ComboBox()
        Me.cmdMasConceptos = New System.Windows.Forms.Button()
        Me.datagrid_busqueda = New System.Windows.Forms.DataGridView()
        Me.pnlConcepto = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbIRPF = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblTotalFactura = New System.Windows.Forms.Label()
        Me.lblMensajes = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdGuardarFactura = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbConcepto = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblCuentaContable = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblcodconcepto = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbIVA = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmdAceptarConcepto = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.lblFacturasLiquidacion = New System.Windows.Forms.Label()
        Me.lblTablaLiquidacion = New System.Windows.Forms.Label()
        Me.lblNumFactLiquidacion = New System.Windows.Forms.Label()
        Me.GridLiquidacion = New System.Windows.Forms.DataGridView()
        Me.lblAvisos = New System.Windows.Forms.Label()
        Me.gridAvisos = New System.Windows.Forms.DataGridView()
        Me.gridFactVisadosPropietarios = New System.Windows.Forms.DataGridView()
        Me.cmdImprimirFactura = New System.Windows.Forms.Button()
        Me.cmdGenerarFactura_carpetaGalvator = New System.Windows.Forms.Button()
        Me.cmdCrearFacturasPropiedad = New System.Windows.Forms.Button()
        Me.cmdNuevaFacturaGastos = New System.Windows.Forms.Button()
        Me.cmdImprimirAviso = New System.Windows.Forms.Button()
        Me.cmdGenerarAviso_carpetaGalvator = New System.Windows.Forms.Button()
        Me.Borrar = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.cmdAvisoPropiedad = New System.Windows.Forms.Button()
        Me.cmdReclamaciones = New System.Windows.Forms.Button()
        Me.cmdCrearProformaPropietarios = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.NFpro_Colegiado = New System.Windows.Forms.Label()
        Me.NFpro_ccolegiado = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblPropiedadNombre = New System.Windows.Forms.Label()
        Me.codPropiedad = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtPorcentajePropiedad = New System.Windows.Forms.Label()
        Me.lblTotalPropiedad = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.NFpro_fecha = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.NFpro_Concepto = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.NFpro_honorarios = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbivapropietarios = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.NFpro_cmbirpf = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GRIDPROPIEDAD = New System.Windows.Forms.DataGridView()
        Me.lblmensajes2 = New System.Windows.Forms.Label()
        Me.CrearFacturasPropiedad2 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.FacturasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerMinutasCSDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Concepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.GridColegiados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLiquidacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridAvisos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFactVisadosPropietarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRIDPROPIEDAD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.PanelAvisoFactura.SuspendLayout()
        Me.pnlConcepto.SuspendLayout()
        Me.panelFacturas.SuspendLayout()
        Me.PanelFactVisadosPropietarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturasToolStripMenuItem, Me.AyudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1164, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'lblExpediente
        '
        Me.lblExpediente.AutoSize = False
        Me.lblExpediente.Location = New System.Drawing.Point(17, 30)
        Me.lblExpediente.Name = "lblExpediente"
        Me.lblExpediente.Size = New System.Drawing.Size(300, 16)
        Me.lblExpediente.TabIndex = 1
        Me.lblExpediente.Text = "Expediente: "
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(20, 50)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 80)
        Me.PictureBox1.TabIndex = 2
        '
        'GridColegiados
        '
        Me.GridColegiados.AllowUserToAddRows = False
        Me.GridColegiados.AllowUserToDeleteRows = False
        Me.GridColegiados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridColegiados.ReadOnly = True
        Me.GridColegiados.Location = New System.Drawing.Point(61, 50)
        Me.GridColegiados.Name = "GridColegiados"
        Me.GridColegiados.Size = New System.Drawing.Size(560, 120)
        Me.GridColegiados.TabIndex = 3
        '
        'cmdNuevoAvisoFactura
        '
        Me.cmdNuevoAvisoFactura.Location = New System.Drawing.Point(914, 30)
        Me.cmdNuevoAvisoFactura.Name = "cmdNuevoAvisoFactura"
        Me.cmdNuevoAvisoFactura.Size = New System.Drawing.Size(175, 25)
        Me.cmdNuevoAvisoFactura.TabIndex = 4
        Me.cmdNuevoAvisoFactura.Text = "Nuevo Aviso o Factura"
        '
        'PanelAvisoFactura
        '
        Me.PanelAvisoFactura.Controls.Add(Me.Button2)
        Me.PanelAvisoFactura.Controls.Add(Me.Button4)
        Me.PanelAvisoFactura.Controls.Add(Me.cmdGuardarFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.Button3)
        Me.PanelAvisoFactura.Controls.Add(Me.Button1)
        Me.PanelAvisoFactura.Controls.Add(Me.lblMensajes)
        Me.PanelAvisoFactura.Controls.Add(Me.lblTotalFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.Label14)
        Me.PanelAvisoFactura.Controls.Add(Me.cmbIRPF)
        Me.PanelAvisoFactura.Controls.Add(Me.Label12)
        Me.PanelAvisoFactura.Controls.Add(Me.pnlConcepto)
        Me.PanelAvisoFactura.Controls.Add(Me.datagrid_busqueda)
        Me.PanelAvisoFactura.Controls.Add(Me.cmdMasConceptos)
        Me.PanelAvisoFactura.Controls.Add(Me.cmbFormaPago)
        Me.PanelAvisoFactura.Controls.Add(Me.Label3)
        Me.PanelAvisoFactura.Controls.Add(Me.chkPagado)
        Me.PanelAvisoFactura.Controls.Add(Me.txtConceptoHonorarios)
        Me.PanelAvisoFactura.Controls.Add(Me.Label26)
        Me.PanelAvisoFactura.Controls.Add(Me.txtHonorarios)
        Me.PanelAvisoFactura.Controls.Add(Me.Label15)
        Me.PanelAvisoFactura.Controls.Add(Me.lblNumeroFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.Label8)
        Me.PanelAvisoFactura.Controls.Add(Me.txtFechaFactura)
        Me.PanelAvisoFactura.Controls.Add(Me.Label7)
        Me.PanelAvisoFactura.Controls.Add(Me.txtPorcentajePro)
        Me.PanelAvisoFactura.Controls.Add(Me.Label6)
        Me.PanelAvisoFactura.Controls.Add(Me.lblPromotor)
        Me.PanelAvisoFactura.Controls.Add(Me.codPropietarioTEMP)
        Me.PanelAvisoFactura.Controls.Add(Me.cmdEliminarCliente)
        Me.PanelAvisoFactura.Controls.Add(Me.cmdAgregarCliente)
        Me.PanelAvisoFactura.Controls.Add(Me.txtClientePorcentaje)
        Me.PanelAvisoFactura.Controls.Add(Me.gridClientes)
        Me.PanelAvisoFactura.Controls.Add(Me.Label5)
        Me.PanelAvisoFactura.Controls.Add(Me.ccolegiadoTEMP)
        Me.PanelAvisoFactura.Controls.Add(Me.txtPorcentaje)
        Me.PanelAvisoFactura.Controls.Add(Me.Label4)
        Me.PanelAvisoFactura.Controls.Add(Me.lblColegiado)
        Me.PanelAvisoFactura.Controls.Add(Me.label1)
        Me.PanelAvisoFactura.Controls.Add(Me.Label2)
        Me.PanelAvisoFactura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAvisoFactura.Location = New System.Drawing.Point(15, 201)
        Me.PanelAvisoFactura.Name = "PanelAvisoFactura"
        Me.PanelAvisoFactura.Size = New System.Drawing.Size(1079, 493)
        Me.PanelAvisoFactura.TabIndex = 5
        Me.PanelAvisoFactura.Visible = False
        '
        'panelFacturas
        '
        Me.panelFacturas.Controls.Add(Me.Button9)
        Me.panelFacturas.Controls.Add(Me.Button8)
        Me.panelFacturas.Controls.Add(Me.Button7)
        Me.panelFacturas.Controls.Add(Me.cmdCrearProformaPropietarios)
        Me.panelFacturas.Controls.Add(Me.cmdReclamaciones)
        Me.panelFacturas.Controls.Add(Me.cmdAvisoPropiedad)
        Me.panelFacturas.Controls.Add(Me.Button6)
        Me.panelFacturas.Controls.Add(Me.Borrar)
        Me.panelFacturas.Controls.Add(Me.cmdGenerarAviso_carpetaGalvator)
        Me.panelFacturas.Controls.Add(Me.cmdImprimirAviso)
        Me.panelFacturas.Controls.Add(Me.cmdNuevaFacturaGastos)
        Me.panelFacturas.Controls.Add(Me.cmdCrearFacturasPropiedad)
        Me.panelFacturas.Controls.Add(Me.cmdGenerarFactura_carpetaGalvator)
        Me.panelFacturas.Controls.Add(Me.cmdImprimirFactura)
        Me.panelFacturas.Controls.Add(Me.gridFactVisadosPropietarios)
        Me.panelFacturas.Controls.Add(Me.gridAvisos)
        Me.panelFacturas.Controls.Add(Me.lblAvisos)
        Me.panelFacturas.Controls.Add(Me.GridLiquidacion)
        Me.panelFacturas.Controls.Add(Me.lblNumFactLiquidacion)
        Me.panelFacturas.Controls.Add(Me.lblTablaLiquidacion)
        Me.panelFacturas.Controls.Add(Me.lblFacturasLiquidacion)
        Me.panelFacturas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelFacturas.Location = New System.Drawing.Point(15, 201)
        Me.panelFacturas.Name = "panelFacturas"
        Me.panelFacturas.Size = New System.Drawing.Size(1079, 493)
        Me.panelFacturas.TabIndex = 6
        '
        'PanelFactVisadosPropietarios
        '
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Button5)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.CrearFacturasPropiedad2)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.lblmensajes2)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.GRIDPROPIEDAD)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label27)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.NFpro_cmbirpf)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label25)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.cmbivapropietarios)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label24)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.NFpro_honorarios)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label22)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.NFpro_Concepto)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label21)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.NFpro_fecha)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label20)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.lblTotalPropiedad)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.txtPorcentajePropiedad)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label29)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.codPropiedad)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.lblPropiedadNombre)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label18)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.NFpro_ccolegiado)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.NFpro_Colegiado)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label17)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.PictureBox7)
        Me.PanelFactVisadosPropietarios.Controls.Add(Me.Label16)
        Me.PanelFactVisadosPropietarios.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFactVisadosPropietarios.Location = New System.Drawing.Point(621, 46)
        Me.PanelFactVisadosPropietarios.Name = "PanelFactVisadosPropietarios"
        Me.PanelFactVisadosPropietarios.Size = New System.Drawing.Size(535, 550)
        Me.PanelFactVisadosPropietarios.TabIndex = 7
        Me.PanelFactVisadosPropietarios.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = False
        Me.Label2.Location = New System.Drawing.Point(8, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 18)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Nuevo Aviso Factura"
        '
        'label1
        '
        Me.label1.AutoSize = False
        Me.label1.Location = New System.Drawing.Point(8, 30)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(70, 16)
        Me.label1.TabIndex = 9
        Me.label1.Text = "Colegiado"
        '
        'lblColegiado
        '
        Me.lblColegiado.AutoSize = False
        Me.lblColegiado.Location = New System.Drawing.Point(80, 30)
        Me.lblColegiado.Name = "lblColegiado"
        Me.lblColegiado.Size = New System.Drawing.Size(330, 16)
        Me.lblColegiado.TabIndex = 10
        Me.lblColegiado.Text = " -----  ELIJA UN COLEGIADO -------"
        '
        'Label4
        '
        Me.Label4.AutoSize = False
        Me.Label4.Location = New System.Drawing.Point(420, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "%"
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Location = New System.Drawing.Point(440, 27)
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(50, 20)
        Me.txtPorcentaje.TabIndex = 12
        '
        'ccolegiadoTEMP
        '
        Me.ccolegiadoTEMP.AutoSize = False
        Me.ccolegiadoTEMP.Location = New System.Drawing.Point(500, 30)
        Me.ccolegiadoTEMP.Name = "ccolegiadoTEMP"
        Me.ccolegiadoTEMP.Size = New System.Drawing.Size(90, 16)
        Me.ccolegiadoTEMP.TabIndex = 13
        Me.ccolegiadoTEMP.Text = "ccolegiadoTEMP"
        Me.ccolegiadoTEMP.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = False
        Me.Label5.Location = New System.Drawing.Point(8, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Cliente"
        '
        'gridClientes
        '
        Me.gridClientes.AllowUserToAddRows = False
        Me.gridClientes.AllowUserToDeleteRows = False
        Me.gridClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridClientes.ReadOnly = True
        Me.gridClientes.Location = New System.Drawing.Point(80, 55)
        Me.gridClientes.Name = "gridClientes"
        Me.gridClientes.Size = New System.Drawing.Size(520, 90)
        Me.gridClientes.TabIndex = 15
        '
        'txtClientePorcentaje
        '
        Me.txtClientePorcentaje.Location = New System.Drawing.Point(610, 55)
        Me.txtClientePorcentaje.Name = "txtClientePorcentaje"
        Me.txtClientePorcentaje.Size = New System.Drawing.Size(50, 20)
        Me.txtClientePorcentaje.TabIndex = 16
        '
        'cmdAgregarCliente
        '
        Me.cmdAgregarCliente.Location = New System.Drawing.Point(670, 53)
        Me.cmdAgregarCliente.Name = "cmdAgregarCliente"
        Me.cmdAgregarCliente.Size = New System.Drawing.Size(30, 23)
        Me.cmdAgregarCliente.TabIndex = 17
        Me.cmdAgregarCliente.Text = "+"
        '
        'cmdEliminarCliente
        '
        Me.cmdEliminarCliente.Location = New System.Drawing.Point(705, 53)
        Me.cmdEliminarCliente.Name = "cmdEliminarCliente"
        Me.cmdEliminarCliente.Size = New System.Drawing.Size(30, 23)
        Me.cmdEliminarCliente.TabIndex = 18
        Me.cmdEliminarCliente.Text = "x"
        '
        'codPropietarioTEMP
        '
        Me.codPropietarioTEMP.AutoSize = False
        Me.codPropietarioTEMP.Location = New System.Drawing.Point(610, 80)
        Me.codPropietarioTEMP.Name = "codPropietarioTEMP"
        Me.codPropietarioTEMP.Size = New System.Drawing.Size(90, 16)
        Me.codPropietarioTEMP.TabIndex = 19
        Me.codPropietarioTEMP.Text = "codPropietarioTEMP"
        Me.codPropietarioTEMP.Visible = False
        '
        'lblPromotor
        '
        Me.lblPromotor.AutoSize = False
        Me.lblPromotor.Location = New System.Drawing.Point(610, 100)
        Me.lblPromotor.Name = "lblPromotor"
        Me.lblPromotor.Size = New System.Drawing.Size(200, 16)
        Me.lblPromotor.TabIndex = 20
        Me.lblPromotor.Text = "Promotor"
        '
        'Label6
        '
        Me.Label6.AutoSize = False
        Me.Label6.Location = New System.Drawing.Point(610, 122)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "% Propiedad"
        '
        'txtPorcentajePro
        '
        Me.txtPorcentajePro.Location = New System.Drawing.Point(700, 119)
        Me.txtPorcentajePro.Name = "txtPorcentajePro"
        Me.txtPorcentajePro.Size = New System.Drawing.Size(50, 20)
        Me.txtPorcentajePro.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.AutoSize = False
        Me.Label7.Location = New System.Drawing.Point(8, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Fecha Aviso:"
        '
        'txtFechaFactura
        '
        Me.txtFechaFactura.Location = New System.Drawing.Point(90, 152)
        Me.txtFechaFactura.Name = "txtFechaFactura"
        Me.txtFechaFactura.Size = New System.Drawing.Size(90, 20)
        Me.txtFechaFactura.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.AutoSize = False
        Me.Label8.Location = New System.Drawing.Point(190, 155)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 16)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Número Aviso:"
        '
        'lblNumeroFactura
        '
        Me.lblNumeroFactura.AutoSize = False
        Me.lblNumeroFactura.Location = New System.Drawing.Point(280, 155)
        Me.lblNumeroFactura.Name = "lblNumeroFactura"
        Me.lblNumeroFactura.Size = New System.Drawing.Size(100, 16)
        Me.lblNumeroFactura.TabIndex = 26
        Me.lblNumeroFactura.Text = "F(2014)-1"
        '
        'Label15
        '
        Me.Label15.AutoSize = False
        Me.Label15.Location = New System.Drawing.Point(390, 155)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "Honorarios"
        '
        'txtHonorarios
        '
        Me.txtHonorarios.Location = New System.Drawing.Point(470, 152)
        Me.txtHonorarios.Name = "txtHonorarios"
        Me.txtHonorarios.Size = New System.Drawing.Size(80, 20)
        Me.txtHonorarios.TabIndex = 28
        '
        'Label26
        '
        Me.Label26.AutoSize = False
        Me.Label26.Location = New System.Drawing.Point(560, 155)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 16)
        Me.Label26.TabIndex = 29
        Me.Label26.Text = "Concepto"
        '
        'txtConceptoHonorarios
        '
        Me.txtConceptoHonorarios.Location = New System.Drawing.Point(640, 152)
        Me.txtConceptoHonorarios.Name = "txtConceptoHonorarios"
        Me.txtConceptoHonorarios.Size = New System.Drawing.Size(300, 20)
        Me.txtConceptoHonorarios.TabIndex = 30
        '
        'chkPagado
        '
        Me.chkPagado.Location = New System.Drawing.Point(8, 180)
        Me.chkPagado.Name = "chkPagado"
        Me.chkPagado.Size = New System.Drawing.Size(120, 20)
        Me.chkPagado.TabIndex = 31
        Me.chkPagado.Text = "eliminar grupo"
        Me.chkPagado.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = False
        Me.Label3.Location = New System.Drawing.Point(140, 182)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Forma de Pago"
        '
        'cmbFormaPago
        '
        Me.cmbFormaPago.Location = New System.Drawing.Point(230, 179)
        Me.cmbFormaPago.Name = "cmbFormaPago"
        Me.cmbFormaPago.Size = New System.Drawing.Size(180, 21)
        Me.cmbFormaPago.TabIndex = 33
        '
        'cmdMasConceptos
        '
        Me.cmdMasConceptos.Location = New System.Drawing.Point(785, 211)
        Me.cmdMasConceptos.Name = "cmdMasConceptos"
        Me.cmdMasConceptos.Size = New System.Drawing.Size(30, 23)
        Me.cmdMasConceptos.TabIndex = 34
        Me.cmdMasConceptos.Text = "+"
        '
        'datagrid_busqueda
        '
        Me.datagrid_busqueda.AllowUserToAddRows = False
        Me.datagrid_busqueda.AllowUserToDeleteRows = False
        Me.datagrid_busqueda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datagrid_busqueda.ReadOnly = True
        Me.datagrid_busqueda.Location = New System.Drawing.Point(8, 211)
        Me.datagrid_busqueda.Name = "datagrid_busqueda"
        Me.datagrid_busqueda.Size = New System.Drawing.Size(768, 217)
        Me.datagrid_busqueda.TabIndex = 35
        '
        'pnlConcepto
        '
        Me.pnlConcepto.Controls.Add(Me.cmdRefresh)
        Me.pnlConcepto.Controls.Add(Me.cmdCancelar)
        Me.pnlConcepto.Controls.Add(Me.cmdAceptarConcepto)
        Me.pnlConcepto.Controls.Add(Me.Label30)
        Me.pnlConcepto.Controls.Add(Me.lblTotal)
        Me.pnlConcepto.Controls.Add(Me.Label13)
        Me.pnlConcepto.Controls.Add(Me.cmbIVA)
        Me.pnlConcepto.Controls.Add(Me.Label11)
        Me.pnlConcepto.Controls.Add(Me.txtImporte)
        Me.pnlConcepto.Controls.Add(Me.Label10)
        Me.pnlConcepto.Controls.Add(Me.lblcodconcepto)
        Me.pnlConcepto.Controls.Add(Me.Label23)
        Me.pnlConcepto.Controls.Add(Me.lblCuentaContable)
        Me.pnlConcepto.Controls.Add(Me.Label19)
        Me.pnlConcepto.Controls.Add(Me.cmbConcepto)
        Me.pnlConcepto.Controls.Add(Me.Label9)
        Me.pnlConcepto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConcepto.Location = New System.Drawing.Point(8, 211)
        Me.pnlConcepto.Name = "pnlConcepto"
        Me.pnlConcepto.Size = New System.Drawing.Size(583, 217)
        Me.pnlConcepto.TabIndex = 36
        Me.pnlConcepto.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = False
        Me.Label12.Location = New System.Drawing.Point(785, 300)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 16)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "IRPF:"
        '
        'cmbIRPF
        '
        Me.cmbIRPF.Items.AddRange(New Object() {"0", "4", "7", "8", "10", "15", "16", "18", "19", "21"})
        Me.cmbIRPF.Location = New System.Drawing.Point(840, 297)
        Me.cmbIRPF.Name = "cmbIRPF"
        Me.cmbIRPF.Size = New System.Drawing.Size(60, 21)
        Me.cmbIRPF.TabIndex = 38
        Me.cmbIRPF.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = False
        Me.Label14.Location = New System.Drawing.Point(785, 330)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "Total Aviso:"
        '
        'lblTotalFactura
        '
        Me.lblTotalFactura.AutoSize = False
        Me.lblTotalFactura.Location = New System.Drawing.Point(870, 330)
        Me.lblTotalFactura.Name = "lblTotalFactura"
        Me.lblTotalFactura.Size = New System.Drawing.Size(120, 16)
        Me.lblTotalFactura.TabIndex = 40
        Me.lblTotalFactura.Text = "0"
        '
        'lblMensajes
        '
        Me.lblMensajes.AutoSize = False
        Me.lblMensajes.Location = New System.Drawing.Point(8, 435)
        Me.lblMensajes.Name = "lblMensajes"
        Me.lblMensajes.Size = New System.Drawing.Size(600, 16)
        Me.lblMensajes.TabIndex = 41
        Me.lblMensajes.Text = "lblMensajes"
        Me.lblMensajes.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(620, 455)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 30)
        Me.Button1.TabIndex = 42
        Me.Button1.Text = "Limpiar"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(715, 455)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 30)
        Me.Button3.TabIndex = 43
        Me.Button3.Text = "Tarifa Visado/Registro"
        '
        'cmdGuardarFactura
        '
        Me.cmdGuardarFactura.Location = New System.Drawing.Point(840, 455)
        Me.cmdGuardarFactura.Name = "cmdGuardarFactura"
        Me.cmdGuardarFactura.Size = New System.Drawing.Size(110, 30)
        Me.cmdGuardarFactura.TabIndex = 44
        Me.cmdGuardarFactura.Text = "Guardar Aviso"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(840, 420)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(110, 30)
        Me.Button4.TabIndex = 45
        Me.Button4.Text = "Guardar Factura"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(955, 455)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 30)
        Me.Button2.TabIndex = 46
        Me.Button2.Text = "Cerrar"
        '
        'Label9
        '
        Me.Label9.AutoSize = False
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 16)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Nuevo Concepto"
        '
        'cmbConcepto
        '
        Me.cmbConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConcepto.Location = New System.Drawing.Point(8, 30)
        Me.cmbConcepto.Name = "cmbConcepto"
        Me.cmbConcepto.Size = New System.Drawing.Size(400, 21)
        Me.cmbConcepto.TabIndex = 48
        '
        'Label19
        '
        Me.Label19.AutoSize = False
        Me.Label19.Location = New System.Drawing.Point(8, 60)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 16)
        Me.Label19.TabIndex = 49
        Me.Label19.Text = "Cuenta Contable"
        '
        'lblCuentaContable
        '
        Me.lblCuentaContable.AutoSize = False
        Me.lblCuentaContable.Location = New System.Drawing.Point(120, 60)
        Me.lblCuentaContable.Name = "lblCuentaContable"
        Me.lblCuentaContable.Size = New System.Drawing.Size(120, 16)
        Me.lblCuentaContable.TabIndex = 50
        Me.lblCuentaContable.Text = "0"
        '
        'Label23
        '
        Me.Label23.AutoSize = False
        Me.Label23.Location = New System.Drawing.Point(250, 60)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 16)
        Me.Label23.TabIndex = 51
        Me.Label23.Text = "Clave Cuenta"
        '
        'lblcodconcepto
        '
        Me.lblcodconcepto.AutoSize = False
        Me.lblcodconcepto.Location = New System.Drawing.Point(340, 60)
        Me.lblcodconcepto.Name = "lblcodconcepto"
        Me.lblcodconcepto.Size = New System.Drawing.Size(80, 16)
        Me.lblcodconcepto.TabIndex = 52
        Me.lblcodconcepto.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = False
        Me.Label10.Location = New System.Drawing.Point(8, 90)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 16)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "Importe"
        '
        'txtImporte
        '
        Me.txtImporte.Location = New System.Drawing.Point(70, 87)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Size = New System.Drawing.Size(90, 20)
        Me.txtImporte.TabIndex = 54
        '
        'Label11
        '
        Me.Label11.AutoSize = False
        Me.Label11.Location = New System.Drawing.Point(170, 90)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 16)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "IVA"
        '
        'cmbIVA
        '
        Me.cmbIVA.Items.AddRange(New Object() {"0", "16", "18", "21"})
        Me.cmbIVA.Location = New System.Drawing.Point(200, 87)
        Me.cmbIVA.Name = "cmbIVA"
        Me.cmbIVA.Size = New System.Drawing.Size(60, 21)
        Me.cmbIVA.TabIndex = 56
        '
        'Label13
        '
        Me.Label13.AutoSize = False
        Me.Label13.Location = New System.Drawing.Point(270, 90)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "Total"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = False
        Me.lblTotal.Location = New System.Drawing.Point(310, 90)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(100, 16)
        Me.lblTotal.TabIndex = 58
        Me.lblTotal.Text = "0"
        '
        'Label30
        '
        Me.Label30.AutoSize = False
        Me.Label30.Location = New System.Drawing.Point(8, 120)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(200, 16)
        Me.Label30.TabIndex = 59
        Me.Label30.Text = "Incluir 347"
        '
        'cmdAceptarConcepto
        '
        Me.cmdAceptarConcepto.Location = New System.Drawing.Point(300, 170)
        Me.cmdAceptarConcepto.Name = "cmdAceptarConcepto"
        Me.cmdAceptarConcepto.Size = New System.Drawing.Size(90, 30)
        Me.cmdAceptarConcepto.TabIndex = 60
        Me.cmdAceptarConcepto.Text = "Aceptar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(395, 170)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(90, 30)
        Me.cmdCancelar.TabIndex = 61
        Me.cmdCancelar.Text = "Cancelar"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Location = New System.Drawing.Point(490, 170)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(85, 30)
        Me.cmdRefresh.TabIndex = 62
        Me.cmdRefresh.Text = "Refrescar"
        Me.cmdRefresh.Visible = False
        '
        'lblFacturasLiquidacion
        '
        Me.lblFacturasLiquidacion.AutoSize = False
        Me.lblFacturasLiquidacion.Location = New System.Drawing.Point(6, 3)
        Me.lblFacturasLiquidacion.Name = "lblFacturasLiquidacion"
        Me.lblFacturasLiquidacion.Size = New System.Drawing.Size(300, 16)
        Me.lblFacturasLiquidacion.TabIndex = 63
        Me.lblFacturasLiquidacion.Text = "Liquidaciones"
        '
        'lblTablaLiquidacion
        '
        Me.lblTablaLiquidacion.AutoSize = False
        Me.lblTablaLiquidacion.Location = New System.Drawing.Point(320, 3)
        Me.lblTablaLiquidacion.Name = "lblTablaLiquidacion"
        Me.lblTablaLiquidacion.Size = New System.Drawing.Size(200, 16)
        Me.lblTablaLiquidacion.TabIndex = 64
        Me.lblTablaLiquidacion.Text = "-"
        '
        'lblNumFactLiquidacion
        '
        Me.lblNumFactLiquidacion.AutoSize = False
        Me.lblNumFactLiquidacion.Location = New System.Drawing.Point(530, 3)
        Me.lblNumFactLiquidacion.Name = "lblNumFactLiquidacion"
        Me.lblNumFactLiquidacion.Size = New System.Drawing.Size(120, 16)
        Me.lblNumFactLiquidacion.TabIndex = 65
        Me.lblNumFactLiquidacion.Text = "-"
        '
        'GridLiquidacion
        '
        Me.GridLiquidacion.AllowUserToAddRows = False
        Me.GridLiquidacion.AllowUserToDeleteRows = False
        Me.GridLiquidacion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridLiquidacion.Location = New System.Drawing.Point(6, 19)
        Me.GridLiquidacion.Name = "GridLiquidacion"
        Me.GridLiquidacion.Size = New System.Drawing.Size(959, 150)
        Me.GridLiquidacion.TabIndex = 66
        '
        'lblAvisos
        '
        Me.lblAvisos.AutoSize = False
        Me.lblAvisos.Location = New System.Drawing.Point(6, 175)
        Me.lblAvisos.Name = "lblAvisos"
        Me.lblAvisos.Size = New System.Drawing.Size(200, 16)
        Me.lblAvisos.TabIndex = 67
        Me.lblAvisos.Text = "Avisos"
        '
        'gridAvisos
        '
        Me.gridAvisos.AllowUserToAddRows = False
        Me.gridAvisos.AllowUserToDeleteRows = False
        Me.gridAvisos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAvisos.Location = New System.Drawing.Point(6, 191)
        Me.gridAvisos.Name = "gridAvisos"
        Me.gridAvisos.Size = New System.Drawing.Size(959, 130)
        Me.gridAvisos.TabIndex = 68
        '
        'gridFactVisadosPropietarios
        '
        Me.gridFactVisadosPropietarios.AllowUserToAddRows = False
        Me.gridFactVisadosPropietarios.AllowUserToDeleteRows = False
        Me.gridFactVisadosPropietarios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFactVisadosPropietarios.ReadOnly = True
        Me.gridFactVisadosPropietarios.Location = New System.Drawing.Point(6, 327)
        Me.gridFactVisadosPropietarios.Name = "gridFactVisadosPropietarios"
        Me.gridFactVisadosPropietarios.Size = New System.Drawing.Size(959, 130)
        Me.gridFactVisadosPropietarios.TabIndex = 69
        '
        'cmdImprimirFactura
        '
        Me.cmdImprimirFactura.Location = New System.Drawing.Point(970, 19)
        Me.cmdImprimirFactura.Name = "cmdImprimirFactura"
        Me.cmdImprimirFactura.Size = New System.Drawing.Size(100, 30)
        Me.cmdImprimirFactura.TabIndex = 70
        Me.cmdImprimirFactura.Text = "Imprimir"
        '
        'cmdGenerarFactura_carpetaGalvator
        '
        Me.cmdGenerarFactura_carpetaGalvator.Location = New System.Drawing.Point(970, 53)
        Me.cmdGenerarFactura_carpetaGalvator.Name = "cmdGenerarFactura_carpetaGalvator"
        Me.cmdGenerarFactura_carpetaGalvator.Size = New System.Drawing.Size(100, 30)
        Me.cmdGenerarFactura_carpetaGalvator.TabIndex = 71
        Me.cmdGenerarFactura_carpetaGalvator.Text = "Factura a carpeta"
        '
        'cmdCrearFacturasPropiedad
        '
        Me.cmdCrearFacturasPropiedad.Location = New System.Drawing.Point(970, 87)
        Me.cmdCrearFacturasPropiedad.Name = "cmdCrearFacturasPropiedad"
        Me.cmdCrearFacturasPropiedad.Size = New System.Drawing.Size(100, 30)
        Me.cmdCrearFacturasPropiedad.TabIndex = 72
        Me.cmdCrearFacturasPropiedad.Text = "Facturas Propiedad"
        '
        'cmdNuevaFacturaGastos
        '
        Me.cmdNuevaFacturaGastos.Location = New System.Drawing.Point(970, 121)
        Me.cmdNuevaFacturaGastos.Name = "cmdNuevaFacturaGastos"
        Me.cmdNuevaFacturaGastos.Size = New System.Drawing.Size(100, 30)
        Me.cmdNuevaFacturaGastos.TabIndex = 73
        Me.cmdNuevaFacturaGastos.Text = "Factura Gastos"
        '
        'cmdImprimirAviso
        '
        Me.cmdImprimirAviso.Location = New System.Drawing.Point(970, 191)
        Me.cmdImprimirAviso.Name = "cmdImprimirAviso"
        Me.cmdImprimirAviso.Size = New System.Drawing.Size(100, 30)
        Me.cmdImprimirAviso.TabIndex = 74
        Me.cmdImprimirAviso.Text = "Imprimir Aviso"
        '
        'cmdGenerarAviso_carpetaGalvator
        '
        Me.cmdGenerarAviso_carpetaGalvator.Location = New System.Drawing.Point(970, 225)
        Me.cmdGenerarAviso_carpetaGalvator.Name = "cmdGenerarAviso_carpetaGalvator"
        Me.cmdGenerarAviso_carpetaGalvator.Size = New System.Drawing.Size(100, 30)
        Me.cmdGenerarAviso_carpetaGalvator.TabIndex = 75
        Me.cmdGenerarAviso_carpetaGalvator.Text = "Aviso a carpeta"
        '
        'Borrar
        '
        Me.Borrar.Location = New System.Drawing.Point(970, 259)
        Me.Borrar.Name = "Borrar"
        Me.Borrar.Size = New System.Drawing.Size(100, 30)
        Me.Borrar.TabIndex = 76
        Me.Borrar.Text = "Borrar"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(970, 293)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(100, 30)
        Me.Button6.TabIndex = 77
        Me.Button6.Text = "Facturar Aviso"
        '
        'cmdAvisoPropiedad
        '
        Me.cmdAvisoPropiedad.Location = New System.Drawing.Point(970, 327)
        Me.cmdAvisoPropiedad.Name = "cmdAvisoPropiedad"
        Me.cmdAvisoPropiedad.Size = New System.Drawing.Size(100, 30)
        Me.cmdAvisoPropiedad.TabIndex = 78
        Me.cmdAvisoPropiedad.Text = "Aviso Propiedad"
        '
        'cmdReclamaciones
        '
        Me.cmdReclamaciones.Location = New System.Drawing.Point(970, 361)
        Me.cmdReclamaciones.Name = "cmdReclamaciones"
        Me.cmdReclamaciones.Size = New System.Drawing.Size(100, 30)
        Me.cmdReclamaciones.TabIndex = 79
        Me.cmdReclamaciones.Text = "Ver Avisos  a PROPIEDAD"
        '
        'cmdCrearProformaPropietarios
        '
        Me.cmdCrearProformaPropietarios.Location = New System.Drawing.Point(970, 395)
        Me.cmdCrearProformaPropietarios.Name = "cmdCrearProformaPropietarios"
        Me.cmdCrearProformaPropietarios.Size = New System.Drawing.Size(100, 30)
        Me.cmdCrearProformaPropietarios.TabIndex = 80
        Me.cmdCrearProformaPropietarios.Text = "Proforma Propietarios"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(6, 462)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(100, 28)
        Me.Button7.TabIndex = 81
        Me.Button7.Text = "Button7"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(111, 462)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(100, 28)
        Me.Button8.TabIndex = 82
        Me.Button8.Text = "Button8"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(216, 462)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(100, 28)
        Me.Button9.TabIndex = 83
        Me.Button9.Text = "Button9"
        '
        'Label16
        '
        Me.Label16.AutoSize = False
        Me.Label16.Location = New System.Drawing.Point(8, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(300, 18)
        Me.Label16.TabIndex = 84
        Me.Label16.Text = "Factura a la Propiedad"
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(480, 8)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox7.TabIndex = 85
        '
        'Label17
        '
        Me.Label17.AutoSize = False
        Me.Label17.Location = New System.Drawing.Point(8, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 16)
        Me.Label17.TabIndex = 86
        Me.Label17.Text = "Colegiado"
        '
        'NFpro_Colegiado
        '
        Me.NFpro_Colegiado.AutoSize = False
        Me.NFpro_Colegiado.Location = New System.Drawing.Point(90, 35)
        Me.NFpro_Colegiado.Name = "NFpro_Colegiado"
        Me.NFpro_Colegiado.Size = New System.Drawing.Size(300, 16)
        Me.NFpro_Colegiado.TabIndex = 87
        Me.NFpro_Colegiado.Text = "-"
        '
        'NFpro_ccolegiado
        '
        Me.NFpro_ccolegiado.AutoSize = False
        Me.NFpro_ccolegiado.Location = New System.Drawing.Point(400, 35)
        Me.NFpro_ccolegiado.Name = "NFpro_ccolegiado"
        Me.NFpro_ccolegiado.Size = New System.Drawing.Size(70, 16)
        Me.NFpro_ccolegiado.TabIndex = 88
        Me.NFpro_ccolegiado.Text = "0"
        Me.NFpro_ccolegiado.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = False
        Me.Label18.Location = New System.Drawing.Point(8, 60)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 16)
        Me.Label18.TabIndex = 89
        Me.Label18.Text = "Propiedad"
        '
        'lblPropiedadNombre
        '
        Me.lblPropiedadNombre.AutoSize = False
        Me.lblPropiedadNombre.Location = New System.Drawing.Point(90, 60)
        Me.lblPropiedadNombre.Name = "lblPropiedadNombre"
        Me.lblPropiedadNombre.Size = New System.Drawing.Size(300, 16)
        Me.lblPropiedadNombre.TabIndex = 90
        Me.lblPropiedadNombre.Text = "-"
        '
        'codPropiedad
        '
        Me.codPropiedad.AutoSize = False
        Me.codPropiedad.Location = New System.Drawing.Point(400, 60)
        Me.codPropiedad.Name = "codPropiedad"
        Me.codPropiedad.Size = New System.Drawing.Size(70, 16)
        Me.codPropiedad.TabIndex = 91
        Me.codPropiedad.Text = "0"
        Me.codPropiedad.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = False
        Me.Label29.Location = New System.Drawing.Point(8, 85)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 16)
        Me.Label29.TabIndex = 92
        Me.Label29.Text = "% Propiedad"
        '
        'txtPorcentajePropiedad
        '
        Me.txtPorcentajePropiedad.AutoSize = False
        Me.txtPorcentajePropiedad.Location = New System.Drawing.Point(90, 85)
        Me.txtPorcentajePropiedad.Name = "txtPorcentajePropiedad"
        Me.txtPorcentajePropiedad.Size = New System.Drawing.Size(80, 16)
        Me.txtPorcentajePropiedad.TabIndex = 93
        Me.txtPorcentajePropiedad.Text = "0"
        '
        'lblTotalPropiedad
        '
        Me.lblTotalPropiedad.AutoSize = False
        Me.lblTotalPropiedad.Location = New System.Drawing.Point(180, 85)
        Me.lblTotalPropiedad.Name = "lblTotalPropiedad"
        Me.lblTotalPropiedad.Size = New System.Drawing.Size(200, 16)
        Me.lblTotalPropiedad.TabIndex = 94
        Me.lblTotalPropiedad.Text = "TOTAL:"
        '
        'Label20
        '
        Me.Label20.AutoSize = False
        Me.Label20.Location = New System.Drawing.Point(8, 110)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 16)
        Me.Label20.TabIndex = 95
        Me.Label20.Text = "Fecha"
        '
        'NFpro_fecha
        '
        Me.NFpro_fecha.Location = New System.Drawing.Point(90, 107)
        Me.NFpro_fecha.Name = "NFpro_fecha"
        Me.NFpro_fecha.Size = New System.Drawing.Size(90, 20)
        Me.NFpro_fecha.TabIndex = 96
        '
        'Label21
        '
        Me.Label21.AutoSize = False
        Me.Label21.Location = New System.Drawing.Point(8, 135)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 16)
        Me.Label21.TabIndex = 97
        Me.Label21.Text = "Concepto"
        '
        'NFpro_Concepto
        '
        Me.NFpro_Concepto.Location = New System.Drawing.Point(90, 132)
        Me.NFpro_Concepto.Name = "NFpro_Concepto"
        Me.NFpro_Concepto.Size = New System.Drawing.Size(420, 20)
        Me.NFpro_Concepto.TabIndex = 98
        '
        'Label22
        '
        Me.Label22.AutoSize = False
        Me.Label22.Location = New System.Drawing.Point(8, 160)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 16)
        Me.Label22.TabIndex = 99
        Me.Label22.Text = "Honorarios"
        '
        'NFpro_honorarios
        '
        Me.NFpro_honorarios.Location = New System.Drawing.Point(90, 157)
        Me.NFpro_honorarios.Name = "NFpro_honorarios"
        Me.NFpro_honorarios.Size = New System.Drawing.Size(90, 20)
        Me.NFpro_honorarios.TabIndex = 100
        '
        'Label24
        '
        Me.Label24.AutoSize = False
        Me.Label24.Location = New System.Drawing.Point(190, 160)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 16)
        Me.Label24.TabIndex = 101
        Me.Label24.Text = "IVA"
        '
        'cmbivapropietarios
        '
        Me.cmbivapropietarios.Items.AddRange(New Object() {"0", "16", "18", "21"})
        Me.cmbivapropietarios.Location = New System.Drawing.Point(230, 157)
        Me.cmbivapropietarios.Name = "cmbivapropietarios"
        Me.cmbivapropietarios.Size = New System.Drawing.Size(60, 21)
        Me.cmbivapropietarios.TabIndex = 102
        '
        'Label25
        '
        Me.Label25.AutoSize = False
        Me.Label25.Location = New System.Drawing.Point(300, 160)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(40, 16)
        Me.Label25.TabIndex = 103
        Me.Label25.Text = "IRPF"
        '
        'NFpro_cmbirpf
        '
        Me.NFpro_cmbirpf.Items.AddRange(New Object() {"0", "4", "7", "8", "10", "15", "16", "18", "19", "21"})
        Me.NFpro_cmbirpf.Location = New System.Drawing.Point(340, 157)
        Me.NFpro_cmbirpf.Name = "NFpro_cmbirpf"
        Me.NFpro_cmbirpf.Size = New System.Drawing.Size(60, 21)
        Me.NFpro_cmbirpf.TabIndex = 104
        '
        'Label27
        '
        Me.Label27.AutoSize = False
        Me.Label27.Location = New System.Drawing.Point(8, 190)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(200, 16)
        Me.Label27.TabIndex = 105
        Me.Label27.Text = "Conceptos"
        '
        'GRIDPROPIEDAD
        '
        Me.GRIDPROPIEDAD.AllowUserToAddRows = False
        Me.GRIDPROPIEDAD.AllowUserToDeleteRows = False
        Me.GRIDPROPIEDAD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GRIDPROPIEDAD.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Concepto, Me.Importe})
        Me.GRIDPROPIEDAD.Location = New System.Drawing.Point(8, 208)
        Me.GRIDPROPIEDAD.Name = "GRIDPROPIEDAD"
        Me.GRIDPROPIEDAD.Size = New System.Drawing.Size(515, 250)
        Me.GRIDPROPIEDAD.TabIndex = 106
        '
        'lblmensajes2
        '
        Me.lblmensajes2.AutoSize = False
        Me.lblmensajes2.Location = New System.Drawing.Point(8, 465)
        Me.lblmensajes2.Name = "lblmensajes2"
        Me.lblmensajes2.Size = New System.Drawing.Size(515, 16)
        Me.lblmensajes2.TabIndex = 107
        Me.lblmensajes2.Text = ""
        '
        'CrearFacturasPropiedad2
        '
        Me.CrearFacturasPropiedad2.Location = New System.Drawing.Point(300, 495)
        Me.CrearFacturasPropiedad2.Name = "CrearFacturasPropiedad2"
        Me.CrearFacturasPropiedad2.Size = New System.Drawing.Size(110, 35)
        Me.CrearFacturasPropiedad2.TabIndex = 108
        Me.CrearFacturasPropiedad2.Text = "Crear Facturas"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(415, 495)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(110, 35)
        Me.Button5.TabIndex = 109
        Me.Button5.Text = "Cancelar"
        '
        'FacturasToolStripMenuItem
        '
        Me.FacturasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerMinutasCSDToolStripMenuItem})
        Me.FacturasToolStripMenuItem.Name = "FacturasToolStripMenuItem"
        Me.FacturasToolStripMenuItem.Text = "Facturas"
        '
        'VerMinutasCSDToolStripMenuItem
        '
        Me.VerMinutasCSDToolStripMenuItem.Name = "VerMinutasCSDToolStripMenuItem"
        Me.VerMinutasCSDToolStripMenuItem.Text = "Ver Minutas CSD"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        '
        'Concepto
        '
        Me.Concepto.HeaderText = "Concepto"
        Me.Concepto.Name = "Concepto"
        Me.Concepto.Width = 380
        '
        'Importe
        '
        Me.Importe.HeaderText = "Importe"
        Me.Importe.Name = "Importe"
        Me.Importe.Width = 100
        '
        'C_LIQUIDACIONES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1164, 700)
        Me.Controls.Add(Me.PanelFactVisadosPropietarios)
        Me.Controls.Add(Me.panelFacturas)
        Me.Controls.Add(Me.PanelAvisoFactura)
        Me.Controls.Add(Me.cmdNuevoAvisoFactura)
        Me.Controls.Add(Me.GridColegiados)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblExpediente)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "C_LIQUIDACIONES"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LIQUIDACIONES"
        CType(Me.GridColegiados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridClientes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.datagrid_busqueda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLiquidacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridAvisos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFactVisadosPropietarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRIDPROPIEDAD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanelAvisoFactura.ResumeLayout(False)
        Me.PanelAvisoFactura.PerformLayout()
        Me.pnlConcepto.ResumeLayout(False)
        Me.pnlConcepto.PerformLayout()
        Me.panelFacturas.ResumeLayout(False)
        Me.panelFacturas.PerformLayout()
        Me.PanelFactVisadosPropietarios.ResumeLayout(False)
        Me.PanelFactVisadosPropietarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents GridColegiados As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblColegiado As System.Windows.Forms.Label
    Friend WithEvents PanelAvisoFactura As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblExpediente As System.Windows.Forms.Label
    Friend WithEvents pnlConcepto As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblcodconcepto As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarConcepto As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblCuentaContable As System.Windows.Forms.Label
    Friend WithEvents cmbIVA As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbConcepto As System.Windows.Forms.ComboBox
    Friend WithEvents txtImporte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdMasConceptos As System.Windows.Forms.Button
    Public WithEvents datagrid_busqueda As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbFormaPago As System.Windows.Forms.ComboBox
    Friend WithEvents lblTotalFactura As System.Windows.Forms.Label
    Friend WithEvents cmbIRPF As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblNumeroFactura As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdNuevoAvisoFactura As System.Windows.Forms.Button
    Friend WithEvents lblMensajes As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdGuardarFactura As System.Windows.Forms.Button
    Friend WithEvents ccolegiadoTEMP As System.Windows.Forms.Label
    Friend WithEvents txtFechaFactura As System.Windows.Forms.TextBox
    Friend WithEvents chkPagado As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents gridAvisos As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents GridLiquidacion As System.Windows.Forms.DataGridView
    Friend WithEvents lblAvisos As System.Windows.Forms.Label
    Friend WithEvents lblFacturasLiquidacion As System.Windows.Forms.Label
    Friend WithEvents panelFacturas As System.Windows.Forms.Panel
    Friend WithEvents cmdImprimirFactura As System.Windows.Forms.Button
    Friend WithEvents txtPorcentaje As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdGenerarFactura_carpetaGalvator As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdGenerarAviso_carpetaGalvator As System.Windows.Forms.Button
    Public WithEvents gridClientes As System.Windows.Forms.DataGridView
    Friend WithEvents txtClientePorcentaje As System.Windows.Forms.TextBox
    Friend WithEvents txtHonorarios As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdAvisoPropiedad As System.Windows.Forms.Button
End Class

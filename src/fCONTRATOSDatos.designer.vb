Partial Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCONTRATOS))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DESVisarExpedienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DesvisarUnContratoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivarVisarDeNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarFechaEntradaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarFechaVisadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarNºContratoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarCódigoDeObraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarCódigoDeVisadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatosContratoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HojaDeEncargoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OficioAyuntamientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OficioAyuntamientoPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OficioAyuntamientoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComunicaciónAyuntamientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EscritoDeComunicaciónAyuntamientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HabilitaciónSolicitudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HabilitacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SustituaciónDelColegiadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LegalizaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OficioNormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OficioEjecuciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LegalizaciónToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LegalizaciónYAdecuaciónTécnicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LibroDeÓrdenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibroDeÓrdenesPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LibroDeIncidenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DesignaciónAyuntamientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignaciónAyuntamientoPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignaciónCoordinadorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignaciónCoordinadorPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcreditaciónCFOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcreditaciónCFOPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CertificadoIntercolegialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SolicitudHabilitaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EscritoInicioDeObrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResoluciónOtorgamientoVisadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResoluciónDenegatoriaVisadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenunciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParalizaciónDeObrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReanudaciónDeObrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.CDCarátulaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtiquetasVisadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncidenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemoPANELDEMUSAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemoNuevaRenunciaDeContratoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MUSAATFechaRenunciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroEntradasCOAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroSalidasCOAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegistroEntradasAGENCIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroSalidasAGENCIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblImportacion = New System.Windows.Forms.Label()
        Me.lblmensajes = New System.Windows.Forms.Label()
        Me.lblexistenINCIDENCIAS = New System.Windows.Forms.Label()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.cmdActualizar = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.cmdIncidencias = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ccodigoCSV = New System.Windows.Forms.Label()
        Me.FechaAnulado = New System.Windows.Forms.Label()
        Me.cncontratoexportacion = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtcodObra = New System.Windows.Forms.Label()
        Me.txtTI = New System.Windows.Forms.Label()
        Me.FechaFin = New System.Windows.Forms.Label()
        Me.txtTO = New System.Windows.Forms.Label()
        Me.FechaCertificado = New System.Windows.Forms.Label()
        Me.FechaVisado = New System.Windows.Forms.Label()
        Me.CodVisado = New System.Windows.Forms.Label()
        Me.FechaContrato = New System.Windows.Forms.Label()
        Me.CodExpediente = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbcEstadoDigital = New System.Windows.Forms.ComboBox()
        Me.GridColegiados = New System.Windows.Forms.DataGridView()
        Me.cmdQuitarPropiedad = New System.Windows.Forms.Button()
        Me.cmdAnadirPropietario = New System.Windows.Forms.Button()
        Me.cmdDorteno = New System.Windows.Forms.Button()
        Me.cmdSociedad = New System.Windows.Forms.Button()
        Me.cmdQuitarColegiado = New System.Windows.Forms.Button()
        Me.cmdAnadirColegiado = New System.Windows.Forms.Button()
        Me.cmdTarifa = New System.Windows.Forms.Button()
        Me.cmdEstadistica = New System.Windows.Forms.Button()
        Me.cmdFirmaDigital = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.RefAutor = New System.Windows.Forms.ComboBox()
        Me.AutorArquitecto = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.GridPropietarios = New System.Windows.Forms.DataGridView()
        Me.Representante = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Representante_CIF = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblRef_Catastral = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblRef_Catastral_texto = New System.Windows.Forms.Label()
        Me.cmdEmplazamiento = New System.Windows.Forms.Button()
        Me.CnewPuerta = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CnewEscalera = New System.Windows.Forms.TextBox()
        Me.CnewPortal = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CnewPiso = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.CnewNumero = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.CnewDireccion = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CnewVia = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.codigoFomento = New System.Windows.Forms.Label()
        Me.CodPos = New System.Windows.Forms.ComboBox()
        Me.Municipio = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Provincia = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtTarifa4 = New System.Windows.Forms.Label()
        Me.txtTarifa3 = New System.Windows.Forms.Label()
        Me.txtTarifa2 = New System.Windows.Forms.Label()
        Me.txtTarifa1 = New System.Windows.Forms.Label()
        Me.LblTotal = New System.Windows.Forms.Label()
        Me.LblTarifa1 = New System.Windows.Forms.Label()
        Me.LblTarifa2 = New System.Windows.Forms.Label()
        Me.LblTarifa3 = New System.Windows.Forms.Label()
        Me.LblTarifa4 = New System.Windows.Forms.Label()
        Me.LblTarifa5 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cmdCalcular = New System.Windows.Forms.Button()
        Me.cchkUrgente = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.C_GestionCobro = New System.Windows.Forms.CheckBox()
        Me.HonorariosPropiedad = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Norma = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ClaseTrabajo = New System.Windows.Forms.TextBox()
        Me.Observaciones = New System.Windows.Forms.TextBox()
        Me.Visar = New System.Windows.Forms.CheckBox()
        Me.DirecEjec = New System.Windows.Forms.CheckBox()
        Me.CTE = New System.Windows.Forms.CheckBox()
        Me.Tipo = New System.Windows.Forms.CheckBox()
        Me.Cctp = New System.Windows.Forms.CheckBox()
        Me.cchkvo = New System.Windows.Forms.CheckBox()
        Me.cchkRedap = New System.Windows.Forms.CheckBox()
        Me.CDoctec = New System.Windows.Forms.CheckBox()
        Me.Documentacion = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdVisado = New System.Windows.Forms.Button()
        Me.cokdescarga = New System.Windows.Forms.CheckBox()
        Me.cmdExportar = New System.Windows.Forms.Button()
        Me.dtgrid_estados = New System.Windows.Forms.DataGridView()
        Me.lblVisado = New System.Windows.Forms.Label()
        Me.SUPERFICIE = New System.Windows.Forms.Label()
        Me.VOLUMEN = New System.Windows.Forms.Label()
        Me.PRESUPUESTO = New System.Windows.Forms.Label()
        Me.CmdFinObra = New System.Windows.Forms.Button()
        Me.Intercolegial = New System.Windows.Forms.CheckBox()
        Me.cmdObservaciones = New System.Windows.Forms.Button()
        Me.cmdLiquidaciones = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.PEMseguridad = New System.Windows.Forms.Label()
        Me.lblTarifas1 = New System.Windows.Forms.Label()
        Me.lblTarifas2 = New System.Windows.Forms.Label()
        Me.cmdEliminarCliente = New System.Windows.Forms.Button()
        Me.cmdAgregarCliente = New System.Windows.Forms.Button()
        Me.gridClientes = New System.Windows.Forms.DataGridView()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.CGMUSAAT = New System.Windows.Forms.CheckBox()
        Me.cmbAyuntamiento = New System.Windows.Forms.ComboBox()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.btnObraAnteriorver = New System.Windows.Forms.Button()
        Me.lblObraAnterior = New System.Windows.Forms.Label()
        Me.txtObraAnterior = New System.Windows.Forms.TextBox()
        Me.PanelObraAnterior = New System.Windows.Forms.Panel()
        Me.btnObraAnteriorAbrir = New System.Windows.Forms.Button()
        Me.CVCTP = New System.Windows.Forms.CheckBox()
        Me.CIT = New System.Windows.Forms.CheckBox()
        Me.txtTexto1 = New System.Windows.Forms.TextBox()
        Me.txtFecha1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.chkLIE = New System.Windows.Forms.CheckBox()
        Me.chkLOE = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GridColegiados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridPropietarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtgrid_estados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.gridClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelObraAnterior.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(61, 4)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.IncidenciasToolStripMenuItem, Me.OtrosToolStripMenuItem, Me.RegistroToolStripMenuItem, Me.AlmacenToolStripMenuItem, Me.AyudaToolStripMenuItem, Me.SalirToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 27)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuardarToolStripMenuItem, Me.DuplicarToolStripMenuItem1, Me.ToolStripMenuItem3, Me.DESVisarExpedienteToolStripMenuItem, Me.ToolStripMenuItem4, Me.DesvisarUnContratoToolStripMenuItem, Me.ActivarVisarDeNuevoToolStripMenuItem, Me.CambiarFechaEntradaToolStripMenuItem, Me.CambiarFechaVisadoToolStripMenuItem, Me.CambiarNºContratoToolStripMenuItem, Me.CambiarCódigoDeObraToolStripMenuItem, Me.CambiarCódigoDeVisadoToolStripMenuItem, Me.ToolStripMenuItem7, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Padding = New System.Windows.Forms.Padding(6, 2, 0, 2)
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(58, 23)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.GuardarToolStripMenuItem.Text = "&Guardar"
        '
        'DuplicarToolStripMenuItem1
        '
        Me.DuplicarToolStripMenuItem1.Name = "DuplicarToolStripMenuItem1"
        Me.DuplicarToolStripMenuItem1.Size = New System.Drawing.Size(226, 22)
        Me.DuplicarToolStripMenuItem1.Text = "Duplicar"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(223, 6)
        '
        'DESVisarExpedienteToolStripMenuItem
        '
        Me.DESVisarExpedienteToolStripMenuItem.Name = "DESVisarExpedienteToolStripMenuItem"
        Me.DESVisarExpedienteToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DESVisarExpedienteToolStripMenuItem.Text = "Eliminar el Expediente Actual"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(223, 6)
        '
        'DesvisarUnContratoToolStripMenuItem
        '
        Me.DesvisarUnContratoToolStripMenuItem.Name = "DesvisarUnContratoToolStripMenuItem"
        Me.DesvisarUnContratoToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DesvisarUnContratoToolStripMenuItem.Text = "Desvisar un Contrato"
        '
        'ActivarVisarDeNuevoToolStripMenuItem
        '
        Me.ActivarVisarDeNuevoToolStripMenuItem.Name = "ActivarVisarDeNuevoToolStripMenuItem"
        Me.ActivarVisarDeNuevoToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ActivarVisarDeNuevoToolStripMenuItem.Text = "Activar Visar de nuevo"
        '
        'CambiarFechaEntradaToolStripMenuItem
        '
        Me.CambiarFechaEntradaToolStripMenuItem.Name = "CambiarFechaEntradaToolStripMenuItem"
        Me.CambiarFechaEntradaToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.CambiarFechaEntradaToolStripMenuItem.Text = "Cambiar Fecha Entrada"
        '
        'CambiarFechaVisadoToolStripMenuItem
        '
        Me.CambiarFechaVisadoToolStripMenuItem.Name = "CambiarFechaVisadoToolStripMenuItem"
        Me.CambiarFechaVisadoToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.CambiarFechaVisadoToolStripMenuItem.Text = "Cambiar Fecha Visado"
        '
        'CambiarNºContratoToolStripMenuItem
        '
        Me.CambiarNºContratoToolStripMenuItem.Name = "CambiarNºContratoToolStripMenuItem"
        Me.CambiarNºContratoToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.CambiarNºContratoToolStripMenuItem.Text = "Cambiar Nº Contrato"
        '
        'CambiarCódigoDeObraToolStripMenuItem
        '
        Me.CambiarCódigoDeObraToolStripMenuItem.Name = "CambiarCódigoDeObraToolStripMenuItem"
        Me.CambiarCódigoDeObraToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.CambiarCódigoDeObraToolStripMenuItem.Text = "Cambiar Nº Obra"
        '
        'CambiarCódigoDeVisadoToolStripMenuItem
        '
        Me.CambiarCódigoDeVisadoToolStripMenuItem.Name = "CambiarCódigoDeVisadoToolStripMenuItem"
        Me.CambiarCódigoDeVisadoToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.CambiarCódigoDeVisadoToolStripMenuItem.Text = "Cambiar Nº Visado"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(223, 6)
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatosContratoToolStripMenuItem, Me.HojaDeEncargoToolStripMenuItem, Me.OficioAyuntamientoToolStripMenuItem, Me.OficioAyuntamientoPDFToolStripMenuItem, Me.OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem, Me.OficioAyuntamientoToolStripMenuItem1, Me.ComunicaciónAyuntamientoToolStripMenuItem, Me.EscritoDeComunicaciónAyuntamientoToolStripMenuItem, Me.HabilitaciónSolicitudToolStripMenuItem, Me.HabilitacionToolStripMenuItem, Me.SustituaciónDelColegiadoToolStripMenuItem, Me.LegalizaciónToolStripMenuItem, Me.ToolStripMenuItem1, Me.LibroDeÓrdenesToolStripMenuItem, Me.LibroDeÓrdenesPDFToolStripMenuItem, Me.ToolStripMenuItem2, Me.LibroDeIncidenciasToolStripMenuItem, Me.ToolStripMenuItem6, Me.DesignaciónAyuntamientoToolStripMenuItem, Me.DesignaciónAyuntamientoPDFToolStripMenuItem, Me.DesignaciónCoordinadorToolStripMenuItem, Me.DesignaciónCoordinadorPDFToolStripMenuItem, Me.AcreditaciónCFOToolStripMenuItem, Me.AcreditaciónCFOPDFToolStripMenuItem, Me.CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem, Me.ToolStripMenuItem5, Me.CertificadoIntercolegialToolStripMenuItem, Me.SolicitudHabilitaciónToolStripMenuItem, Me.EscritoInicioDeObrasToolStripMenuItem, Me.ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1, Me.ResoluciónOtorgamientoVisadoToolStripMenuItem, Me.ResoluciónDenegatoriaVisadoToolStripMenuItem, Me.RenunciasToolStripMenuItem, Me.ParalizaciónDeObrasToolStripMenuItem, Me.ReanudaciónDeObrasToolStripMenuItem, Me.ToolStripMenuItem9, Me.CDCarátulaToolStripMenuItem, Me.CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem, Me.EtiquetasVisadoToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(65, 23)
        Me.ImprimirToolStripMenuItem.Text = "&Imprimir"
        '
        'DatosContratoToolStripMenuItem
        '
        Me.DatosContratoToolStripMenuItem.Name = "DatosContratoToolStripMenuItem"
        Me.DatosContratoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.DatosContratoToolStripMenuItem.Text = "Datos del Contrato"
        '
        'HojaDeEncargoToolStripMenuItem
        '
        Me.HojaDeEncargoToolStripMenuItem.Name = "HojaDeEncargoToolStripMenuItem"
        Me.HojaDeEncargoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.HojaDeEncargoToolStripMenuItem.Text = "&Hoja de Encargo"
        '
        'OficioAyuntamientoToolStripMenuItem
        '
        Me.OficioAyuntamientoToolStripMenuItem.Name = "OficioAyuntamientoToolStripMenuItem"
        Me.OficioAyuntamientoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.OficioAyuntamientoToolStripMenuItem.Text = "Oficio Ayuntamiento"
        '
        'OficioAyuntamientoPDFToolStripMenuItem
        '
        Me.OficioAyuntamientoPDFToolStripMenuItem.Name = "OficioAyuntamientoPDFToolStripMenuItem"
        Me.OficioAyuntamientoPDFToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.OficioAyuntamientoPDFToolStripMenuItem.Text = "Oficio Ayuntamiento PDF"
        '
        'OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem
        '
        Me.OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem.Name = "OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem"
        Me.OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem.Text = "Oficio Ayuntamiento - Dirección Ejecución"
        '
        'OficioAyuntamientoToolStripMenuItem1
        '
        Me.OficioAyuntamientoToolStripMenuItem1.Name = "OficioAyuntamientoToolStripMenuItem1"
        Me.OficioAyuntamientoToolStripMenuItem1.Size = New System.Drawing.Size(361, 22)
        Me.OficioAyuntamientoToolStripMenuItem1.Text = "Oficio Ayuntamiento - Dirección Obra"
        '
        'ComunicaciónAyuntamientoToolStripMenuItem
        '
        Me.ComunicaciónAyuntamientoToolStripMenuItem.Name = "ComunicaciónAyuntamientoToolStripMenuItem"
        Me.ComunicaciónAyuntamientoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.ComunicaciónAyuntamientoToolStripMenuItem.Text = "Comunicación Ayuntamiento"
        '
        'EscritoDeComunicaciónAyuntamientoToolStripMenuItem
        '
        Me.EscritoDeComunicaciónAyuntamientoToolStripMenuItem.Name = "EscritoDeComunicaciónAyuntamientoToolStripMenuItem"
        Me.EscritoDeComunicaciónAyuntamientoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.EscritoDeComunicaciónAyuntamientoToolStripMenuItem.Text = "Escrito de comunicación al Ayuntamiento"
        '
        'HabilitaciónSolicitudToolStripMenuItem
        '
        Me.HabilitaciónSolicitudToolStripMenuItem.Name = "HabilitaciónSolicitudToolStripMenuItem"
        Me.HabilitaciónSolicitudToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.HabilitaciónSolicitudToolStripMenuItem.Text = "Habilitación - Solicitud"
        '
        'HabilitacionToolStripMenuItem
        '
        Me.HabilitacionToolStripMenuItem.Name = "HabilitacionToolStripMenuItem"
        Me.HabilitacionToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.HabilitacionToolStripMenuItem.Text = "Habilitacion - Confirmación"
        '
        'SustituaciónDelColegiadoToolStripMenuItem
        '
        Me.SustituaciónDelColegiadoToolStripMenuItem.Name = "SustituaciónDelColegiadoToolStripMenuItem"
        Me.SustituaciónDelColegiadoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.SustituaciónDelColegiadoToolStripMenuItem.Text = "Sustitución del Colegiado"
        '
        'LegalizaciónToolStripMenuItem
        '
        Me.LegalizaciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OficioNormalToolStripMenuItem, Me.OficioEjecuciónToolStripMenuItem, Me.LegalizaciónToolStripMenuItem1, Me.LegalizaciónYAdecuaciónTécnicaToolStripMenuItem})
        Me.LegalizaciónToolStripMenuItem.Name = "LegalizaciónToolStripMenuItem"
        Me.LegalizaciónToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.LegalizaciónToolStripMenuItem.Text = "Oficios"
        '
        'OficioNormalToolStripMenuItem
        '
        Me.OficioNormalToolStripMenuItem.Name = "OficioNormalToolStripMenuItem"
        Me.OficioNormalToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.OficioNormalToolStripMenuItem.Text = "Oficio - D.O. con Arquitecto"
        '
        'OficioEjecuciónToolStripMenuItem
        '
        Me.OficioEjecuciónToolStripMenuItem.Name = "OficioEjecuciónToolStripMenuItem"
        Me.OficioEjecuciónToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.OficioEjecuciónToolStripMenuItem.Text = "Oficio - Ejecución"
        '
        'LegalizaciónToolStripMenuItem1
        '
        Me.LegalizaciónToolStripMenuItem1.Name = "LegalizaciónToolStripMenuItem1"
        Me.LegalizaciónToolStripMenuItem1.Size = New System.Drawing.Size(253, 22)
        Me.LegalizaciónToolStripMenuItem1.Text = "Legalización "
        '
        'LegalizaciónYAdecuaciónTécnicaToolStripMenuItem
        '
        Me.LegalizaciónYAdecuaciónTécnicaToolStripMenuItem.Name = "LegalizaciónYAdecuaciónTécnicaToolStripMenuItem"
        Me.LegalizaciónYAdecuaciónTécnicaToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.LegalizaciónYAdecuaciónTécnicaToolStripMenuItem.Text = "Legalización y adecuación técnica"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(358, 6)
        '
        'LibroDeÓrdenesToolStripMenuItem
        '
        Me.LibroDeÓrdenesToolStripMenuItem.Name = "LibroDeÓrdenesToolStripMenuItem"
        Me.LibroDeÓrdenesToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.LibroDeÓrdenesToolStripMenuItem.Text = "Libro de Órdenes"
        '
        'LibroDeÓrdenesPDFToolStripMenuItem
        '
        Me.LibroDeÓrdenesPDFToolStripMenuItem.Name = "LibroDeÓrdenesPDFToolStripMenuItem"
        Me.LibroDeÓrdenesPDFToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.LibroDeÓrdenesPDFToolStripMenuItem.Text = "Libro de Órdenes PDF"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(358, 6)
        '
        'LibroDeIncidenciasToolStripMenuItem
        '
        Me.LibroDeIncidenciasToolStripMenuItem.Name = "LibroDeIncidenciasToolStripMenuItem"
        Me.LibroDeIncidenciasToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.LibroDeIncidenciasToolStripMenuItem.Text = "Libro de Incidencias"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(358, 6)
        '
        'DesignaciónAyuntamientoToolStripMenuItem
        '
        Me.DesignaciónAyuntamientoToolStripMenuItem.Name = "DesignaciónAyuntamientoToolStripMenuItem"
        Me.DesignaciónAyuntamientoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.DesignaciónAyuntamientoToolStripMenuItem.Text = "Designación Ayuntamiento"
        '
        'DesignaciónAyuntamientoPDFToolStripMenuItem
        '
        Me.DesignaciónAyuntamientoPDFToolStripMenuItem.Name = "DesignaciónAyuntamientoPDFToolStripMenuItem"
        Me.DesignaciónAyuntamientoPDFToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.DesignaciónAyuntamientoPDFToolStripMenuItem.Text = "Designación Ayuntamiento PDF"
        '
        'DesignaciónCoordinadorToolStripMenuItem
        '
        Me.DesignaciónCoordinadorToolStripMenuItem.Name = "DesignaciónCoordinadorToolStripMenuItem"
        Me.DesignaciónCoordinadorToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.DesignaciónCoordinadorToolStripMenuItem.Text = "Designación Coordinador"
        '
        'DesignaciónCoordinadorPDFToolStripMenuItem
        '
        Me.DesignaciónCoordinadorPDFToolStripMenuItem.Name = "DesignaciónCoordinadorPDFToolStripMenuItem"
        Me.DesignaciónCoordinadorPDFToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.DesignaciónCoordinadorPDFToolStripMenuItem.Text = "Designación Coordinador PDF"
        '
        'AcreditaciónCFOToolStripMenuItem
        '
        Me.AcreditaciónCFOToolStripMenuItem.Name = "AcreditaciónCFOToolStripMenuItem"
        Me.AcreditaciónCFOToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.AcreditaciónCFOToolStripMenuItem.Text = "Acreditación CFO"
        '
        'AcreditaciónCFOPDFToolStripMenuItem
        '
        Me.AcreditaciónCFOPDFToolStripMenuItem.Name = "AcreditaciónCFOPDFToolStripMenuItem"
        Me.AcreditaciónCFOPDFToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.AcreditaciónCFOPDFToolStripMenuItem.Text = "Acreditación CFO PDF"
        '
        'CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem
        '
        Me.CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem.Name = "CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem"
        Me.CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem.Text = "CAT-Certificado de Control de Trabajo Profesional"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(358, 6)
        '
        'CertificadoIntercolegialToolStripMenuItem
        '
        Me.CertificadoIntercolegialToolStripMenuItem.Name = "CertificadoIntercolegialToolStripMenuItem"
        Me.CertificadoIntercolegialToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.CertificadoIntercolegialToolStripMenuItem.Text = "Escrito Intercolegial"
        '
        'SolicitudHabilitaciónToolStripMenuItem
        '
        Me.SolicitudHabilitaciónToolStripMenuItem.Name = "SolicitudHabilitaciónToolStripMenuItem"
        Me.SolicitudHabilitaciónToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.SolicitudHabilitaciónToolStripMenuItem.Text = "Solicitud Habilitación"
        '
        'EscritoInicioDeObrasToolStripMenuItem
        '
        Me.EscritoInicioDeObrasToolStripMenuItem.Name = "EscritoInicioDeObrasToolStripMenuItem"
        Me.EscritoInicioDeObrasToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.EscritoInicioDeObrasToolStripMenuItem.Text = "Escrito Inicio de Obras"
        '
        'ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1
        '
        Me.ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1.Name = "ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1"
        Me.ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1.Size = New System.Drawing.Size(361, 22)
        Me.ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1.Text = "Comunicación Recepción Solicitud Visado"
        '
        'ResoluciónOtorgamientoVisadoToolStripMenuItem
        '
        Me.ResoluciónOtorgamientoVisadoToolStripMenuItem.Name = "ResoluciónOtorgamientoVisadoToolStripMenuItem"
        Me.ResoluciónOtorgamientoVisadoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.ResoluciónOtorgamientoVisadoToolStripMenuItem.Text = "Resolución Otorgamiento Visado"
        '
        'ResoluciónDenegatoriaVisadoToolStripMenuItem
        '
        Me.ResoluciónDenegatoriaVisadoToolStripMenuItem.Name = "ResoluciónDenegatoriaVisadoToolStripMenuItem"
        Me.ResoluciónDenegatoriaVisadoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.ResoluciónDenegatoriaVisadoToolStripMenuItem.Text = "Resolución Denegatoria Visado"
        '
        'RenunciasToolStripMenuItem
        '
        Me.RenunciasToolStripMenuItem.Name = "RenunciasToolStripMenuItem"
        Me.RenunciasToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.RenunciasToolStripMenuItem.Text = "Renuncias"
        '
        'ParalizaciónDeObrasToolStripMenuItem
        '
        Me.ParalizaciónDeObrasToolStripMenuItem.Name = "ParalizaciónDeObrasToolStripMenuItem"
        Me.ParalizaciónDeObrasToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.ParalizaciónDeObrasToolStripMenuItem.Text = "Paralización de Obras"
        '
        'ReanudaciónDeObrasToolStripMenuItem
        '
        Me.ReanudaciónDeObrasToolStripMenuItem.Name = "ReanudaciónDeObrasToolStripMenuItem"
        Me.ReanudaciónDeObrasToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.ReanudaciónDeObrasToolStripMenuItem.Text = "Reanudación de Obras"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(358, 6)
        '
        'CDCarátulaToolStripMenuItem
        '
        Me.CDCarátulaToolStripMenuItem.Name = "CDCarátulaToolStripMenuItem"
        Me.CDCarátulaToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.CDCarátulaToolStripMenuItem.Text = "CD Carátula"
        '
        'CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem
        '
        Me.CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem.Name = "CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem"
        Me.CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem.Text = "Certificado de Depósito de Documentación de Control"
        '
        'EtiquetasVisadoToolStripMenuItem
        '
        Me.EtiquetasVisadoToolStripMenuItem.Name = "EtiquetasVisadoToolStripMenuItem"
        Me.EtiquetasVisadoToolStripMenuItem.Size = New System.Drawing.Size(361, 22)
        Me.EtiquetasVisadoToolStripMenuItem.Text = "Etiquetas Visado"
        '
        'IncidenciasToolStripMenuItem
        '
        Me.IncidenciasToolStripMenuItem.Name = "IncidenciasToolStripMenuItem"
        Me.IncidenciasToolStripMenuItem.Size = New System.Drawing.Size(78, 23)
        Me.IncidenciasToolStripMenuItem.Text = "I&ncidencias"
        '
        'OtrosToolStripMenuItem
        '
        Me.OtrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DemoPANELDEMUSAATToolStripMenuItem, Me.DemoNuevaRenunciaDeContratoToolStripMenuItem, Me.MUSAATFechaRenunciaToolStripMenuItem})
        Me.OtrosToolStripMenuItem.Name = "OtrosToolStripMenuItem"
        Me.OtrosToolStripMenuItem.Size = New System.Drawing.Size(48, 23)
        Me.OtrosToolStripMenuItem.Text = "Otros"
        '
        'DemoPANELDEMUSAATToolStripMenuItem
        '
        Me.DemoPANELDEMUSAATToolStripMenuItem.Name = "DemoPANELDEMUSAATToolStripMenuItem"
        Me.DemoPANELDEMUSAATToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.DemoPANELDEMUSAATToolStripMenuItem.Text = "PANEL DE MUSAAT"
        '
        'DemoNuevaRenunciaDeContratoToolStripMenuItem
        '
        Me.DemoNuevaRenunciaDeContratoToolStripMenuItem.Name = "DemoNuevaRenunciaDeContratoToolStripMenuItem"
        Me.DemoNuevaRenunciaDeContratoToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.DemoNuevaRenunciaDeContratoToolStripMenuItem.Text = "RENUNCIA DE CONTRATOS"
        '
        'MUSAATFechaRenunciaToolStripMenuItem
        '
        Me.MUSAATFechaRenunciaToolStripMenuItem.Name = "MUSAATFechaRenunciaToolStripMenuItem"
        Me.MUSAATFechaRenunciaToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.MUSAATFechaRenunciaToolStripMenuItem.Text = "borrado MUSAAT / Fecha Renuncia"
        '
        'RegistroToolStripMenuItem
        '
        Me.RegistroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RegistroEntradasCOAATToolStripMenuItem, Me.RegistroSalidasCOAATToolStripMenuItem, Me.ToolStripMenuItem8, Me.RegistroEntradasAGENCIAToolStripMenuItem, Me.RegistroSalidasAGENCIAToolStripMenuItem})
        Me.RegistroToolStripMenuItem.Name = "RegistroToolStripMenuItem"
        Me.RegistroToolStripMenuItem.Size = New System.Drawing.Size(62, 23)
        Me.RegistroToolStripMenuItem.Text = "Registro"
        '
        'RegistroEntradasCOAATToolStripMenuItem
        '
        Me.RegistroEntradasCOAATToolStripMenuItem.Name = "RegistroEntradasCOAATToolStripMenuItem"
        Me.RegistroEntradasCOAATToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RegistroEntradasCOAATToolStripMenuItem.Text = "Registro Entradas COAAT"
        '
        'RegistroSalidasCOAATToolStripMenuItem
        '
        Me.RegistroSalidasCOAATToolStripMenuItem.Name = "RegistroSalidasCOAATToolStripMenuItem"
        Me.RegistroSalidasCOAATToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RegistroSalidasCOAATToolStripMenuItem.Text = "Registro Salidas COAAT"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(215, 6)
        '
        'RegistroEntradasAGENCIAToolStripMenuItem
        '
        Me.RegistroEntradasAGENCIAToolStripMenuItem.Name = "RegistroEntradasAGENCIAToolStripMenuItem"
        Me.RegistroEntradasAGENCIAToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RegistroEntradasAGENCIAToolStripMenuItem.Text = "Registro Entradas AGENCIA"
        '
        'RegistroSalidasAGENCIAToolStripMenuItem
        '
        Me.RegistroSalidasAGENCIAToolStripMenuItem.Name = "RegistroSalidasAGENCIAToolStripMenuItem"
        Me.RegistroSalidasAGENCIAToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RegistroSalidasAGENCIAToolStripMenuItem.Text = "Registro Salidas AGENCIA"
        '
        'AlmacenToolStripMenuItem
        '
        Me.AlmacenToolStripMenuItem.Name = "AlmacenToolStripMenuItem"
        Me.AlmacenToolStripMenuItem.Size = New System.Drawing.Size(66, 23)
        Me.AlmacenToolStripMenuItem.Text = "Almacen"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 23)
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        '
        'SalirToolStripMenuItem2
        '
        Me.SalirToolStripMenuItem2.Name = "SalirToolStripMenuItem2"
        Me.SalirToolStripMenuItem2.Size = New System.Drawing.Size(41, 23)
        Me.SalirToolStripMenuItem2.Text = "&Salir"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(5, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 15)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Nº Contrato                                           "
        '
        'lblImportacion
        '
        Me.lblImportacion.AutoSize = True
        Me.lblImportacion.BackColor = System.Drawing.Color.SteelBlue
        Me.lblImportacion.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportacion.ForeColor = System.Drawing.Color.White
        Me.lblImportacion.Location = New System.Drawing.Point(9, 31)
        Me.lblImportacion.Name = "lblImportacion"
        Me.lblImportacion.Size = New System.Drawing.Size(134, 16)
        Me.lblImportacion.TabIndex = 29
        Me.lblImportacion.Text = "CONTRATO DIGITAL"
        Me.lblImportacion.Visible = False
        '
        'lblmensajes
        '
        Me.lblmensajes.AutoSize = True
        Me.lblmensajes.BackColor = System.Drawing.Color.SteelBlue
        Me.lblmensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmensajes.ForeColor = System.Drawing.Color.White
        Me.lblmensajes.Location = New System.Drawing.Point(391, 31)
        Me.lblmensajes.Name = "lblmensajes"
        Me.lblmensajes.Size = New System.Drawing.Size(148, 16)
        Me.lblmensajes.TabIndex = 30
        Me.lblmensajes.Text = "CONTRATO ANULADO"
        Me.lblmensajes.Visible = False
        '
        'lblexistenINCIDENCIAS
        '
        Me.lblexistenINCIDENCIAS.BackColor = System.Drawing.Color.SteelBlue
        Me.lblexistenINCIDENCIAS.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblexistenINCIDENCIAS.ForeColor = System.Drawing.Color.White
        Me.lblexistenINCIDENCIAS.Location = New System.Drawing.Point(559, 31)
        Me.lblexistenINCIDENCIAS.Name = "lblexistenINCIDENCIAS"
        Me.lblexistenINCIDENCIAS.Size = New System.Drawing.Size(374, 16)
        Me.lblexistenINCIDENCIAS.TabIndex = 31
        Me.lblexistenINCIDENCIAS.Text = "REVISAR/ IMPRIMIR INCIDENCIAS"
        Me.lblexistenINCIDENCIAS.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblexistenINCIDENCIAS.Visible = False
        '
        'cmdGuardar
        '
        Me.cmdGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardar.Enabled = False
        Me.cmdGuardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdGuardar.FlatAppearance.BorderSize = 0
        Me.cmdGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGuardar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGuardar.ForeColor = System.Drawing.Color.White
        Me.cmdGuardar.Image = CType(resources.GetObject("cmdGuardar.Image"), System.Drawing.Image)
        Me.cmdGuardar.Location = New System.Drawing.Point(942, 304)
        Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdGuardar.Size = New System.Drawing.Size(101, 98)
        Me.cmdGuardar.TabIndex = 417
        Me.cmdGuardar.TabStop = False
        Me.cmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGuardar.UseVisualStyleBackColor = False
        '
        'cmdActualizar
        '
        Me.cmdActualizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdActualizar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdActualizar.FlatAppearance.BorderSize = 0
        Me.cmdActualizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdActualizar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualizar.ForeColor = System.Drawing.Color.White
        Me.cmdActualizar.Image = CType(resources.GetObject("cmdActualizar.Image"), System.Drawing.Image)
        Me.cmdActualizar.Location = New System.Drawing.Point(942, 405)
        Me.cmdActualizar.Name = "cmdActualizar"
        Me.cmdActualizar.Size = New System.Drawing.Size(101, 98)
        Me.cmdActualizar.TabIndex = 434
        Me.cmdActualizar.TabStop = False
        Me.cmdActualizar.Text = "Actualizar"
        Me.cmdActualizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdActualizar.UseVisualStyleBackColor = False
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button20.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button20.FlatAppearance.BorderSize = 0
        Me.Button20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button20.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.ForeColor = System.Drawing.Color.White
        Me.Button20.Image = CType(resources.GetObject("Button20.Image"), System.Drawing.Image)
        Me.Button20.Location = New System.Drawing.Point(942, 506)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(101, 98)
        Me.Button20.TabIndex = 435
        Me.Button20.TabStop = False
        Me.Button20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button20.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button21.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button21.FlatAppearance.BorderSize = 0
        Me.Button21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button21.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.ForeColor = System.Drawing.Color.White
        Me.Button21.Image = CType(resources.GetObject("Button21.Image"), System.Drawing.Image)
        Me.Button21.Location = New System.Drawing.Point(1046, 607)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(101, 98)
        Me.Button21.TabIndex = 436
        Me.Button21.TabStop = False
        Me.Button21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button21.UseVisualStyleBackColor = False
        '
        'cmdIncidencias
        '
        Me.cmdIncidencias.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdIncidencias.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdIncidencias.FlatAppearance.BorderSize = 0
        Me.cmdIncidencias.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIncidencias.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIncidencias.ForeColor = System.Drawing.Color.White
        Me.cmdIncidencias.Image = CType(resources.GetObject("cmdIncidencias.Image"), System.Drawing.Image)
        Me.cmdIncidencias.Location = New System.Drawing.Point(942, 607)
        Me.cmdIncidencias.Name = "cmdIncidencias"
        Me.cmdIncidencias.Size = New System.Drawing.Size(101, 98)
        Me.cmdIncidencias.TabIndex = 438
        Me.cmdIncidencias.TabStop = False
        Me.cmdIncidencias.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdIncidencias.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.ccodigoCSV)
        Me.Panel3.Controls.Add(Me.FechaAnulado)
        Me.Panel3.Controls.Add(Me.cncontratoexportacion)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.txtcodObra)
        Me.Panel3.Controls.Add(Me.txtTI)
        Me.Panel3.Controls.Add(Me.FechaFin)
        Me.Panel3.Controls.Add(Me.txtTO)
        Me.Panel3.Controls.Add(Me.FechaCertificado)
        Me.Panel3.Controls.Add(Me.FechaVisado)
        Me.Panel3.Controls.Add(Me.CodVisado)
        Me.Panel3.Controls.Add(Me.FechaContrato)
        Me.Panel3.Controls.Add(Me.CodExpediente)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Location = New System.Drawing.Point(942, 47)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(205, 256)
        Me.Panel3.TabIndex = 444
        '
        'ccodigoCSV
        '
        Me.ccodigoCSV.BackColor = System.Drawing.Color.Transparent
        Me.ccodigoCSV.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ccodigoCSV.ForeColor = System.Drawing.Color.SteelBlue
        Me.ccodigoCSV.Location = New System.Drawing.Point(5, 45)
        Me.ccodigoCSV.Name = "ccodigoCSV"
        Me.ccodigoCSV.Size = New System.Drawing.Size(193, 22)
        Me.ccodigoCSV.TabIndex = 552
        Me.ccodigoCSV.Text = "Código CSV"
        '
        'FechaAnulado
        '
        Me.FechaAnulado.BackColor = System.Drawing.Color.Transparent
        Me.FechaAnulado.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaAnulado.ForeColor = System.Drawing.Color.White
        Me.FechaAnulado.Location = New System.Drawing.Point(72, 7)
        Me.FechaAnulado.Name = "FechaAnulado"
        Me.FechaAnulado.Size = New System.Drawing.Size(126, 16)
        Me.FechaAnulado.TabIndex = 551
        Me.FechaAnulado.Text = "FechaAnulado"
        Me.FechaAnulado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FechaAnulado.Visible = False
        '
        'cncontratoexportacion
        '
        Me.cncontratoexportacion.BackColor = System.Drawing.Color.Transparent
        Me.cncontratoexportacion.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cncontratoexportacion.ForeColor = System.Drawing.Color.White
        Me.cncontratoexportacion.Location = New System.Drawing.Point(108, 132)
        Me.cncontratoexportacion.Name = "cncontratoexportacion"
        Me.cncontratoexportacion.Size = New System.Drawing.Size(109, 18)
        Me.cncontratoexportacion.TabIndex = 42
        Me.cncontratoexportacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(4, 137)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(199, 15)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "Nº Digital                                               "
        '
        'txtcodObra
        '
        Me.txtcodObra.BackColor = System.Drawing.Color.Transparent
        Me.txtcodObra.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcodObra.ForeColor = System.Drawing.Color.White
        Me.txtcodObra.Location = New System.Drawing.Point(108, 108)
        Me.txtcodObra.Name = "txtcodObra"
        Me.txtcodObra.Size = New System.Drawing.Size(109, 18)
        Me.txtcodObra.TabIndex = 34
        Me.txtcodObra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTI
        '
        Me.txtTI.BackColor = System.Drawing.Color.Transparent
        Me.txtTI.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTI.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtTI.Location = New System.Drawing.Point(5, 3)
        Me.txtTI.Name = "txtTI"
        Me.txtTI.Size = New System.Drawing.Size(242, 22)
        Me.txtTI.TabIndex = 533
        Me.txtTI.Text = "T I"
        '
        'FechaFin
        '
        Me.FechaFin.BackColor = System.Drawing.Color.Transparent
        Me.FechaFin.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaFin.ForeColor = System.Drawing.Color.White
        Me.FechaFin.Location = New System.Drawing.Point(116, 226)
        Me.FechaFin.Name = "FechaFin"
        Me.FechaFin.Size = New System.Drawing.Size(83, 15)
        Me.FechaFin.TabIndex = 40
        Me.FechaFin.Text = "Nº Expediente  "
        Me.FechaFin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTO
        '
        Me.txtTO.BackColor = System.Drawing.Color.Transparent
        Me.txtTO.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTO.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtTO.Location = New System.Drawing.Point(5, 23)
        Me.txtTO.Name = "txtTO"
        Me.txtTO.Size = New System.Drawing.Size(242, 22)
        Me.txtTO.TabIndex = 534
        Me.txtTO.Text = "TO"
        '
        'FechaCertificado
        '
        Me.FechaCertificado.BackColor = System.Drawing.Color.Transparent
        Me.FechaCertificado.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaCertificado.ForeColor = System.Drawing.Color.White
        Me.FechaCertificado.Location = New System.Drawing.Point(116, 204)
        Me.FechaCertificado.Name = "FechaCertificado"
        Me.FechaCertificado.Size = New System.Drawing.Size(83, 15)
        Me.FechaCertificado.TabIndex = 39
        Me.FechaCertificado.Text = "Nº Expediente"
        Me.FechaCertificado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FechaVisado
        '
        Me.FechaVisado.BackColor = System.Drawing.Color.Transparent
        Me.FechaVisado.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaVisado.ForeColor = System.Drawing.Color.White
        Me.FechaVisado.Location = New System.Drawing.Point(116, 182)
        Me.FechaVisado.Name = "FechaVisado"
        Me.FechaVisado.Size = New System.Drawing.Size(83, 15)
        Me.FechaVisado.TabIndex = 32
        Me.FechaVisado.Text = "Nº Expediente"
        Me.FechaVisado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CodVisado
        '
        Me.CodVisado.BackColor = System.Drawing.Color.Transparent
        Me.CodVisado.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodVisado.ForeColor = System.Drawing.Color.White
        Me.CodVisado.Location = New System.Drawing.Point(109, 157)
        Me.CodVisado.Name = "CodVisado"
        Me.CodVisado.Size = New System.Drawing.Size(109, 18)
        Me.CodVisado.TabIndex = 31
        Me.CodVisado.Text = "Nº Expediente"
        Me.CodVisado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FechaContrato
        '
        Me.FechaContrato.BackColor = System.Drawing.Color.Transparent
        Me.FechaContrato.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaContrato.ForeColor = System.Drawing.Color.White
        Me.FechaContrato.Location = New System.Drawing.Point(116, 67)
        Me.FechaContrato.Name = "FechaContrato"
        Me.FechaContrato.Size = New System.Drawing.Size(83, 15)
        Me.FechaContrato.TabIndex = 29
        Me.FechaContrato.Text = "Nº Expediente"
        Me.FechaContrato.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CodExpediente
        '
        Me.CodExpediente.BackColor = System.Drawing.Color.Transparent
        Me.CodExpediente.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodExpediente.ForeColor = System.Drawing.Color.White
        Me.CodExpediente.Location = New System.Drawing.Point(108, 84)
        Me.CodExpediente.Name = "CodExpediente"
        Me.CodExpediente.Size = New System.Drawing.Size(109, 18)
        Me.CodExpediente.TabIndex = 22
        Me.CodExpediente.Text = "Nº Expediente"
        Me.CodExpediente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(5, 228)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(199, 15)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Fecha Fín Obra                                    "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(5, 206)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 15)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Fecha C.F.O.                                         "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(4, 113)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(200, 15)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "Nº Obra                                                  "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(5, 162)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(199, 15)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "Nº Visado                                              "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(5, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(198, 15)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Fecha Entrada                                     "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(5, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(199, 15)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Fecha Visdo/Redap                            "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(295, 324)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 16)
        Me.Label14.TabIndex = 519
        Me.Label14.Text = "Autor del proyecto"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(633, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 16)
        Me.Label2.TabIndex = 517
        Me.Label2.Text = "Estado Contrato"
        '
        'cmbcEstadoDigital
        '
        Me.cmbcEstadoDigital.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcEstadoDigital.FormattingEnabled = True
        Me.cmbcEstadoDigital.Location = New System.Drawing.Point(737, 58)
        Me.cmbcEstadoDigital.Name = "cmbcEstadoDigital"
        Me.cmbcEstadoDigital.Size = New System.Drawing.Size(190, 24)
        Me.cmbcEstadoDigital.TabIndex = 19
        '
        'GridColegiados
        '
        Me.GridColegiados.AllowUserToAddRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColegiados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.GridColegiados.BackgroundColor = System.Drawing.Color.White
        Me.GridColegiados.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridColegiados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.GridColegiados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridColegiados.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridColegiados.DefaultCellStyle = DataGridViewCellStyle10
        Me.GridColegiados.Location = New System.Drawing.Point(38, 482)
        Me.GridColegiados.Name = "GridColegiados"
        Me.GridColegiados.ReadOnly = True
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridColegiados.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.GridColegiados.RowHeadersWidth = 20
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColegiados.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.GridColegiados.Size = New System.Drawing.Size(797, 107)
        Me.GridColegiados.TabIndex = 515
        Me.GridColegiados.TabStop = False
        '
        'cmdQuitarPropiedad
        '
        Me.cmdQuitarPropiedad.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarPropiedad.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarPropiedad.FlatAppearance.BorderSize = 0
        Me.cmdQuitarPropiedad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQuitarPropiedad.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitarPropiedad.ForeColor = System.Drawing.Color.White
        Me.cmdQuitarPropiedad.Location = New System.Drawing.Point(890, 627)
        Me.cmdQuitarPropiedad.Name = "cmdQuitarPropiedad"
        Me.cmdQuitarPropiedad.Size = New System.Drawing.Size(36, 22)
        Me.cmdQuitarPropiedad.TabIndex = 514
        Me.cmdQuitarPropiedad.TabStop = False
        Me.cmdQuitarPropiedad.Text = "-"
        Me.cmdQuitarPropiedad.UseVisualStyleBackColor = False
        '
        'cmdAnadirPropietario
        '
        Me.cmdAnadirPropietario.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAnadirPropietario.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAnadirPropietario.FlatAppearance.BorderSize = 0
        Me.cmdAnadirPropietario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnadirPropietario.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnadirPropietario.ForeColor = System.Drawing.Color.White
        Me.cmdAnadirPropietario.Location = New System.Drawing.Point(890, 601)
        Me.cmdAnadirPropietario.Name = "cmdAnadirPropietario"
        Me.cmdAnadirPropietario.Size = New System.Drawing.Size(36, 22)
        Me.cmdAnadirPropietario.TabIndex = 513
        Me.cmdAnadirPropietario.TabStop = False
        Me.cmdAnadirPropietario.Text = "+"
        Me.cmdAnadirPropietario.UseVisualStyleBackColor = False
        '
        'cmdDorteno
        '
        Me.cmdDorteno.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdDorteno.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdDorteno.FlatAppearance.BorderSize = 0
        Me.cmdDorteno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDorteno.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDorteno.ForeColor = System.Drawing.Color.White
        Me.cmdDorteno.Location = New System.Drawing.Point(885, 540)
        Me.cmdDorteno.Name = "cmdDorteno"
        Me.cmdDorteno.Size = New System.Drawing.Size(42, 25)
        Me.cmdDorteno.TabIndex = 512
        Me.cmdDorteno.TabStop = False
        Me.cmdDorteno.Text = "catalana"
        Me.cmdDorteno.UseVisualStyleBackColor = False
        '
        'cmdSociedad
        '
        Me.cmdSociedad.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSociedad.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSociedad.FlatAppearance.BorderSize = 0
        Me.cmdSociedad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSociedad.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSociedad.ForeColor = System.Drawing.Color.White
        Me.cmdSociedad.Location = New System.Drawing.Point(841, 510)
        Me.cmdSociedad.Name = "cmdSociedad"
        Me.cmdSociedad.Size = New System.Drawing.Size(86, 25)
        Me.cmdSociedad.TabIndex = 506
        Me.cmdSociedad.TabStop = False
        Me.cmdSociedad.Text = "sociedad"
        Me.cmdSociedad.UseVisualStyleBackColor = False
        '
        'cmdQuitarColegiado
        '
        Me.cmdQuitarColegiado.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarColegiado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdQuitarColegiado.FlatAppearance.BorderSize = 0
        Me.cmdQuitarColegiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdQuitarColegiado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitarColegiado.ForeColor = System.Drawing.Color.White
        Me.cmdQuitarColegiado.Location = New System.Drawing.Point(885, 482)
        Me.cmdQuitarColegiado.Name = "cmdQuitarColegiado"
        Me.cmdQuitarColegiado.Size = New System.Drawing.Size(42, 22)
        Me.cmdQuitarColegiado.TabIndex = 510
        Me.cmdQuitarColegiado.TabStop = False
        Me.cmdQuitarColegiado.Text = "-"
        Me.cmdQuitarColegiado.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdQuitarColegiado.UseVisualStyleBackColor = False
        '
        'cmdAnadirColegiado
        '
        Me.cmdAnadirColegiado.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAnadirColegiado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAnadirColegiado.FlatAppearance.BorderSize = 0
        Me.cmdAnadirColegiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnadirColegiado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnadirColegiado.ForeColor = System.Drawing.Color.White
        Me.cmdAnadirColegiado.Location = New System.Drawing.Point(841, 482)
        Me.cmdAnadirColegiado.Name = "cmdAnadirColegiado"
        Me.cmdAnadirColegiado.Size = New System.Drawing.Size(42, 22)
        Me.cmdAnadirColegiado.TabIndex = 509
        Me.cmdAnadirColegiado.TabStop = False
        Me.cmdAnadirColegiado.Text = "+"
        Me.cmdAnadirColegiado.UseVisualStyleBackColor = False
        '
        'cmdTarifa
        '
        Me.cmdTarifa.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdTarifa.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdTarifa.FlatAppearance.BorderSize = 0
        Me.cmdTarifa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTarifa.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTarifa.ForeColor = System.Drawing.Color.White
        Me.cmdTarifa.Location = New System.Drawing.Point(201, 244)
        Me.cmdTarifa.Name = "cmdTarifa"
        Me.cmdTarifa.Size = New System.Drawing.Size(79, 25)
        Me.cmdTarifa.TabIndex = 504
        Me.cmdTarifa.TabStop = False
        Me.cmdTarifa.Text = "Tarifas"
        Me.cmdTarifa.UseVisualStyleBackColor = False
        '
        'cmdEstadistica
        '
        Me.cmdEstadistica.AccessibleDescription = "uuu"
        Me.cmdEstadistica.AccessibleName = "ooo"
        Me.cmdEstadistica.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEstadistica.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEstadistica.FlatAppearance.BorderSize = 0
        Me.cmdEstadistica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEstadistica.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdEstadistica.ForeColor = System.Drawing.Color.White
        Me.cmdEstadistica.Location = New System.Drawing.Point(169, 58)
        Me.cmdEstadistica.Name = "cmdEstadistica"
        Me.cmdEstadistica.Size = New System.Drawing.Size(103, 29)
        Me.cmdEstadistica.TabIndex = 503
        Me.cmdEstadistica.TabStop = False
        Me.cmdEstadistica.Text = "ESTADÍSTICA"
        Me.cmdEstadistica.UseVisualStyleBackColor = False
        '
        'cmdFirmaDigital
        '
        Me.cmdFirmaDigital.AccessibleDescription = "uuu"
        Me.cmdFirmaDigital.AccessibleName = "ooo"
        Me.cmdFirmaDigital.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFirmaDigital.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFirmaDigital.FlatAppearance.BorderSize = 0
        Me.cmdFirmaDigital.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFirmaDigital.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdFirmaDigital.ForeColor = System.Drawing.Color.White
        Me.cmdFirmaDigital.Location = New System.Drawing.Point(43, 58)
        Me.cmdFirmaDigital.Name = "cmdFirmaDigital"
        Me.cmdFirmaDigital.Size = New System.Drawing.Size(103, 29)
        Me.cmdFirmaDigital.TabIndex = 502
        Me.cmdFirmaDigital.TabStop = False
        Me.cmdFirmaDigital.Text = "FICHEROS"
        Me.cmdFirmaDigital.UseVisualStyleBackColor = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(304, 347)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(36, 16)
        Me.Label38.TabIndex = 500
        Me.Label38.Text = "Autor"
        '
        'RefAutor
        '
        Me.RefAutor.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefAutor.FormattingEnabled = True
        Me.RefAutor.Location = New System.Drawing.Point(353, 343)
        Me.RefAutor.Name = "RefAutor"
        Me.RefAutor.Size = New System.Drawing.Size(264, 24)
        Me.RefAutor.TabIndex = 15
        '
        'AutorArquitecto
        '
        Me.AutorArquitecto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutorArquitecto.Location = New System.Drawing.Point(353, 372)
        Me.AutorArquitecto.Name = "AutorArquitecto"
        Me.AutorArquitecto.Size = New System.Drawing.Size(264, 21)
        Me.AutorArquitecto.TabIndex = 16
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(302, 375)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(51, 16)
        Me.Label37.TabIndex = 498
        Me.Label37.Text = "Nombre"
        '
        'GridPropietarios
        '
        Me.GridPropietarios.AllowUserToAddRows = False
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridPropietarios.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.GridPropietarios.BackgroundColor = System.Drawing.Color.White
        Me.GridPropietarios.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridPropietarios.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.GridPropietarios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridPropietarios.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridPropietarios.DefaultCellStyle = DataGridViewCellStyle15
        Me.GridPropietarios.Location = New System.Drawing.Point(38, 600)
        Me.GridPropietarios.Name = "GridPropietarios"
        Me.GridPropietarios.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridPropietarios.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.GridPropietarios.RowHeadersWidth = 20
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridPropietarios.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.GridPropietarios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridPropietarios.Size = New System.Drawing.Size(848, 106)
        Me.GridPropietarios.TabIndex = 496
        Me.GridPropietarios.TabStop = False
        '
        'Representante
        '
        Me.Representante.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Representante.Location = New System.Drawing.Point(416, 441)
        Me.Representante.Name = "Representante"
        Me.Representante.Size = New System.Drawing.Size(196, 21)
        Me.Representante.TabIndex = 18
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(302, 444)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(88, 16)
        Me.Label36.TabIndex = 495
        Me.Label36.Text = "Representante"
        '
        'Representante_CIF
        '
        Me.Representante_CIF.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Representante_CIF.Location = New System.Drawing.Point(416, 414)
        Me.Representante_CIF.Name = "Representante_CIF"
        Me.Representante_CIF.Size = New System.Drawing.Size(120, 21)
        Me.Representante_CIF.TabIndex = 17
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(304, 418)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(107, 16)
        Me.Label34.TabIndex = 493
        Me.Label34.Text = "NIF Representante"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.Controls.Add(Me.lblRef_Catastral)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Controls.Add(Me.lblRef_Catastral_texto)
        Me.Panel2.Controls.Add(Me.cmdEmplazamiento)
        Me.Panel2.Controls.Add(Me.CnewPuerta)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.CnewEscalera)
        Me.Panel2.Controls.Add(Me.CnewPortal)
        Me.Panel2.Controls.Add(Me.Label35)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.CnewPiso)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.CnewNumero)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.CnewDireccion)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.CnewVia)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Location = New System.Drawing.Point(295, 175)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(322, 135)
        Me.Panel2.TabIndex = 8
        '
        'lblRef_Catastral
        '
        Me.lblRef_Catastral.AutoSize = True
        Me.lblRef_Catastral.BackColor = System.Drawing.Color.Transparent
        Me.lblRef_Catastral.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRef_Catastral.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblRef_Catastral.Location = New System.Drawing.Point(60, 9)
        Me.lblRef_Catastral.Name = "lblRef_Catastral"
        Me.lblRef_Catastral.Size = New System.Drawing.Size(22, 15)
        Me.lblRef_Catastral.TabIndex = 493
        Me.lblRef_Catastral.Text = "---"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label40.Location = New System.Drawing.Point(220, 9)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(98, 15)
        Me.Label40.TabIndex = 492
        Me.Label40.Text = "EMPLAZAMIENTO"
        '
        'lblRef_Catastral_texto
        '
        Me.lblRef_Catastral_texto.AutoSize = True
        Me.lblRef_Catastral_texto.BackColor = System.Drawing.Color.Transparent
        Me.lblRef_Catastral_texto.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRef_Catastral_texto.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblRef_Catastral_texto.Location = New System.Drawing.Point(3, 9)
        Me.lblRef_Catastral_texto.Name = "lblRef_Catastral_texto"
        Me.lblRef_Catastral_texto.Size = New System.Drawing.Size(58, 15)
        Me.lblRef_Catastral_texto.TabIndex = 491
        Me.lblRef_Catastral_texto.Text = "Ref. Catr.:"
        '
        'cmdEmplazamiento
        '
        Me.cmdEmplazamiento.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEmplazamiento.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEmplazamiento.FlatAppearance.BorderSize = 0
        Me.cmdEmplazamiento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEmplazamiento.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmplazamiento.ForeColor = System.Drawing.Color.White
        Me.cmdEmplazamiento.Location = New System.Drawing.Point(275, 28)
        Me.cmdEmplazamiento.Name = "cmdEmplazamiento"
        Me.cmdEmplazamiento.Size = New System.Drawing.Size(42, 27)
        Me.cmdEmplazamiento.TabIndex = 424
        Me.cmdEmplazamiento.TabStop = False
        Me.cmdEmplazamiento.Text = "..."
        Me.cmdEmplazamiento.UseVisualStyleBackColor = False
        '
        'CnewPuerta
        '
        Me.CnewPuerta.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CnewPuerta.Location = New System.Drawing.Point(148, 106)
        Me.CnewPuerta.Name = "CnewPuerta"
        Me.CnewPuerta.Size = New System.Drawing.Size(65, 21)
        Me.CnewPuerta.TabIndex = 14
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(109, 113)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(44, 16)
        Me.Label32.TabIndex = 104
        Me.Label32.Text = "Puerta"
        '
        'CnewEscalera
        '
        Me.CnewEscalera.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CnewEscalera.Location = New System.Drawing.Point(253, 83)
        Me.CnewEscalera.Name = "CnewEscalera"
        Me.CnewEscalera.Size = New System.Drawing.Size(65, 21)
        Me.CnewEscalera.TabIndex = 12
        '
        'CnewPortal
        '
        Me.CnewPortal.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CnewPortal.Location = New System.Drawing.Point(148, 83)
        Me.CnewPortal.Name = "CnewPortal"
        Me.CnewPortal.Size = New System.Drawing.Size(65, 21)
        Me.CnewPortal.TabIndex = 11
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(214, 88)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(38, 16)
        Me.Label35.TabIndex = 102
        Me.Label35.Text = "Escal."
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(109, 90)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(39, 16)
        Me.Label33.TabIndex = 102
        Me.Label33.Text = "Portal"
        '
        'CnewPiso
        '
        Me.CnewPiso.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CnewPiso.Location = New System.Drawing.Point(40, 106)
        Me.CnewPiso.Name = "CnewPiso"
        Me.CnewPiso.Size = New System.Drawing.Size(65, 21)
        Me.CnewPiso.TabIndex = 13
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(1, 113)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(28, 16)
        Me.Label31.TabIndex = 100
        Me.Label31.Text = "Piso"
        '
        'CnewNumero
        '
        Me.CnewNumero.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CnewNumero.Location = New System.Drawing.Point(40, 83)
        Me.CnewNumero.Name = "CnewNumero"
        Me.CnewNumero.Size = New System.Drawing.Size(65, 21)
        Me.CnewNumero.TabIndex = 10
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(1, 90)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(42, 16)
        Me.Label30.TabIndex = 95
        Me.Label30.Text = "Nº/Km"
        '
        'CnewDireccion
        '
        Me.CnewDireccion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CnewDireccion.FormattingEnabled = True
        Me.CnewDireccion.Location = New System.Drawing.Point(40, 57)
        Me.CnewDireccion.Name = "CnewDireccion"
        Me.CnewDireccion.Size = New System.Drawing.Size(279, 24)
        Me.CnewDireccion.TabIndex = 9
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(1, 64)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(38, 16)
        Me.Label29.TabIndex = 97
        Me.Label29.Text = "Direc."
        '
        'CnewVia
        '
        Me.CnewVia.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CnewVia.FormattingEnabled = True
        Me.CnewVia.Location = New System.Drawing.Point(40, 31)
        Me.CnewVia.Name = "CnewVia"
        Me.CnewVia.Size = New System.Drawing.Size(83, 24)
        Me.CnewVia.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(1, 38)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(25, 16)
        Me.Label28.TabIndex = 95
        Me.Label28.Text = "Vía"
        '
        'codigoFomento
        '
        Me.codigoFomento.AutoSize = True
        Me.codigoFomento.BackColor = System.Drawing.Color.Transparent
        Me.codigoFomento.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.codigoFomento.ForeColor = System.Drawing.Color.SteelBlue
        Me.codigoFomento.Location = New System.Drawing.Point(446, 152)
        Me.codigoFomento.Name = "codigoFomento"
        Me.codigoFomento.Size = New System.Drawing.Size(31, 15)
        Me.codigoFomento.TabIndex = 490
        Me.codigoFomento.Text = "1234"
        '
        'CodPos
        '
        Me.CodPos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodPos.FormattingEnabled = True
        Me.CodPos.Location = New System.Drawing.Point(361, 146)
        Me.CodPos.Name = "CodPos"
        Me.CodPos.Size = New System.Drawing.Size(83, 24)
        Me.CodPos.TabIndex = 7
        '
        'Municipio
        '
        Me.Municipio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Municipio.FormattingEnabled = True
        Me.Municipio.Location = New System.Drawing.Point(361, 117)
        Me.Municipio.Name = "Municipio"
        Me.Municipio.Size = New System.Drawing.Size(251, 24)
        Me.Municipio.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(294, 151)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 16)
        Me.Label27.TabIndex = 487
        Me.Label27.Text = "CP / Ayunt."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(294, 122)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(63, 16)
        Me.Label26.TabIndex = 486
        Me.Label26.Text = "Localidad"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(294, 94)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(59, 16)
        Me.Label25.TabIndex = 485
        Me.Label25.Text = "Provincia"
        '
        'Provincia
        '
        Me.Provincia.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Provincia.FormattingEnabled = True
        Me.Provincia.Location = New System.Drawing.Point(361, 87)
        Me.Provincia.Name = "Provincia"
        Me.Provincia.Size = New System.Drawing.Size(251, 24)
        Me.Provincia.TabIndex = 5
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(205, 68)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(14, 16)
        Me.Label24.TabIndex = 483
        Me.Label24.Text = "€"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(205, 42)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 16)
        Me.Label23.TabIndex = 482
        Me.Label23.Text = "m3"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(205, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 16)
        Me.Label22.TabIndex = 481
        Me.Label22.Text = "m2"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(15, 194)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(264, 16)
        Me.Label18.TabIndex = 480
        Me.Label18.Text = "Ges. Cobro                                                                 "
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtTarifa4)
        Me.Panel1.Controls.Add(Me.txtTarifa3)
        Me.Panel1.Controls.Add(Me.txtTarifa2)
        Me.Panel1.Controls.Add(Me.txtTarifa1)
        Me.Panel1.Controls.Add(Me.LblTotal)
        Me.Panel1.Controls.Add(Me.LblTarifa1)
        Me.Panel1.Controls.Add(Me.LblTarifa2)
        Me.Panel1.Controls.Add(Me.LblTarifa3)
        Me.Panel1.Controls.Add(Me.LblTarifa4)
        Me.Panel1.Controls.Add(Me.LblTarifa5)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Location = New System.Drawing.Point(1198, 343)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(268, 175)
        Me.Panel1.TabIndex = 479
        Me.Panel1.Visible = False
        '
        'txtTarifa4
        '
        Me.txtTarifa4.BackColor = System.Drawing.Color.Transparent
        Me.txtTarifa4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifa4.ForeColor = System.Drawing.Color.White
        Me.txtTarifa4.Location = New System.Drawing.Point(161, 94)
        Me.txtTarifa4.Name = "txtTarifa4"
        Me.txtTarifa4.Size = New System.Drawing.Size(86, 19)
        Me.txtTarifa4.TabIndex = 548
        Me.txtTarifa4.Text = "0"
        Me.txtTarifa4.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtTarifa3
        '
        Me.txtTarifa3.BackColor = System.Drawing.Color.Transparent
        Me.txtTarifa3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifa3.ForeColor = System.Drawing.Color.White
        Me.txtTarifa3.Location = New System.Drawing.Point(161, 66)
        Me.txtTarifa3.Name = "txtTarifa3"
        Me.txtTarifa3.Size = New System.Drawing.Size(86, 19)
        Me.txtTarifa3.TabIndex = 547
        Me.txtTarifa3.Text = "0"
        Me.txtTarifa3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtTarifa2
        '
        Me.txtTarifa2.BackColor = System.Drawing.Color.Transparent
        Me.txtTarifa2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifa2.ForeColor = System.Drawing.Color.White
        Me.txtTarifa2.Location = New System.Drawing.Point(161, 42)
        Me.txtTarifa2.Name = "txtTarifa2"
        Me.txtTarifa2.Size = New System.Drawing.Size(86, 19)
        Me.txtTarifa2.TabIndex = 546
        Me.txtTarifa2.Text = "0"
        Me.txtTarifa2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtTarifa1
        '
        Me.txtTarifa1.BackColor = System.Drawing.Color.Transparent
        Me.txtTarifa1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifa1.ForeColor = System.Drawing.Color.White
        Me.txtTarifa1.Location = New System.Drawing.Point(161, 16)
        Me.txtTarifa1.Name = "txtTarifa1"
        Me.txtTarifa1.Size = New System.Drawing.Size(86, 19)
        Me.txtTarifa1.TabIndex = 541
        Me.txtTarifa1.Text = "0"
        Me.txtTarifa1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'LblTotal
        '
        Me.LblTotal.BackColor = System.Drawing.Color.Transparent
        Me.LblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblTotal.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotal.ForeColor = System.Drawing.Color.White
        Me.LblTotal.Location = New System.Drawing.Point(161, 117)
        Me.LblTotal.Margin = New System.Windows.Forms.Padding(3)
        Me.LblTotal.Name = "LblTotal"
        Me.LblTotal.Size = New System.Drawing.Size(90, 21)
        Me.LblTotal.TabIndex = 424
        Me.LblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblTarifa1
        '
        Me.LblTarifa1.AutoSize = True
        Me.LblTarifa1.BackColor = System.Drawing.Color.Transparent
        Me.LblTarifa1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTarifa1.ForeColor = System.Drawing.Color.White
        Me.LblTarifa1.Location = New System.Drawing.Point(15, 19)
        Me.LblTarifa1.Name = "LblTarifa1"
        Me.LblTarifa1.Size = New System.Drawing.Size(51, 16)
        Me.LblTarifa1.TabIndex = 64
        Me.LblTarifa1.Text = "0 TARIFA"
        '
        'LblTarifa2
        '
        Me.LblTarifa2.AutoSize = True
        Me.LblTarifa2.BackColor = System.Drawing.Color.Transparent
        Me.LblTarifa2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTarifa2.ForeColor = System.Drawing.Color.White
        Me.LblTarifa2.Location = New System.Drawing.Point(15, 45)
        Me.LblTarifa2.Name = "LblTarifa2"
        Me.LblTarifa2.Size = New System.Drawing.Size(52, 16)
        Me.LblTarifa2.TabIndex = 66
        Me.LblTarifa2.Text = "1 REDAP"
        '
        'LblTarifa3
        '
        Me.LblTarifa3.AutoSize = True
        Me.LblTarifa3.BackColor = System.Drawing.Color.Transparent
        Me.LblTarifa3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTarifa3.ForeColor = System.Drawing.Color.White
        Me.LblTarifa3.Location = New System.Drawing.Point(15, 71)
        Me.LblTarifa3.Name = "LblTarifa3"
        Me.LblTarifa3.Size = New System.Drawing.Size(95, 16)
        Me.LblTarifa3.TabIndex = 68
        Me.LblTarifa3.Text = "2 Gestión Cobro"
        '
        'LblTarifa4
        '
        Me.LblTarifa4.AutoSize = True
        Me.LblTarifa4.BackColor = System.Drawing.Color.Transparent
        Me.LblTarifa4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTarifa4.ForeColor = System.Drawing.Color.White
        Me.LblTarifa4.Location = New System.Drawing.Point(15, 97)
        Me.LblTarifa4.Name = "LblTarifa4"
        Me.LblTarifa4.Size = New System.Drawing.Size(60, 16)
        Me.LblTarifa4.TabIndex = 70
        Me.LblTarifa4.Text = "3 Urgente"
        '
        'LblTarifa5
        '
        Me.LblTarifa5.AutoSize = True
        Me.LblTarifa5.BackColor = System.Drawing.Color.Transparent
        Me.LblTarifa5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTarifa5.ForeColor = System.Drawing.Color.White
        Me.LblTarifa5.Location = New System.Drawing.Point(113, 123)
        Me.LblTarifa5.Name = "LblTarifa5"
        Me.LblTarifa5.Size = New System.Drawing.Size(39, 15)
        Me.LblTarifa5.TabIndex = 71
        Me.LblTarifa5.Text = "TOTAL"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(14, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(242, 16)
        Me.Label16.TabIndex = 542
        Me.Label16.Text = "                                                                              "
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.White
        Me.Label41.Location = New System.Drawing.Point(14, 48)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(242, 16)
        Me.Label41.TabIndex = 543
        Me.Label41.Text = "                                                                              "
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.White
        Me.Label42.Location = New System.Drawing.Point(14, 74)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(242, 16)
        Me.Label42.TabIndex = 544
        Me.Label42.Text = "                                                                              "
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.White
        Me.Label43.Location = New System.Drawing.Point(14, 100)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(242, 16)
        Me.Label43.TabIndex = 545
        Me.Label43.Text = "                                                                              "
        '
        'cmdCalcular
        '
        Me.cmdCalcular.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCalcular.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCalcular.FlatAppearance.BorderSize = 0
        Me.cmdCalcular.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCalcular.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalcular.ForeColor = System.Drawing.Color.White
        Me.cmdCalcular.Location = New System.Drawing.Point(13, 335)
        Me.cmdCalcular.Name = "cmdCalcular"
        Me.cmdCalcular.Size = New System.Drawing.Size(134, 25)
        Me.cmdCalcular.TabIndex = 423
        Me.cmdCalcular.TabStop = False
        Me.cmdCalcular.Text = "Facturas Gastos"
        Me.cmdCalcular.UseVisualStyleBackColor = False
        '
        'cchkUrgente
        '
        Me.cchkUrgente.AutoSize = True
        Me.cchkUrgente.BackColor = System.Drawing.Color.Transparent
        Me.cchkUrgente.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cchkUrgente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cchkUrgente.Location = New System.Drawing.Point(15, 220)
        Me.cchkUrgente.Name = "cchkUrgente"
        Me.cchkUrgente.Size = New System.Drawing.Size(85, 20)
        Me.cchkUrgente.TabIndex = 3
        Me.cchkUrgente.Text = "Urgente     "
        Me.cchkUrgente.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(266, 194)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 16)
        Me.Label13.TabIndex = 478
        Me.Label13.Text = "€"
        '
        'C_GestionCobro
        '
        Me.C_GestionCobro.AutoSize = True
        Me.C_GestionCobro.BackColor = System.Drawing.Color.Transparent
        Me.C_GestionCobro.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_GestionCobro.Location = New System.Drawing.Point(86, 192)
        Me.C_GestionCobro.Name = "C_GestionCobro"
        Me.C_GestionCobro.Size = New System.Drawing.Size(15, 14)
        Me.C_GestionCobro.TabIndex = 1
        Me.C_GestionCobro.UseVisualStyleBackColor = False
        '
        'HonorariosPropiedad
        '
        Me.HonorariosPropiedad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HonorariosPropiedad.Location = New System.Drawing.Point(169, 185)
        Me.HonorariosPropiedad.Name = "HonorariosPropiedad"
        Me.HonorariosPropiedad.Size = New System.Drawing.Size(97, 21)
        Me.HonorariosPropiedad.TabIndex = 2
        Me.HonorariosPropiedad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(103, 191)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.TabIndex = 475
        Me.Label12.Text = "Honorarios"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(26, 68)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(184, 16)
        Me.Label11.TabIndex = 474
        Me.Label11.Text = "Presupuesto                                     "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(26, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(190, 16)
        Me.Label10.TabIndex = 472
        Me.Label10.Text = "Volumen                                             "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(26, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(207, 16)
        Me.Label9.TabIndex = 470
        Me.Label9.Text = "Superficie                                                 "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 255)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(223, 16)
        Me.Label7.TabIndex = 468
        Me.Label7.Text = "Tarifa                                                              "
        '
        'Norma
        '
        Me.Norma.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Norma.Location = New System.Drawing.Point(54, 245)
        Me.Norma.Name = "Norma"
        Me.Norma.Size = New System.Drawing.Size(141, 21)
        Me.Norma.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(180, 16)
        Me.Label6.TabIndex = 466
        Me.Label6.Text = "Tipo de Intervención Profesional"
        '
        'ClaseTrabajo
        '
        Me.ClaseTrabajo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClaseTrabajo.Location = New System.Drawing.Point(12, 158)
        Me.ClaseTrabajo.MaxLength = 150
        Me.ClaseTrabajo.Name = "ClaseTrabajo"
        Me.ClaseTrabajo.Size = New System.Drawing.Size(268, 21)
        Me.ClaseTrabajo.TabIndex = 0
        '
        'Observaciones
        '
        Me.Observaciones.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Observaciones.Location = New System.Drawing.Point(632, 377)
        Me.Observaciones.Multiline = True
        Me.Observaciones.Name = "Observaciones"
        Me.Observaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Observaciones.Size = New System.Drawing.Size(296, 94)
        Me.Observaciones.TabIndex = 28
        '
        'Visar
        '
        Me.Visar.AutoSize = True
        Me.Visar.BackColor = System.Drawing.Color.Transparent
        Me.Visar.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Visar.Location = New System.Drawing.Point(1198, 216)
        Me.Visar.Name = "Visar"
        Me.Visar.Size = New System.Drawing.Size(82, 20)
        Me.Visar.TabIndex = 463
        Me.Visar.Text = "FACTURAR"
        Me.Visar.UseVisualStyleBackColor = False
        Me.Visar.Visible = False
        '
        'DirecEjec
        '
        Me.DirecEjec.AutoSize = True
        Me.DirecEjec.BackColor = System.Drawing.Color.Transparent
        Me.DirecEjec.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DirecEjec.Location = New System.Drawing.Point(632, 211)
        Me.DirecEjec.Name = "DirecEjec"
        Me.DirecEjec.Size = New System.Drawing.Size(117, 20)
        Me.DirecEjec.TabIndex = 24
        Me.DirecEjec.Text = "Direcc. Eje. Obra"
        Me.DirecEjec.UseVisualStyleBackColor = False
        '
        'CTE
        '
        Me.CTE.AutoSize = True
        Me.CTE.BackColor = System.Drawing.Color.Transparent
        Me.CTE.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CTE.Location = New System.Drawing.Point(778, 211)
        Me.CTE.Name = "CTE"
        Me.CTE.Size = New System.Drawing.Size(47, 20)
        Me.CTE.TabIndex = 25
        Me.CTE.Text = "CTE"
        Me.CTE.UseVisualStyleBackColor = False
        '
        'Tipo
        '
        Me.Tipo.AutoSize = True
        Me.Tipo.BackColor = System.Drawing.Color.Transparent
        Me.Tipo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo.Location = New System.Drawing.Point(632, 195)
        Me.Tipo.Name = "Tipo"
        Me.Tipo.Size = New System.Drawing.Size(93, 20)
        Me.Tipo.TabIndex = 23
        Me.Tipo.Text = "Obra Oficial"
        Me.Tipo.UseVisualStyleBackColor = False
        '
        'Cctp
        '
        Me.Cctp.AutoSize = True
        Me.Cctp.BackColor = System.Drawing.Color.Transparent
        Me.Cctp.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cctp.Location = New System.Drawing.Point(841, 160)
        Me.Cctp.Name = "Cctp"
        Me.Cctp.Size = New System.Drawing.Size(68, 20)
        Me.Cctp.TabIndex = 26
        Me.Cctp.Text = "VISADO"
        Me.Cctp.UseVisualStyleBackColor = False
        '
        'cchkvo
        '
        Me.cchkvo.AutoSize = True
        Me.cchkvo.BackColor = System.Drawing.Color.Transparent
        Me.cchkvo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cchkvo.Location = New System.Drawing.Point(778, 194)
        Me.cchkvo.Name = "cchkvo"
        Me.cchkvo.Size = New System.Drawing.Size(126, 20)
        Me.cchkvo.TabIndex = 458
        Me.cchkvo.Text = "Visado Obligatorio"
        Me.cchkvo.UseVisualStyleBackColor = False
        Me.cchkvo.Visible = False
        '
        'cchkRedap
        '
        Me.cchkRedap.AutoSize = True
        Me.cchkRedap.BackColor = System.Drawing.Color.Transparent
        Me.cchkRedap.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cchkRedap.Location = New System.Drawing.Point(841, 178)
        Me.cchkRedap.Name = "cchkRedap"
        Me.cchkRedap.Size = New System.Drawing.Size(81, 20)
        Me.cchkRedap.TabIndex = 27
        Me.cchkRedap.Text = "REGISTRO"
        Me.cchkRedap.UseVisualStyleBackColor = False
        '
        'CDoctec
        '
        Me.CDoctec.AutoSize = True
        Me.CDoctec.BackColor = System.Drawing.Color.Transparent
        Me.CDoctec.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CDoctec.Location = New System.Drawing.Point(1198, 241)
        Me.CDoctec.Name = "CDoctec"
        Me.CDoctec.Size = New System.Drawing.Size(140, 20)
        Me.CDoctec.TabIndex = 456
        Me.CDoctec.Text = "Documentación Téc."
        Me.CDoctec.UseVisualStyleBackColor = False
        Me.CDoctec.Visible = False
        '
        'Documentacion
        '
        Me.Documentacion.AutoSize = True
        Me.Documentacion.BackColor = System.Drawing.Color.Transparent
        Me.Documentacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Documentacion.Location = New System.Drawing.Point(661, 134)
        Me.Documentacion.Name = "Documentacion"
        Me.Documentacion.Size = New System.Drawing.Size(129, 20)
        Me.Documentacion.TabIndex = 21
        Me.Documentacion.Text = "DOCUMENTACIÓN"
        Me.Documentacion.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(658, 359)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 16)
        Me.Label20.TabIndex = 523
        Me.Label20.Text = "Observaciones"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(11, 481)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 123)
        Me.PictureBox1.TabIndex = 524
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources._1
        Me.PictureBox2.Location = New System.Drawing.Point(13, 58)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox2.TabIndex = 525
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources._2
        Me.PictureBox3.Location = New System.Drawing.Point(13, 110)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox3.TabIndex = 526
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources._31
        Me.PictureBox4.Location = New System.Drawing.Point(297, 57)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(35, 39)
        Me.PictureBox4.TabIndex = 527
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = My.Resources.Resources._41
        Me.PictureBox5.Location = New System.Drawing.Point(627, 134)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(35, 39)
        Me.PictureBox5.TabIndex = 528
        Me.PictureBox5.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = My.Resources.Resources._5
        Me.PictureBox6.Location = New System.Drawing.Point(628, 353)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(35, 29)
        Me.PictureBox6.TabIndex = 529
        Me.PictureBox6.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(11, 600)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(35, 110)
        Me.PictureBox7.TabIndex = 530
        Me.PictureBox7.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(470, 57)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(142, 19)
        Me.Label21.TabIndex = 531
        Me.Label21.Text = "Datos Expediente"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label39.Location = New System.Drawing.Point(785, 134)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(148, 19)
        Me.Label39.TabIndex = 532
        Me.Label39.Text = "Conforme Visador"
        '
        'cmdVisado
        '
        Me.cmdVisado.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdVisado.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdVisado.FlatAppearance.BorderSize = 0
        Me.cmdVisado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVisado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVisado.ForeColor = System.Drawing.Color.White
        Me.cmdVisado.Location = New System.Drawing.Point(778, 164)
        Me.cmdVisado.Name = "cmdVisado"
        Me.cmdVisado.Size = New System.Drawing.Size(57, 27)
        Me.cmdVisado.TabIndex = 535
        Me.cmdVisado.TabStop = False
        Me.cmdVisado.Text = "Visar"
        Me.cmdVisado.UseVisualStyleBackColor = False
        '
        'cokdescarga
        '
        Me.cokdescarga.AutoSize = True
        Me.cokdescarga.BackColor = System.Drawing.Color.Transparent
        Me.cokdescarga.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cokdescarga.Location = New System.Drawing.Point(636, 91)
        Me.cokdescarga.Name = "cokdescarga"
        Me.cokdescarga.Size = New System.Drawing.Size(139, 20)
        Me.cokdescarga.TabIndex = 20
        Me.cokdescarga.Text = "Descarga Colegiado"
        Me.cokdescarga.UseVisualStyleBackColor = False
        '
        'cmdExportar
        '
        Me.cmdExportar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdExportar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdExportar.FlatAppearance.BorderSize = 0
        Me.cmdExportar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExportar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportar.ForeColor = System.Drawing.Color.DimGray
        Me.cmdExportar.Location = New System.Drawing.Point(855, 90)
        Me.cmdExportar.Name = "cmdExportar"
        Me.cmdExportar.Size = New System.Drawing.Size(72, 27)
        Me.cmdExportar.TabIndex = 537
        Me.cmdExportar.TabStop = False
        Me.cmdExportar.Text = "Exportar"
        Me.cmdExportar.UseVisualStyleBackColor = False
        '
        'dtgrid_estados
        '
        Me.dtgrid_estados.AllowUserToAddRows = False
        Me.dtgrid_estados.AllowUserToDeleteRows = False
        Me.dtgrid_estados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgrid_estados.ColumnHeadersVisible = False
        Me.dtgrid_estados.Location = New System.Drawing.Point(628, 232)
        Me.dtgrid_estados.Name = "dtgrid_estados"
        Me.dtgrid_estados.RowHeadersVisible = False
        Me.dtgrid_estados.Size = New System.Drawing.Size(305, 112)
        Me.dtgrid_estados.TabIndex = 538
        Me.dtgrid_estados.TabStop = False
        '
        'lblVisado
        '
        Me.lblVisado.BackColor = System.Drawing.Color.Gainsboro
        Me.lblVisado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblVisado.Image = CType(resources.GetObject("lblVisado.Image"), System.Drawing.Image)
        Me.lblVisado.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVisado.Location = New System.Drawing.Point(778, 160)
        Me.lblVisado.Name = "lblVisado"
        Me.lblVisado.Size = New System.Drawing.Size(57, 35)
        Me.lblVisado.TabIndex = 539
        Me.lblVisado.Text = "Visado"
        Me.lblVisado.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SUPERFICIE
        '
        Me.SUPERFICIE.BackColor = System.Drawing.Color.Transparent
        Me.SUPERFICIE.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUPERFICIE.ForeColor = System.Drawing.Color.White
        Me.SUPERFICIE.Location = New System.Drawing.Point(104, 10)
        Me.SUPERFICIE.Name = "SUPERFICIE"
        Me.SUPERFICIE.Size = New System.Drawing.Size(93, 19)
        Me.SUPERFICIE.TabIndex = 540
        Me.SUPERFICIE.Text = "m2"
        Me.SUPERFICIE.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'VOLUMEN
        '
        Me.VOLUMEN.BackColor = System.Drawing.Color.Transparent
        Me.VOLUMEN.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VOLUMEN.ForeColor = System.Drawing.Color.White
        Me.VOLUMEN.Location = New System.Drawing.Point(104, 36)
        Me.VOLUMEN.Name = "VOLUMEN"
        Me.VOLUMEN.Size = New System.Drawing.Size(93, 19)
        Me.VOLUMEN.TabIndex = 541
        Me.VOLUMEN.Text = "m2"
        Me.VOLUMEN.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'PRESUPUESTO
        '
        Me.PRESUPUESTO.BackColor = System.Drawing.Color.Transparent
        Me.PRESUPUESTO.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRESUPUESTO.ForeColor = System.Drawing.Color.White
        Me.PRESUPUESTO.Location = New System.Drawing.Point(101, 62)
        Me.PRESUPUESTO.Name = "PRESUPUESTO"
        Me.PRESUPUESTO.Size = New System.Drawing.Size(96, 19)
        Me.PRESUPUESTO.TabIndex = 542
        Me.PRESUPUESTO.Text = "m2"
        Me.PRESUPUESTO.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'CmdFinObra
        '
        Me.CmdFinObra.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFinObra.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdFinObra.FlatAppearance.BorderSize = 0
        Me.CmdFinObra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdFinObra.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFinObra.ForeColor = System.Drawing.Color.White
        Me.CmdFinObra.Image = CType(resources.GetObject("CmdFinObra.Image"), System.Drawing.Image)
        Me.CmdFinObra.Location = New System.Drawing.Point(1046, 506)
        Me.CmdFinObra.Name = "CmdFinObra"
        Me.CmdFinObra.Size = New System.Drawing.Size(101, 98)
        Me.CmdFinObra.TabIndex = 543
        Me.CmdFinObra.TabStop = False
        Me.CmdFinObra.Text = "C.F.O."
        Me.CmdFinObra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdFinObra.UseVisualStyleBackColor = False
        '
        'Intercolegial
        '
        Me.Intercolegial.AutoSize = True
        Me.Intercolegial.BackColor = System.Drawing.Color.Transparent
        Me.Intercolegial.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Intercolegial.Location = New System.Drawing.Point(632, 177)
        Me.Intercolegial.Name = "Intercolegial"
        Me.Intercolegial.Size = New System.Drawing.Size(93, 20)
        Me.Intercolegial.TabIndex = 22
        Me.Intercolegial.Text = "Intercolegial"
        Me.Intercolegial.UseVisualStyleBackColor = False
        '
        'cmdObservaciones
        '
        Me.cmdObservaciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdObservaciones.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdObservaciones.FlatAppearance.BorderSize = 0
        Me.cmdObservaciones.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdObservaciones.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdObservaciones.ForeColor = System.Drawing.Color.White
        Me.cmdObservaciones.Location = New System.Drawing.Point(842, 354)
        Me.cmdObservaciones.Name = "cmdObservaciones"
        Me.cmdObservaciones.Size = New System.Drawing.Size(86, 21)
        Me.cmdObservaciones.TabIndex = 545
        Me.cmdObservaciones.TabStop = False
        Me.cmdObservaciones.Text = "histórico"
        Me.cmdObservaciones.UseVisualStyleBackColor = False
        '
        'cmdLiquidaciones
        '
        Me.cmdLiquidaciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLiquidaciones.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdLiquidaciones.FlatAppearance.BorderSize = 0
        Me.cmdLiquidaciones.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLiquidaciones.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLiquidaciones.ForeColor = System.Drawing.Color.White
        Me.cmdLiquidaciones.Location = New System.Drawing.Point(158, 335)
        Me.cmdLiquidaciones.Name = "cmdLiquidaciones"
        Me.cmdLiquidaciones.Size = New System.Drawing.Size(125, 25)
        Me.cmdLiquidaciones.TabIndex = 547
        Me.cmdLiquidaciones.TabStop = False
        Me.cmdLiquidaciones.Text = "Liquidaciones"
        Me.cmdLiquidaciones.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.PEMseguridad)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.Label24)
        Me.Panel4.Controls.Add(Me.PRESUPUESTO)
        Me.Panel4.Controls.Add(Me.SUPERFICIE)
        Me.Panel4.Controls.Add(Me.Label22)
        Me.Panel4.Controls.Add(Me.VOLUMEN)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Location = New System.Drawing.Point(5, 366)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(283, 109)
        Me.Panel4.TabIndex = 548
        '
        'PEMseguridad
        '
        Me.PEMseguridad.BackColor = System.Drawing.Color.Transparent
        Me.PEMseguridad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PEMseguridad.ForeColor = System.Drawing.Color.White
        Me.PEMseguridad.Location = New System.Drawing.Point(104, 84)
        Me.PEMseguridad.Name = "PEMseguridad"
        Me.PEMseguridad.Size = New System.Drawing.Size(96, 19)
        Me.PEMseguridad.TabIndex = 543
        Me.PEMseguridad.Text = "m2"
        Me.PEMseguridad.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.PEMseguridad.Visible = False
        '
        'lblTarifas1
        '
        Me.lblTarifas1.BackColor = System.Drawing.Color.Transparent
        Me.lblTarifas1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifas1.Location = New System.Drawing.Point(14, 281)
        Me.lblTarifas1.Name = "lblTarifas1"
        Me.lblTarifas1.Size = New System.Drawing.Size(265, 21)
        Me.lblTarifas1.TabIndex = 549
        Me.lblTarifas1.Text = "Tarifa                                                              "
        Me.lblTarifas1.Visible = False
        '
        'lblTarifas2
        '
        Me.lblTarifas2.BackColor = System.Drawing.Color.Transparent
        Me.lblTarifas2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifas2.Location = New System.Drawing.Point(14, 302)
        Me.lblTarifas2.Name = "lblTarifas2"
        Me.lblTarifas2.Size = New System.Drawing.Size(265, 21)
        Me.lblTarifas2.TabIndex = 550
        Me.lblTarifas2.Text = "Tarifa                                                              "
        Me.lblTarifas2.Visible = False
        '
        'cmdEliminarCliente
        '
        Me.cmdEliminarCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEliminarCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdEliminarCliente.FlatAppearance.BorderSize = 0
        Me.cmdEliminarCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEliminarCliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEliminarCliente.ForeColor = System.Drawing.Color.White
        Me.cmdEliminarCliente.Location = New System.Drawing.Point(647, 632)
        Me.cmdEliminarCliente.Name = "cmdEliminarCliente"
        Me.cmdEliminarCliente.Size = New System.Drawing.Size(36, 22)
        Me.cmdEliminarCliente.TabIndex = 553
        Me.cmdEliminarCliente.TabStop = False
        Me.cmdEliminarCliente.Text = "-"
        Me.cmdEliminarCliente.UseVisualStyleBackColor = False
        Me.cmdEliminarCliente.Visible = False
        '
        'cmdAgregarCliente
        '
        Me.cmdAgregarCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAgregarCliente.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAgregarCliente.FlatAppearance.BorderSize = 0
        Me.cmdAgregarCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAgregarCliente.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAgregarCliente.ForeColor = System.Drawing.Color.White
        Me.cmdAgregarCliente.Location = New System.Drawing.Point(647, 606)
        Me.cmdAgregarCliente.Name = "cmdAgregarCliente"
        Me.cmdAgregarCliente.Size = New System.Drawing.Size(36, 22)
        Me.cmdAgregarCliente.TabIndex = 552
        Me.cmdAgregarCliente.TabStop = False
        Me.cmdAgregarCliente.Text = "+"
        Me.cmdAgregarCliente.UseVisualStyleBackColor = False
        Me.cmdAgregarCliente.Visible = False
        '
        'gridClientes
        '
        Me.gridClientes.AllowUserToAddRows = False
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridClientes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.gridClientes.BackgroundColor = System.Drawing.Color.White
        Me.gridClientes.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridClientes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.gridClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridClientes.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridClientes.DefaultCellStyle = DataGridViewCellStyle17
        Me.gridClientes.Location = New System.Drawing.Point(518, 600)
        Me.gridClientes.Name = "gridClientes"
        Me.gridClientes.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridClientes.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.gridClientes.RowHeadersWidth = 20
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridClientes.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.gridClientes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridClientes.Size = New System.Drawing.Size(372, 106)
        Me.gridClientes.TabIndex = 551
        Me.gridClientes.TabStop = False
        Me.gridClientes.Visible = False
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(490, 595)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(35, 118)
        Me.PictureBox8.TabIndex = 554
        Me.PictureBox8.TabStop = False
        Me.PictureBox8.Visible = False
        '
        'lblUsuario
        '
        Me.lblUsuario.BackColor = System.Drawing.Color.Transparent
        Me.lblUsuario.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblUsuario.Location = New System.Drawing.Point(944, 30)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(203, 22)
        Me.lblUsuario.TabIndex = 555
        Me.lblUsuario.Text = "USUARIO"
        '
        'CGMUSAAT
        '
        Me.CGMUSAAT.AutoSize = True
        Me.CGMUSAAT.BackColor = System.Drawing.Color.Transparent
        Me.CGMUSAAT.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CGMUSAAT.Location = New System.Drawing.Point(632, 159)
        Me.CGMUSAAT.Name = "CGMUSAAT"
        Me.CGMUSAAT.Size = New System.Drawing.Size(126, 20)
        Me.CGMUSAAT.TabIndex = 556
        Me.CGMUSAAT.Text = "No comu. MUSAAT"
        Me.CGMUSAAT.UseVisualStyleBackColor = False
        Me.CGMUSAAT.Visible = False
        '
        'cmbAyuntamiento
        '
        Me.cmbAyuntamiento.DropDownWidth = 250
        Me.cmbAyuntamiento.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAyuntamiento.FormattingEnabled = True
        Me.cmbAyuntamiento.Location = New System.Drawing.Point(477, 146)
        Me.cmbAyuntamiento.Name = "cmbAyuntamiento"
        Me.cmbAyuntamiento.Size = New System.Drawing.Size(135, 24)
        Me.cmbAyuntamiento.TabIndex = 557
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
        Me.CmdSalir.Location = New System.Drawing.Point(1046, 304)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(101, 98)
        Me.CmdSalir.TabIndex = 416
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
        Me.cmdImprimir.Image = My.Resources.Resources.ayuda
        Me.cmdImprimir.Location = New System.Drawing.Point(1046, 405)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(101, 98)
        Me.cmdImprimir.TabIndex = 418
        Me.cmdImprimir.TabStop = False
        Me.cmdImprimir.Text = "ayuda"
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'btnObraAnteriorver
        '
        Me.btnObraAnteriorver.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnObraAnteriorver.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnObraAnteriorver.FlatAppearance.BorderSize = 0
        Me.btnObraAnteriorver.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnObraAnteriorver.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObraAnteriorver.ForeColor = System.Drawing.Color.White
        Me.btnObraAnteriorver.Location = New System.Drawing.Point(169, 131)
        Me.btnObraAnteriorver.Name = "btnObraAnteriorver"
        Me.btnObraAnteriorver.Size = New System.Drawing.Size(102, 27)
        Me.btnObraAnteriorver.TabIndex = 558
        Me.btnObraAnteriorver.TabStop = False
        Me.btnObraAnteriorver.Tag = "Vincular a Expediente Anterior"
        Me.btnObraAnteriorver.Text = "Exp. Anterior"
        Me.btnObraAnteriorver.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnObraAnteriorver.UseVisualStyleBackColor = False
        '
        'lblObraAnterior
        '
        Me.lblObraAnterior.BackColor = System.Drawing.Color.Transparent
        Me.lblObraAnterior.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObraAnterior.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblObraAnterior.Location = New System.Drawing.Point(-1, 0)
        Me.lblObraAnterior.Name = "lblObraAnterior"
        Me.lblObraAnterior.Size = New System.Drawing.Size(72, 35)
        Me.lblObraAnterior.TabIndex = 559
        Me.lblObraAnterior.Text = "Expediente Anterior"
        Me.lblObraAnterior.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtObraAnterior
        '
        Me.txtObraAnterior.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObraAnterior.Location = New System.Drawing.Point(68, 8)
        Me.txtObraAnterior.MaxLength = 12
        Me.txtObraAnterior.Name = "txtObraAnterior"
        Me.txtObraAnterior.Size = New System.Drawing.Size(87, 21)
        Me.txtObraAnterior.TabIndex = 560
        Me.txtObraAnterior.Text = "C-2016/00000"
        Me.txtObraAnterior.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelObraAnterior
        '
        Me.PanelObraAnterior.BackColor = System.Drawing.Color.Silver
        Me.PanelObraAnterior.Controls.Add(Me.txtObraAnterior)
        Me.PanelObraAnterior.Controls.Add(Me.lblObraAnterior)
        Me.PanelObraAnterior.Controls.Add(Me.btnObraAnteriorAbrir)
        Me.PanelObraAnterior.Location = New System.Drawing.Point(79, 106)
        Me.PanelObraAnterior.Name = "PanelObraAnterior"
        Me.PanelObraAnterior.Size = New System.Drawing.Size(202, 36)
        Me.PanelObraAnterior.TabIndex = 561
        Me.PanelObraAnterior.Visible = False
        '
        'btnObraAnteriorAbrir
        '
        Me.btnObraAnteriorAbrir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnObraAnteriorAbrir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnObraAnteriorAbrir.FlatAppearance.BorderSize = 0
        Me.btnObraAnteriorAbrir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnObraAnteriorAbrir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObraAnteriorAbrir.ForeColor = System.Drawing.Color.White
        Me.btnObraAnteriorAbrir.Location = New System.Drawing.Point(157, 8)
        Me.btnObraAnteriorAbrir.Name = "btnObraAnteriorAbrir"
        Me.btnObraAnteriorAbrir.Size = New System.Drawing.Size(40, 22)
        Me.btnObraAnteriorAbrir.TabIndex = 561
        Me.btnObraAnteriorAbrir.TabStop = False
        Me.btnObraAnteriorAbrir.Tag = "Vincular a Expediente Anterior"
        Me.btnObraAnteriorAbrir.Text = "ver"
        Me.btnObraAnteriorAbrir.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnObraAnteriorAbrir.UseVisualStyleBackColor = False
        '
        'CVCTP
        '
        Me.CVCTP.AutoSize = True
        Me.CVCTP.BackColor = System.Drawing.Color.Transparent
        Me.CVCTP.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CVCTP.Location = New System.Drawing.Point(831, 193)
        Me.CVCTP.Name = "CVCTP"
        Me.CVCTP.Size = New System.Drawing.Size(41, 20)
        Me.CVCTP.TabIndex = 562
        Me.CVCTP.Text = "VV"
        Me.CVCTP.UseVisualStyleBackColor = False
        Me.CVCTP.Visible = False
        '
        'CIT
        '
        Me.CIT.AutoSize = True
        Me.CIT.BackColor = System.Drawing.Color.Transparent
        Me.CIT.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CIT.Location = New System.Drawing.Point(731, 192)
        Me.CIT.Name = "CIT"
        Me.CIT.Size = New System.Drawing.Size(44, 20)
        Me.CIT.TabIndex = 563
        Me.CIT.Text = "CIT"
        Me.CIT.UseVisualStyleBackColor = False
        Me.CIT.Visible = False
        '
        'txtTexto1
        '
        Me.txtTexto1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTexto1.Location = New System.Drawing.Point(449, 438)
        Me.txtTexto1.Name = "txtTexto1"
        Me.txtTexto1.Size = New System.Drawing.Size(168, 21)
        Me.txtTexto1.TabIndex = 565
        Me.txtTexto1.Visible = False
        '
        'txtFecha1
        '
        Me.txtFecha1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFecha1.Location = New System.Drawing.Point(449, 411)
        Me.txtFecha1.Name = "txtFecha1"
        Me.txtFecha1.Size = New System.Drawing.Size(168, 21)
        Me.txtFecha1.TabIndex = 564
        Me.txtFecha1.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(841, 540)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(42, 25)
        Me.Button1.TabIndex = 566
        Me.Button1.TabStop = False
        Me.Button1.Text = "musaat"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(840, 569)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(86, 25)
        Me.Button2.TabIndex = 567
        Me.Button2.TabStop = False
        Me.Button2.Text = "renuncias"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'chkLIE
        '
        Me.chkLIE.AutoSize = True
        Me.chkLIE.BackColor = System.Drawing.Color.Transparent
        Me.chkLIE.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLIE.Location = New System.Drawing.Point(845, 133)
        Me.chkLIE.Name = "chkLIE"
        Me.chkLIE.Size = New System.Drawing.Size(41, 20)
        Me.chkLIE.TabIndex = 568
        Me.chkLIE.Text = "LIE"
        Me.chkLIE.UseVisualStyleBackColor = False
        Me.chkLIE.Visible = False
        '
        'chkLOE
        '
        Me.chkLOE.AutoSize = True
        Me.chkLOE.BackColor = System.Drawing.Color.Transparent
        Me.chkLOE.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLOE.Location = New System.Drawing.Point(888, 132)
        Me.chkLOE.Name = "chkLOE"
        Me.chkLOE.Size = New System.Drawing.Size(48, 20)
        Me.chkLOE.TabIndex = 569
        Me.chkLOE.Text = "LOE"
        Me.chkLOE.UseVisualStyleBackColor = False
        Me.chkLOE.Visible = False
        '
        'fCONTRATOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1276, 722)
        Me.Controls.Add(Me.chkLOE)
        Me.Controls.Add(Me.chkLIE)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtTexto1)
        Me.Controls.Add(Me.txtFecha1)
        Me.Controls.Add(Me.CIT)
        Me.Controls.Add(Me.CVCTP)
        Me.Controls.Add(Me.cmdFirmaDigital)
        Me.Controls.Add(Me.btnObraAnteriorver)
        Me.Controls.Add(Me.cmbAyuntamiento)
        Me.Controls.Add(Me.CGMUSAAT)
        Me.Controls.Add(Me.cmdEliminarCliente)
        Me.Controls.Add(Me.cmdAgregarCliente)
        Me.Controls.Add(Me.lblTarifas2)
        Me.Controls.Add(Me.lblTarifas1)
        Me.Controls.Add(Me.cmdLiquidaciones)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.C_GestionCobro)
        Me.Controls.Add(Me.Norma)
        Me.Controls.Add(Me.cmdCalcular)
        Me.Controls.Add(Me.cmdObservaciones)
        Me.Controls.Add(Me.Intercolegial)
        Me.Controls.Add(Me.CmdFinObra)
        Me.Controls.Add(Me.cchkUrgente)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.dtgrid_estados)
        Me.Controls.Add(Me.cmdExportar)
        Me.Controls.Add(Me.cokdescarga)
        Me.Controls.Add(Me.Documentacion)
        Me.Controls.Add(Me.cmdVisado)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbcEstadoDigital)
        Me.Controls.Add(Me.GridColegiados)
        Me.Controls.Add(Me.cmdQuitarPropiedad)
        Me.Controls.Add(Me.cmdAnadirPropietario)
        Me.Controls.Add(Me.cmdDorteno)
        Me.Controls.Add(Me.cmdSociedad)
        Me.Controls.Add(Me.cmdQuitarColegiado)
        Me.Controls.Add(Me.cmdAnadirColegiado)
        Me.Controls.Add(Me.cmdTarifa)
        Me.Controls.Add(Me.cmdEstadistica)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.RefAutor)
        Me.Controls.Add(Me.AutorArquitecto)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.GridPropietarios)
        Me.Controls.Add(Me.Representante)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Representante_CIF)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.codigoFomento)
        Me.Controls.Add(Me.CodPos)
        Me.Controls.Add(Me.Municipio)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Provincia)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.HonorariosPropiedad)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ClaseTrabajo)
        Me.Controls.Add(Me.Observaciones)
        Me.Controls.Add(Me.Visar)
        Me.Controls.Add(Me.DirecEjec)
        Me.Controls.Add(Me.CTE)
        Me.Controls.Add(Me.Tipo)
        Me.Controls.Add(Me.Cctp)
        Me.Controls.Add(Me.cchkvo)
        Me.Controls.Add(Me.cchkRedap)
        Me.Controls.Add(Me.CDoctec)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.cmdIncidencias)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.cmdActualizar)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.cmdGuardar)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.lblexistenINCIDENCIAS)
        Me.Controls.Add(Me.lblmensajes)
        Me.Controls.Add(Me.lblImportacion)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.lblVisado)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.gridClientes)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.PanelObraAnterior)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fCONTRATOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CONTRATOS"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.GridColegiados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridPropietarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtgrid_estados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.gridClientes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelObraAnterior.ResumeLayout(False)
        Me.PanelObraAnterior.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

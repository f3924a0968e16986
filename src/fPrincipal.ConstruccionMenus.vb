Partial Public Class fPrincipal
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the MDI Form Designer
    'It can be modified using the MDI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPrincipal))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgendaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CursosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegistroToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EntradasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContratosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoContratoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RevisarContratosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContratoDePruebasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GalvaTorCloudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarContratosGalvaTorCloudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.FacturaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuscarFacturasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EconómicoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContabilidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.SellarYFirmarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestorDeContenidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EntradasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.FacturaciónToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaFacturaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuscarFacturasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EconómicoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContabilidadToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportarSábanaPREMAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarSábanaMUSAATPrimaFijaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FundaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EntradasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturaciónToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaFacturaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EconómicoToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContabilidadToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColegiadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropietariosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EconómicoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasContablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormasDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BancosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalidasDeCajaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoDeCajaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator()
        Me.FicheroFiscalidadColegiadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator()
        Me.LibroFacturasEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeclaraciónInformativa182ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Declaración347ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeclaraciónIRPFMOD190ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContratosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoContratoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListasFormaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BolsaEmpleoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyuntamientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColegioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeritosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JuntaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JuzgadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotarialesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BolsaEmpleoTenerife = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeritosJudicialesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeritosTercerosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EficienciaEnergéticaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeladoYPresentación3DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IEEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActividadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DirecciónFacultativaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TasacionesYValoracionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeguridadYSaludToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanesDeAutoprotecciónYSeguridadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedicionesDeTerrenosYEdificacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DirectorProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CálculoEstructuralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColaboraciónConElColegioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeCalidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColaboraciónConLaSociedadCivilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BolsaEmpleoCordoba = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeritosJudicialesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeritosTercerosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CEEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParticularesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LiquidacionesAbonosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoEntreFechasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NºDeRemesaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformesEstadísticosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IniciosDeObraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReclamacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvisosDeGastosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CartasReclamaciónPropiedadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnvioEmailsMasivosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeCuotaBimestralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevaRemesaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistóricoDeRemesasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator()
        Me.AyudaGenerarCuotasColegialesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator()
        Me.DEMONuevasRemesasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdministradorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PoblacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuariosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ParámetrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RutasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.TablasFacturaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarColegiadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraspasoIncidenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator()
        Me.EliminarBloqueosContratosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarBloqueosDeVisadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator()
        Me.CambioFechaDeOperacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErroresYAccesosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActivarMenúToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesactivarMenúToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncidenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZalvovelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RutaClickOnceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.INSERTINTOCONTRATOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemesasTodoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarColegiadosDeLaWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarColegioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.AllowMerge = False
        Me.MenuStrip.BackColor = System.Drawing.SystemColors.HighlightText
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.FundaciónToolStripMenuItem, Me.ViewMenu, Me.EconómicoToolStripMenuItem2, Me.ListadosToolStripMenuItem, Me.RemesasToolStripMenuItem2, Me.ToolsMenu, Me.AdministradorToolStripMenuItem, Me.ToolStripMenuItem1, Me.IncidenciasToolStripMenuItem, Me.SalirToolStripMenuItem, Me.ZalvovelToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1361, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgendaToolStripMenuItem, Me.CursosToolStripMenuItem, Me.ToolStripMenuItem23, Me.RegistroToolStripMenuItem1, Me.ContratosToolStripMenuItem, Me.GalvaTorCloudToolStripMenuItem, Me.ToolStripMenuItem7, Me.FacturaciónToolStripMenuItem, Me.EconómicoToolStripMenuItem, Me.ToolStripMenuItem12, Me.SellarYFirmarToolStripMenuItem, Me.AlmacenToolStripMenuItem, Me.GestorDeContenidoToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(60, 20)
        Me.FileMenu.Text = "&Colegio"
        '
        'AgendaToolStripMenuItem
        '
        Me.AgendaToolStripMenuItem.Name = "AgendaToolStripMenuItem"
        Me.AgendaToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AgendaToolStripMenuItem.Text = "Agenda"
        '
        'CursosToolStripMenuItem
        '
        Me.CursosToolStripMenuItem.Name = "CursosToolStripMenuItem"
        Me.CursosToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.CursosToolStripMenuItem.Text = "Cursos de Formación"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(180, 6)
        '
        'RegistroToolStripMenuItem1
        '
        Me.RegistroToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EntradasToolStripMenuItem, Me.SalidasToolStripMenuItem})
        Me.RegistroToolStripMenuItem1.Name = "RegistroToolStripMenuItem1"
        Me.RegistroToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.RegistroToolStripMenuItem1.Text = "&Registro"
        '
        'EntradasToolStripMenuItem
        '
        Me.EntradasToolStripMenuItem.Name = "EntradasToolStripMenuItem"
        Me.EntradasToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.EntradasToolStripMenuItem.Text = "Entradas"
        '
        'SalidasToolStripMenuItem
        '
        Me.SalidasToolStripMenuItem.Name = "SalidasToolStripMenuItem"
        Me.SalidasToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.SalidasToolStripMenuItem.Text = "Salidas"
        '
        'ContratosToolStripMenuItem
        '
        Me.ContratosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoContratoToolStripMenuItem, Me.RevisarContratosToolStripMenuItem, Me.ContratoDePruebasToolStripMenuItem})
        Me.ContratosToolStripMenuItem.Name = "ContratosToolStripMenuItem"
        Me.ContratosToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ContratosToolStripMenuItem.Text = "&Contratos"
        '
        'NuevoContratoToolStripMenuItem
        '
        Me.NuevoContratoToolStripMenuItem.Enabled = False
        Me.NuevoContratoToolStripMenuItem.Name = "NuevoContratoToolStripMenuItem"
        Me.NuevoContratoToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.NuevoContratoToolStripMenuItem.Text = "Nuevo contrato"
        '
        'RevisarContratosToolStripMenuItem
        '
        Me.RevisarContratosToolStripMenuItem.Name = "RevisarContratosToolStripMenuItem"
        Me.RevisarContratosToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.RevisarContratosToolStripMenuItem.Text = "Revisar contratos"
        '
        'ContratoDePruebasToolStripMenuItem
        '
        Me.ContratoDePruebasToolStripMenuItem.Enabled = False
        Me.ContratoDePruebasToolStripMenuItem.Name = "ContratoDePruebasToolStripMenuItem"
        Me.ContratoDePruebasToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ContratoDePruebasToolStripMenuItem.Text = "Contrato de pruebas"
        '
        'GalvaTorCloudToolStripMenuItem
        '
        Me.GalvaTorCloudToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportarContratosGalvaTorCloudToolStripMenuItem})
        Me.GalvaTorCloudToolStripMenuItem.Name = "GalvaTorCloudToolStripMenuItem"
        Me.GalvaTorCloudToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.GalvaTorCloudToolStripMenuItem.Text = "&galvaTorCloud"
        '
        'ImportarContratosGalvaTorCloudToolStripMenuItem
        '
        Me.ImportarContratosGalvaTorCloudToolStripMenuItem.Name = "ImportarContratosGalvaTorCloudToolStripMenuItem"
        Me.ImportarContratosGalvaTorCloudToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.ImportarContratosGalvaTorCloudToolStripMenuItem.Text = "Importar contratos galvaTorCloud"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(180, 6)
        '
        'FacturaciónToolStripMenuItem
        '
        Me.FacturaciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevaFacturaToolStripMenuItem, Me.BuscarFacturasToolStripMenuItem})
        Me.FacturaciónToolStripMenuItem.Name = "FacturaciónToolStripMenuItem"
        Me.FacturaciónToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.FacturaciónToolStripMenuItem.Text = "Facturación"
        '
        'NuevaFacturaToolStripMenuItem
        '
        Me.NuevaFacturaToolStripMenuItem.Name = "NuevaFacturaToolStripMenuItem"
        Me.NuevaFacturaToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.NuevaFacturaToolStripMenuItem.Text = "Nueva Factura"
        '
        'BuscarFacturasToolStripMenuItem
        '
        Me.BuscarFacturasToolStripMenuItem.Name = "BuscarFacturasToolStripMenuItem"
        Me.BuscarFacturasToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.BuscarFacturasToolStripMenuItem.Text = "Buscar Facturas"
        '
        'EconómicoToolStripMenuItem
        '
        Me.EconómicoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemesasToolStripMenuItem, Me.TransferenciasToolStripMenuItem, Me.ContabilidadToolStripMenuItem})
        Me.EconómicoToolStripMenuItem.Name = "EconómicoToolStripMenuItem"
        Me.EconómicoToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.EconómicoToolStripMenuItem.Text = "&Económico"
        '
        'RemesasToolStripMenuItem
        '
        Me.RemesasToolStripMenuItem.Name = "RemesasToolStripMenuItem"
        Me.RemesasToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RemesasToolStripMenuItem.Text = "Remesas"
        '
        'TransferenciasToolStripMenuItem
        '
        Me.TransferenciasToolStripMenuItem.Name = "TransferenciasToolStripMenuItem"
        Me.TransferenciasToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.TransferenciasToolStripMenuItem.Text = "Transferencias"
        '
        'ContabilidadToolStripMenuItem
        '
        Me.ContabilidadToolStripMenuItem.Name = "ContabilidadToolStripMenuItem"
        Me.ContabilidadToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ContabilidadToolStripMenuItem.Text = "Contabilidad"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(180, 6)
        '
        'SellarYFirmarToolStripMenuItem
        '
        Me.SellarYFirmarToolStripMenuItem.Name = "SellarYFirmarToolStripMenuItem"
        Me.SellarYFirmarToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.SellarYFirmarToolStripMenuItem.Text = "Sellar y Firmar"
        '
        'AlmacenToolStripMenuItem
        '
        Me.AlmacenToolStripMenuItem.Name = "AlmacenToolStripMenuItem"
        Me.AlmacenToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AlmacenToolStripMenuItem.Text = "Almacen"
        '
        'GestorDeContenidoToolStripMenuItem
        '
        Me.GestorDeContenidoToolStripMenuItem.Name = "GestorDeContenidoToolStripMenuItem"
        Me.GestorDeContenidoToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.GestorDeContenidoToolStripMenuItem.Text = "Gestor de Contenido"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RegistroToolStripMenuItem, Me.ToolStripMenuItem8, Me.FacturaciónToolStripMenuItem1, Me.EconómicoToolStripMenuItem1, Me.ToolStripMenuItem14, Me.ImportarSábanaPREMAATToolStripMenuItem, Me.ImportarSábanaMUSAATPrimaFijaToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(62, 20)
        Me.EditMenu.Text = "&Agencia"
        '
        'RegistroToolStripMenuItem
        '
        Me.RegistroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EntradasToolStripMenuItem1, Me.SalidasToolStripMenuItem1})
        Me.RegistroToolStripMenuItem.Name = "RegistroToolStripMenuItem"
        Me.RegistroToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.RegistroToolStripMenuItem.Text = "&Registro"
        '
        'EntradasToolStripMenuItem1
        '
        Me.EntradasToolStripMenuItem1.Name = "EntradasToolStripMenuItem1"
        Me.EntradasToolStripMenuItem1.Size = New System.Drawing.Size(119, 22)
        Me.EntradasToolStripMenuItem1.Text = "Entradas"
        '
        'SalidasToolStripMenuItem1
        '
        Me.SalidasToolStripMenuItem1.Name = "SalidasToolStripMenuItem1"
        Me.SalidasToolStripMenuItem1.Size = New System.Drawing.Size(119, 22)
        Me.SalidasToolStripMenuItem1.Text = "Salidas"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(264, 6)
        '
        'FacturaciónToolStripMenuItem1
        '
        Me.FacturaciónToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevaFacturaToolStripMenuItem1, Me.BuscarFacturasToolStripMenuItem1})
        Me.FacturaciónToolStripMenuItem1.Name = "FacturaciónToolStripMenuItem1"
        Me.FacturaciónToolStripMenuItem1.Size = New System.Drawing.Size(267, 22)
        Me.FacturaciónToolStripMenuItem1.Text = "Facturación"
        '
        'NuevaFacturaToolStripMenuItem1
        '
        Me.NuevaFacturaToolStripMenuItem1.Name = "NuevaFacturaToolStripMenuItem1"
        Me.NuevaFacturaToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.NuevaFacturaToolStripMenuItem1.Text = "Nueva Factura"
        '
        'BuscarFacturasToolStripMenuItem1
        '
        Me.BuscarFacturasToolStripMenuItem1.Name = "BuscarFacturasToolStripMenuItem1"
        Me.BuscarFacturasToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.BuscarFacturasToolStripMenuItem1.Text = "Buscar Facturas"
        '
        'EconómicoToolStripMenuItem1
        '
        Me.EconómicoToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContabilidadToolStripMenuItem1})
        Me.EconómicoToolStripMenuItem1.Name = "EconómicoToolStripMenuItem1"
        Me.EconómicoToolStripMenuItem1.Size = New System.Drawing.Size(267, 22)
        Me.EconómicoToolStripMenuItem1.Text = "&Económico"
        '
        'ContabilidadToolStripMenuItem1
        '
        Me.ContabilidadToolStripMenuItem1.Name = "ContabilidadToolStripMenuItem1"
        Me.ContabilidadToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.ContabilidadToolStripMenuItem1.Text = "Contabilidad"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(264, 6)
        '
        'ImportarSábanaPREMAATToolStripMenuItem
        '
        Me.ImportarSábanaPREMAATToolStripMenuItem.Name = "ImportarSábanaPREMAATToolStripMenuItem"
        Me.ImportarSábanaPREMAATToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ImportarSábanaPREMAATToolStripMenuItem.Text = "Importar Sábana PREMAAT"
        '
        'ImportarSábanaMUSAATPrimaFijaToolStripMenuItem
        '
        Me.ImportarSábanaMUSAATPrimaFijaToolStripMenuItem.Name = "ImportarSábanaMUSAATPrimaFijaToolStripMenuItem"
        Me.ImportarSábanaMUSAATPrimaFijaToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ImportarSábanaMUSAATPrimaFijaToolStripMenuItem.Text = "Importar Sábana MUSAAT Prima Fija"
        '
        'FundaciónToolStripMenuItem
        '
        Me.FundaciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RegistroToolStripMenuItem2, Me.FacturaciónToolStripMenuItem2, Me.EconómicoToolStripMenuItem3})
        Me.FundaciónToolStripMenuItem.Name = "FundaciónToolStripMenuItem"
        Me.FundaciónToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.FundaciónToolStripMenuItem.Text = "Fundación"
        '
        'RegistroToolStripMenuItem2
        '
        Me.RegistroToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EntradasToolStripMenuItem2, Me.SalidasToolStripMenuItem2})
        Me.RegistroToolStripMenuItem2.Name = "RegistroToolStripMenuItem2"
        Me.RegistroToolStripMenuItem2.Size = New System.Drawing.Size(136, 22)
        Me.RegistroToolStripMenuItem2.Text = "Registro"
        '
        'EntradasToolStripMenuItem2
        '
        Me.EntradasToolStripMenuItem2.Name = "EntradasToolStripMenuItem2"
        Me.EntradasToolStripMenuItem2.Size = New System.Drawing.Size(119, 22)
        Me.EntradasToolStripMenuItem2.Text = "Entradas"
        '
        'SalidasToolStripMenuItem2
        '
        Me.SalidasToolStripMenuItem2.Name = "SalidasToolStripMenuItem2"
        Me.SalidasToolStripMenuItem2.Size = New System.Drawing.Size(119, 22)
        Me.SalidasToolStripMenuItem2.Text = "Salidas"
        '
        'FacturaciónToolStripMenuItem2
        '
        Me.FacturaciónToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevaFacturaToolStripMenuItem2, Me.ListadosToolStripMenuItem1})
        Me.FacturaciónToolStripMenuItem2.Name = "FacturaciónToolStripMenuItem2"
        Me.FacturaciónToolStripMenuItem2.Size = New System.Drawing.Size(136, 22)
        Me.FacturaciónToolStripMenuItem2.Text = "Facturación"
        '
        'NuevaFacturaToolStripMenuItem2
        '
        Me.NuevaFacturaToolStripMenuItem2.Name = "NuevaFacturaToolStripMenuItem2"
        Me.NuevaFacturaToolStripMenuItem2.Size = New System.Drawing.Size(180, 22)
        Me.NuevaFacturaToolStripMenuItem2.Text = "Nueva Factura"
        '
        'ListadosToolStripMenuItem1
        '
        Me.ListadosToolStripMenuItem1.Name = "ListadosToolStripMenuItem1"
        Me.ListadosToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ListadosToolStripMenuItem1.Text = "Listado Facturación "
        '
        'EconómicoToolStripMenuItem3
        '
        Me.EconómicoToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContabilidadToolStripMenuItem2})
        Me.EconómicoToolStripMenuItem3.Name = "EconómicoToolStripMenuItem3"
        Me.EconómicoToolStripMenuItem3.Size = New System.Drawing.Size(136, 22)
        Me.EconómicoToolStripMenuItem3.Text = "Económico"
        '
        'ContabilidadToolStripMenuItem2
        '
        Me.ContabilidadToolStripMenuItem2.Name = "ContabilidadToolStripMenuItem2"
        Me.ContabilidadToolStripMenuItem2.Size = New System.Drawing.Size(142, 22)
        Me.ContabilidadToolStripMenuItem2.Text = "Contabilidad"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColegiadosToolStripMenuItem, Me.PropietariosToolStripMenuItem, Me.ClientesToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(62, 20)
        Me.ViewMenu.Text = "A&gentes"
        '
        'ColegiadosToolStripMenuItem
        '
        Me.ColegiadosToolStripMenuItem.Name = "ColegiadosToolStripMenuItem"
        Me.ColegiadosToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.ColegiadosToolStripMenuItem.Text = "&Colegiados"
        '
        'PropietariosToolStripMenuItem
        '
        Me.PropietariosToolStripMenuItem.Name = "PropietariosToolStripMenuItem"
        Me.PropietariosToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.PropietariosToolStripMenuItem.Text = "&Propietarios"
        '
        'ClientesToolStripMenuItem
        '
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.ClientesToolStripMenuItem.Text = "&Clientes"
        '
        'EconómicoToolStripMenuItem2
        '
        Me.EconómicoToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CuentasContablesToolStripMenuItem, Me.FormasDePagoToolStripMenuItem, Me.BancosToolStripMenuItem, Me.ToolStripMenuItem15, Me.SalidasDeCajaToolStripMenuItem, Me.ListadoDeCajaToolStripMenuItem, Me.ToolStripMenuItem18, Me.FicheroFiscalidadColegiadosToolStripMenuItem, Me.ToolStripMenuItem19, Me.LibroFacturasEmitidasToolStripMenuItem, Me.DeclaraciónInformativa182ToolStripMenuItem, Me.Declaración347ToolStripMenuItem, Me.DeclaraciónIRPFMOD190ToolStripMenuItem})
        Me.EconómicoToolStripMenuItem2.Name = "EconómicoToolStripMenuItem2"
        Me.EconómicoToolStripMenuItem2.Size = New System.Drawing.Size(79, 20)
        Me.EconómicoToolStripMenuItem2.Text = "Económico"
        '
        'CuentasContablesToolStripMenuItem
        '
        Me.CuentasContablesToolStripMenuItem.Name = "CuentasContablesToolStripMenuItem"
        Me.CuentasContablesToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.CuentasContablesToolStripMenuItem.Text = "Cuentas Contables"
        '
        'FormasDePagoToolStripMenuItem
        '
        Me.FormasDePagoToolStripMenuItem.Name = "FormasDePagoToolStripMenuItem"
        Me.FormasDePagoToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.FormasDePagoToolStripMenuItem.Text = "Formas de Pago"
        '
        'BancosToolStripMenuItem
        '
        Me.BancosToolStripMenuItem.Name = "BancosToolStripMenuItem"
        Me.BancosToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.BancosToolStripMenuItem.Text = "Bancos"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(218, 6)
        '
        'SalidasDeCajaToolStripMenuItem
        '
        Me.SalidasDeCajaToolStripMenuItem.Name = "SalidasDeCajaToolStripMenuItem"
        Me.SalidasDeCajaToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SalidasDeCajaToolStripMenuItem.Text = "Salidas de Caja"
        '
        'ListadoDeCajaToolStripMenuItem
        '
        Me.ListadoDeCajaToolStripMenuItem.Name = "ListadoDeCajaToolStripMenuItem"
        Me.ListadoDeCajaToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ListadoDeCajaToolStripMenuItem.Text = "Listado Cuadre de Caja"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(218, 6)
        '
        'FicheroFiscalidadColegiadosToolStripMenuItem
        '
        Me.FicheroFiscalidadColegiadosToolStripMenuItem.Name = "FicheroFiscalidadColegiadosToolStripMenuItem"
        Me.FicheroFiscalidadColegiadosToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.FicheroFiscalidadColegiadosToolStripMenuItem.Text = "Fichero Fiscal Colegiados"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(218, 6)
        '
        'LibroFacturasEmitidasToolStripMenuItem
        '
        Me.LibroFacturasEmitidasToolStripMenuItem.Name = "LibroFacturasEmitidasToolStripMenuItem"
        Me.LibroFacturasEmitidasToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.LibroFacturasEmitidasToolStripMenuItem.Text = "Libro Facturas Emitidas"
        '
        'DeclaraciónInformativa182ToolStripMenuItem
        '
        Me.DeclaraciónInformativa182ToolStripMenuItem.Name = "DeclaraciónInformativa182ToolStripMenuItem"
        Me.DeclaraciónInformativa182ToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DeclaraciónInformativa182ToolStripMenuItem.Text = "Declaración Informativa 182"
        '
        'Declaración347ToolStripMenuItem
        '
        Me.Declaración347ToolStripMenuItem.Name = "Declaración347ToolStripMenuItem"
        Me.Declaración347ToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.Declaración347ToolStripMenuItem.Text = "Declaración 347"
        '
        'DeclaraciónIRPFMOD190ToolStripMenuItem
        '
        Me.DeclaraciónIRPFMOD190ToolStripMenuItem.Name = "DeclaraciónIRPFMOD190ToolStripMenuItem"
        Me.DeclaraciónIRPFMOD190ToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DeclaraciónIRPFMOD190ToolStripMenuItem.Text = "Declaración IRPF MOD.190"
        '
        'ListadosToolStripMenuItem
        '
        Me.ListadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContratosToolStripMenuItem1, Me.BolsaEmpleoToolStripMenuItem, Me.BolsaEmpleoTenerife, Me.BolsaEmpleoCordoba, Me.LiquidacionesAbonosToolStripMenuItem, Me.RemesasToolStripMenuItem1, Me.ToolStripMenuItem13, Me.InformesEstadísticosToolStripMenuItem, Me.InformesToolStripMenuItem, Me.IniciosDeObraToolStripMenuItem, Me.ReclamacionesToolStripMenuItem, Me.ToolStripMenuItem16, Me.EnvioEmailsMasivosToolStripMenuItem, Me.InformeCuotaBimestralToolStripMenuItem})
        Me.ListadosToolStripMenuItem.Name = "ListadosToolStripMenuItem"
        Me.ListadosToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ListadosToolStripMenuItem.Text = "Listados"
        '
        'ContratosToolStripMenuItem1
        '
        Me.ContratosToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CertificadoContratoToolStripMenuItem, Me.ListasFormaciónToolStripMenuItem})
        Me.ContratosToolStripMenuItem1.Name = "ContratosToolStripMenuItem1"
        Me.ContratosToolStripMenuItem1.Size = New System.Drawing.Size(203, 22)
        Me.ContratosToolStripMenuItem1.Text = "Colegiados"
        '
        'CertificadoContratoToolStripMenuItem
        '
        Me.CertificadoContratoToolStripMenuItem.Name = "CertificadoContratoToolStripMenuItem"
        Me.CertificadoContratoToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CertificadoContratoToolStripMenuItem.Text = "Listas Parametrizables"
        '
        'ListasFormaciónToolStripMenuItem
        '
        Me.ListasFormaciónToolStripMenuItem.Name = "ListasFormaciónToolStripMenuItem"
        Me.ListasFormaciónToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ListasFormaciónToolStripMenuItem.Text = "Listas Formación"
        '
        'BolsaEmpleoToolStripMenuItem
        '
        Me.BolsaEmpleoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AyuntamientoToolStripMenuItem, Me.ColegioToolStripMenuItem, Me.ConsumoToolStripMenuItem, Me.PeritosToolStripMenuItem, Me.JuntaToolStripMenuItem, Me.JuzgadosToolStripMenuItem, Me.NotarialesToolStripMenuItem})
        Me.BolsaEmpleoToolStripMenuItem.Name = "BolsaEmpleoToolStripMenuItem"
        Me.BolsaEmpleoToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.BolsaEmpleoToolStripMenuItem.Text = "Bolsa Empleo"
        '
        'AyuntamientoToolStripMenuItem
        '
        Me.AyuntamientoToolStripMenuItem.Name = "AyuntamientoToolStripMenuItem"
        Me.AyuntamientoToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.AyuntamientoToolStripMenuItem.Text = "Ayuntamiento"
        '
        'ColegioToolStripMenuItem
        '
        Me.ColegioToolStripMenuItem.Name = "ColegioToolStripMenuItem"
        Me.ColegioToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ColegioToolStripMenuItem.Text = "Colegio"
        '
        'ConsumoToolStripMenuItem
        '
        Me.ConsumoToolStripMenuItem.Name = "ConsumoToolStripMenuItem"
        Me.ConsumoToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ConsumoToolStripMenuItem.Text = "Consumo"
        '
        'PeritosToolStripMenuItem
        '
        Me.PeritosToolStripMenuItem.Name = "PeritosToolStripMenuItem"
        Me.PeritosToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.PeritosToolStripMenuItem.Text = "Diputación"
        '
        'JuntaToolStripMenuItem
        '
        Me.JuntaToolStripMenuItem.Name = "JuntaToolStripMenuItem"
        Me.JuntaToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.JuntaToolStripMenuItem.Text = "Junta"
        '
        'JuzgadosToolStripMenuItem
        '
        Me.JuzgadosToolStripMenuItem.Name = "JuzgadosToolStripMenuItem"
        Me.JuzgadosToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.JuzgadosToolStripMenuItem.Text = "Juzgados"
        '
        'NotarialesToolStripMenuItem
        '
        Me.NotarialesToolStripMenuItem.Name = "NotarialesToolStripMenuItem"
        Me.NotarialesToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.NotarialesToolStripMenuItem.Text = "Notariales"
        '
        'BolsaEmpleoTenerife
        '
        Me.BolsaEmpleoTenerife.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PeritosJudicialesToolStripMenuItem, Me.PeritosTercerosToolStripMenuItem, Me.EficienciaEnergéticaToolStripMenuItem, Me.ModeladoYPresentación3DToolStripMenuItem, Me.IEEToolStripMenuItem, Me.ActividadesToolStripMenuItem, Me.DirecciónFacultativaToolStripMenuItem, Me.CertificadosToolStripMenuItem, Me.ProyectoToolStripMenuItem, Me.TasacionesYValoracionesToolStripMenuItem, Me.SeguridadYSaludToolStripMenuItem, Me.PlanesDeAutoprotecciónYSeguridadToolStripMenuItem, Me.MedicionesDeTerrenosYEdificacionesToolStripMenuItem, Me.DirectorProyectoToolStripMenuItem, Me.CálculoEstructuralToolStripMenuItem, Me.ColaboraciónConElColegioToolStripMenuItem, Me.ControlDeCalidadToolStripMenuItem, Me.ColaboraciónConLaSociedadCivilToolStripMenuItem})
        Me.BolsaEmpleoTenerife.Name = "BolsaEmpleoTenerife"
        Me.BolsaEmpleoTenerife.Size = New System.Drawing.Size(203, 22)
        Me.BolsaEmpleoTenerife.Text = "Bolsa Empleo"
        '
        'PeritosJudicialesToolStripMenuItem
        '
        Me.PeritosJudicialesToolStripMenuItem.Name = "PeritosJudicialesToolStripMenuItem"
        Me.PeritosJudicialesToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.PeritosJudicialesToolStripMenuItem.Text = "Peritos Judiciales"
        '
        'PeritosTercerosToolStripMenuItem
        '
        Me.PeritosTercerosToolStripMenuItem.Name = "PeritosTercerosToolStripMenuItem"
        Me.PeritosTercerosToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.PeritosTercerosToolStripMenuItem.Text = "Peritos Terceros"
        '
        'EficienciaEnergéticaToolStripMenuItem
        '
        Me.EficienciaEnergéticaToolStripMenuItem.Name = "EficienciaEnergéticaToolStripMenuItem"
        Me.EficienciaEnergéticaToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.EficienciaEnergéticaToolStripMenuItem.Text = "Eficiencia Energética"
        '
        'ModeladoYPresentación3DToolStripMenuItem
        '
        Me.ModeladoYPresentación3DToolStripMenuItem.Name = "ModeladoYPresentación3DToolStripMenuItem"
        Me.ModeladoYPresentación3DToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.ModeladoYPresentación3DToolStripMenuItem.Text = "Modelado y Presentación 3D"
        '
        'IEEToolStripMenuItem
        '
        Me.IEEToolStripMenuItem.Name = "IEEToolStripMenuItem"
        Me.IEEToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.IEEToolStripMenuItem.Text = "I.E.E"
        '
        'ActividadesToolStripMenuItem
        '
        Me.ActividadesToolStripMenuItem.Name = "ActividadesToolStripMenuItem"
        Me.ActividadesToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.ActividadesToolStripMenuItem.Text = "Actividades"
        '
        'DirecciónFacultativaToolStripMenuItem
        '
        Me.DirecciónFacultativaToolStripMenuItem.Name = "DirecciónFacultativaToolStripMenuItem"
        Me.DirecciónFacultativaToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.DirecciónFacultativaToolStripMenuItem.Text = "Dirección Facultativa"
        '
        'CertificadosToolStripMenuItem
        '
        Me.CertificadosToolStripMenuItem.Name = "CertificadosToolStripMenuItem"
        Me.CertificadosToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.CertificadosToolStripMenuItem.Text = "Certificados"
        '
        'ProyectoToolStripMenuItem
        '
        Me.ProyectoToolStripMenuItem.Name = "ProyectoToolStripMenuItem"
        Me.ProyectoToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.ProyectoToolStripMenuItem.Text = "Proyecto"
        '
        'TasacionesYValoracionesToolStripMenuItem
        '
        Me.TasacionesYValoracionesToolStripMenuItem.Name = "TasacionesYValoracionesToolStripMenuItem"
        Me.TasacionesYValoracionesToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.TasacionesYValoracionesToolStripMenuItem.Text = "Tasaciones y Valoraciones"
        '
        'SeguridadYSaludToolStripMenuItem
        '
        Me.SeguridadYSaludToolStripMenuItem.Name = "SeguridadYSaludToolStripMenuItem"
        Me.SeguridadYSaludToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.SeguridadYSaludToolStripMenuItem.Text = "Seguridad y Salud"
        '
        'PlanesDeAutoprotecciónYSeguridadToolStripMenuItem
        '
        Me.PlanesDeAutoprotecciónYSeguridadToolStripMenuItem.Name = "PlanesDeAutoprotecciónYSeguridadToolStripMenuItem"
        Me.PlanesDeAutoprotecciónYSeguridadToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.PlanesDeAutoprotecciónYSeguridadToolStripMenuItem.Text = "Planes de Autoprotección y Seguridad"
        '
        'MedicionesDeTerrenosYEdificacionesToolStripMenuItem
        '
        Me.MedicionesDeTerrenosYEdificacionesToolStripMenuItem.Name = "MedicionesDeTerrenosYEdificacionesToolStripMenuItem"
        Me.MedicionesDeTerrenosYEdificacionesToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.MedicionesDeTerrenosYEdificacionesToolStripMenuItem.Text = "Mediciones de Terrenos y Edificaciones"
        '
        'DirectorProyectoToolStripMenuItem
        '
        Me.DirectorProyectoToolStripMenuItem.Name = "DirectorProyectoToolStripMenuItem"
        Me.DirectorProyectoToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.DirectorProyectoToolStripMenuItem.Text = "Director Proyecto"
        '
        'CálculoEstructuralToolStripMenuItem
        '
        Me.CálculoEstructuralToolStripMenuItem.Name = "CálculoEstructuralToolStripMenuItem"
        Me.CálculoEstructuralToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.CálculoEstructuralToolStripMenuItem.Text = "Cálculo Estructural"
        '
        'ColaboraciónConElColegioToolStripMenuItem
        '
        Me.ColaboraciónConElColegioToolStripMenuItem.Name = "ColaboraciónConElColegioToolStripMenuItem"
        Me.ColaboraciónConElColegioToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.ColaboraciónConElColegioToolStripMenuItem.Text = "Colaboración con el Colegio"
        '
        'ControlDeCalidadToolStripMenuItem
        '
        Me.ControlDeCalidadToolStripMenuItem.Name = "ControlDeCalidadToolStripMenuItem"
        Me.ControlDeCalidadToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.ControlDeCalidadToolStripMenuItem.Text = "Control de Calidad"
        '
        'ColaboraciónConLaSociedadCivilToolStripMenuItem
        '
        Me.ColaboraciónConLaSociedadCivilToolStripMenuItem.Name = "ColaboraciónConLaSociedadCivilToolStripMenuItem"
        Me.ColaboraciónConLaSociedadCivilToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.ColaboraciónConLaSociedadCivilToolStripMenuItem.Text = "Colaboración con la Sociedad Civil"
        '
        'BolsaEmpleoCordoba
        '
        Me.BolsaEmpleoCordoba.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PeritosJudicialesToolStripMenuItem1, Me.PeritosTercerosToolStripMenuItem1, Me.CEEToolStripMenuItem, Me.ParticularesToolStripMenuItem})
        Me.BolsaEmpleoCordoba.Name = "BolsaEmpleoCordoba"
        Me.BolsaEmpleoCordoba.Size = New System.Drawing.Size(203, 22)
        Me.BolsaEmpleoCordoba.Text = "Bolsa Empleo"
        '
        'PeritosJudicialesToolStripMenuItem1
        '
        Me.PeritosJudicialesToolStripMenuItem1.Name = "PeritosJudicialesToolStripMenuItem1"
        Me.PeritosJudicialesToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.PeritosJudicialesToolStripMenuItem1.Text = "Peritos Judiciales"
        '
        'PeritosTercerosToolStripMenuItem1
        '
        Me.PeritosTercerosToolStripMenuItem1.Name = "PeritosTercerosToolStripMenuItem1"
        Me.PeritosTercerosToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.PeritosTercerosToolStripMenuItem1.Text = "Peritos Terceros"
        '
        'CEEToolStripMenuItem
        '
        Me.CEEToolStripMenuItem.Name = "CEEToolStripMenuItem"
        Me.CEEToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.CEEToolStripMenuItem.Text = "CEE"
        '
        'ParticularesToolStripMenuItem
        '
        Me.ParticularesToolStripMenuItem.Name = "ParticularesToolStripMenuItem"
        Me.ParticularesToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ParticularesToolStripMenuItem.Text = "Particulares"
        '
        'LiquidacionesAbonosToolStripMenuItem
        '
        Me.LiquidacionesAbonosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadoEntreFechasToolStripMenuItem})
        Me.LiquidacionesAbonosToolStripMenuItem.Name = "LiquidacionesAbonosToolStripMenuItem"
        Me.LiquidacionesAbonosToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.LiquidacionesAbonosToolStripMenuItem.Text = "Liquidaciones/Abonos"
        '
        'ListadoEntreFechasToolStripMenuItem
        '
        Me.ListadoEntreFechasToolStripMenuItem.Name = "ListadoEntreFechasToolStripMenuItem"
        Me.ListadoEntreFechasToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ListadoEntreFechasToolStripMenuItem.Text = "Listado entre Fechas"
        '
        'RemesasToolStripMenuItem1
        '
        Me.RemesasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NºDeRemesaToolStripMenuItem})
        Me.RemesasToolStripMenuItem1.Name = "RemesasToolStripMenuItem1"
        Me.RemesasToolStripMenuItem1.Size = New System.Drawing.Size(203, 22)
        Me.RemesasToolStripMenuItem1.Text = "Remesas"
        '
        'NºDeRemesaToolStripMenuItem
        '
        Me.NºDeRemesaToolStripMenuItem.Name = "NºDeRemesaToolStripMenuItem"
        Me.NºDeRemesaToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.NºDeRemesaToolStripMenuItem.Text = "Listado de Remesa"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(200, 6)
        '
        'InformesEstadísticosToolStripMenuItem
        '
        Me.InformesEstadísticosToolStripMenuItem.Name = "InformesEstadísticosToolStripMenuItem"
        Me.InformesEstadísticosToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.InformesEstadísticosToolStripMenuItem.Text = "Informes Estadísticos"
        '
        'InformesToolStripMenuItem
        '
        Me.InformesToolStripMenuItem.Name = "InformesToolStripMenuItem"
        Me.InformesToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.InformesToolStripMenuItem.Text = "Informes"
        '
        'IniciosDeObraToolStripMenuItem
        '
        Me.IniciosDeObraToolStripMenuItem.Name = "IniciosDeObraToolStripMenuItem"
        Me.IniciosDeObraToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.IniciosDeObraToolStripMenuItem.Text = "Inicios de Obra"
        '
        'ReclamacionesToolStripMenuItem
        '
        Me.ReclamacionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AvisosDeGastosToolStripMenuItem, Me.CartasReclamaciónPropiedadToolStripMenuItem})
        Me.ReclamacionesToolStripMenuItem.Name = "ReclamacionesToolStripMenuItem"
        Me.ReclamacionesToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ReclamacionesToolStripMenuItem.Text = "Reclamaciones"
        '
        'AvisosDeGastosToolStripMenuItem
        '
        Me.AvisosDeGastosToolStripMenuItem.Name = "AvisosDeGastosToolStripMenuItem"
        Me.AvisosDeGastosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.AvisosDeGastosToolStripMenuItem.Text = "Avisos de Gastos"
        '
        'CartasReclamaciónPropiedadToolStripMenuItem
        '
        Me.CartasReclamaciónPropiedadToolStripMenuItem.Name = "CartasReclamaciónPropiedadToolStripMenuItem"
        Me.CartasReclamaciónPropiedadToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CartasReclamaciónPropiedadToolStripMenuItem.Text = "Cartas Reclamación Propiedad"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(200, 6)
        '
        'EnvioEmailsMasivosToolStripMenuItem
        '
        Me.EnvioEmailsMasivosToolStripMenuItem.Name = "EnvioEmailsMasivosToolStripMenuItem"
        Me.EnvioEmailsMasivosToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.EnvioEmailsMasivosToolStripMenuItem.Text = "Envio Cartas Masivas"
        '
        'InformeCuotaBimestralToolStripMenuItem
        '
        Me.InformeCuotaBimestralToolStripMenuItem.Name = "InformeCuotaBimestralToolStripMenuItem"
        Me.InformeCuotaBimestralToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.InformeCuotaBimestralToolStripMenuItem.Text = "Informe Cuota Bimestral"
        '
        'RemesasToolStripMenuItem2
        '
        Me.RemesasToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevaRemesaToolStripMenuItem, Me.HistóricoDeRemesasToolStripMenuItem, Me.ToolStripMenuItem21, Me.AyudaGenerarCuotasColegialesToolStripMenuItem, Me.ToolStripMenuItem22, Me.DEMONuevasRemesasToolStripMenuItem})
        Me.RemesasToolStripMenuItem2.Name = "RemesasToolStripMenuItem2"
        Me.RemesasToolStripMenuItem2.Size = New System.Drawing.Size(65, 20)
        Me.RemesasToolStripMenuItem2.Text = "Remesas"
        '
        'AgregarNuevaRemesaToolStripMenuItem
        '
        Me.AgregarNuevaRemesaToolStripMenuItem.Name = "AgregarNuevaRemesaToolStripMenuItem"
        Me.AgregarNuevaRemesaToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.AgregarNuevaRemesaToolStripMenuItem.Text = "Agregar Nueva Remesa"
        '
        'HistóricoDeRemesasToolStripMenuItem
        '
        Me.HistóricoDeRemesasToolStripMenuItem.Name = "HistóricoDeRemesasToolStripMenuItem"
        Me.HistóricoDeRemesasToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HistóricoDeRemesasToolStripMenuItem.Text = "Histórico de Remesas "
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(241, 6)
        '
        'AyudaGenerarCuotasColegialesToolStripMenuItem
        '
        Me.AyudaGenerarCuotasColegialesToolStripMenuItem.Name = "AyudaGenerarCuotasColegialesToolStripMenuItem"
        Me.AyudaGenerarCuotasColegialesToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.AyudaGenerarCuotasColegialesToolStripMenuItem.Text = "Ayuda generar cuotas colegiales"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(241, 6)
        '
        'DEMONuevasRemesasToolStripMenuItem
        '
        Me.DEMONuevasRemesasToolStripMenuItem.Name = "DEMONuevasRemesasToolStripMenuItem"
        Me.DEMONuevasRemesasToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.DEMONuevasRemesasToolStripMenuItem.Text = "DEMO Nuevas Remesas"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferenciasToolStripMenuItem1})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(95, 20)
        Me.ToolsMenu.Text = "Transferencias"
        '
        'TransferenciasToolStripMenuItem1
        '
        Me.TransferenciasToolStripMenuItem1.Name = "TransferenciasToolStripMenuItem1"
        Me.TransferenciasToolStripMenuItem1.Size = New System.Drawing.Size(212, 22)
        Me.TransferenciasToolStripMenuItem1.Text = "Listados de Transferencias"
        '
        'AdministradorToolStripMenuItem
        '
        Me.AdministradorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PoblacionesToolStripMenuItem, Me.UsuariosToolStripMenuItem, Me.CuentasEmailToolStripMenuItem, Me.ToolStripMenuItem9, Me.ParámetrosToolStripMenuItem, Me.RutasToolStripMenuItem, Me.ToolStripMenuItem10, Me.TablasFacturaciónToolStripMenuItem, Me.ToolStripMenuItem11, Me.IToolStripMenuItem, Me.TraspasoIncidenciasToolStripMenuItem, Me.ToolStripMenuItem17, Me.EliminarBloqueosContratosToolStripMenuItem, Me.EliminarBloqueosDeVisadosToolStripMenuItem, Me.ToolStripMenuItem20, Me.CambioFechaDeOperacionesToolStripMenuItem, Me.LogsToolStripMenuItem})
        Me.AdministradorToolStripMenuItem.Name = "AdministradorToolStripMenuItem"
        Me.AdministradorToolStripMenuItem.Size = New System.Drawing.Size(95, 20)
        Me.AdministradorToolStripMenuItem.Text = "A&dministrador"
        '
        'PoblacionesToolStripMenuItem
        '
        Me.PoblacionesToolStripMenuItem.Name = "PoblacionesToolStripMenuItem"
        Me.PoblacionesToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.PoblacionesToolStripMenuItem.Text = "Poblaciones"
        '
        'UsuariosToolStripMenuItem
        '
        Me.UsuariosToolStripMenuItem.Name = "UsuariosToolStripMenuItem"
        Me.UsuariosToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.UsuariosToolStripMenuItem.Text = "&Usuarios"
        '
        'CuentasEmailToolStripMenuItem
        '
        Me.CuentasEmailToolStripMenuItem.Name = "CuentasEmailToolStripMenuItem"
        Me.CuentasEmailToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.CuentasEmailToolStripMenuItem.Text = "Cuentas Email"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(237, 6)
        '
        'ParámetrosToolStripMenuItem
        '
        Me.ParámetrosToolStripMenuItem.Name = "ParámetrosToolStripMenuItem"
        Me.ParámetrosToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.ParámetrosToolStripMenuItem.Text = "&Parámetros"
        '
        'RutasToolStripMenuItem
        '
        Me.RutasToolStripMenuItem.Name = "RutasToolStripMenuItem"
        Me.RutasToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.RutasToolStripMenuItem.Text = "Rutas"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(237, 6)
        '
        'TablasFacturaciónToolStripMenuItem
        '
        Me.TablasFacturaciónToolStripMenuItem.Name = "TablasFacturaciónToolStripMenuItem"
        Me.TablasFacturaciónToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.TablasFacturaciónToolStripMenuItem.Text = "Tablas Facturación"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(237, 6)
        '
        'IToolStripMenuItem
        '
        Me.IToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualizarColegiadosToolStripMenuItem})
        Me.IToolStripMenuItem.Name = "IToolStripMenuItem"
        Me.IToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.IToolStripMenuItem.Text = "galvaTorCloud"
        '
        'ActualizarColegiadosToolStripMenuItem
        '
        Me.ActualizarColegiadosToolStripMenuItem.Name = "ActualizarColegiadosToolStripMenuItem"
        Me.ActualizarColegiadosToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ActualizarColegiadosToolStripMenuItem.Text = "Actualizar Colegiados"
        '
        'TraspasoIncidenciasToolStripMenuItem
        '
        Me.TraspasoIncidenciasToolStripMenuItem.Name = "TraspasoIncidenciasToolStripMenuItem"
        Me.TraspasoIncidenciasToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.TraspasoIncidenciasToolStripMenuItem.Text = "Traspaso Incidencias"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(237, 6)
        '
        'EliminarBloqueosContratosToolStripMenuItem
        '
        Me.EliminarBloqueosContratosToolStripMenuItem.Name = "EliminarBloqueosContratosToolStripMenuItem"
        Me.EliminarBloqueosContratosToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.EliminarBloqueosContratosToolStripMenuItem.Text = "Eliminar Bloqueos de Contratos"
        '
        'EliminarBloqueosDeVisadosToolStripMenuItem
        '
        Me.EliminarBloqueosDeVisadosToolStripMenuItem.Name = "EliminarBloqueosDeVisadosToolStripMenuItem"
        Me.EliminarBloqueosDeVisadosToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.EliminarBloqueosDeVisadosToolStripMenuItem.Text = "Eliminar Bloqueos de Visados"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(237, 6)
        '
        'CambioFechaDeOperacionesToolStripMenuItem
        '
        Me.CambioFechaDeOperacionesToolStripMenuItem.Name = "CambioFechaDeOperacionesToolStripMenuItem"
        Me.CambioFechaDeOperacionesToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.CambioFechaDeOperacionesToolStripMenuItem.Text = "Cambio Fecha de Operaciones"
        '
        'LogsToolStripMenuItem
        '
        Me.LogsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SMSToolStripMenuItem, Me.ErroresYAccesosToolStripMenuItem})
        Me.LogsToolStripMenuItem.Name = "LogsToolStripMenuItem"
        Me.LogsToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.LogsToolStripMenuItem.Text = "logs"
        '
        'SMSToolStripMenuItem
        '
        Me.SMSToolStripMenuItem.Name = "SMSToolStripMenuItem"
        Me.SMSToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SMSToolStripMenuItem.Text = "Histórico SMS"
        '
        'ErroresYAccesosToolStripMenuItem
        '
        Me.ErroresYAccesosToolStripMenuItem.Name = "ErroresYAccesosToolStripMenuItem"
        Me.ErroresYAccesosToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ErroresYAccesosToolStripMenuItem.Text = "Errores y Accesos"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem2, Me.ActivarMenúToolStripMenuItem, Me.DesactivarMenúToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(67, 20)
        Me.ToolStripMenuItem1.Text = "&Ventanas"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItem3.Text = "&Cascada"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItem4.Text = "Mosaico &vertical"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItem5.Text = "Mosaico &horizontal"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItem6.Text = "C&errar todo"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(172, 6)
        '
        'ActivarMenúToolStripMenuItem
        '
        Me.ActivarMenúToolStripMenuItem.Name = "ActivarMenúToolStripMenuItem"
        Me.ActivarMenúToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ActivarMenúToolStripMenuItem.Text = "Activar Menú"
        '
        'DesactivarMenúToolStripMenuItem
        '
        Me.DesactivarMenúToolStripMenuItem.Name = "DesactivarMenúToolStripMenuItem"
        Me.DesactivarMenúToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.DesactivarMenúToolStripMenuItem.Text = "Desactivar Menú"
        '
        'IncidenciasToolStripMenuItem
        '
        Me.IncidenciasToolStripMenuItem.Name = "IncidenciasToolStripMenuItem"
        Me.IncidenciasToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.IncidenciasToolStripMenuItem.Text = "Incidencias"
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'ZalvovelToolStripMenuItem
        '
        Me.ZalvovelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RutaClickOnceToolStripMenuItem, Me.INSERTINTOCONTRATOSToolStripMenuItem, Me.RemesasTodoToolStripMenuItem, Me.EliminarColegiadosDeLaWebToolStripMenuItem, Me.ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem, Me.CambiarColegioToolStripMenuItem, Me.VerLogToolStripMenuItem})
        Me.ZalvovelToolStripMenuItem.Name = "ZalvovelToolStripMenuItem"
        Me.ZalvovelToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.ZalvovelToolStripMenuItem.Text = "zalvovel"
        '
        'RutaClickOnceToolStripMenuItem
        '
        Me.RutaClickOnceToolStripMenuItem.Name = "RutaClickOnceToolStripMenuItem"
        Me.RutaClickOnceToolStripMenuItem.Size = New System.Drawing.Size(329, 22)
        Me.RutaClickOnceToolStripMenuItem.Text = "Ruta click Once"
        '
        'INSERTINTOCONTRATOSToolStripMenuItem
        '
        Me.INSERTINTOCONTRATOSToolStripMenuItem.Name = "INSERTINTOCONTRATOSToolStripMenuItem"
        Me.INSERTINTOCONTRATOSToolStripMenuItem.Size = New System.Drawing.Size(329, 22)
        Me.INSERTINTOCONTRATOSToolStripMenuItem.Text = "INSERT INTO CONTRATOS"
        '
        'RemesasTodoToolStripMenuItem
        '
        Me.RemesasTodoToolStripMenuItem.Name = "RemesasTodoToolStripMenuItem"
        Me.RemesasTodoToolStripMenuItem.Size = New System.Drawing.Size(329, 22)
        Me.RemesasTodoToolStripMenuItem.Text = "Remesas Todo"
        '
        'EliminarColegiadosDeLaWebToolStripMenuItem
        '
        Me.EliminarColegiadosDeLaWebToolStripMenuItem.Name = "EliminarColegiadosDeLaWebToolStripMenuItem"
        Me.EliminarColegiadosDeLaWebToolStripMenuItem.Size = New System.Drawing.Size(329, 22)
        Me.EliminarColegiadosDeLaWebToolStripMenuItem.Text = "Eliminar colegiados de la web"
        '
        'ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem
        '
        Me.ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem.Name = "ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem"
        Me.ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem.Size = New System.Drawing.Size(329, 22)
        Me.ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem.Text = "Convertir Nombre en Nombre Apellidos para VU"
        '
        'CambiarColegioToolStripMenuItem
        '
        Me.CambiarColegioToolStripMenuItem.Name = "CambiarColegioToolStripMenuItem"
        Me.CambiarColegioToolStripMenuItem.Size = New System.Drawing.Size(329, 22)
        Me.CambiarColegioToolStripMenuItem.Text = "Cambiar Colegio"
        '
        'VerLogToolStripMenuItem
        '
        Me.VerLogToolStripMenuItem.Name = "VerLogToolStripMenuItem"
        Me.VerLogToolStripMenuItem.Size = New System.Drawing.Size(329, 22)
        Me.VerLogToolStripMenuItem.Text = "Ver Log"
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.SystemColors.HighlightText
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 729)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1361, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(42, 17)
        Me.ToolStripStatusLabel.Text = "Estado"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'Timer1
        '
        '
        'fPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1361, 751)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "fPrincipal"
        Me.Text = "syveZo"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fPrincipal
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared Friend WithEvents. WithEvents is what lets a Handles clause name
    ''' the field, so dropping it breaks every Handles clause that refers to that item. Friend lets
    ''' any code in this assembly reach the item, for example to enable or hide it.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A ToolStripStatusLabel shows text only after it is added to a StatusStrip's Items
    ''' collection, and setting its Text is how code puts a message on that bar. The field holds
    ''' Nothing until an instance is assigned, so writing to it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A StatusStrip docks to the form's bottom edge by default and hosts its labels through Items.
    ''' If the strip is removed from the form, its label goes with it, and status messages written
    ''' afterwards update a control that is no longer shown.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' A top-level ToolStripMenuItem shows its children through its DropDownItems collection.
    ''' Declaring the field creates nothing and places nothing on a menu. The item exists only once
    ''' an instance is assigned and added to a strip.
    ''' </summary>
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Field order in this class does not set menu order. The left-to-right order of the top menus
    ''' follows this MenuStrip's Items collection, and each drop-down follows the order of its own
    ''' DropDownItems.
    ''' </summary>
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' RegistroToolStripMenuItem and its suffixed copies are separate objects with the same
    ''' caption. A Handles clause that names one of them reacts only to that object, so a shared
    ''' action needs every field listed in the clause or a handler for each.
    ''' </summary>
    Friend WithEvents RegistroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Of the numbered fields, 1 and 3 through 6 are ToolStripMenuItems, while 2 and 7 through 23
    ''' are ToolStripSeparators. Check the declared type before using one, because the number alone
    ''' does not say which kind it is.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Assigning a new object to a WithEvents field moves every Handles-bound handler from the old
    ''' object to the new one, and assigning Nothing unhooks them. An item replaced at run time
    ''' therefore keeps its handlers only if the new instance is stored in this field.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Trailing digits here and on other repeated captions, up to 3, only keep the field names
    ''' unique. They say nothing about which menu the item belongs to or where it appears.
    ''' </summary>
    Friend WithEvents RegistroToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Entradas and Salidas each appear three times: without a suffix, with 1 and with 2. The
    ''' captions can match, so code that must know which entry was clicked should compare the sender
    ''' with these fields rather than read its Text.
    ''' </summary>
    Friend WithEvents EntradasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContratosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declaring these fields next to ContratosToolStripMenuItem does not make them its children.
    ''' Parentage comes only from the DropDownItems collection an item is added to. Adding an item
    ''' to a second collection removes it from the first, because an item has one owner at a time.
    ''' </summary>
    Friend WithEvents NuevoContratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RevisarContratosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContratoDePruebasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EntradasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SalidasToolStripMenuItem is a prefix of this name and of SalidasToolStripMenuItem2. A plain
    ''' text replace on the unsuffixed name therefore also rewrites these, while a whole-word or
    ''' symbol-aware rename keeps them apart. The same holds for every suffixed field here.
    ''' </summary>
    Friend WithEvents SalidasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Accented letters and º are valid in Visual Basic identifiers. The file must be saved in an
    ''' encoding that preserves them, or references to these fields will no longer match their
    ''' declarations.
    ''' </summary>
    Friend WithEvents EconómicoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' RemesasToolStripMenuItem, its suffixed copies and the other items with Remesa in their names
    ''' are independent objects. Disabling one leaves the rest untouched, so a rule that must cover
    ''' all of them has to set each field.
    ''' </summary>
    Friend WithEvents RemesasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferenciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EconómicoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColegiadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropietariosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdministradorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Enabled = False greys a menu item and stops its Click event, while Visible = False hides it.
    ''' On a parent item, either setting also keeps its DropDownItems out of reach.
    ''' </summary>
    Friend WithEvents UsuariosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParámetrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GalvaTorCloudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarContratosGalvaTorCloudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip appears only when it is assigned to a control's ContextMenuStrip property
    ''' or shown explicitly. Declaring it puts nothing on screen.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ListadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LiquidacionesAbonosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListadoEntreFechasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemesasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Lookalike characters, such as ° or a plain o, written in place of º do not name this field,
    ''' so a reference typed that way fails to compile.
    ''' </summary>
    Friend WithEvents NºDeRemesaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name, ToolStripMenuItem2 is a ToolStripSeparator, as are the other numbered
    ''' ToolStripMenuItem fields below that are declared with that type. It only draws a divider
    ''' line. Code that treats it as a ToolStripMenuItem, for example by setting Checked or adding
    ''' DropDownItems, will not compile.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The types of ActivarMenú and DesactivarMenú create no link between them. Any rule that ties
    ''' one item's Enabled or Visible state to the other's exists only in the code that sets those
    ''' properties.
    ''' </summary>
    Friend WithEvents ActivarMenúToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesactivarMenúToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Facturación appears as three fields: without a suffix, with 1 and with 2. NuevaFactura
    ''' follows the same pattern. Each is a distinct object, so enabling or hiding one leaves the
    ''' others as they are.
    ''' </summary>
    Friend WithEvents FacturaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FacturaciónToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContratosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificadoContratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevaFacturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuscarFacturasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncidenciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevaFacturaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuscarFacturasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContabilidadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContabilidadToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RutasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TablasFacturaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CuentasEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualizarColegiadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemesasToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarNuevaRemesaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A separator takes no part in menu commands. Where it draws depends only on its position in
    ''' the Items or DropDownItems collection it belongs to, so moving entries can leave a separator
    ''' at the top or bottom of a list.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EconómicoToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CuentasContablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormasDePagoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SellarYFirmarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InformesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PoblacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraspasoIncidenciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZalvovelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RutaClickOnceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents INSERTINTOCONTRATOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BancosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemesasTodoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistóricoDeRemesasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportarSábanaPREMAATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReclamacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CartasReclamaciónPropiedadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalidasDeCajaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListadoDeCajaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EnvioEmailsMasivosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FicheroFiscalidadColegiadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EliminarBloqueosContratosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarBloqueosDeVisadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IniciosDeObraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LibroFacturasEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeclaraciónInformativa182ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CambioFechaDeOperacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarColegiadosDeLaWebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlmacenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Digits are allowed anywhere in a Visual Basic identifier except the first character. These
    ''' names compile as written, but a rename that put a digit first would not.
    ''' </summary>
    Friend WithEvents Declaración347ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FundaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Visual Basic compares identifiers without regard to case. A new field spelled like
    ''' RegistroToolStripMenuItem2 in different casing therefore collides with this one instead of
    ''' becoming a new member.
    ''' </summary>
    Friend WithEvents RegistroToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EntradasToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalidasToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AyudaGenerarCuotasColegialesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturaciónToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListadosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevaFacturaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EconómicoToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContabilidadToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DEMONuevasRemesasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferenciasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BolsaEmpleoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeritosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColegioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JuzgadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AyuntamientoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JuntaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsumoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotarialesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarSábanaMUSAATPrimaFijaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeclaraciónIRPFMOD190ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarColegioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestorDeContenidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvisosDeGastosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListasFormaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgendaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CursosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErroresYAccesosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A menu item's Text is independent of its field name. The caption shown for this or any entry
    ''' can change without touching references, but renaming the field requires updating every
    ''' Handles clause and reference.
    ''' </summary>
    Friend WithEvents InformeCuotaBimestralToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler may change these
    ''' menu items directly without marshalling. It raises nothing until it is enabled or started. A
    ''' handler that runs longer than the interval freezes the window instead of running twice at
    ''' once.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' BolsaEmpleoTenerife and BolsaEmpleoCordoba drop the ToolStripMenuItem suffix but are
    ''' ordinary menu items. Cordoba is spelled without an accent, and Visual Basic treats ó and o
    ''' as different characters, so a reference written Córdoba does not resolve to this field.
    ''' </summary>
    Friend WithEvents BolsaEmpleoTenerife As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeritosJudicialesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeritosTercerosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BolsaEmpleoCordoba As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These two fields repeat the captions of the unsuffixed Peritos pair above, but they are
    ''' separate objects. A handler listed for one pair does not fire for the other.
    ''' </summary>
    Friend WithEvents PeritosJudicialesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeritosTercerosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CEEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The items from Particulares through InformesEstadísticos are independent entries. If one
    ''' handler serves many of them, comparing sender with these fields tells which was chosen,
    ''' whereas comparing Text breaks as soon as a caption changes.
    ''' </summary>
    Friend WithEvents ParticularesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EficienciaEnergéticaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeladoYPresentación3DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IEEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActividadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DirecciónFacultativaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProyectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TasacionesYValoracionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeguridadYSaludToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlanesDeAutoprotecciónYSeguridadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MedicionesDeTerrenosYEdificacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DirectorProyectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CálculoEstructuralToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColaboraciónConElColegioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlDeCalidadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColaboraciónConLaSociedadCivilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' InformesEstadísticosToolStripMenuItem and InformesToolStripMenuItem share only a prefix.
    ''' Neither is a child of the other unless one is added to the other's DropDownItems.
    ''' </summary>
    Friend WithEvents InformesEstadísticosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is the only field here that is not a designer component. As an Integer field it starts
    ''' at 0 for each new fPrincipal instance.
    ''' </summary>
    Private m_ChildFormNumber As Integer

End Class

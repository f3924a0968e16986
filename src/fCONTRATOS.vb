<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the other parts of this partial class bind to these
    ''' fields. Assigning a new object to one detaches the handlers from the old object and attaches
    ''' them to the new one. Renaming or removing a field breaks every Handles clause that names it,
    ''' so such changes must be made in both places together.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' MenuStrip1 holds the top-level menu. The items below it are nested through DropDownItems
    ''' collections, so moving an item between menus changes its parent collection, not this field.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' A menu item that owns drop-down items opens its list when clicked, but it still raises its
    ''' own Click event. A handler on a parent item therefore runs before the user picks a child.
    ''' </summary>
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HojaDeEncargoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncidenciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These Labels show values set from code, and the user cannot edit them. Their Text is always
    ''' a String, so any value read back from one, such as a date or a number, must be parsed.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblImportacion As System.Windows.Forms.Label
    Friend WithEvents lblmensajes As System.Windows.Forms.Label
    Friend WithEvents lblexistenINCIDENCIAS As System.Windows.Forms.Label
    ''' <summary>
    ''' Buttons raise Click both when pressed and when PerformClick is called from code, so a
    ''' handler bound here may run from either path.
    ''' </summary>
    Friend WithEvents cmdGuardar As System.Windows.Forms.Button
    ''' <summary>
    ''' The short type name Button resolves through an import of System.Windows.Forms for the file
    ''' or project. It is the same type as the fully qualified declarations around it.
    ''' </summary>
    Friend WithEvents cmdActualizar As Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As Button
    Friend WithEvents cmdIncidencias As System.Windows.Forms.Button
    ''' <summary>
    ''' Controls placed in a Panel move, hide and disable with it. Setting Enabled or Visible on the
    ''' panel affects every child without changing the children's own property values.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' FechaContrato, FechaVisado, FechaFin and FechaCertificado are Labels, not date pickers. The
    ''' dates appear as plain text, with no picker, no range check and no parsing when shown.
    ''' </summary>
    Friend WithEvents FechaContrato As System.Windows.Forms.Label
    Friend WithEvents CodExpediente As System.Windows.Forms.Label
    Friend WithEvents txtcodObra As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents FechaVisado As System.Windows.Forms.Label
    Friend WithEvents CodVisado As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents FechaFin As System.Windows.Forms.Label
    Friend WithEvents FechaCertificado As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox reports SelectedIndex -1 when nothing is selected. Code that indexes its Items
    ''' with SelectedIndex must check for that case first.
    ''' </summary>
    Friend WithEvents cmbcEstadoDigital As System.Windows.Forms.ComboBox
    Friend WithEvents cmdQuitarPropiedad As System.Windows.Forms.Button
    Friend WithEvents cmdAnadirPropietario As System.Windows.Forms.Button
    Friend WithEvents cmdDorteno As System.Windows.Forms.Button
    Friend WithEvents cmdSociedad As System.Windows.Forms.Button
    Friend WithEvents cmdQuitarColegiado As System.Windows.Forms.Button
    Friend WithEvents cmdAnadirColegiado As System.Windows.Forms.Button
    Friend WithEvents cmdTarifa As System.Windows.Forms.Button
    Friend WithEvents cmdEstadistica As System.Windows.Forms.Button
    Friend WithEvents cmdFirmaDigital As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents RefAutor As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A TextBox's Text reads as an empty string when blank. Tests for a missing value should
    ''' compare with an empty string or use String.IsNullOrEmpty.
    ''' </summary>
    Friend WithEvents AutorArquitecto As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Representante As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Representante_CIF As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEmplazamiento As System.Windows.Forms.Button
    Friend WithEvents CnewPuerta As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CnewEscalera As System.Windows.Forms.TextBox
    Friend WithEvents CnewPortal As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CnewPiso As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents CnewNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' When a ComboBox's DropDownStyle allows typing, Text may hold a value that is not one of its
    ''' Items, so Text and SelectedItem need not agree.
    ''' </summary>
    Friend WithEvents CnewDireccion As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CnewVia As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents codigoFomento As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting SelectedIndex or Text on a ComboBox from code raises SelectedIndexChanged or
    ''' TextChanged, just as a user change does. Handlers on CodPos, Municipio and Provincia
    ''' therefore also run while values are loaded programmatically.
    ''' </summary>
    Friend WithEvents CodPos As System.Windows.Forms.ComboBox
    Friend WithEvents Municipio As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Provincia As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' LblTotal is a Label, so the total it shows is text. Recomputing it means parsing the inputs
    ''' again rather than reading a stored number from this control.
    ''' </summary>
    Friend WithEvents LblTotal As System.Windows.Forms.Label
    Friend WithEvents cmdCalcular As System.Windows.Forms.Button
    ''' <summary>
    ''' Setting Checked from code raises CheckedChanged the same as a click does, so loading saved
    ''' state into any of these check boxes runs their handlers.
    ''' </summary>
    Friend WithEvents cchkUrgente As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' There are five LblTarifaN labels but only four txtTarifaN labels, so code that pairs them by
    ''' number must handle the fifth separately.
    ''' </summary>
    Friend WithEvents LblTarifa1 As System.Windows.Forms.Label
    Friend WithEvents LblTarifa2 As System.Windows.Forms.Label
    Friend WithEvents LblTarifa3 As System.Windows.Forms.Label
    Friend WithEvents LblTarifa4 As System.Windows.Forms.Label
    Friend WithEvents LblTarifa5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents C_GestionCobro As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' HonorariosPropiedad is a TextBox, so its Text is free input. Any arithmetic on it needs a
    ''' parse that copes with blank or non-numeric text.
    ''' </summary>
    Friend WithEvents HonorariosPropiedad As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Norma As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ClaseTrabajo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Observaciones holds free text. If Multiline is on, its Text contains line breaks that must
    ''' survive any storage or printing step.
    ''' </summary>
    Friend WithEvents Observaciones As System.Windows.Forms.TextBox
    Friend WithEvents Visar As System.Windows.Forms.CheckBox
    Friend WithEvents DirecEjec As System.Windows.Forms.CheckBox
    Friend WithEvents CTE As System.Windows.Forms.CheckBox
    Friend WithEvents Tipo As System.Windows.Forms.CheckBox
    Friend WithEvents Cctp As System.Windows.Forms.CheckBox
    Friend WithEvents cchkvo As System.Windows.Forms.CheckBox
    Friend WithEvents cchkRedap As System.Windows.Forms.CheckBox
    Friend WithEvents CDoctec As System.Windows.Forms.CheckBox
    Friend WithEvents Documentacion As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' PictureBox1 through PictureBox8 are separate fields, not an array, so code that treats them
    ''' as a set must list each one by name.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtTI and txtTO use a txt prefix but are Labels, so they are read-only on screen and hold
    ''' text set from code.
    ''' </summary>
    Friend WithEvents txtTI As System.Windows.Forms.Label
    Friend WithEvents txtTO As System.Windows.Forms.Label
    ''' <summary>
    ''' ToolTip is a component rather than a control. It never appears in a Controls collection, and
    ''' its text is set per control, not on the tip itself.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdVisado As System.Windows.Forms.Button
    Friend WithEvents cokdescarga As System.Windows.Forms.CheckBox
    Friend WithEvents cmdExportar As System.Windows.Forms.Button
    ''' <summary>
    ''' When a DataGridView has a DataSource, rows cannot be added through its Rows collection
    ''' directly. Changes go through the bound source instead.
    ''' </summary>
    Friend WithEvents dtgrid_estados As System.Windows.Forms.DataGridView
    Friend WithEvents lblVisado As System.Windows.Forms.Label
    Friend WithEvents cncontratoexportacion As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DuplicarToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SUPERFICIE, VOLUMEN and PRESUPUESTO are Labels, so these quantities are shown as text and
    ''' any calculation must parse them back.
    ''' </summary>
    Friend WithEvents SUPERFICIE As System.Windows.Forms.Label
    Friend WithEvents VOLUMEN As System.Windows.Forms.Label
    Friend WithEvents PRESUPUESTO As System.Windows.Forms.Label
    Friend WithEvents CmdFinObra As System.Windows.Forms.Button
    Friend WithEvents Intercolegial As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    ''' <summary>
    ''' lblRef_Catastral_texto and lblRef_Catastral are two separate Labels. Which one holds which
    ''' text is decided only by the code that sets their Text.
    ''' </summary>
    Friend WithEvents lblRef_Catastral_texto As Label
    Friend WithEvents lblRef_Catastral As Label
    Friend WithEvents cmdObservaciones As System.Windows.Forms.Button
    ''' <summary>
    ''' OficioAyuntamientoToolStripMenuItem and OficioAyuntamientoToolStripMenuItem1 are distinct
    ''' objects. A Handles clause binds to a field, so each one needs its own entry.
    ''' </summary>
    Friend WithEvents OficioAyuntamientoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite the txt prefix, txtTarifa1 to txtTarifa4 are Labels. They are declared in descending
    ''' order here, but declaration order has no effect on layout or tab order.
    ''' </summary>
    Friend WithEvents txtTarifa4 As Label
    Friend WithEvents txtTarifa3 As Label
    Friend WithEvents txtTarifa2 As Label
    Friend WithEvents txtTarifa1 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    ''' <summary>
    ''' Despite the ToolStripMenuItem name, this and the other numbered ToolStripMenuItemN fields
    ''' are ToolStripSeparator objects. A separator draws a line and is not meant to be clicked, so
    ''' handlers should not be attached to it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Identifiers such as this one contain accented letters, which VB accepts as identifier
    ''' characters. The file must be saved in an encoding that keeps them, or the name changes and
    ''' any Handles clause or reference to it stops compiling.
    ''' </summary>
    Friend WithEvents LibroDeÓrdenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesignaciónAyuntamientoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesignaciónCoordinadorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents AcreditaciónCFOToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A single method may list several controls in its Handles clause, so a button here and a menu
    ''' item can share one handler.
    ''' </summary>
    Friend WithEvents cmdLiquidaciones As Button
    Friend WithEvents Panel4 As Panel
    ''' <summary>
    ''' lblTarifas1 and lblTarifas2 differ from the LblTarifaN labels by the letter s. VB
    ''' identifiers ignore case, so a name differing only in case would clash with them.
    ''' </summary>
    Friend WithEvents lblTarifas1 As Label
    Friend WithEvents lblTarifas2 As Label
    Friend WithEvents OtrosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MUSAATFechaRenunciaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents DESVisarExpedienteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents OficioAyuntamientoPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesignaciónAyuntamientoPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesignaciónCoordinadorPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AcreditaciónCFOPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LibroDeÓrdenesPDFToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' FechaAnulado is a Label like the other date fields, so a missing date shows as blank text
    ''' rather than a null value.
    ''' </summary>
    Friend WithEvents FechaAnulado As Label
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents RenunciasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RegistroToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RegistroEntradasCOAATToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RegistroSalidasCOAATToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LibroDeIncidenciasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    ''' <summary>
    ''' cmdEliminarCliente and cmdAgregarCliente are separate buttons, and each needs its own
    ''' Enabled setting.
    ''' </summary>
    Friend WithEvents cmdEliminarCliente As Button
    Friend WithEvents cmdAgregarCliente As Button
    Friend WithEvents PictureBox8 As PictureBox
    ''' <summary>
    ''' ccodigoCSV is a Label, so the code it shows is display-only and the user cannot edit it.
    ''' </summary>
    Friend WithEvents ccodigoCSV As Label
    Friend WithEvents AlmacenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblUsuario As Label
    Friend WithEvents SolicitudHabilitaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EscritoInicioDeObrasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OficioAyuntamientoDirecciónEjecuciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OficioAyuntamientoToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents CambiarFechaVisadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CambiarCódigoDeVisadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripSeparator
    ''' <summary>
    ''' CGMUSAAT is read as a Boolean through Checked unless ThreeState is on. In that case
    ''' CheckState also allows Indeterminate, which Checked reports as True.
    ''' </summary>
    Friend WithEvents CGMUSAAT As CheckBox
    Friend WithEvents ActivarVisarDeNuevoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResoluciónOtorgamientoVisadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AyudaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ComunicaciónAyuntamientoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripSeparator
    Friend WithEvents RegistroEntradasAGENCIAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RegistroSalidasAGENCIAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CertificadoIntercolegialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesvisarUnContratoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResoluciónDenegatoriaVisadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmbAyuntamiento As ComboBox
    Friend WithEvents DatosContratoToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' CmdSalir and SalirToolStripMenuItem are different objects. Sharing one exit action requires
    ''' both to be named in a Handles clause or wired separately.
    ''' </summary>
    Friend WithEvents CmdSalir As Button
    Friend WithEvents cmdImprimir As Button
    Friend WithEvents CambiarCódigoDeObraToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DemoPANELDEMUSAATToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DemoNuevaRenunciaDeContratoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnObraAnteriorver As Button
    Friend WithEvents lblObraAnterior As Label
    Friend WithEvents txtObraAnterior As TextBox
    Friend WithEvents PanelObraAnterior As Panel
    Friend WithEvents btnObraAnteriorAbrir As Button
    Friend WithEvents ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents PEMseguridad As Label
    ''' <summary>
    ''' HabilitaciónSolicitudToolStripMenuItem and HabilitacionToolStripMenuItem differ in word
    ''' order and accent. They are separate fields and separate objects.
    ''' </summary>
    Friend WithEvents HabilitaciónSolicitudToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HabilitacionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CVCTP As CheckBox
    Friend WithEvents CIT As CheckBox
    Friend WithEvents EscritoDeComunicaciónAyuntamientoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CambiarFechaEntradaToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The º in this name counts as a letter in VB identifiers, so the same encoding concern
    ''' applies as for the accented names.
    ''' </summary>
    Friend WithEvents CambiarNºContratoToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' txtTexto1 and txtFecha1 are TextBoxes, so txtFecha1 accepts any typed text. A date read from
    ''' it needs a parse that handles invalid input.
    ''' </summary>
    Friend WithEvents txtTexto1 As TextBox
    Friend WithEvents txtFecha1 As TextBox
    Friend WithEvents CATCertificadoDeControlDeTrabajoProfesionalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As ToolStripSeparator
    Friend WithEvents CDCarátulaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EtiquetasVisadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SustituaciónDelColegiadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ParalizaciónDeObrasToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Button1 and Button2 carry no descriptive name. Their purpose is defined only by the handlers
    ''' and code that reference them.
    ''' </summary>
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents LegalizaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OficioNormalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OficioEjecuciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LegalizaciónToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents LegalizaciónYAdecuaciónTécnicaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReanudaciónDeObrasToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' chkLIE and chkLOE are independent CheckBoxes, not radio buttons, so both can be checked at
    ''' once unless code clears one.
    ''' </summary>
    Friend WithEvents chkLIE As CheckBox
    Friend WithEvents chkLOE As CheckBox

    ''' <summary>
    ''' L_Delegacion is Public, so any code holding a reference to the form can read or write it. A
    ''' value set before the form is shown stays available to its handlers. It is Nothing until
    ''' assigned, and setting it raises no event.
    ''' </summary>
    Public L_Delegacion As String
    ''' <summary>
    ''' Class-level Dim, so these combo values and the CEV code are private to this class. They
    ''' start as Nothing until assigned.
    ''' </summary>
    Dim L_ccodigoCEV As String
    ''' <summary>
    ''' In VB, comparing a Nothing string with "" using = yields True, while calling a member such
    ''' as Length on Nothing throws. String.IsNullOrEmpty covers both states.
    ''' </summary>
    Dim ProvinciaenCombo As String
    ''' <summary>
    ''' As fields, these values last as long as the form instance and keep what was last stored
    ''' across events until overwritten.
    ''' </summary>
    Dim MunicipioenCombo As String
    ''' <summary>
    ''' CPenCombo is a String, so a postal code kept here retains leading zeros that a numeric type
    ''' would drop, for example 08001 rather than 8001.
    ''' </summary>
    Dim CPenCombo As String

End Class

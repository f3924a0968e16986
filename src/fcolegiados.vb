' Declares the fields behind a Windows Forms window: a menu strip with its items, a large set of
' labels, text boxes, combo boxes, check boxes and radio buttons, two data grids, two picture
' boxes, a tooltip and a row of buttons. Every control field is Friend WithEvents, so any code in
' the same assembly can reach the controls directly, and handlers bind to them through Handles
' clauses. Nothing here runs; the class only holds references and a little state. Besides the
' controls, the only state is two public strings that start as Nothing and two private Boolean
' flags that start as False.
Imports System.Data.OleDb
Imports System.Deployment.Application
Imports Newtonsoft.Json
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each ToolStripMenuItem below raises its own Click event, so every item that should act needs
    ''' its own handler or a shared Handles clause; the strip itself only adds ItemClicked for its
    ''' top-level items.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HojaDeEncargoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncidenciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is a separate field and object from SalirToolStripMenuItem, so a handler bound only to
    ''' that one will not fire when this item is clicked.
    ''' </summary>
    Friend WithEvents SalirToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents label As System.Windows.Forms.Label
    Friend WithEvents lblccolegiado As System.Windows.Forms.Label
    ''' <summary>
    ''' The tcolegiado text boxes carry numeric suffixes that skip values (0, 1, 2, 3, 7, 8, 10 and
    ''' so on up to 100, with gaps). Any lookup that builds these names from a counter has to allow
    ''' for numbers with no matching control.
    ''' </summary>
    Friend WithEvents tcolegiado1 As System.Windows.Forms.TextBox
    Friend WithEvents cboAcreditado As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MDngalvaTordo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado3 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' These three combo boxes are independent controls; nothing declared here links one selection
    ''' to another, so any cascading between them must come from event handlers.
    ''' </summary>
    Friend WithEvents CboProvincia_Principal As System.Windows.Forms.ComboBox
    Friend WithEvents Cbpoblacion1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbocp1 As System.Windows.Forms.ComboBox
    Friend WithEvents CSocio As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado7 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado8 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado10 As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado11 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tlinkedin As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ttwitter As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tweb As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado12 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents tfacebook As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado17 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Osexo1 and Osexo0 are RadioButtons. When they share a parent container and keep AutoCheck
    ''' on, checking one clears the other, so at most one of the pair is checked at a time.
    ''' </summary>
    Friend WithEvents Osexo1 As System.Windows.Forms.RadioButton
    Friend WithEvents Osexo0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblCuentas As System.Windows.Forms.Label
    Friend WithEvents tcolegiado19 As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado18 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado31 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Tcolegiado20 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Despite its cmd prefix this field is a Label, not a Button. It raises Label events such as
    ''' Click but cannot take focus from the keyboard or be triggered with Enter the way a Button
    ''' can.
    ''' </summary>
    Friend WithEvents cmdCalculoAcreditado_CuentaContable As System.Windows.Forms.Label
    Friend WithEvents chkNoRemesar As System.Windows.Forms.CheckBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    ''' <summary>
    ''' OSituacion1 and OSituacion0 follow the same radio-button rule as the Osexo pair. Only one of
    ''' them stays checked when they share a container.
    ''' </summary>
    Friend WithEvents OSituacion1 As System.Windows.Forms.RadioButton
    Friend WithEvents OSituacion0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado51 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado53 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado47 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado46 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' This date field is a plain TextBox, like txtfechaefectosrc, txtfechabajasrc and
    ''' cFechaPrimeraColegiacion. The control accepts any text, so any date format or range rule has
    ''' to be enforced by whatever code reads or writes it.
    ''' </summary>
    Friend WithEvents txtFechaCaducidad As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado63 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado44 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado56 As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cFechaPrimeraColegiacion As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado45 As System.Windows.Forms.TextBox
    Friend WithEvents cmbEjerciente As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    ''' <summary>
    ''' ONatJur0 to ONatJur3 are CheckBoxes rather than RadioButtons. Any combination of the four
    ''' can be checked at once, including none or all of them, unless handlers clear the others.
    ''' </summary>
    Friend WithEvents ONatJur1 As System.Windows.Forms.CheckBox
    Friend WithEvents ONatJur0 As System.Windows.Forms.CheckBox
    Friend WithEvents ONatJur3 As System.Windows.Forms.CheckBox
    Friend WithEvents ONatJur2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado100 As System.Windows.Forms.TextBox
    Friend WithEvents cmbAgente As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents cmbGrupo As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado33 As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox1 keeps its default designer name, so only its position on the form identifies it.
    ''' Renaming it through the designer updates the declaration and every Handles clause that names
    ''' it.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado21 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado22 As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado58 As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado57 As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado61 As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado60 As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado62 As System.Windows.Forms.TextBox
    Friend WithEvents Textpremcompanterior As System.Windows.Forms.TextBox
    Friend WithEvents TextPrematanterior As System.Windows.Forms.TextBox
    Friend WithEvents tcolegiado35 As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    ''' <summary>
    ''' CMusaat is a CheckBox, so it can be checked or cleared independently of the selection in
    ''' cmbMUSAATPLUS beside it. Any dependency between the two has to come from handlers.
    ''' </summary>
    Friend WithEvents CMusaat As System.Windows.Forms.CheckBox
    Friend WithEvents cmbMUSAATPLUS As System.Windows.Forms.ComboBox
    Friend WithEvents tcolegiado42 As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado41 As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado34 As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado32 As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents tcolegiado29 As System.Windows.Forms.TextBox
    Friend WithEvents cboPrimaComplementaria As System.Windows.Forms.ComboBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents NuevoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FichaDatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' PicFoto and PicFotoFirma are PictureBoxes. If they are loaded from a file path, the file
    ''' stays locked until the image is disposed, so replacing a file on disk while it is shown can
    ''' fail.
    ''' </summary>
    Friend WithEvents PicFoto As System.Windows.Forms.PictureBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents PanelFechaNacimiento As System.Windows.Forms.Panel
    Friend WithEvents cbocolegiado As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtcodcolegiado As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ProteccionDatos0 to ProteccionDatos4 are five independent CheckBoxes. Each holds its own
    ''' true/false state, and none clears another when it is checked.
    ''' </summary>
    Friend WithEvents ProteccionDatos0 As System.Windows.Forms.CheckBox
    Friend WithEvents ProteccionDatos1 As System.Windows.Forms.CheckBox
    Friend WithEvents ProteccionDatos2 As System.Windows.Forms.CheckBox
    Friend WithEvents ProteccionDatos3 As System.Windows.Forms.CheckBox
    Friend WithEvents ProteccionDatos4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents lblCedeDatos As System.Windows.Forms.Label
    Friend WithEvents tcolegiado0 As System.Windows.Forms.TextBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents txtacreedor As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents txtfechaefectosrc As System.Windows.Forms.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txtfechabajasrc As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents cmbEscuelaUniversitaria As System.Windows.Forms.ComboBox
    Friend WithEvents tColegiado52 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAsignarCodigo2 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdAgregarColegiadoaSociedad As System.Windows.Forms.Button
    Friend WithEvents cmdBorrarColegiadoSociedad As System.Windows.Forms.Button
    Friend WithEvents PanelSociedad As System.Windows.Forms.Panel
    ''' <summary>
    ''' msfcolegiados2 and gridPREMAAT are DataGridViews. Rows a user edits are committed to the
    ''' bound source only when the edit ends, so reading the data while a cell is still being edited
    ''' can miss the last change.
    ''' </summary>
    Friend WithEvents msfcolegiados2 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' otadmin1 to otadmin4 form a four-way radio set. With a shared parent such as Panel2 and
    ''' AutoCheck on, checking any one of them clears the other three.
    ''' </summary>
    Friend WithEvents otadmin1 As System.Windows.Forms.RadioButton
    Friend WithEvents otadmin3 As System.Windows.Forms.RadioButton
    Friend WithEvents otadmin2 As System.Windows.Forms.RadioButton
    Friend WithEvents otadmin4 As System.Windows.Forms.RadioButton
    Friend WithEvents gridPREMAAT As System.Windows.Forms.DataGridView
    Friend WithEvents btn_guardar As System.Windows.Forms.Button
    ''' <summary>
    ''' Button1, Button2 and Button3 keep default designer names, like TextBox1. Only the form
    ''' layout and their handlers show what each one does.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdEconomico As System.Windows.Forms.Button
    Friend WithEvents cmdotros As System.Windows.Forms.Button
    Friend WithEvents cmdFormacion As System.Windows.Forms.Button
    Friend WithEvents cmdEmpleo As System.Windows.Forms.Button
    Friend WithEvents cmdVentanillaUnica As System.Windows.Forms.Button
    Friend WithEvents cmdCarpetaWeb As System.Windows.Forms.Button
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents claveSeguridadSocial As System.Windows.Forms.TextBox
    Friend WithEvents complementoG1 As System.Windows.Forms.ComboBox
    Friend WithEvents cTipoPoliza As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name, ToolStripMenuItem1 is a ToolStripSeparator. It draws a divider line in the
    ''' menu, cannot be clicked and never raises a useful Click event.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents NoRemesarPREMAAT As System.Windows.Forms.CheckBox
    Friend WithEvents ExtranetGalvaTorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentanillaÚnicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' cmbcSituacion is a ComboBox, while OSituacion0 and OSituacion1 are RadioButtons. Each
    ''' control keeps its own state, so nothing declared here keeps them in agreement.
    ''' </summary>
    Friend WithEvents cmbcSituacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtparticipacionsociedad As System.Windows.Forms.TextBox
    Friend WithEvents cIBANagenciaCargos As System.Windows.Forms.TextBox
    Friend WithEvents cIBANagenciaAbonos As System.Windows.Forms.TextBox
    Friend WithEvents cmbIBAN As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cColegiadoConSaldo As System.Windows.Forms.CheckBox
    Friend WithEvents regtitulo As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmdColegiados_movColegiados As System.Windows.Forms.Button
    Friend WithEvents cmdHistoricoPremaat As System.Windows.Forms.Button
    Friend WithEvents cmdRegistroTitulo As System.Windows.Forms.Button
    Friend WithEvents cmdNotasHistorico As System.Windows.Forms.Button
    Friend WithEvents lblTitulacion As System.Windows.Forms.Label
    Friend WithEvents txtTitulacion As System.Windows.Forms.TextBox
    Friend WithEvents CertificadoEnPdfConFirmaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificadoTrasladoExpedienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificadoTrasladoExpedienteWordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents labelEmail2 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    ''' <summary>
    ''' ToolStripMenuItem2 is also a separator, not a clickable item. It divides groups of menu
    ''' entries in the same way as ToolStripMenuItem1.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CuotaColegial2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCuotaColegial As System.Windows.Forms.Label
    Friend WithEvents cmbDelegacion As System.Windows.Forms.ComboBox
    Friend WithEvents lblDelegacion As System.Windows.Forms.Label
    Friend WithEvents CertificadoDeColegiaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicFotoFirma As System.Windows.Forms.PictureBox
    Friend WithEvents MochilaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbPREMAAT As System.Windows.Forms.ComboBox
    Friend WithEvents lblSMS1 As System.Windows.Forms.Label
    Friend WithEvents lblRedEmail As System.Windows.Forms.Label
    Friend WithEvents CertificadoConsejoGeneraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbRGPD1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblRGPD As System.Windows.Forms.Label
    Friend WithEvents pnlRGPD As System.Windows.Forms.Panel

    ''' <summary>
    ''' These two Public fields, ProvinciaenCombo and MunicipioenCombo, are readable and writable by
    ''' any code that holds a reference to the form. They start as Nothing, so callers must allow
    ''' for that before the fields are assigned.
    ''' </summary>
    Public ProvinciaenCombo As String
    Public MunicipioenCombo As String


    ''' <summary>
    ''' Dim at class level makes HayFoto and HayFirma Private to this class. As Booleans they start
    ''' as False for each new form instance until code sets them.
    ''' </summary>
    Dim HayFoto As Boolean
    Dim HayFirma As Boolean

End Class

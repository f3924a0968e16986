Partial Class fcolegiados
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarAdministradorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AltaDeColegiadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FichaDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoDeColegiaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HojaDeEncargoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoEnPdfConFirmaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoTrasladoExpedienteWordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoTrasladoExpedienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoSRCWordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoSRCDortenoWordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoPREMAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoConsejoGeneraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CertificadoDeExpedientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MochilaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarcadoresPersonalizablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncidenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtranetGalvaTorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentanillaÚnicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DortenoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroEntradasCOAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroSalidasCOAATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegistroEntradasAGENCIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroSalidasAgenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegistroEntradasFundaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistroSalidasFundaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.label = New System.Windows.Forms.Label()
        Me.lblccolegiado = New System.Windows.Forms.Label()
        Me.tcolegiado1 = New System.Windows.Forms.TextBox()
        Me.cboAcreditado = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MDngalvaTordo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tcolegiado2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tcolegiado3 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CboProvincia_Principal = New System.Windows.Forms.ComboBox()
        Me.Cbpoblacion1 = New System.Windows.Forms.ComboBox()
        Me.cbocp1 = New System.Windows.Forms.ComboBox()
        Me.CSocio = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tcolegiado7 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tcolegiado8 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tcolegiado10 = New System.Windows.Forms.TextBox()
        Me.tcolegiado11 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tlinkedin = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ttwitter = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tweb = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tcolegiado12 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tfacebook = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tcolegiado17 = New System.Windows.Forms.TextBox()
        Me.Osexo1 = New System.Windows.Forms.RadioButton()
        Me.Osexo0 = New System.Windows.Forms.RadioButton()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblCuentas = New System.Windows.Forms.Label()
        Me.tcolegiado19 = New System.Windows.Forms.TextBox()
        Me.tcolegiado18 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.tcolegiado31 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Tcolegiado20 = New System.Windows.Forms.TextBox()
        Me.cmdCalculoAcreditado_CuentaContable = New System.Windows.Forms.Label()
        Me.chkNoRemesar = New System.Windows.Forms.CheckBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.OSituacion1 = New System.Windows.Forms.RadioButton()
        Me.OSituacion0 = New System.Windows.Forms.RadioButton()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.tcolegiado51 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.tcolegiado53 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.tcolegiado47 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.tcolegiado46 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelCausaBaja = New System.Windows.Forms.Panel()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmd_Inhab_Activo = New System.Windows.Forms.Label()
        Me.Inhab_Activo = New System.Windows.Forms.CheckBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.cmd_Incom_Activo = New System.Windows.Forms.Label()
        Me.Incom_Activo = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdColegiados_movColegiados = New System.Windows.Forms.Button()
        Me.cmbcSituacion = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtFechaCaducidad = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cColegiadoConSaldo = New System.Windows.Forms.CheckBox()
        Me.tcolegiado63 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.tcolegiado44 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.tcolegiado56 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cFechaPrimeraColegiacion = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.tcolegiado45 = New System.Windows.Forms.TextBox()
        Me.cmbEjerciente = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.ONatJur1 = New System.Windows.Forms.CheckBox()
        Me.ONatJur0 = New System.Windows.Forms.CheckBox()
        Me.ONatJur3 = New System.Windows.Forms.CheckBox()
        Me.ONatJur2 = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.tcolegiado100 = New System.Windows.Forms.TextBox()
        Me.cmbAgente = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cmbGrupo = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.tcolegiado33 = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.tcolegiado21 = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.tcolegiado22 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.tcolegiado58 = New System.Windows.Forms.TextBox()
        Me.tcolegiado57 = New System.Windows.Forms.TextBox()
        Me.tcolegiado61 = New System.Windows.Forms.TextBox()
        Me.tcolegiado60 = New System.Windows.Forms.TextBox()
        Me.tcolegiado62 = New System.Windows.Forms.TextBox()
        Me.Textpremcompanterior = New System.Windows.Forms.TextBox()
        Me.TextPrematanterior = New System.Windows.Forms.TextBox()
        Me.tcolegiado35 = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.CMusaat = New System.Windows.Forms.CheckBox()
        Me.cmbMUSAATPLUS = New System.Windows.Forms.ComboBox()
        Me.tcolegiado42 = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.tcolegiado41 = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.tcolegiado34 = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.tcolegiado32 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.tcolegiado29 = New System.Windows.Forms.TextBox()
        Me.cboPrimaComplementaria = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.claveSeguridadSocial = New System.Windows.Forms.TextBox()
        Me.complementoG1 = New System.Windows.Forms.ComboBox()
        Me.PicFoto = New System.Windows.Forms.PictureBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.PanelFechaNacimiento = New System.Windows.Forms.Panel()
        Me.lblEdad = New System.Windows.Forms.Label()
        Me.cbocolegiado = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtcodcolegiado = New System.Windows.Forms.TextBox()
        Me.ProteccionDatos0 = New System.Windows.Forms.CheckBox()
        Me.ProteccionDatos1 = New System.Windows.Forms.CheckBox()
        Me.ProteccionDatos2 = New System.Windows.Forms.CheckBox()
        Me.ProteccionDatos3 = New System.Windows.Forms.CheckBox()
        Me.ProteccionDatos4 = New System.Windows.Forms.CheckBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.lblCedeDatos = New System.Windows.Forms.Label()
        Me.tcolegiado0 = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.txtacreedor = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.txtfechaefectosrc = New System.Windows.Forms.TextBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.txtfechabajasrc = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.cmbEscuelaUniversitaria = New System.Windows.Forms.ComboBox()
        Me.tColegiado52 = New System.Windows.Forms.TextBox()
        Me.cmdAsignarCodigo2 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAgregarColegiadoaSociedad = New System.Windows.Forms.Button()
        Me.cmdBorrarColegiadoSociedad = New System.Windows.Forms.Button()
        Me.PanelSociedad = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtparticipacionsociedad = New System.Windows.Forms.TextBox()
        Me.msfcolegiados2 = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.otadmin3 = New System.Windows.Forms.RadioButton()
        Me.otadmin2 = New System.Windows.Forms.RadioButton()
        Me.otadmin4 = New System.Windows.Forms.RadioButton()
        Me.otadmin1 = New System.Windows.Forms.RadioButton()
        Me.gridPREMAAT = New System.Windows.Forms.DataGridView()
        Me.btn_guardar = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdEconomico = New System.Windows.Forms.Button()
        Me.cmdotros = New System.Windows.Forms.Button()
        Me.cmdFormacion = New System.Windows.Forms.Button()
        Me.cmdEmpleo = New System.Windows.Forms.Button()
        Me.cmdVentanillaUnica = New System.Windows.Forms.Button()
        Me.cmdCarpetaWeb = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cTipoPoliza = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.NoRemesarPREMAAT = New System.Windows.Forms.CheckBox()
        Me.cIBANagenciaCargos = New System.Windows.Forms.TextBox()
        Me.cIBANagenciaAbonos = New System.Windows.Forms.TextBox()
        Me.cmbIBAN = New System.Windows.Forms.ComboBox()
        Me.regtitulo = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmdHistoricoPremaat = New System.Windows.Forms.Button()
        Me.cmdRegistroTitulo = New System.Windows.Forms.Button()
        Me.cmdNotasHistorico = New System.Windows.Forms.Button()
        Me.lblTitulacion = New System.Windows.Forms.Label()
        Me.txtTitulacion = New System.Windows.Forms.TextBox()
        Me.labelEmail2 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.chkBonoVisado = New System.Windows.Forms.CheckBox()
        Me.lblPerteneceSociedad = New System.Windows.Forms.Label()
        Me.NoRemesarSRC = New System.Windows.Forms.CheckBox()
        Me.cporreferencia = New System.Windows.Forms.CheckBox()
        Me.conPREMAAT = New System.Windows.Forms.CheckBox()
        Me.cconfiscal = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.pnlSRCDorteno = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CuotaColegial2 = New System.Windows.Forms.TextBox()
        Me.lblCuotaColegial = New System.Windows.Forms.Label()
        Me.cmbDelegacion = New System.Windows.Forms.ComboBox()
        Me.lblDelegacion = New System.Windows.Forms.Label()
        Me.PicFotoFirma = New System.Windows.Forms.PictureBox()
        Me.cmbPREMAAT = New System.Windows.Forms.ComboBox()
        Me.lblSMS1 = New System.Windows.Forms.Label()
        Me.lblRedEmail = New System.Windows.Forms.Label()
        Me.cmbRGPD1 = New System.Windows.Forms.ComboBox()
        Me.lblRGPD = New System.Windows.Forms.Label()
        Me.pnlRGPD = New System.Windows.Forms.Panel()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelCausaBaja.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PicFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFechaNacimiento.SuspendLayout()
        Me.PanelSociedad.SuspendLayout()
        CType(Me.msfcolegiados2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.gridPREMAAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSRCDorteno.SuspendLayout()
        CType(Me.PicFotoFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRGPD.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.IncidenciasToolStripMenuItem, Me.RegistroToolStripMenuItem, Me.AyudaToolStripMenuItem, Me.SalirToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 24)
        Me.MenuStrip1.TabIndex = 48
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripMenuItem, Me.GuardarToolStripMenuItem, Me.EditarAdministradorToolStripMenuItem, Me.EliminarToolStripMenuItem, Me.DuplicarToolStripMenuItem, Me.ToolStripMenuItem1, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.ArchivoToolStripMenuItem.Text = "&Colegiado"
        '
        'NuevoToolStripMenuItem
        '
        Me.NuevoToolStripMenuItem.Name = "NuevoToolStripMenuItem"
        Me.NuevoToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.NuevoToolStripMenuItem.Text = "&Nuevo"
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.GuardarToolStripMenuItem.Text = "&Guardar"
        '
        'EditarAdministradorToolStripMenuItem
        '
        Me.EditarAdministradorToolStripMenuItem.Name = "EditarAdministradorToolStripMenuItem"
        Me.EditarAdministradorToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.EditarAdministradorToolStripMenuItem.Text = "Editar Administrador"
        '
        'EliminarToolStripMenuItem
        '
        Me.EliminarToolStripMenuItem.Name = "EliminarToolStripMenuItem"
        Me.EliminarToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.EliminarToolStripMenuItem.Text = "&Eliminar"
        '
        'DuplicarToolStripMenuItem
        '
        Me.DuplicarToolStripMenuItem.Name = "DuplicarToolStripMenuItem"
        Me.DuplicarToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.DuplicarToolStripMenuItem.Text = "Duplicar"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(180, 6)
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AltaDeColegiadoToolStripMenuItem, Me.FichaDatosToolStripMenuItem, Me.CertificadoDeColegiaciónToolStripMenuItem, Me.HojaDeEncargoToolStripMenuItem, Me.CertificadoEnPdfConFirmaToolStripMenuItem, Me.CertificadoTrasladoExpedienteWordToolStripMenuItem, Me.CertificadoTrasladoExpedienteToolStripMenuItem, Me.CertificadoSRCWordToolStripMenuItem, Me.CertificadoSRCDortenoWordToolStripMenuItem, Me.CertificadoPREMAATToolStripMenuItem, Me.CertificadoConsejoGeneraToolStripMenuItem, Me.ToolStripMenuItem2, Me.CertificadoDeExpedientesToolStripMenuItem, Me.MochilaToolStripMenuItem, Me.ToolStripMenuItem3, Me.MarcadoresPersonalizablesToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ImprimirToolStripMenuItem.Text = "&Imprimir"
        '
        'AltaDeColegiadoToolStripMenuItem
        '
        Me.AltaDeColegiadoToolStripMenuItem.Name = "AltaDeColegiadoToolStripMenuItem"
        Me.AltaDeColegiadoToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.AltaDeColegiadoToolStripMenuItem.Text = "Alta de Colegiado"
        '
        'FichaDatosToolStripMenuItem
        '
        Me.FichaDatosToolStripMenuItem.Name = "FichaDatosToolStripMenuItem"
        Me.FichaDatosToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.FichaDatosToolStripMenuItem.Text = "&Acreditación PDF"
        '
        'CertificadoDeColegiaciónToolStripMenuItem
        '
        Me.CertificadoDeColegiaciónToolStripMenuItem.Name = "CertificadoDeColegiaciónToolStripMenuItem"
        Me.CertificadoDeColegiaciónToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoDeColegiaciónToolStripMenuItem.Text = "Certificado de Colegiación"
        '
        'HojaDeEncargoToolStripMenuItem
        '
        Me.HojaDeEncargoToolStripMenuItem.Name = "HojaDeEncargoToolStripMenuItem"
        Me.HojaDeEncargoToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.HojaDeEncargoToolStripMenuItem.Text = "&Certificado Básico WORD"
        '
        'CertificadoEnPdfConFirmaToolStripMenuItem
        '
        Me.CertificadoEnPdfConFirmaToolStripMenuItem.Name = "CertificadoEnPdfConFirmaToolStripMenuItem"
        Me.CertificadoEnPdfConFirmaToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoEnPdfConFirmaToolStripMenuItem.Text = "Certificado Básico PDF "
        '
        'CertificadoTrasladoExpedienteWordToolStripMenuItem
        '
        Me.CertificadoTrasladoExpedienteWordToolStripMenuItem.Name = "CertificadoTrasladoExpedienteWordToolStripMenuItem"
        Me.CertificadoTrasladoExpedienteWordToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoTrasladoExpedienteWordToolStripMenuItem.Text = "Certificado Traslado Expediente Word"
        '
        'CertificadoTrasladoExpedienteToolStripMenuItem
        '
        Me.CertificadoTrasladoExpedienteToolStripMenuItem.Name = "CertificadoTrasladoExpedienteToolStripMenuItem"
        Me.CertificadoTrasladoExpedienteToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoTrasladoExpedienteToolStripMenuItem.Text = "Certificado Traslado Expediente PDF"
        '
        'CertificadoSRCWordToolStripMenuItem
        '
        Me.CertificadoSRCWordToolStripMenuItem.Name = "CertificadoSRCWordToolStripMenuItem"
        Me.CertificadoSRCWordToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoSRCWordToolStripMenuItem.Text = "Certificado SRC Word"
        '
        'CertificadoSRCDortenoWordToolStripMenuItem
        '
        Me.CertificadoSRCDortenoWordToolStripMenuItem.Name = "CertificadoSRCDortenoWordToolStripMenuItem"
        Me.CertificadoSRCDortenoWordToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoSRCDortenoWordToolStripMenuItem.Text = "Certificado SRC Catalana Word"
        '
        'CertificadoPREMAATToolStripMenuItem
        '
        Me.CertificadoPREMAATToolStripMenuItem.Name = "CertificadoPREMAATToolStripMenuItem"
        Me.CertificadoPREMAATToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoPREMAATToolStripMenuItem.Text = "Certificado PREMAAT Word"
        '
        'CertificadoConsejoGeneraToolStripMenuItem
        '
        Me.CertificadoConsejoGeneraToolStripMenuItem.Name = "CertificadoConsejoGeneraToolStripMenuItem"
        Me.CertificadoConsejoGeneraToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoConsejoGeneraToolStripMenuItem.Text = "Certificado Consejo General"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(323, 6)
        '
        'CertificadoDeExpedientesToolStripMenuItem
        '
        Me.CertificadoDeExpedientesToolStripMenuItem.Name = "CertificadoDeExpedientesToolStripMenuItem"
        Me.CertificadoDeExpedientesToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CertificadoDeExpedientesToolStripMenuItem.Text = "Certificado de Expedientes"
        '
        'MochilaToolStripMenuItem
        '
        Me.MochilaToolStripMenuItem.Name = "MochilaToolStripMenuItem"
        Me.MochilaToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.MochilaToolStripMenuItem.Text = "Informe MUSAAT para el Seguro Cese Actividad"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(323, 6)
        '
        'MarcadoresPersonalizablesToolStripMenuItem
        '
        Me.MarcadoresPersonalizablesToolStripMenuItem.Name = "MarcadoresPersonalizablesToolStripMenuItem"
        Me.MarcadoresPersonalizablesToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.MarcadoresPersonalizablesToolStripMenuItem.Text = "Marcadores Personalizables"
        '
        'IncidenciasToolStripMenuItem
        '
        Me.IncidenciasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtranetGalvaTorToolStripMenuItem, Me.VentanillaÚnicaToolStripMenuItem, Me.DortenoToolStripMenuItem})
        Me.IncidenciasToolStripMenuItem.Name = "IncidenciasToolStripMenuItem"
        Me.IncidenciasToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.IncidenciasToolStripMenuItem.Text = "&Otros Datos"
        '
        'ExtranetGalvaTorToolStripMenuItem
        '
        Me.ExtranetGalvaTorToolStripMenuItem.Name = "ExtranetGalvaTorToolStripMenuItem"
        Me.ExtranetGalvaTorToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ExtranetGalvaTorToolStripMenuItem.Text = "Extranet galvaTor"
        '
        'VentanillaÚnicaToolStripMenuItem
        '
        Me.VentanillaÚnicaToolStripMenuItem.Name = "VentanillaÚnicaToolStripMenuItem"
        Me.VentanillaÚnicaToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.VentanillaÚnicaToolStripMenuItem.Text = "Ventanilla Única"
        '
        'DortenoToolStripMenuItem
        '
        Me.DortenoToolStripMenuItem.Name = "DortenoToolStripMenuItem"
        Me.DortenoToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.DortenoToolStripMenuItem.Text = "Dorteno"
        '
        'RegistroToolStripMenuItem
        '
        Me.RegistroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RegistroEntradasCOAATToolStripMenuItem, Me.RegistroSalidasCOAATToolStripMenuItem, Me.ToolStripMenuItem4, Me.RegistroEntradasAGENCIAToolStripMenuItem, Me.RegistroSalidasAgenciaToolStripMenuItem, Me.ToolStripMenuItem5, Me.RegistroEntradasFundaciónToolStripMenuItem, Me.RegistroSalidasFundaciónToolStripMenuItem})
        Me.RegistroToolStripMenuItem.Name = "RegistroToolStripMenuItem"
        Me.RegistroToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.RegistroToolStripMenuItem.Text = "Registro"
        '
        'RegistroEntradasCOAATToolStripMenuItem
        '
        Me.RegistroEntradasCOAATToolStripMenuItem.Name = "RegistroEntradasCOAATToolStripMenuItem"
        Me.RegistroEntradasCOAATToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RegistroEntradasCOAATToolStripMenuItem.Text = "Registro Entradas COAAT"
        '
        'RegistroSalidasCOAATToolStripMenuItem
        '
        Me.RegistroSalidasCOAATToolStripMenuItem.Name = "RegistroSalidasCOAATToolStripMenuItem"
        Me.RegistroSalidasCOAATToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RegistroSalidasCOAATToolStripMenuItem.Text = "Registro Salidas COAAT"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(221, 6)
        '
        'RegistroEntradasAGENCIAToolStripMenuItem
        '
        Me.RegistroEntradasAGENCIAToolStripMenuItem.Name = "RegistroEntradasAGENCIAToolStripMenuItem"
        Me.RegistroEntradasAGENCIAToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RegistroEntradasAGENCIAToolStripMenuItem.Text = "Registro Entradas Agencia"
        '
        'RegistroSalidasAgenciaToolStripMenuItem
        '
        Me.RegistroSalidasAgenciaToolStripMenuItem.Name = "RegistroSalidasAgenciaToolStripMenuItem"
        Me.RegistroSalidasAgenciaToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RegistroSalidasAgenciaToolStripMenuItem.Text = "Registro Salidas Agencia"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(221, 6)
        '
        'RegistroEntradasFundaciónToolStripMenuItem
        '
        Me.RegistroEntradasFundaciónToolStripMenuItem.Name = "RegistroEntradasFundaciónToolStripMenuItem"
        Me.RegistroEntradasFundaciónToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RegistroEntradasFundaciónToolStripMenuItem.Text = "Registro Entradas Fundación"
        '
        'RegistroSalidasFundaciónToolStripMenuItem
        '
        Me.RegistroSalidasFundaciónToolStripMenuItem.Name = "RegistroSalidasFundaciónToolStripMenuItem"
        Me.RegistroSalidasFundaciónToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RegistroSalidasFundaciónToolStripMenuItem.Text = "Registro Salidas Fundación"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        '
        'SalirToolStripMenuItem2
        '
        Me.SalirToolStripMenuItem2.Name = "SalirToolStripMenuItem2"
        Me.SalirToolStripMenuItem2.Size = New System.Drawing.Size(41, 20)
        Me.SalirToolStripMenuItem2.Text = "&Salir"
        '
        'label
        '
        Me.label.AutoSize = True
        Me.label.BackColor = System.Drawing.Color.SteelBlue
        Me.label.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label.ForeColor = System.Drawing.Color.White
        Me.label.Location = New System.Drawing.Point(8, 32)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(253, 16)
        Me.label.TabIndex = 49
        Me.label.Text = "ESPACIO RESERVADO PARA MENSAJES"
        '
        'lblccolegiado
        '
        Me.lblccolegiado.AutoSize = True
        Me.lblccolegiado.BackColor = System.Drawing.Color.Transparent
        Me.lblccolegiado.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblccolegiado.Location = New System.Drawing.Point(10, 102)
        Me.lblccolegiado.Name = "lblccolegiado"
        Me.lblccolegiado.Size = New System.Drawing.Size(47, 17)
        Me.lblccolegiado.TabIndex = 54
        Me.lblccolegiado.Text = "Nº Col."
        '
        'tcolegiado1
        '
        Me.tcolegiado1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado1.Location = New System.Drawing.Point(94, 99)
        Me.tcolegiado1.MaxLength = 12
        Me.tcolegiado1.Name = "tcolegiado1"
        Me.tcolegiado1.Size = New System.Drawing.Size(80, 21)
        Me.tcolegiado1.TabIndex = 1
        '
        'cboAcreditado
        '
        Me.cboAcreditado.DropDownHeight = 96
        Me.cboAcreditado.Enabled = False
        Me.cboAcreditado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAcreditado.FormattingEnabled = True
        Me.cboAcreditado.IntegralHeight = False
        Me.cboAcreditado.Location = New System.Drawing.Point(176, 98)
        Me.cboAcreditado.Name = "cboAcreditado"
        Me.cboAcreditado.Size = New System.Drawing.Size(100, 24)
        Me.cboAcreditado.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 16)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "CIF/DNI"
        '
        'MDngalvaTordo
        '
        Me.MDngalvaTordo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDngalvaTordo.Location = New System.Drawing.Point(94, 125)
        Me.MDngalvaTordo.MaxLength = 10
        Me.MDngalvaTordo.Name = "MDngalvaTordo"
        Me.MDngalvaTordo.Size = New System.Drawing.Size(212, 21)
        Me.MDngalvaTordo.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(67, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 22)
        Me.Label2.TabIndex = 113
        Me.Label2.Text = "*"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Location = New System.Drawing.Point(67, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 22)
        Me.Label3.TabIndex = 116
        Me.Label3.Text = "*"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 16)
        Me.Label4.TabIndex = 115
        Me.Label4.Text = "Nombre"
        '
        'tcolegiado2
        '
        Me.tcolegiado2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado2.Location = New System.Drawing.Point(94, 150)
        Me.tcolegiado2.MaxLength = 150
        Me.tcolegiado2.Name = "tcolegiado2"
        Me.tcolegiado2.Size = New System.Drawing.Size(212, 21)
        Me.tcolegiado2.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label5.Location = New System.Drawing.Point(67, 178)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 22)
        Me.Label5.TabIndex = 119
        Me.Label5.Text = "*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 16)
        Me.Label6.TabIndex = 118
        Me.Label6.Text = "Dirección"
        '
        'tcolegiado3
        '
        Me.tcolegiado3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado3.Location = New System.Drawing.Point(94, 174)
        Me.tcolegiado3.MaxLength = 150
        Me.tcolegiado3.Name = "tcolegiado3"
        Me.tcolegiado3.Size = New System.Drawing.Size(192, 21)
        Me.tcolegiado3.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label8.Location = New System.Drawing.Point(67, 255)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 22)
        Me.Label8.TabIndex = 128
        Me.Label8.Text = "*"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 258)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(30, 16)
        Me.Label9.TabIndex = 127
        Me.Label9.Text = "C.P."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label10.Location = New System.Drawing.Point(67, 232)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 22)
        Me.Label10.TabIndex = 125
        Me.Label10.Text = "*"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 232)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 16)
        Me.Label11.TabIndex = 124
        Me.Label11.Text = "Población"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label12.Location = New System.Drawing.Point(67, 205)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 22)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "*"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(10, 206)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 16)
        Me.Label13.TabIndex = 121
        Me.Label13.Text = "Provincia"
        '
        'CboProvincia_Principal
        '
        Me.CboProvincia_Principal.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProvincia_Principal.FormattingEnabled = True
        Me.CboProvincia_Principal.Location = New System.Drawing.Point(94, 197)
        Me.CboProvincia_Principal.Name = "CboProvincia_Principal"
        Me.CboProvincia_Principal.Size = New System.Drawing.Size(212, 24)
        Me.CboProvincia_Principal.TabIndex = 6
        '
        'Cbpoblacion1
        '
        Me.Cbpoblacion1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbpoblacion1.FormattingEnabled = True
        Me.Cbpoblacion1.Location = New System.Drawing.Point(94, 224)
        Me.Cbpoblacion1.Name = "Cbpoblacion1"
        Me.Cbpoblacion1.Size = New System.Drawing.Size(212, 24)
        Me.Cbpoblacion1.TabIndex = 7
        '
        'cbocp1
        '
        Me.cbocp1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbocp1.FormattingEnabled = True
        Me.cbocp1.Location = New System.Drawing.Point(94, 251)
        Me.cbocp1.Name = "cbocp1"
        Me.cbocp1.Size = New System.Drawing.Size(94, 24)
        Me.cbocp1.TabIndex = 8
        '
        'CSocio
        '
        Me.CSocio.AutoSize = True
        Me.CSocio.BackColor = System.Drawing.Color.Transparent
        Me.CSocio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CSocio.Location = New System.Drawing.Point(97, 512)
        Me.CSocio.Name = "CSocio"
        Me.CSocio.Size = New System.Drawing.Size(15, 14)
        Me.CSocio.TabIndex = 132
        Me.CSocio.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(11, 512)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 16)
        Me.Label14.TabIndex = 133
        Me.Label14.Text = "Sociedad"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(10, 286)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(73, 16)
        Me.Label15.TabIndex = 135
        Me.Label15.Text = "Tlf particular"
        '
        'tcolegiado7
        '
        Me.tcolegiado7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado7.Location = New System.Drawing.Point(96, 281)
        Me.tcolegiado7.MaxLength = 9
        Me.tcolegiado7.Name = "tcolegiado7"
        Me.tcolegiado7.Size = New System.Drawing.Size(122, 21)
        Me.tcolegiado7.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(10, 310)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 16)
        Me.Label16.TabIndex = 137
        Me.Label16.Text = "Tlf oficina"
        '
        'tcolegiado8
        '
        Me.tcolegiado8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado8.Location = New System.Drawing.Point(96, 306)
        Me.tcolegiado8.MaxLength = 9
        Me.tcolegiado8.Name = "tcolegiado8"
        Me.tcolegiado8.Size = New System.Drawing.Size(122, 21)
        Me.tcolegiado8.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 334)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(50, 16)
        Me.Label17.TabIndex = 139
        Me.Label17.Text = "Tlf móvil"
        '
        'tcolegiado10
        '
        Me.tcolegiado10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado10.Location = New System.Drawing.Point(96, 330)
        Me.tcolegiado10.MaxLength = 9
        Me.tcolegiado10.Name = "tcolegiado10"
        Me.tcolegiado10.Size = New System.Drawing.Size(122, 21)
        Me.tcolegiado10.TabIndex = 11
        '
        'tcolegiado11
        '
        Me.tcolegiado11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado11.Location = New System.Drawing.Point(96, 355)
        Me.tcolegiado11.MaxLength = 9
        Me.tcolegiado11.Name = "tcolegiado11"
        Me.tcolegiado11.Size = New System.Drawing.Size(122, 21)
        Me.tcolegiado11.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 461)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 16)
        Me.Label19.TabIndex = 149
        Me.Label19.Text = "Linkedin"
        '
        'tlinkedin
        '
        Me.tlinkedin.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlinkedin.Location = New System.Drawing.Point(96, 454)
        Me.tlinkedin.MaxLength = 200
        Me.tlinkedin.Name = "tlinkedin"
        Me.tlinkedin.Size = New System.Drawing.Size(210, 21)
        Me.tlinkedin.TabIndex = 16
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(10, 435)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 16)
        Me.Label20.TabIndex = 147
        Me.Label20.Text = "Twitter"
        '
        'ttwitter
        '
        Me.ttwitter.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttwitter.Location = New System.Drawing.Point(96, 429)
        Me.ttwitter.MaxLength = 200
        Me.ttwitter.Name = "ttwitter"
        Me.ttwitter.Size = New System.Drawing.Size(210, 21)
        Me.ttwitter.TabIndex = 15
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(10, 411)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(34, 16)
        Me.Label21.TabIndex = 145
        Me.Label21.Text = "Web"
        '
        'tweb
        '
        Me.tweb.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tweb.Location = New System.Drawing.Point(96, 405)
        Me.tweb.MaxLength = 200
        Me.tweb.Name = "tweb"
        Me.tweb.Size = New System.Drawing.Size(210, 21)
        Me.tweb.TabIndex = 14
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(10, 382)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 15)
        Me.Label22.TabIndex = 143
        Me.Label22.Text = "E-mail"
        '
        'tcolegiado12
        '
        Me.tcolegiado12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado12.Location = New System.Drawing.Point(96, 380)
        Me.tcolegiado12.MaxLength = 150
        Me.tcolegiado12.Name = "tcolegiado12"
        Me.tcolegiado12.Size = New System.Drawing.Size(180, 21)
        Me.tcolegiado12.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(10, 487)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(62, 16)
        Me.Label23.TabIndex = 151
        Me.Label23.Text = "Facebook"
        '
        'tfacebook
        '
        Me.tfacebook.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tfacebook.Location = New System.Drawing.Point(96, 480)
        Me.tfacebook.MaxLength = 200
        Me.tfacebook.Name = "tfacebook"
        Me.tfacebook.Size = New System.Drawing.Size(210, 21)
        Me.tfacebook.TabIndex = 17
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(0, 33)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(81, 16)
        Me.Label25.TabIndex = 155
        Me.Label25.Text = "F. Nacimiento"
        '
        'tcolegiado17
        '
        Me.tcolegiado17.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado17.Location = New System.Drawing.Point(111, 32)
        Me.tcolegiado17.MaxLength = 10
        Me.tcolegiado17.Name = "tcolegiado17"
        Me.tcolegiado17.Size = New System.Drawing.Size(97, 21)
        Me.tcolegiado17.TabIndex = 154
        '
        'Osexo1
        '
        Me.Osexo1.AutoSize = True
        Me.Osexo1.BackColor = System.Drawing.Color.White
        Me.Osexo1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Osexo1.Location = New System.Drawing.Point(185, 81)
        Me.Osexo1.Name = "Osexo1"
        Me.Osexo1.Size = New System.Drawing.Size(56, 20)
        Me.Osexo1.TabIndex = 157
        Me.Osexo1.TabStop = True
        Me.Osexo1.Text = "Mujer"
        Me.Osexo1.UseVisualStyleBackColor = False
        '
        'Osexo0
        '
        Me.Osexo0.AutoSize = True
        Me.Osexo0.BackColor = System.Drawing.Color.White
        Me.Osexo0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class

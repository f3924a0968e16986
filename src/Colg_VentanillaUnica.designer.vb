Partial Class Colg_VentanillaUnica
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Colg_VentanillaUnica))
        Me.panelSociedad = New System.Windows.Forms.Panel()
        Me.vuAdministrador2DNI = New System.Windows.Forms.TextBox()
        Me.vuAdministrador2 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.vuAdministrador1DNI = New System.Windows.Forms.TextBox()
        Me.vuAdministrador1 = New System.Windows.Forms.TextBox()
        Me.vuActividad = New System.Windows.Forms.TextBox()
        Me.vuDuracionSociedad = New System.Windows.Forms.TextBox()
        Me.vuNotarioAutorizante = New System.Windows.Forms.TextBox()
        Me.vuOrdenProtocolo = New System.Windows.Forms.TextBox()
        Me.vuReseniaEscritura = New System.Windows.Forms.TextBox()
        Me.vuFechaEscritura = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.vuFormaJuridica = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.vuNumRegMercantil = New System.Windows.Forms.TextBox()
        Me.vuSociedadVolcarDatos = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Fecha_Alta_Activatie = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.wsactualizar = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.vucddatos_url = New System.Windows.Forms.CheckBox()
        Me.vucddatos_Email = New System.Windows.Forms.CheckBox()
        Me.vucddatos_Fax = New System.Windows.Forms.CheckBox()
        Me.vucddatos_Movil = New System.Windows.Forms.CheckBox()
        Me.vucddatos_Telefono = New System.Windows.Forms.CheckBox()
        Me.vuInformacionComercial = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.vuWeb = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.vuEmail = New System.Windows.Forms.TextBox()
        Me.vuTelefono2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.vuFax = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.vuTelefono1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.vuCP = New System.Windows.Forms.ComboBox()
        Me.vuPoblacion = New System.Windows.Forms.ComboBox()
        Me.vuProvincia = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.vuDomicilio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.vuApellidos = New System.Windows.Forms.TextBox()
        Me.vuNombre = New System.Windows.Forms.TextBox()
        Me.cmdImportar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.label = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmbEscuela08 = New System.Windows.Forms.ComboBox()
        Me.cmbEscuela04 = New System.Windows.Forms.ComboBox()
        Me.cmbEscuela07 = New System.Windows.Forms.ComboBox()
        Me.cmbEscuela06 = New System.Windows.Forms.ComboBox()
        Me.vufechaTitulacion5 = New System.Windows.Forms.TextBox()
        Me.cmbEscuela05 = New System.Windows.Forms.ComboBox()
        Me.cmbEscuela03 = New System.Windows.Forms.ComboBox()
        Me.cmbEscuela02 = New System.Windows.Forms.ComboBox()
        Me.cmbEscuela01 = New System.Windows.Forms.ComboBox()
        Me.vufechaTitulacion3 = New System.Windows.Forms.TextBox()
        Me.vufechaTitulacion4 = New System.Windows.Forms.TextBox()
        Me.vuTitulacion5 = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.vufechaTitulacion1 = New System.Windows.Forms.TextBox()
        Me.vuTitulacion1 = New System.Windows.Forms.CheckBox()
        Me.vuTitulacion3 = New System.Windows.Forms.CheckBox()
        Me.vuTitulacion2 = New System.Windows.Forms.CheckBox()
        Me.vuTitulacion4 = New System.Windows.Forms.CheckBox()
        Me.vufechaTitulacion2 = New System.Windows.Forms.TextBox()
        Me.cfechaFinTitulacion2 = New System.Windows.Forms.TextBox()
        Me.cfechaFinTitulacion1 = New System.Windows.Forms.TextBox()
        Me.cfechaFinTitulacion0 = New System.Windows.Forms.TextBox()
        Me.OvuArquitectoTecnico = New System.Windows.Forms.CheckBox()
        Me.OvuIngenieroEdificacion = New System.Windows.Forms.CheckBox()
        Me.OvuAparejador = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblNombreColegiado = New System.Windows.Forms.Label()
        Me.conActivatie = New System.Windows.Forms.CheckBox()
        Me.cfechaFinTitulacion3 = New System.Windows.Forms.TextBox()
        Me.OvuOtro = New System.Windows.Forms.CheckBox()
        Me.OvuOtraTitulacion = New System.Windows.Forms.TextBox()
        Me.vufechaTitulacion6 = New System.Windows.Forms.TextBox()
        Me.vufechaTitulacion8 = New System.Windows.Forms.TextBox()
        Me.vufechaTitulacion7 = New System.Windows.Forms.TextBox()
        Me.vuTitulacion8 = New System.Windows.Forms.CheckBox()
        Me.vuTitulacion6 = New System.Windows.Forms.CheckBox()
        Me.vuTitulacion7 = New System.Windows.Forms.CheckBox()
        Me.vuTitulacion9 = New System.Windows.Forms.CheckBox()
        Me.vufechaTitulacion9 = New System.Windows.Forms.TextBox()
        Me.cmdRegistroTitulo = New System.Windows.Forms.Button()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelSociedad.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelSociedad
        '
        Me.panelSociedad.BackgroundImage = CType(resources.GetObject("panelSociedad.BackgroundImage"), System.Drawing.Image)
        Me.panelSociedad.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panelSociedad.Controls.Add(Me.vuAdministrador2DNI)
        Me.panelSociedad.Controls.Add(Me.vuAdministrador2)
        Me.panelSociedad.Controls.Add(Me.Label25)
        Me.panelSociedad.Controls.Add(Me.Label27)
        Me.panelSociedad.Controls.Add(Me.vuAdministrador1DNI)
        Me.panelSociedad.Controls.Add(Me.vuAdministrador1)
        Me.panelSociedad.Controls.Add(Me.vuActividad)
        Me.panelSociedad.Controls.Add(Me.vuDuracionSociedad)
        Me.panelSociedad.Controls.Add(Me.vuNotarioAutorizante)
        Me.panelSociedad.Controls.Add(Me.vuOrdenProtocolo)
        Me.panelSociedad.Controls.Add(Me.vuReseniaEscritura)
        Me.panelSociedad.Controls.Add(Me.vuFechaEscritura)
        Me.panelSociedad.Controls.Add(Me.Label26)
        Me.panelSociedad.Controls.Add(Me.Label24)
        Me.panelSociedad.Controls.Add(Me.Label23)
        Me.panelSociedad.Controls.Add(Me.Label22)
        Me.panelSociedad.Controls.Add(Me.Label21)
        Me.panelSociedad.Controls.Add(Me.Label20)
        Me.panelSociedad.Controls.Add(Me.Label19)
        Me.panelSociedad.Controls.Add(Me.Label18)
        Me.panelSociedad.Controls.Add(Me.vuFormaJuridica)
        Me.panelSociedad.Controls.Add(Me.Label16)
        Me.panelSociedad.Controls.Add(Me.Label17)
        Me.panelSociedad.Controls.Add(Me.vuNumRegMercantil)
        Me.panelSociedad.Controls.Add(Me.vuSociedadVolcarDatos)
        Me.panelSociedad.Location = New System.Drawing.Point(671, 0)
        Me.panelSociedad.Name = "panelSociedad"
        Me.panelSociedad.Size = New System.Drawing.Size(421, 651)
        Me.panelSociedad.TabIndex = 1
        '
        'vuAdministrador2DNI
        '
        Me.vuAdministrador2DNI.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuAdministrador2DNI.Location = New System.Drawing.Point(110, 501)
        Me.vuAdministrador2DNI.MaxLength = 15
        Me.vuAdministrador2DNI.Name = "vuAdministrador2DNI"
        Me.vuAdministrador2DNI.Size = New System.Drawing.Size(286, 21)
        Me.vuAdministrador2DNI.TabIndex = 56
        '
        'vuAdministrador2
        '
        Me.vuAdministrador2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuAdministrador2.Location = New System.Drawing.Point(29, 474)
        Me.vuAdministrador2.MaxLength = 50
        Me.vuAdministrador2.Name = "vuAdministrador2"
        Me.vuAdministrador2.Size = New System.Drawing.Size(367, 21)
        Me.vuAdministrador2.TabIndex = 55
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(28, 503)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 17)
        Me.Label25.TabIndex = 372
        Me.Label25.Text = "D.N.I"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(21, 454)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(106, 17)
        Me.Label27.TabIndex = 371
        Me.Label27.Text = "Representante 2"
        '
        'vuAdministrador1DNI
        '
        Me.vuAdministrador1DNI.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuAdministrador1DNI.Location = New System.Drawing.Point(110, 420)
        Me.vuAdministrador1DNI.MaxLength = 15
        Me.vuAdministrador1DNI.Name = "vuAdministrador1DNI"
        Me.vuAdministrador1DNI.Size = New System.Drawing.Size(286, 21)
        Me.vuAdministrador1DNI.TabIndex = 54
        '
        'vuAdministrador1
        '
        Me.vuAdministrador1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuAdministrador1.Location = New System.Drawing.Point(29, 393)
        Me.vuAdministrador1.MaxLength = 50
        Me.vuAdministrador1.Name = "vuAdministrador1"
        Me.vuAdministrador1.Size = New System.Drawing.Size(367, 21)
        Me.vuAdministrador1.TabIndex = 53
        '
        'vuActividad
        '
        Me.vuActividad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuActividad.Location = New System.Drawing.Point(29, 345)
        Me.vuActividad.MaxLength = 50
        Me.vuActividad.Name = "vuActividad"
        Me.vuActividad.Size = New System.Drawing.Size(367, 21)
        Me.vuActividad.TabIndex = 52
        '
        'vuDuracionSociedad
        '
        Me.vuDuracionSociedad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuDuracionSociedad.Location = New System.Drawing.Point(29, 295)
        Me.vuDuracionSociedad.MaxLength = 50
        Me.vuDuracionSociedad.Name = "vuDuracionSociedad"
        Me.vuDuracionSociedad.Size = New System.Drawing.Size(367, 21)
        Me.vuDuracionSociedad.TabIndex = 51
        '
        'vuNotarioAutorizante
        '
        Me.vuNotarioAutorizante.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuNotarioAutorizante.Location = New System.Drawing.Point(29, 242)
        Me.vuNotarioAutorizante.MaxLength = 50
        Me.vuNotarioAutorizante.Name = "vuNotarioAutorizante"
        Me.vuNotarioAutorizante.Size = New System.Drawing.Size(367, 21)
        Me.vuNotarioAutorizante.TabIndex = 50
        '
        'vuOrdenProtocolo
        '
        Me.vuOrdenProtocolo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuOrdenProtocolo.Location = New System.Drawing.Point(29, 195)
        Me.vuOrdenProtocolo.MaxLength = 50
        Me.vuOrdenProtocolo.Name = "vuOrdenProtocolo"
        Me.vuOrdenProtocolo.Size = New System.Drawing.Size(367, 21)
        Me.vuOrdenProtocolo.TabIndex = 49
        '
        'vuReseniaEscritura
        '
        Me.vuReseniaEscritura.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuReseniaEscritura.Location = New System.Drawing.Point(271, 144)
        Me.vuReseniaEscritura.MaxLength = 50
        Me.vuReseniaEscritura.Name = "vuReseniaEscritura"
        Me.vuReseniaEscritura.Size = New System.Drawing.Size(125, 21)
        Me.vuReseniaEscritura.TabIndex = 48
        '
        'vuFechaEscritura
        '
        Me.vuFechaEscritura.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuFechaEscritura.Location = New System.Drawing.Point(271, 117)
        Me.vuFechaEscritura.MaxLength = 50
        Me.vuFechaEscritura.Name = "vuFechaEscritura"
        Me.vuFechaEscritura.Size = New System.Drawing.Size(125, 21)
        Me.vuFechaEscritura.TabIndex = 47
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(28, 422)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(35, 17)
        Me.Label26.TabIndex = 361
        Me.Label26.Text = "D.N.I"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(21, 373)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(106, 17)
        Me.Label24.TabIndex = 359
        Me.Label24.Text = "Representante 1"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(21, 325)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(68, 17)
        Me.Label23.TabIndex = 358
        Me.Label23.Text = "Actividad"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(21, 275)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(156, 17)
        Me.Label22.TabIndex = 357
        Me.Label22.Text = "Duración de la Sociedad"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(21, 225)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(124, 17)
        Me.Label21.TabIndex = 356
        Me.Label21.Text = "Notario autorizante"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 175)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(127, 17)
        Me.Label20.TabIndex = 355
        Me.Label20.Text = "Orden de protocolo"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(21, 147)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(250, 17)
        Me.Label19.TabIndex = 354
        Me.Label19.Text = "Reseña escritura pública de constitución"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(21, 119)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(244, 17)
        Me.Label18.TabIndex = 353
        Me.Label18.Text = "Fecha escritura pública de constitución"
        '
        'vuFormaJuridica
        '
        Me.vuFormaJuridica.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuFormaJuridica.FormattingEnabled = True
        Me.vuFormaJuridica.Location = New System.Drawing.Point(271, 58)
        Me.vuFormaJuridica.MaxLength = 3
        Me.vuFormaJuridica.Name = "vuFormaJuridica"
        Me.vuFormaJuridica.Size = New System.Drawing.Size(125, 24)
        Me.vuFormaJuridica.TabIndex = 45
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(21, 91)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(151, 17)
        Me.Label16.TabIndex = 351
        Me.Label16.Text = "Nº de Registro Mercantil"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(21, 63)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 17)
        Me.Label17.TabIndex = 350
        Me.Label17.Text = "Forma Jurídica"
        '
        'vuNumRegMercantil
        '
        Me.vuNumRegMercantil.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuNumRegMercantil.Location = New System.Drawing.Point(271, 90)
        Me.vuNumRegMercantil.MaxLength = 50
        Me.vuNumRegMercantil.Name = "vuNumRegMercantil"
        Me.vuNumRegMercantil.Size = New System.Drawing.Size(125, 21)
        Me.vuNumRegMercantil.TabIndex = 46
        '
        'vuSociedadVolcarDatos
        '
        Me.vuSociedadVolcarDatos.BackColor = System.Drawing.Color.White
        Me.vuSociedadVolcarDatos.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuSociedadVolcarDatos.Location = New System.Drawing.Point(23, 24)
        Me.vuSociedadVolcarDatos.Name = "vuSociedadVolcarDatos"
        Me.vuSociedadVolcarDatos.Size = New System.Drawing.Size(307, 23)
        Me.vuSociedadVolcarDatos.TabIndex = 44
        Me.vuSociedadVolcarDatos.Text = "¿Volcar datos a Ventanilla Única?"
        Me.vuSociedadVolcarDatos.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.Fecha_Alta_Activatie)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.wsactualizar)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.label)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.lblNombreColegiado)
        Me.Panel1.Controls.Add(Me.conActivatie)
        Me.Panel1.Controls.Add(Me.cfechaFinTitulacion3)
        Me.Panel1.Controls.Add(Me.OvuOtro)
        Me.Panel1.Controls.Add(Me.OvuOtraTitulacion)
        Me.Panel1.Location = New System.Drawing.Point(-4, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(671, 651)
        Me.Panel1.TabIndex = 0
        '
        'Fecha_Alta_Activatie
        '
        Me.Fecha_Alta_Activatie.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fecha_Alta_Activatie.Location = New System.Drawing.Point(581, 559)
        Me.Fecha_Alta_Activatie.MaxLength = 10
        Me.Fecha_Alta_Activatie.Name = "Fecha_Alta_Activatie"
        Me.Fecha_Alta_Activatie.Size = New System.Drawing.Size(72, 21)
        Me.Fecha_Alta_Activatie.TabIndex = 357
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(461, 562)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 17)
        Me.Label34.TabIndex = 358
        Me.Label34.Text = "Fch. Alta Activatie"
        '
        'wsactualizar
        '
        Me.wsactualizar.DropDownHeight = 80
        Me.wsactualizar.DropDownWidth = 60
        Me.wsactualizar.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wsactualizar.FormattingEnabled = True
        Me.wsactualizar.IntegralHeight = False
        Me.wsactualizar.Location = New System.Drawing.Point(495, 585)
        Me.wsactualizar.Name = "wsactualizar"
        Me.wsactualizar.Size = New System.Drawing.Size(67, 24)
        Me.wsactualizar.TabIndex = 356
        Me.wsactualizar.TabStop = False
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Gray
        Me.Label33.Location = New System.Drawing.Point(297, 611)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(336, 40)
        Me.Label33.TabIndex = 354
        Me.Label33.Text = "Estado 0 No se comunica - Estado 1 se comunica Nueva Alta - Estado 2 se comunica " &
    "Modificación"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(294, 594)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(195, 17)
        Me.Label32.TabIndex = 353
        Me.Label32.Text = "Volcar datos a ventanilla única"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(287, 474)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 16)
        Me.Label1.TabIndex = 351
        Me.Label1.Text = "Otros"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.vucddatos_url)
        Me.Panel4.Controls.Add(Me.vucddatos_Email)
        Me.Panel4.Controls.Add(Me.vucddatos_Fax)
        Me.Panel4.Controls.Add(Me.vucddatos_Movil)
        Me.Panel4.Controls.Add(Me.vucddatos_Telefono)
        Me.Panel4.Controls.Add(Me.vuInformacionComercial)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.vuWeb)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.vuEmail)
        Me.Panel4.Controls.Add(Me.vuTelefono2)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.vuFax)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.vuTelefono1)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.vuCP)
        Me.Panel4.Controls.Add(Me.vuPoblacion)
        Me.Panel4.Controls.Add(Me.vuProvincia)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.vuDomicilio)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.vuApellidos)
        Me.Panel4.Controls.Add(Me.vuNombre)
        Me.Panel4.Controls.Add(Me.cmdImportar)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Location = New System.Drawing.Point(287, 47)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(366, 422)
        Me.Panel4.TabIndex = 59
        '
        'vucddatos_url
        '
        Me.vucddatos_url.BackColor = System.Drawing.Color.Transparent
        Me.vucddatos_url.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_url.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vucddatos_url.Location = New System.Drawing.Point(337, 312)
        Me.vucddatos_url.Name = "vucddatos_url"
        Me.vucddatos_url.Size = New System.Drawing.Size(20, 23)
        Me.vucddatos_url.TabIndex = 40
        Me.vucddatos_url.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_url.UseVisualStyleBackColor = False
        '
        'vucddatos_Email
        '
        Me.vucddatos_Email.BackColor = System.Drawing.Color.Transparent
        Me.vucddatos_Email.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Email.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vucddatos_Email.Location = New System.Drawing.Point(337, 268)
        Me.vucddatos_Email.Name = "vucddatos_Email"
        Me.vucddatos_Email.Size = New System.Drawing.Size(20, 23)
        Me.vucddatos_Email.TabIndex = 38
        Me.vucddatos_Email.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Email.UseVisualStyleBackColor = False
        '
        'vucddatos_Fax
        '
        Me.vucddatos_Fax.BackColor = System.Drawing.Color.Transparent
        Me.vucddatos_Fax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Fax.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vucddatos_Fax.Location = New System.Drawing.Point(337, 216)
        Me.vucddatos_Fax.Name = "vucddatos_Fax"
        Me.vucddatos_Fax.Size = New System.Drawing.Size(20, 23)
        Me.vucddatos_Fax.TabIndex = 37
        Me.vucddatos_Fax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Fax.UseVisualStyleBackColor = False
        '
        'vucddatos_Movil
        '
        Me.vucddatos_Movil.BackColor = System.Drawing.Color.Transparent
        Me.vucddatos_Movil.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Movil.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vucddatos_Movil.Location = New System.Drawing.Point(212, 217)
        Me.vucddatos_Movil.Name = "vucddatos_Movil"
        Me.vucddatos_Movil.Size = New System.Drawing.Size(20, 23)
        Me.vucddatos_Movil.TabIndex = 35
        Me.vucddatos_Movil.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Movil.UseVisualStyleBackColor = False
        '
        'vucddatos_Telefono
        '
        Me.vucddatos_Telefono.BackColor = System.Drawing.Color.Transparent
        Me.vucddatos_Telefono.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Telefono.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vucddatos_Telefono.Location = New System.Drawing.Point(87, 217)
        Me.vucddatos_Telefono.Name = "vucddatos_Telefono"
        Me.vucddatos_Telefono.Size = New System.Drawing.Size(20, 23)
        Me.vucddatos_Telefono.TabIndex = 33
        Me.vucddatos_Telefono.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.vucddatos_Telefono.UseVisualStyleBackColor = False
        '
        'vuInformacionComercial
        '
        Me.vuInformacionComercial.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuInformacionComercial.Location = New System.Drawing.Point(12, 362)
        Me.vuInformacionComercial.Name = "vuInformacionComercial"
        Me.vuInformacionComercial.Size = New System.Drawing.Size(307, 23)
        Me.vuInformacionComercial.TabIndex = 42
        Me.vuInformacionComercial.Text = "¿Desea información comercial?"
        Me.vuInformacionComercial.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 315)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 17)
        Me.Label15.TabIndex = 346
        Me.Label15.Text = "Web"
        '
        'vuWeb
        '
        Me.vuWeb.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuWeb.Location = New System.Drawing.Point(21, 335)
        Me.vuWeb.MaxLength = 50
        Me.vuWeb.Name = "vuWeb"
        Me.vuWeb.Size = New System.Drawing.Size(336, 21)
        Me.vuWeb.TabIndex = 41
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(12, 271)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 17)
        Me.Label14.TabIndex = 344
        Me.Label14.Text = "E-mail"
        '
        'vuEmail
        '
        Me.vuEmail.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuEmail.Location = New System.Drawing.Point(21, 291)
        Me.vuEmail.MaxLength = 50
        Me.vuEmail.Name = "vuEmail"
        Me.vuEmail.Size = New System.Drawing.Size(336, 21)
        Me.vuEmail.TabIndex = 39
        '
        'vuTelefono2
        '
        Me.vuTelefono2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTelefono2.Location = New System.Drawing.Point(146, 240)
        Me.vuTelefono2.MaxLength = 9
        Me.vuTelefono2.Name = "vuTelefono2"
        Me.vuTelefono2.Size = New System.Drawing.Size(86, 21)
        Me.vuTelefono2.TabIndex = 36
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(141, 220)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 17)
        Me.Label13.TabIndex = 341
        Me.Label13.Text = "Movil"
        '
        'vuFax
        '
        Me.vuFax.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuFax.Location = New System.Drawing.Point(271, 240)
        Me.vuFax.MaxLength = 9
        Me.vuFax.Name = "vuFax"
        Me.vuFax.Size = New System.Drawing.Size(86, 21)
        Me.vuFax.TabIndex = 37
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(265, 220)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 17)
        Me.Label12.TabIndex = 339
        Me.Label12.Text = "Fax"
        '
        'vuTelefono1
        '
        Me.vuTelefono1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTelefono1.Location = New System.Drawing.Point(21, 240)
        Me.vuTelefono1.MaxLength = 9
        Me.vuTelefono1.Name = "vuTelefono1"
        Me.vuTelefono1.Size = New System.Drawing.Size(86, 21)
        Me.vuTelefono1.TabIndex = 34
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label11.Location = New System.Drawing.Point(3, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(363, 17)
        Me.Label11.TabIndex = 337
        Me.Label11.Text = "------------------------------ datos profesionales-----------------------------"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 220)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 17)
        Me.Label10.TabIndex = 335
        Me.Label10.Text = "Tlf oficina"
        '
        'vuCP
        '
        Me.vuCP.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuCP.FormattingEnabled = True
        Me.vuCP.Location = New System.Drawing.Point(270, 186)
        Me.vuCP.MaxLength = 5
        Me.vuCP.Name = "vuCP"
        Me.vuCP.Size = New System.Drawing.Size(86, 24)
        Me.vuCP.TabIndex = 32
        '
        'vuPoblacion
        '
        Me.vuPoblacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuPoblacion.FormattingEnabled = True
        Me.vuPoblacion.Location = New System.Drawing.Point(20, 186)
        Me.vuPoblacion.MaxLength = 50
        Me.vuPoblacion.Name = "vuPoblacion"
        Me.vuPoblacion.Size = New System.Drawing.Size(236, 24)
        Me.vuPoblacion.TabIndex = 31
        '
        'vuProvincia
        '
        Me.vuProvincia.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuProvincia.FormattingEnabled = True
        Me.vuProvincia.Location = New System.Drawing.Point(20, 137)
        Me.vuProvincia.MaxLength = 50
        Me.vuProvincia.Name = "vuProvincia"
        Me.vuProvincia.Size = New System.Drawing.Size(336, 24)
        Me.vuProvincia.TabIndex = 30
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(263, 166)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 17)
        Me.Label9.TabIndex = 331
        Me.Label9.Text = "CP"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(11, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 17)
        Me.Label8.TabIndex = 329
        Me.Label8.Text = "Población"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 117)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 17)
        Me.Label6.TabIndex = 327
        Me.Label6.Text = "Provincia"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 17)
        Me.Label5.TabIndex = 325
        Me.Label5.Text = "Domicilio"
        '
        'vuDomicilio
        '
        Me.vuDomicilio.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuDomicilio.Location = New System.Drawing.Point(20, 93)
        Me.vuDomicilio.MaxLength = 50
        Me.vuDomicilio.Name = "vuDomicilio"
        Me.vuDomicilio.Size = New System.Drawing.Size(336, 21)
        Me.vuDomicilio.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 17)
        Me.Label4.TabIndex = 323
        Me.Label4.Text = "Apellidos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 17)
        Me.Label3.TabIndex = 322
        Me.Label3.Text = "Nombre"
        '
        'vuApellidos
        '
        Me.vuApellidos.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuApellidos.Location = New System.Drawing.Point(77, 33)
        Me.vuApellidos.MaxLength = 50
        Me.vuApellidos.Name = "vuApellidos"
        Me.vuApellidos.Size = New System.Drawing.Size(279, 21)
        Me.vuApellidos.TabIndex = 28
        '
        'vuNombre
        '
        Me.vuNombre.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuNombre.Location = New System.Drawing.Point(77, 5)
        Me.vuNombre.MaxLength = 50
        Me.vuNombre.Name = "vuNombre"
        Me.vuNombre.Size = New System.Drawing.Size(279, 21)
        Me.vuNombre.TabIndex = 27
        '
        'cmdImportar
        '
        Me.cmdImportar.AccessibleDescription = "uuu"
        Me.cmdImportar.AccessibleName = "ooo"
        Me.cmdImportar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImportar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdImportar.FlatAppearance.BorderSize = 0
        Me.cmdImportar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportar.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportar.ForeColor = System.Drawing.SystemColors.Window
        Me.cmdImportar.Location = New System.Drawing.Point(288, 390)
        Me.cmdImportar.Name = "cmdImportar"
        Me.cmdImportar.Size = New System.Drawing.Size(69, 23)
        Me.cmdImportar.TabIndex = 319
        Me.cmdImportar.TabStop = False
        Me.cmdImportar.Text = "Importar"
        Me.cmdImportar.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(75, 396)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(213, 17)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Importar datos de ficha colegiado"
        '
        'label
        '
        Me.label.AutoSize = True
        Me.label.BackColor = System.Drawing.Color.SteelBlue
        Me.label.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label.ForeColor = System.Drawing.Color.White
        Me.label.Location = New System.Drawing.Point(144, 10)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(253, 16)
        Me.label.TabIndex = 50
        Me.label.Text = "ESPACIO RESERVADO PARA MENSAJES"
        Me.label.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cmbEscuela08)
        Me.Panel3.Controls.Add(Me.cmbEscuela04)
        Me.Panel3.Controls.Add(Me.cmbEscuela07)
        Me.Panel3.Controls.Add(Me.cmbEscuela06)
        Me.Panel3.Controls.Add(Me.vufechaTitulacion5)
        Me.Panel3.Controls.Add(Me.cmbEscuela05)
        Me.Panel3.Controls.Add(Me.cmbEscuela03)
        Me.Panel3.Controls.Add(Me.cmbEscuela02)
        Me.Panel3.Controls.Add(Me.cmbEscuela01)
        Me.Panel3.Controls.Add(Me.vufechaTitulacion3)
        Me.Panel3.Controls.Add(Me.vufechaTitulacion4)
        Me.Panel3.Controls.Add(Me.vuTitulacion5)
        Me.Panel3.Controls.Add(Me.Label28)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.vufechaTitulacion1)
        Me.Panel3.Controls.Add(Me.vuTitulacion1)
        Me.Panel3.Controls.Add(Me.vuTitulacion3)
        Me.Panel3.Controls.Add(Me.vuTitulacion2)
        Me.Panel3.Controls.Add(Me.vuTitulacion4)
        Me.Panel3.Controls.Add(Me.vufechaTitulacion2)
        Me.Panel3.Controls.Add(Me.cfechaFinTitulacion2)
        Me.Panel3.Controls.Add(Me.cfechaFinTitulacion1)
        Me.Panel3.Controls.Add(Me.cfechaFinTitulacion0)
        Me.Panel3.Controls.Add(Me.OvuArquitectoTecnico)
        Me.Panel3.Controls.Add(Me.OvuIngenieroEdificacion)
        Me.Panel3.Controls.Add(Me.OvuAparejador)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Controls.Add(Me.Label36)
        Me.Panel3.Controls.Add(Me.Label30)
        Me.Panel3.Controls.Add(Me.Label31)
        Me.Panel3.Location = New System.Drawing.Point(21, 47)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(260, 592)
        Me.Panel3.TabIndex = 58
        '
        'cmbEscuela08
        '
        Me.cmbEscuela08.DropDownWidth = 600
        Me.cmbEscuela08.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela08.FormattingEnabled = True
        Me.cmbEscuela08.Location = New System.Drawing.Point(5, 563)
        Me.cmbEscuela08.Name = "cmbEscuela08"
        Me.cmbEscuela08.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela08.TabIndex = 373
        '
        'cmbEscuela04
        '
        Me.cmbEscuela04.DropDownWidth = 600
        Me.cmbEscuela04.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela04.FormattingEnabled = True
        Me.cmbEscuela04.Location = New System.Drawing.Point(5, 263)
        Me.cmbEscuela04.Name = "cmbEscuela04"
        Me.cmbEscuela04.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela04.TabIndex = 357
        '
        'cmbEscuela07
        '
        Me.cmbEscuela07.DropDownWidth = 600
        Me.cmbEscuela07.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela07.FormattingEnabled = True
        Me.cmbEscuela07.Location = New System.Drawing.Point(5, 483)
        Me.cmbEscuela07.Name = "cmbEscuela07"
        Me.cmbEscuela07.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela07.TabIndex = 360
        '
        'cmbEscuela06
        '
        Me.cmbEscuela06.DropDownWidth = 600
        Me.cmbEscuela06.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela06.FormattingEnabled = True
        Me.cmbEscuela06.Location = New System.Drawing.Point(5, 411)
        Me.cmbEscuela06.Name = "cmbEscuela06"
        Me.cmbEscuela06.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela06.TabIndex = 359
        '
        'vufechaTitulacion5
        '
        Me.vufechaTitulacion5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion5.Location = New System.Drawing.Point(181, 532)
        Me.vufechaTitulacion5.MaxLength = 10
        Me.vufechaTitulacion5.Name = "vufechaTitulacion5"
        Me.vufechaTitulacion5.Size = New System.Drawing.Size(68, 21)
        Me.vufechaTitulacion5.TabIndex = 150
        '
        'cmbEscuela05
        '
        Me.cmbEscuela05.DropDownWidth = 600
        Me.cmbEscuela05.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela05.FormattingEnabled = True
        Me.cmbEscuela05.Location = New System.Drawing.Point(5, 342)
        Me.cmbEscuela05.Name = "cmbEscuela05"
        Me.cmbEscuela05.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela05.TabIndex = 358
        '
        'cmbEscuela03
        '
        Me.cmbEscuela03.DropDownWidth = 600
        Me.cmbEscuela03.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela03.FormattingEnabled = True
        Me.cmbEscuela03.Location = New System.Drawing.Point(5, 187)
        Me.cmbEscuela03.Name = "cmbEscuela03"
        Me.cmbEscuela03.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela03.TabIndex = 356
        '
        'cmbEscuela02
        '
        Me.cmbEscuela02.DropDownWidth = 600
        Me.cmbEscuela02.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela02.FormattingEnabled = True
        Me.cmbEscuela02.Location = New System.Drawing.Point(5, 113)
        Me.cmbEscuela02.Name = "cmbEscuela02"
        Me.cmbEscuela02.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela02.TabIndex = 355
        '
        'cmbEscuela01
        '
        Me.cmbEscuela01.DropDownWidth = 600
        Me.cmbEscuela01.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEscuela01.FormattingEnabled = True
        Me.cmbEscuela01.Location = New System.Drawing.Point(5, 49)
        Me.cmbEscuela01.Name = "cmbEscuela01"
        Me.cmbEscuela01.Size = New System.Drawing.Size(245, 24)
        Me.cmbEscuela01.TabIndex = 354
        '
        'vufechaTitulacion3
        '
        Me.vufechaTitulacion3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion3.Location = New System.Drawing.Point(178, 384)
        Me.vufechaTitulacion3.MaxLength = 10
        Me.vufechaTitulacion3.Name = "vufechaTitulacion3"
        Me.vufechaTitulacion3.Size = New System.Drawing.Size(72, 21)
        Me.vufechaTitulacion3.TabIndex = 11
        '
        'vufechaTitulacion4
        '
        Me.vufechaTitulacion4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion4.Location = New System.Drawing.Point(178, 457)
        Me.vufechaTitulacion4.MaxLength = 10
        Me.vufechaTitulacion4.Name = "vufechaTitulacion4"
        Me.vufechaTitulacion4.Size = New System.Drawing.Size(72, 21)
        Me.vufechaTitulacion4.TabIndex = 13
        '
        'vuTitulacion5
        '
        Me.vuTitulacion5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion5.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion5.Location = New System.Drawing.Point(8, 523)
        Me.vuTitulacion5.Name = "vuTitulacion5"
        Me.vuTitulacion5.Size = New System.Drawing.Size(172, 39)
        Me.vuTitulacion5.TabIndex = 140
        Me.vuTitulacion5.Text = "Graduado/a en Arquitectura Técnica"
        Me.vuTitulacion5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion5.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.LightCyan
        Me.Label28.Font = New System.Drawing.Font("Century Gothic", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(192, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(45, 16)
        Me.Label28.TabIndex = 353
        Me.Label28.Text = "Fecha"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.LightCyan
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 16)
        Me.Label7.TabIndex = 352
        Me.Label7.Text = "Titulación / Escuela"
        '
        'vufechaTitulacion1
        '
        Me.vufechaTitulacion1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion1.Location = New System.Drawing.Point(178, 236)
        Me.vufechaTitulacion1.MaxLength = 10
        Me.vufechaTitulacion1.Name = "vufechaTitulacion1"
        Me.vufechaTitulacion1.Size = New System.Drawing.Size(72, 21)
        Me.vufechaTitulacion1.TabIndex = 7
        '
        'vuTitulacion1
        '
        Me.vuTitulacion1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion1.Location = New System.Drawing.Point(5, 223)
        Me.vuTitulacion1.Name = "vuTitulacion1"
        Me.vuTitulacion1.Size = New System.Drawing.Size(174, 50)
        Me.vuTitulacion1.TabIndex = 6
        Me.vuTitulacion1.Text = "Graduado/a en Edificación"
        Me.vuTitulacion1.UseVisualStyleBackColor = True
        '
        'vuTitulacion3
        '
        Me.vuTitulacion3.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion3.Location = New System.Drawing.Point(5, 386)
        Me.vuTitulacion3.Name = "vuTitulacion3"
        Me.vuTitulacion3.Size = New System.Drawing.Size(175, 41)
        Me.vuTitulacion3.TabIndex = 10
        Me.vuTitulacion3.Text = "Título Europeo Reconocido"
        Me.vuTitulacion3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion3.UseVisualStyleBackColor = True
        '
        'vuTitulacion2
        '
        Me.vuTitulacion2.BackColor = System.Drawing.Color.LightCyan
        Me.vuTitulacion2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion2.Location = New System.Drawing.Point(5, 294)
        Me.vuTitulacion2.Name = "vuTitulacion2"
        Me.vuTitulacion2.Size = New System.Drawing.Size(162, 54)
        Me.vuTitulacion2.TabIndex = 8
        Me.vuTitulacion2.Text = "Graduado/a en Ciencia y Tecnología de la Edificación"
        Me.vuTitulacion2.UseVisualStyleBackColor = False
        '
        'vuTitulacion4
        '
        Me.vuTitulacion4.BackColor = System.Drawing.Color.LightCyan
        Me.vuTitulacion4.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion4.Location = New System.Drawing.Point(5, 459)
        Me.vuTitulacion4.Name = "vuTitulacion4"
        Me.vuTitulacion4.Size = New System.Drawing.Size(191, 19)
        Me.vuTitulacion4.TabIndex = 12
        Me.vuTitulacion4.Text = "Título Europeo Homologado"
        Me.vuTitulacion4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion4.UseVisualStyleBackColor = False
        '
        'vufechaTitulacion2
        '
        Me.vufechaTitulacion2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion2.Location = New System.Drawing.Point(178, 309)
        Me.vufechaTitulacion2.MaxLength = 10
        Me.vufechaTitulacion2.Name = "vufechaTitulacion2"
        Me.vufechaTitulacion2.Size = New System.Drawing.Size(72, 21)
        Me.vufechaTitulacion2.TabIndex = 9
        '
        'cfechaFinTitulacion2
        '
        Me.cfechaFinTitulacion2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfechaFinTitulacion2.Location = New System.Drawing.Point(178, 160)
        Me.cfechaFinTitulacion2.MaxLength = 10
        Me.cfechaFinTitulacion2.Name = "cfechaFinTitulacion2"
        Me.cfechaFinTitulacion2.Size = New System.Drawing.Size(72, 21)
        Me.cfechaFinTitulacion2.TabIndex = 5
        '
        'cfechaFinTitulacion1
        '
        Me.cfechaFinTitulacion1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfechaFinTitulacion1.Location = New System.Drawing.Point(178, 88)
        Me.cfechaFinTitulacion1.MaxLength = 10
        Me.cfechaFinTitulacion1.Name = "cfechaFinTitulacion1"
        Me.cfechaFinTitulacion1.Size = New System.Drawing.Size(72, 21)
        Me.cfechaFinTitulacion1.TabIndex = 3
        '
        'cfechaFinTitulacion0
        '
        Me.cfechaFinTitulacion0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfechaFinTitulacion0.Location = New System.Drawing.Point(178, 27)
        Me.cfechaFinTitulacion0.MaxLength = 10
        Me.cfechaFinTitulacion0.Name = "cfechaFinTitulacion0"
        Me.cfechaFinTitulacion0.Size = New System.Drawing.Size(72, 21)
        Me.cfechaFinTitulacion0.TabIndex = 1
        '
        'OvuArquitectoTecnico
        '
        Me.OvuArquitectoTecnico.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OvuArquitectoTecnico.Location = New System.Drawing.Point(5, 86)
        Me.OvuArquitectoTecnico.Name = "OvuArquitectoTecnico"
        Me.OvuArquitectoTecnico.Size = New System.Drawing.Size(162, 23)
        Me.OvuArquitectoTecnico.TabIndex = 2
        Me.OvuArquitectoTecnico.Text = "Arquitecto/a Técnico/a"
        Me.OvuArquitectoTecnico.UseVisualStyleBackColor = True
        '
        'OvuIngenieroEdificacion
        '
        Me.OvuIngenieroEdificacion.BackColor = System.Drawing.Color.LightCyan
        Me.OvuIngenieroEdificacion.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OvuIngenieroEdificacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OvuIngenieroEdificacion.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OvuIngenieroEdificacion.Location = New System.Drawing.Point(5, 154)
        Me.OvuIngenieroEdificacion.Name = "OvuIngenieroEdificacion"
        Me.OvuIngenieroEdificacion.Size = New System.Drawing.Size(162, 40)
        Me.OvuIngenieroEdificacion.TabIndex = 4
        Me.OvuIngenieroEdificacion.Text = "Graduado/a en Ingeniería de Edificación"
        Me.OvuIngenieroEdificacion.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OvuIngenieroEdificacion.UseVisualStyleBackColor = False
        '
        'OvuAparejador
        '
        Me.OvuAparejador.BackColor = System.Drawing.Color.LightCyan
        Me.OvuAparejador.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OvuAparejador.Location = New System.Drawing.Point(5, 27)
        Me.OvuAparejador.Name = "OvuAparejador"
        Me.OvuAparejador.Size = New System.Drawing.Size(123, 23)
        Me.OvuAparejador.TabIndex = 0
        Me.OvuAparejador.Text = "Aparejador/a"
        Me.OvuAparejador.UseVisualStyleBackColor = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.LightCyan
        Me.Label29.Location = New System.Drawing.Point(1, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(261, 81)
        Me.Label29.TabIndex = 361
        Me.Label29.Text = "  "
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.LightCyan
        Me.Label36.Location = New System.Drawing.Point(-1, 145)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(261, 81)
        Me.Label36.TabIndex = 368
        Me.Label36.Text = "  "
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.LightCyan
        Me.Label30.Location = New System.Drawing.Point(-2, 291)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(261, 81)
        Me.Label30.TabIndex = 369
        Me.Label30.Text = "  "
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.LightCyan
        Me.Label31.Location = New System.Drawing.Point(0, 441)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(261, 79)
        Me.Label31.TabIndex = 370
        Me.Label31.Text = "  "
        '
        'lblNombreColegiado
        '
        Me.lblNombreColegiado.AutoSize = True
        Me.lblNombreColegiado.BackColor = System.Drawing.Color.Transparent
        Me.lblNombreColegiado.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreColegiado.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblNombreColegiado.Location = New System.Drawing.Point(21, 31)
        Me.lblNombreColegiado.Name = "lblNombreColegiado"
        Me.lblNombreColegiado.Size = New System.Drawing.Size(47, 16)
        Me.lblNombreColegiado.TabIndex = 57
        Me.lblNombreColegiado.Text = "Nº Col."
        '
        'conActivatie
        '
        Me.conActivatie.BackColor = System.Drawing.Color.Transparent
        Me.conActivatie.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.conActivatie.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conActivatie.Location = New System.Drawing.Point(289, 560)
        Me.conActivatie.Name = "conActivatie"
        Me.conActivatie.Size = New System.Drawing.Size(165, 23)
        Me.conActivatie.TabIndex = 43
        Me.conActivatie.Text = "Volcar datos Activatie"
        Me.conActivatie.UseVisualStyleBackColor = False
        '
        'cfechaFinTitulacion3
        '
        Me.cfechaFinTitulacion3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfechaFinTitulacion3.Location = New System.Drawing.Point(582, 505)
        Me.cfechaFinTitulacion3.MaxLength = 10
        Me.cfechaFinTitulacion3.Name = "cfechaFinTitulacion3"
        Me.cfechaFinTitulacion3.Size = New System.Drawing.Size(72, 21)
        Me.cfechaFinTitulacion3.TabIndex = 15
        '
        'OvuOtro
        '
        Me.OvuOtro.BackColor = System.Drawing.Color.White
        Me.OvuOtro.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OvuOtro.Location = New System.Drawing.Point(296, 506)
        Me.OvuOtro.Name = "OvuOtro"
        Me.OvuOtro.Size = New System.Drawing.Size(134, 23)
        Me.OvuOtro.TabIndex = 14
        Me.OvuOtro.Text = "Otro (especificar):"
        Me.OvuOtro.UseVisualStyleBackColor = False
        '
        'OvuOtraTitulacion
        '
        Me.OvuOtraTitulacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OvuOtraTitulacion.Location = New System.Drawing.Point(297, 530)
        Me.OvuOtraTitulacion.MaxLength = 50
        Me.OvuOtraTitulacion.Name = "OvuOtraTitulacion"
        Me.OvuOtraTitulacion.Size = New System.Drawing.Size(355, 21)
        Me.OvuOtraTitulacion.TabIndex = 16
        '
        'vufechaTitulacion6
        '
        Me.vufechaTitulacion6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion6.Location = New System.Drawing.Point(1167, 408)
        Me.vufechaTitulacion6.MaxLength = 10
        Me.vufechaTitulacion6.Name = "vufechaTitulacion6"
        Me.vufechaTitulacion6.Size = New System.Drawing.Size(68, 21)
        Me.vufechaTitulacion6.TabIndex = 170
        Me.vufechaTitulacion6.Visible = False
        '
        'vufechaTitulacion8
        '
        Me.vufechaTitulacion8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion8.Location = New System.Drawing.Point(1150, 544)
        Me.vufechaTitulacion8.MaxLength = 10
        Me.vufechaTitulacion8.Name = "vufechaTitulacion8"
        Me.vufechaTitulacion8.Size = New System.Drawing.Size(68, 21)
        Me.vufechaTitulacion8.TabIndex = 210
        Me.vufechaTitulacion8.Visible = False
        '
        'vufechaTitulacion7
        '
        Me.vufechaTitulacion7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion7.Location = New System.Drawing.Point(1165, 428)
        Me.vufechaTitulacion7.MaxLength = 10
        Me.vufechaTitulacion7.Name = "vufechaTitulacion7"
        Me.vufechaTitulacion7.Size = New System.Drawing.Size(68, 21)
        Me.vufechaTitulacion7.TabIndex = 190
        Me.vufechaTitulacion7.Visible = False
        '
        'vuTitulacion8
        '
        Me.vuTitulacion8.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion8.Location = New System.Drawing.Point(1123, 594)
        Me.vuTitulacion8.Name = "vuTitulacion8"
        Me.vuTitulacion8.Size = New System.Drawing.Size(170, 18)
        Me.vuTitulacion8.TabIndex = 200
        Me.vuTitulacion8.Text = "vutitulacion8"
        Me.vuTitulacion8.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion8.UseVisualStyleBackColor = True
        Me.vuTitulacion8.Visible = False
        '
        'vuTitulacion6
        '
        Me.vuTitulacion6.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion6.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion6.Location = New System.Drawing.Point(1098, 508)
        Me.vuTitulacion6.Name = "vuTitulacion6"
        Me.vuTitulacion6.Size = New System.Drawing.Size(170, 19)
        Me.vuTitulacion6.TabIndex = 160
        Me.vuTitulacion6.Text = "vutitulacion6"
        Me.vuTitulacion6.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion6.UseVisualStyleBackColor = True
        Me.vuTitulacion6.Visible = False
        '
        'vuTitulacion7
        '
        Me.vuTitulacion7.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion7.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion7.Location = New System.Drawing.Point(1098, 526)
        Me.vuTitulacion7.Name = "vuTitulacion7"
        Me.vuTitulacion7.Size = New System.Drawing.Size(160, 25)
        Me.vuTitulacion7.TabIndex = 180
        Me.vuTitulacion7.Text = "Vutitulacion7"
        Me.vuTitulacion7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion7.UseVisualStyleBackColor = True
        Me.vuTitulacion7.Visible = False
        '
        'vuTitulacion9
        '
        Me.vuTitulacion9.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vuTitulacion9.Location = New System.Drawing.Point(1098, 462)
        Me.vuTitulacion9.Name = "vuTitulacion9"
        Me.vuTitulacion9.Size = New System.Drawing.Size(181, 21)
        Me.vuTitulacion9.TabIndex = 220
        Me.vuTitulacion9.Text = "vutitulacion9"
        Me.vuTitulacion9.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.vuTitulacion9.UseVisualStyleBackColor = True
        Me.vuTitulacion9.Visible = False
        '
        'vufechaTitulacion9
        '
        Me.vufechaTitulacion9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vufechaTitulacion9.Location = New System.Drawing.Point(1175, 617)
        Me.vufechaTitulacion9.MaxLength = 10
        Me.vufechaTitulacion9.Name = "vufechaTitulacion9"
        Me.vufechaTitulacion9.Size = New System.Drawing.Size(68, 21)
        Me.vufechaTitulacion9.TabIndex = 230
        Me.vufechaTitulacion9.Visible = False
        '
        'cmdRegistroTitulo
        '
        Me.cmdRegistroTitulo.AccessibleDescription = "uuu"
        Me.cmdRegistroTitulo.AccessibleName = "ooo"
        Me.cmdRegistroTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRegistroTitulo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdRegistroTitulo.FlatAppearance.BorderSize = 0
        Me.cmdRegistroTitulo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistroTitulo.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistroTitulo.ForeColor = System.Drawing.SystemColors.Window
        Me.cmdRegistroTitulo.Location = New System.Drawing.Point(1123, 259)
        Me.cmdRegistroTitulo.Name = "cmdRegistroTitulo"
        Me.cmdRegistroTitulo.Size = New System.Drawing.Size(108, 26)
        Me.cmdRegistroTitulo.TabIndex = 431
        Me.cmdRegistroTitulo.Text = "Registro Título"
        Me.cmdRegistroTitulo.UseVisualStyleBackColor = False
        Me.cmdRegistroTitulo.Visible = False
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
        Me.cmdGuardar.Location = New System.Drawing.Point(1123, 136)
        Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdGuardar.Size = New System.Drawing.Size(98, 98)
        Me.cmdGuardar.TabIndex = 409
        Me.cmdGuardar.TabStop = False
        Me.cmdGuardar.Text = "guardar"
        Me.cmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGuardar.UseVisualStyleBackColor = False
        '
        'cmdSalir
        '
        Me.cmdSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdSalir.FlatAppearance.BorderSize = 0
        Me.cmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalir.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalir.ForeColor = System.Drawing.Color.White
        Me.cmdSalir.Image = CType(resources.GetObject("cmdSalir.Image"), System.Drawing.Image)
        Me.cmdSalir.Location = New System.Drawing.Point(1123, 13)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(98, 98)
        Me.cmdSalir.TabIndex = 408
        Me.cmdSalir.TabStop = False
        Me.cmdSalir.Text = "salir"
        Me.cmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSalir.UseVisualStyleBackColor = False
        '
        'Colg_VentanillaUnica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1233, 651)
        Me.Controls.Add(Me.cmdRegistroTitulo)
        Me.Controls.Add(Me.panelSociedad)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdGuardar)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.vuTitulacion7)
        Me.Controls.Add(Me.vuTitulacion6)
        Me.Controls.Add(Me.vufechaTitulacion8)
        Me.Controls.Add(Me.vufechaTitulacion6)
        Me.Controls.Add(Me.vuTitulacion9)
        Me.Controls.Add(Me.vuTitulacion8)
        Me.Controls.Add(Me.vufechaTitulacion9)
        Me.Controls.Add(Me.vufechaTitulacion7)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Colg_VentanillaUnica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ventanilla Única"
        Me.panelSociedad.ResumeLayout(False)
        Me.panelSociedad.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class festadistica
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(festadistica))
        Me.txtEsTColegiado = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TColegiado37 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TColegiado14 = New System.Windows.Forms.TextBox()
        Me.TColegiado38 = New System.Windows.Forms.TextBox()
        Me.TColegiado46 = New System.Windows.Forms.TextBox()
        Me.TColegiado45 = New System.Windows.Forms.TextBox()
        Me.TColegiado47 = New System.Windows.Forms.TextBox()
        Me.TColegiado48 = New System.Windows.Forms.TextBox()
        Me.TColegiado49 = New System.Windows.Forms.TextBox()
        Me.TColegiado50 = New System.Windows.Forms.TextBox()
        Me.TColegiado52 = New System.Windows.Forms.TextBox()
        Me.TColegiado51 = New System.Windows.Forms.TextBox()
        Me.TColegiado53 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TColegiado65 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TColegiado55 = New System.Windows.Forms.TextBox()
        Me.TColegiado54 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TColegiado57 = New System.Windows.Forms.TextBox()
        Me.TColegiado56 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TColegiado58 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.optmedianera10 = New System.Windows.Forms.RadioButton()
        Me.optmedianera11 = New System.Windows.Forms.RadioButton()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.optExisteColindante0 = New System.Windows.Forms.RadioButton()
        Me.optExisteColindante1 = New System.Windows.Forms.RadioButton()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TColegiado5 = New System.Windows.Forms.TextBox()
        Me.lblRefCatastral = New System.Windows.Forms.Label()
        Me.TColegiado60 = New System.Windows.Forms.TextBox()
        Me.TColegiado62 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.CmbMedianeras = New System.Windows.Forms.ComboBox()
        Me.CmbUsoEdificio = New System.Windows.Forms.ComboBox()
        Me.CmbNivel = New System.Windows.Forms.ComboBox()
        Me.CmbEjecucion = New System.Windows.Forms.ComboBox()
        Me.CmbGeotecnico = New System.Windows.Forms.ComboBox()
        Me.CmbCalidad = New System.Windows.Forms.ComboBox()
        Me.LblMensaje = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.CmdGuardar = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdTipo0 = New System.Windows.Forms.Button()
        Me.CmdTipo1 = New System.Windows.Forms.Button()
        Me.CmdTipo2 = New System.Windows.Forms.Button()
        Me.CmdTipo3 = New System.Windows.Forms.Button()
        Me.CmdSuma = New System.Windows.Forms.Button()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Volumen = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTotal2 = New System.Windows.Forms.TextBox()
        Me.txtTotal1 = New System.Windows.Forms.TextBox()
        Me.TColegiado66 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblDelegacion = New System.Windows.Forms.Label()
        Me.cmbDelegacion = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtEsTColegiado
        '
        Me.txtEsTColegiado.Enabled = False
        Me.txtEsTColegiado.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsTColegiado.Location = New System.Drawing.Point(175, 97)
        Me.txtEsTColegiado.Name = "txtEsTColegiado"
        Me.txtEsTColegiado.Size = New System.Drawing.Size(100, 21)
        Me.txtEsTColegiado.TabIndex = 43
        Me.txtEsTColegiado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(24, 100)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(85, 16)
        Me.Label25.TabIndex = 88
        Me.Label25.Text = "Nº Expediente"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1051, 24)
        Me.MenuStrip1.TabIndex = 89
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuardarToolStripMenuItem, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.GuardarToolStripMenuItem.Text = "&Guardar"
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 131)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "Tipo de Intervención"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 162)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "Tipo de Obra"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 224)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 16)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Clase de Promotor"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Destino Principal"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 286)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 16)
        Me.Label5.TabIndex = 95
        Me.Label5.Text = "Nº de viviendas"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 255)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 16)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "Nº de Edificios"
        '
        'TColegiado37
        '
        Me.TColegiado37.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado37.Location = New System.Drawing.Point(175, 126)
        Me.TColegiado37.MaxLength = 2
        Me.TColegiado37.Name = "TColegiado37"
        Me.TColegiado37.Size = New System.Drawing.Size(43, 21)
        Me.TColegiado37.TabIndex = 0
        Me.TColegiado37.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 458)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 15)
        Me.Label7.TabIndex = 97
        Me.Label7.Text = "Total"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 362)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 16)
        Me.Label8.TabIndex = 98
        Me.Label8.Text = "destinado a Vivienda"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(313, 534)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 102
        Me.Label9.Text = "( Miles de Euros )"
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(24, 556)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 16)
        Me.Label10.TabIndex = 101
        Me.Label10.Text = "P.E.M. Proyecto"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(24, 424)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(131, 16)
        Me.Label11.TabIndex = 100
        Me.Label11.Text = "destinado a Otros Usos"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(24, 393)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(115, 16)
        Me.Label12.TabIndex = 99
        Me.Label12.Text = "destinado a Garaje"
        '
        'TColegiado14
        '
        Me.TColegiado14.BackColor = System.Drawing.Color.White
        Me.TColegiado14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TColegiado14.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado14.ForeColor = System.Drawing.Color.Gray
        Me.TColegiado14.Location = New System.Drawing.Point(18, 331)
        Me.TColegiado14.Name = "TColegiado14"
        Me.TColegiado14.Size = New System.Drawing.Size(257, 16)
        Me.TColegiado14.TabIndex = 104
        Me.TColegiado14.TabStop = False
        Me.TColegiado14.Text = "SUPERFICIE A CONSTRUIR O REHABILITAR"
        '
        'TColegiado38
        '
        Me.TColegiado38.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado38.Location = New System.Drawing.Point(175, 157)
        Me.TColegiado38.MaxLength = 2
        Me.TColegiado38.Name = "TColegiado38"
        Me.TColegiado38.Size = New System.Drawing.Size(43, 21)
        Me.TColegiado38.TabIndex = 1
        Me.TColegiado38.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TColegiado46
        '
        Me.TColegiado46.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado46.Location = New System.Drawing.Point(175, 219)
        Me.TColegiado46.MaxLength = 1
        Me.TColegiado46.Name = "TColegiado46"
        Me.TColegiado46.Size = New System.Drawing.Size(43, 21)
        Me.TColegiado46.TabIndex = 3
        Me.TColegiado46.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TColegiado45
        '
        Me.TColegiado45.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado45.Location = New System.Drawing.Point(175, 188)
        Me.TColegiado45.MaxLength = 2
        Me.TColegiado45.Name = "TColegiado45"
        Me.TColegiado45.Size = New System.Drawing.Size(43, 21)
        Me.TColegiado45.TabIndex = 2
        Me.TColegiado45.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TColegiado47
        '
        Me.TColegiado47.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado47.Location = New System.Drawing.Point(175, 252)
        Me.TColegiado47.MaxLength = 3
        Me.TColegiado47.Name = "TColegiado47"
        Me.TColegiado47.Size = New System.Drawing.Size(43, 21)
        Me.TColegiado47.TabIndex = 4
        Me.TColegiado47.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TColegiado48
        '
        Me.TColegiado48.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado48.Location = New System.Drawing.Point(175, 283)
        Me.TColegiado48.MaxLength = 4
        Me.TColegiado48.Name = "TColegiado48"
        Me.TColegiado48.Size = New System.Drawing.Size(43, 21)
        Me.TColegiado48.TabIndex = 5
        Me.TColegiado48.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TColegiado49
        '
        Me.TColegiado49.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado49.Location = New System.Drawing.Point(155, 453)
        Me.TColegiado49.Name = "TColegiado49"
        Me.TColegiado49.ReadOnly = True
        Me.TColegiado49.Size = New System.Drawing.Size(100, 21)
        Me.TColegiado49.TabIndex = 113
        Me.TColegiado49.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TColegiado50
        '
        Me.TColegiado50.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado50.Location = New System.Drawing.Point(155, 357)
        Me.TColegiado50.Name = "TColegiado50"
        Me.TColegiado50.Size = New System.Drawing.Size(100, 21)
        Me.TColegiado50.TabIndex = 6
        Me.TColegiado50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TColegiado52
        '
        Me.TColegiado52.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado52.Location = New System.Drawing.Point(155, 419)
        Me.TColegiado52.Name = "TColegiado52"
        Me.TColegiado52.Size = New System.Drawing.Size(100, 21)
        Me.TColegiado52.TabIndex = 8
        Me.TColegiado52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TColegiado51
        '
        Me.TColegiado51.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado51.Location = New System.Drawing.Point(155, 388)
        Me.TColegiado51.Name = "TColegiado51"
        Me.TColegiado51.Size = New System.Drawing.Size(100, 21)
        Me.TColegiado51.TabIndex = 7
        Me.TColegiado51.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TColegiado53
        '
        Me.TColegiado53.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado53.Location = New System.Drawing.Point(155, 553)
        Me.TColegiado53.Name = "TColegiado53"
        Me.TColegiado53.Size = New System.Drawing.Size(100, 21)
        Me.TColegiado53.TabIndex = 10
        Me.TColegiado53.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(261, 457)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(24, 16)
        Me.Label16.TabIndex = 118
        Me.Label16.Text = "m2"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(261, 362)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 16)
        Me.Label17.TabIndex = 119
        Me.Label17.Text = "m2"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(261, 393)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 16)
        Me.Label18.TabIndex = 120
        Me.Label18.Text = "m2"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(261, 424)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 16)
        Me.Label19.TabIndex = 121
        Me.Label19.Text = "m2"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(261, 511)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(24, 16)
        Me.Label20.TabIndex = 122
        Me.Label20.Text = "m3"
        '
        'TColegiado65
        '
        Me.TColegiado65.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado65.Location = New System.Drawing.Point(631, 362)
        Me.TColegiado65.Multiline = True
        Me.TColegiado65.Name = "TColegiado65"
        Me.TColegiado65.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TColegiado65.Size = New System.Drawing.Size(294, 256)
        Me.TColegiado65.TabIndex = 28
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Gray
        Me.TextBox1.Location = New System.Drawing.Point(303, 97)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(257, 16)
        Me.TextBox1.TabIndex = 125
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = "EDIFICACIÓN SOBRE RASANTE"
        '
        'TColegiado55
        '
        Me.TColegiado55.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado55.Location = New System.Drawing.Point(451, 152)
        Me.TColegiado55.MaxLength = 10
        Me.TColegiado55.Name = "TColegiado55"
        Me.TColegiado55.Size = New System.Drawing.Size(101, 21)
        Me.TColegiado55.TabIndex = 12
        Me.TColegiado55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TColegiado54
        '
        Me.TColegiado54.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado54.Location = New System.Drawing.Point(451, 121)
        Me.TColegiado54.MaxLength = 2
        Me.TColegiado54.Name = "TColegiado54"
        Me.TColegiado54.Size = New System.Drawing.Size(101, 21)
        Me.TColegiado54.TabIndex = 11
        Me.TColegiado54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(327, 157)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.Label13.TabIndex = 127
        Me.Label13.Text = "Superficie"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(327, 126)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 16)
        Me.Label14.TabIndex = 126
        Me.Label14.Text = "Nº Plantas"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(558, 155)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 16)
        Me.Label15.TabIndex = 130
        Me.Label15.Text = "m2"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(558, 273)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(24, 16)
        Me.Label21.TabIndex = 136
        Me.Label21.Text = "m2"
        '
        'TColegiado57
        '
        Me.TColegiado57.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado57.Location = New System.Drawing.Point(451, 269)
        Me.TColegiado57.MaxLength = 10
        Me.TColegiado57.Name = "TColegiado57"
        Me.TColegiado57.Size = New System.Drawing.Size(101, 21)
        Me.TColegiado57.TabIndex = 15
        Me.TColegiado57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TColegiado56
        '
        Me.TColegiado56.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado56.Location = New System.Drawing.Point(451, 238)
        Me.TColegiado56.MaxLength = 1
        Me.TColegiado56.Name = "TColegiado56"
        Me.TColegiado56.Size = New System.Drawing.Size(101, 21)
        Me.TColegiado56.TabIndex = 14
        Me.TColegiado56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(327, 274)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 16)
        Me.Label22.TabIndex = 133
        Me.Label22.Text = "Superficie"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(327, 243)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 16)
        Me.Label23.TabIndex = 132
        Me.Label23.Text = "Nº Plantas"
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.White
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.ForeColor = System.Drawing.Color.Gray
        Me.TextBox6.Location = New System.Drawing.Point(303, 214)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(257, 16)
        Me.TextBox6.TabIndex = 131
        Me.TextBox6.TabStop = False
        Me.TextBox6.Text = "EDIFICACIÓN BAJO RASANTE"
        '
        'TColegiado58
        '
        Me.TColegiado58.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado58.Location = New System.Drawing.Point(451, 185)
        Me.TColegiado58.MaxLength = 3
        Me.TColegiado58.Name = "TColegiado58"
        Me.TColegiado58.Size = New System.Drawing.Size(101, 21)
        Me.TColegiado58.TabIndex = 13
        Me.TColegiado58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(327, 191)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(39, 16)
        Me.Label24.TabIndex = 137
        Me.Label24.Text = "Altura"
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.Color.White
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox8.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.ForeColor = System.Drawing.Color.Gray
        Me.TextBox8.Location = New System.Drawing.Point(303, 331)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(257, 16)
        Me.TextBox8.TabIndex = 139
        Me.TextBox8.TabStop = False
        Me.TextBox8.Text = "EDIFICACIÓN ENTRE MEDIANERAS"
        '
        'optmedianera10
        '
        Me.optmedianera10.AutoSize = True
        Me.optmedianera10.BackColor = System.Drawing.Color.White
        Me.optmedianera10.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optmedianera10.Location = New System.Drawing.Point(19, 3)
        Me.optmedianera10.Name = "optmedianera10"
        Me.optmedianera10.Size = New System.Drawing.Size(69, 20)
        Me.optmedianera10.TabIndex = 16
        Me.optmedianera10.TabStop = True
        Me.optmedianera10.Text = "Un lado"
        Me.optmedianera10.UseVisualStyleBackColor = False
        '
        'optmedianera11
        '
        Me.optmedianera11.AutoSize = True
        Me.optmedianera11.BackColor = System.Drawing.Color.White
        Me.optmedianera11.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optmedianera11.Location = New System.Drawing.Point(19, 34)
        Me.optmedianera11.Name = "optmedianera11"
        Me.optmedianera11.Size = New System.Drawing.Size(112, 20)
        Me.optmedianera11.TabIndex = 17
        Me.optmedianera11.TabStop = True
        Me.optmedianera11.Text = "Más de un lado"
        Me.optmedianera11.UseVisualStyleBackColor = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.Gray
        Me.TextBox2.Location = New System.Drawing.Point(304, 432)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(257, 16)
        Me.TextBox2.TabIndex = 144
        Me.TextBox2.TabStop = False
        Me.TextBox2.Text = "COLINDANTES < 2m"
        '
        'optExisteColindante0
        '
        Me.optExisteColindante0.AutoSize = True
        Me.optExisteColindante0.BackColor = System.Drawing.Color.White
        Me.optExisteColindante0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExisteColindante0.Location = New System.Drawing.Point(100, 5)
        Me.optExisteColindante0.Name = "optExisteColindante0"
        Me.optExisteColindante0.Size = New System.Drawing.Size(44, 20)
        Me.optExisteColindante0.TabIndex = 19
        Me.optExisteColindante0.TabStop = True
        Me.optExisteColindante0.Text = "NO"
        Me.optExisteColindante0.UseVisualStyleBackColor = False
        '
        'optExisteColindante1
        '
        Me.optExisteColindante1.AutoSize = True
        Me.optExisteColindante1.BackColor = System.Drawing.Color.White
        Me.optExisteColindante1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExisteColindante1.Location = New System.Drawing.Point(10, 5)
        Me.optExisteColindante1.Name = "optExisteColindante1"
        Me.optExisteColindante1.Size = New System.Drawing.Size(35, 20)
        Me.optExisteColindante1.TabIndex = 18
        Me.optExisteColindante1.TabStop = True
        Me.optExisteColindante1.Text = "SÍ"
        Me.optExisteColindante1.UseVisualStyleBackColor = False
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.ForeColor = System.Drawing.Color.Gray
        Me.TextBox3.Location = New System.Drawing.Point(304, 478)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(257, 16)
        Me.TextBox3.TabIndex = 147
        Me.TextBox3.TabStop = False
        Me.TextBox3.Text = "USO EDIFICIO"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.Gray
        Me.TextBox4.Location = New System.Drawing.Point(631, 97)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(257, 16)
        Me.TextBox4.TabIndex = 151
        Me.TextBox4.TabStop = False
        Me.TextBox4.Text = "ESTUDIO GEOTÉCNICO"
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.White
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.ForeColor = System.Drawing.Color.Gray
        Me.TextBox5.Location = New System.Drawing.Point(631, 127)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(257, 16)
        Me.TextBox5.TabIndex = 154
        Me.TextBox5.TabStop = False
        Me.TextBox5.Text = "CONTROL CALIDAD EXTERNO"
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.Color.White
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.ForeColor = System.Drawing.Color.Gray
        Me.TextBox7.Location = New System.Drawing.Point(631, 157)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(257, 16)
        Me.TextBox7.TabIndex = 157
        Me.TextBox7.TabStop = False
        Me.TextBox7.Text = "NIVEL CONTROL CALIDAD"
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.Color.White
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox9.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox9.ForeColor = System.Drawing.Color.Gray
        Me.TextBox9.Location = New System.Drawing.Point(631, 189)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(257, 16)
        Me.TextBox9.TabIndex = 161
        Me.TextBox9.TabStop = False
        Me.TextBox9.Text = "EJECUCIÓN"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(628, 224)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(123, 16)
        Me.Label26.TabIndex = 166
        Me.Label26.Text = "Estadística materiales"
        '
        'TColegiado5
        '
        Me.TColegiado5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado5.Location = New System.Drawing.Point(765, 221)
        Me.TColegiado5.MaxLength = 12
        Me.TColegiado5.Name = "TColegiado5"
        Me.TColegiado5.Size = New System.Drawing.Size(160, 21)
        Me.TColegiado5.TabIndex = 25
        '
        'lblRefCatastral
        '
        Me.lblRefCatastral.AutoSize = True
        Me.lblRefCatastral.BackColor = System.Drawing.Color.Transparent
        Me.lblRefCatastral.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefCatastral.Location = New System.Drawing.Point(628, 255)
        Me.lblRefCatastral.Name = "lblRefCatastral"
        Me.lblRefCatastral.Size = New System.Drawing.Size(81, 16)
        Me.lblRefCatastral.TabIndex = 168
        Me.lblRefCatastral.Text = "Ref. Catastral"
        '
        'TColegiado60
        '
        Me.TColegiado60.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado60.Location = New System.Drawing.Point(765, 252)
        Me.TColegiado60.MaxLength = 20
        Me.TColegiado60.Name = "TColegiado60"
        Me.TColegiado60.Size = New System.Drawing.Size(160, 21)
        Me.TColegiado60.TabIndex = 26
        '
        'TColegiado62
        '
        Me.TColegiado62.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado62.Location = New System.Drawing.Point(737, 282)
        Me.TColegiado62.MaxLength = 20
        Me.TColegiado62.Name = "TColegiado62"
        Me.TColegiado62.Size = New System.Drawing.Size(188, 21)
        Me.TColegiado62.TabIndex = 27
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(628, 286)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(75, 16)
        Me.Label32.TabIndex = 175
        Me.Label32.Text = "RC Promotor"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Red
        Me.Label36.Location = New System.Drawing.Point(152, 464)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(109, 15)
        Me.Label36.TabIndex = 192
        Me.Label36.Text = "TABLA CONTRATOS"
        Me.Label36.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Red
        Me.Label37.Location = New System.Drawing.Point(300, 550)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(109, 15)
        Me.Label37.TabIndex = 193
        Me.Label37.Text = "TABLA CONTRATOS"
        Me.Label37.Visible = False
        '
        'CmbMedianeras
        '
        Me.CmbMedianeras.FormattingEnabled = True
        Me.CmbMedianeras.Items.AddRange(New Object() {"", "SI", "NO"})
        Me.CmbMedianeras.Location = New System.Drawing.Point(534, 331)
        Me.CmbMedianeras.Name = "CmbMedianeras"
        Me.CmbMedianeras.Size = New System.Drawing.Size(48, 21)
        Me.CmbMedianeras.TabIndex = 16
        '
        'CmbUsoEdificio
        '
        Me.CmbUsoEdificio.FormattingEnabled = True
        Me.CmbUsoEdificio.Items.AddRange(New Object() {"", "VENTA", "ALQUILER", "AUTOUSO"})
        Me.CmbUsoEdificio.Location = New System.Drawing.Point(410, 477)
        Me.CmbUsoEdificio.Name = "CmbUsoEdificio"
        Me.CmbUsoEdificio.Size = New System.Drawing.Size(172, 21)
        Me.CmbUsoEdificio.TabIndex = 20
        '
        'CmbNivel
        '
        Me.CmbNivel.FormattingEnabled = True
        Me.CmbNivel.Items.AddRange(New Object() {"", "REDUCIDO", "NORMAL", "ALTO"})
        Me.CmbNivel.Location = New System.Drawing.Point(804, 157)
        Me.CmbNivel.Name = "CmbNivel"
        Me.CmbNivel.Size = New System.Drawing.Size(121, 21)
        Me.CmbNivel.TabIndex = 23
        '
        'CmbEjecucion
        '
        Me.CmbEjecucion.FormattingEnabled = True
        Me.CmbEjecucion.Items.AddRange(New Object() {"", "1 FASE", "VARIAS FASES", "PARCIALMENTE"})
        Me.CmbEjecucion.Location = New System.Drawing.Point(760, 188)
        Me.CmbEjecucion.Name = "CmbEjecucion"
        Me.CmbEjecucion.Size = New System.Drawing.Size(165, 21)
        Me.CmbEjecucion.TabIndex = 24
        '
        'CmbGeotecnico
        '
        Me.CmbGeotecnico.FormattingEnabled = True
        Me.CmbGeotecnico.Items.AddRange(New Object() {"", "SI", "NO"})
        Me.CmbGeotecnico.Location = New System.Drawing.Point(877, 95)
        Me.CmbGeotecnico.Name = "CmbGeotecnico"
        Me.CmbGeotecnico.Size = New System.Drawing.Size(48, 21)
        Me.CmbGeotecnico.TabIndex = 21
        '
        'CmbCalidad
        '
        Me.CmbCalidad.FormattingEnabled = True
        Me.CmbCalidad.Items.AddRange(New Object() {"", "SI", "NO"})
        Me.CmbCalidad.Location = New System.Drawing.Point(877, 126)
        Me.CmbCalidad.Name = "CmbCalidad"
        Me.CmbCalidad.Size = New System.Drawing.Size(48, 21)
        Me.CmbCalidad.TabIndex = 22
        '
        'LblMensaje
        '
        Me.LblMensaje.AutoSize = True
        Me.LblMensaje.BackColor = System.Drawing.Color.SteelBlue
        Me.LblMensaje.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensaje.ForeColor = System.Drawing.Color.White
        Me.LblMensaje.Location = New System.Drawing.Point(23, 29)
        Me.LblMensaje.Name = "LblMensaje"
        Me.LblMensaje.Size = New System.Drawing.Size(173, 16)
        Me.LblMensaje.TabIndex = 200
        Me.LblMensaje.Text = "Mensajes para el usuario"
        Me.LblMensaje.Visible = False
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.White
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox10.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.ForeColor = System.Drawing.Color.SteelBlue
        Me.TextBox10.Location = New System.Drawing.Point(631, 340)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(257, 16)
        Me.TextBox10.TabIndex = 201
        Me.TextBox10.Text = "Datos Complementarios"
        '
        'CmdGuardar
        '
        Me.CmdGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdGuardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdGuardar.FlatAppearance.BorderSize = 0
        Me.CmdGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdGuardar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGuardar.ForeColor = System.Drawing.Color.White
        Me.CmdGuardar.Image = CType(resources.GetObject("CmdGuardar.Image"), System.Drawing.Image)
        Me.CmdGuardar.Location = New System.Drawing.Point(941, 50)
        Me.CmdGuardar.Name = "CmdGuardar"
        Me.CmdGuardar.Size = New System.Drawing.Size(101, 98)
        Me.CmdGuardar.TabIndex = 29
        Me.CmdGuardar.TabStop = False
        Me.CmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdGuardar.UseVisualStyleBackColor = False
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
        Me.CmdSalir.Location = New System.Drawing.Point(941, 154)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(101, 98)
        Me.CmdSalir.TabIndex = 30
        Me.CmdSalir.TabStop = False
        Me.CmdSalir.Text = "salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'CmdTipo0
        '
        Me.CmdTipo0.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo0.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo0.FlatAppearance.BorderSize = 0
        Me.CmdTipo0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTipo0.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTipo0.ForeColor = System.Drawing.Color.White
        Me.CmdTipo0.Location = New System.Drawing.Point(233, 127)
        Me.CmdTipo0.Name = "CmdTipo0"
        Me.CmdTipo0.Size = New System.Drawing.Size(42, 20)
        Me.CmdTipo0.TabIndex = 420
        Me.CmdTipo0.TabStop = False
        Me.CmdTipo0.Text = "..."
        Me.CmdTipo0.UseVisualStyleBackColor = False
        '
        'CmdTipo1
        '
        Me.CmdTipo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo1.FlatAppearance.BorderSize = 0
        Me.CmdTipo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTipo1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTipo1.ForeColor = System.Drawing.Color.White
        Me.CmdTipo1.Location = New System.Drawing.Point(233, 159)
        Me.CmdTipo1.Name = "CmdTipo1"
        Me.CmdTipo1.Size = New System.Drawing.Size(42, 20)
        Me.CmdTipo1.TabIndex = 421
        Me.CmdTipo1.TabStop = False
        Me.CmdTipo1.Text = "..."
        Me.CmdTipo1.UseVisualStyleBackColor = False
        '
        'CmdTipo2
        '
        Me.CmdTipo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo2.FlatAppearance.BorderSize = 0
        Me.CmdTipo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTipo2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTipo2.ForeColor = System.Drawing.Color.White
        Me.CmdTipo2.Location = New System.Drawing.Point(233, 189)
        Me.CmdTipo2.Name = "CmdTipo2"
        Me.CmdTipo2.Size = New System.Drawing.Size(42, 20)
        Me.CmdTipo2.TabIndex = 422
        Me.CmdTipo2.TabStop = False
        Me.CmdTipo2.Text = "..."
        Me.CmdTipo2.UseVisualStyleBackColor = False
        '
        'CmdTipo3
        '
        Me.CmdTipo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdTipo3.FlatAppearance.BorderSize = 0
        Me.CmdTipo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTipo3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTipo3.ForeColor = System.Drawing.Color.White
        Me.CmdTipo3.Location = New System.Drawing.Point(233, 221)
        Me.CmdTipo3.Name = "CmdTipo3"
        Me.CmdTipo3.Size = New System.Drawing.Size(42, 20)
        Me.CmdTipo3.TabIndex = 423
        Me.CmdTipo3.TabStop = False
        Me.CmdTipo3.Text = "..."
        Me.CmdTipo3.UseVisualStyleBackColor = False
        '
        'CmdSuma
        '
        Me.CmdSuma.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSuma.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.CmdSuma.FlatAppearance.BorderSize = 0
        Me.CmdSuma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSuma.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSuma.ForeColor = System.Drawing.Color.White
        Me.CmdSuma.Location = New System.Drawing.Point(114, 453)
        Me.CmdSuma.Name = "CmdSuma"
        Me.CmdSuma.Size = New System.Drawing.Size(32, 20)
        Me.CmdSuma.TabIndex = 424
        Me.CmdSuma.TabStop = False
        Me.CmdSuma.Text = "+"
        Me.CmdSuma.UseVisualStyleBackColor = False
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.Color.White
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox11.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.ForeColor = System.Drawing.Color.Gray
        Me.TextBox11.Location = New System.Drawing.Point(18, 536)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(257, 16)
        Me.TextBox11.TabIndex = 425
        Me.TextBox11.TabStop = False
        Me.TextBox11.Text = "PRESUPUESTO"
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = System.Drawing.Color.White
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox12.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.ForeColor = System.Drawing.Color.Gray
        Me.TextBox12.Location = New System.Drawing.Point(18, 489)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(257, 16)
        Me.TextBox12.TabIndex = 429
        Me.TextBox12.TabStop = False
        Me.TextBox12.Text = "VOLUMEN"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(261, 558)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(14, 16)
        Me.Label28.TabIndex = 428
        Me.Label28.Text = "€"
        '
        'Volumen
        '
        Me.Volumen.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Volumen.Location = New System.Drawing.Point(155, 506)
        Me.Volumen.Name = "Volumen"
        Me.Volumen.Size = New System.Drawing.Size(100, 21)
        Me.Volumen.TabIndex = 9
        Me.Volumen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(24, 509)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(55, 16)
        Me.Label29.TabIndex = 426
        Me.Label29.Text = "Volumen"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.optmedianera11)
        Me.Panel1.Controls.Add(Me.optmedianera10)
        Me.Panel1.Location = New System.Drawing.Point(304, 353)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(137, 65)
        Me.Panel1.TabIndex = 430
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.optExisteColindante0)
        Me.Panel2.Controls.Add(Me.optExisteColindante1)
        Me.Panel2.Location = New System.Drawing.Point(442, 425)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(159, 32)
        Me.Panel2.TabIndex = 431
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(558, 190)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(18, 16)
        Me.Label30.TabIndex = 432
        Me.Label30.Text = "m"
        '
        'txtTotal2
        '
        Me.txtTotal2.BackColor = System.Drawing.Color.White
        Me.txtTotal2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotal2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal2.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtTotal2.Location = New System.Drawing.Point(330, 296)
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.Size = New System.Drawing.Size(222, 16)
        Me.txtTotal2.TabIndex = 433
        Me.txtTotal2.Text = "Total Superficies="
        Me.txtTotal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal1
        '
        Me.txtTotal1.BackColor = System.Drawing.Color.White
        Me.txtTotal1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotal1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal1.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtTotal1.Location = New System.Drawing.Point(56, 477)
        Me.txtTotal1.Name = "txtTotal1"
        Me.txtTotal1.Size = New System.Drawing.Size(199, 16)
        Me.txtTotal1.TabIndex = 434
        Me.txtTotal1.Text = "Total Superficies="
        Me.txtTotal1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TColegiado66
        '
        Me.TColegiado66.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TColegiado66.Location = New System.Drawing.Point(155, 580)
        Me.TColegiado66.Name = "TColegiado66"
        Me.TColegiado66.Size = New System.Drawing.Size(100, 21)
        Me.TColegiado66.TabIndex = 435
        Me.TColegiado66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(35, 583)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(107, 16)
        Me.Label27.TabIndex = 436
        Me.Label27.Text = "- P.E.M. Seguridad"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(261, 583)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(14, 16)
        Me.Label31.TabIndex = 437
        Me.Label31.Text = "€"
        '
        'lblDelegacion
        '
        Me.lblDelegacion.AutoSize = True
        Me.lblDelegacion.BackColor = System.Drawing.Color.Transparent
        Me.lblDelegacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDelegacion.Location = New System.Drawing.Point(628, 318)
        Me.lblDelegacion.Name = "lblDelegacion"
        Me.lblDelegacion.Size = New System.Drawing.Size(70, 16)
        Me.lblDelegacion.TabIndex = 539
        Me.lblDelegacion.Text = "Delegación"
        '
        'cmbDelegacion
        '
        Me.cmbDelegacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDelegacion.FormattingEnabled = True
        Me.cmbDelegacion.Location = New System.Drawing.Point(736, 310)
        Me.cmbDelegacion.Name = "cmbDelegacion"
        Me.cmbDelegacion.Size = New System.Drawing.Size(189, 24)
        Me.cmbDelegacion.TabIndex = 538
        '
        'festadistica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1051, 630)
        Me.Controls.Add(Me.lblDelegacion)
        Me.Controls.Add(Me.cmbDelegacion)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.TColegiado66)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtTotal1)
        Me.Controls.Add(Me.txtTotal2)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Volumen)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.CmdSuma)
        Me.Controls.Add(Me.CmdTipo3)
        Me.Controls.Add(Me.CmdTipo2)
        Me.Controls.Add(Me.CmdTipo1)
        Me.Controls.Add(Me.CmdTipo0)
        Me.Controls.Add(Me.CmdGuardar)
        Me.Controls.Add(Me.CmdSalir)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.LblMensaje)
        Me.Controls.Add(Me.CmbCalidad)
        Me.Controls.Add(Me.CmbGeotecnico)
        Me.Controls.Add(Me.CmbEjecucion)
        Me.Controls.Add(Me.CmbNivel)
        Me.Controls.Add(Me.CmbUsoEdificio)
        Me.Controls.Add(Me.CmbMedianeras)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TColegiado62)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.lblRefCatastral)
        Me.Controls.Add(Me.TColegiado60)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TColegiado5)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TColegiado58)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TColegiado57)
        Me.Controls.Add(Me.TColegiado56)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TColegiado55)
        Me.Controls.Add(Me.TColegiado54)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TColegiado65)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TColegiado53)
        Me.Controls.Add(Me.TColegiado52)
        Me.Controls.Add(Me.TColegiado51)
        Me.Controls.Add(Me.TColegiado50)
        Me.Controls.Add(Me.TColegiado49)
        Me.Controls.Add(Me.TColegiado48)
        Me.Controls.Add(Me.TColegiado47)
        Me.Controls.Add(Me.TColegiado46)
        Me.Controls.Add(Me.TColegiado45)
        Me.Controls.Add(Me.TColegiado38)
        Me.Controls.Add(Me.TColegiado14)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TColegiado37)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtEsTColegiado)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "festadistica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ESTADÍSTICA"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtEsTColegiado As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TColegiado14 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents CmdGuardar As System.Windows.Forms.Button
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents CmdSuma As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lblDelegacion As System.Windows.Forms.Label
End Class

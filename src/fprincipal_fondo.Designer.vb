<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fprincipal_fondo
    Inherits System.Windows.Forms.Form
#Region "Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fprincipal_fondo))
        Me.fxg_principal = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmdColegiados = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cmdFactF = New System.Windows.Forms.Button()
        Me.cmdFactS = New System.Windows.Forms.Button()
        Me.cmdFactC = New System.Windows.Forms.Button()
        Me.cmdFactM = New System.Windows.Forms.Button()
        Me.cmdFactG = New System.Windows.Forms.Button()
        Me.cmdFactP = New System.Windows.Forms.Button()
        Me.cmdUsuarios = New System.Windows.Forms.Button()
        Me.cmdAyuda = New System.Windows.Forms.Button()
        Me.cmdContratos = New System.Windows.Forms.Button()
        Me.cmdCobros = New System.Windows.Forms.Button()
        Me.lblActualizaciones = New System.Windows.Forms.Label()
        Me.cmdCOAATRegEntrada = New System.Windows.Forms.Button()
        Me.cmdCOAATRegSalida = New System.Windows.Forms.Button()
        Me.cmdAgenciaRegEntrada = New System.Windows.Forms.Button()
        Me.cmdAgenciaRegSalida = New System.Windows.Forms.Button()
        Me.btnRemesas = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.btnTransferencias = New System.Windows.Forms.Button()
        Me.btnAuzalan = New System.Windows.Forms.Button()
        Me.cmdContratosInternos = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdformacion = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fxg_principal
        '
        Me.fxg_principal.BackColor = System.Drawing.Color.Transparent
        Me.fxg_principal.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fxg_principal.ForeColor = System.Drawing.Color.White
        Me.fxg_principal.Location = New System.Drawing.Point(1096, 530)
        Me.fxg_principal.Name = "fxg_principal"
        Me.fxg_principal.Size = New System.Drawing.Size(158, 27)
        Me.fxg_principal.TabIndex = 400
        Me.fxg_principal.Text = "Versión 4.0.10"
        Me.fxg_principal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(1092, 480)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(162, 72)
        Me.Label16.TabIndex = 399
        Me.Label16.Text = "syveZo"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(598, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(314, 72)
        Me.Label1.TabIndex = 383
        Me.Label1.Text = "AGENCIA"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Font = New System.Drawing.Font("Century Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.White
        Me.Label82.Location = New System.Drawing.Point(426, 44)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(196, 72)
        Me.Label82.TabIndex = 382
        Me.Label82.Text = "COAATIE"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(966, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 72)
        Me.Label2.TabIndex = 384
        Me.Label2.Text = "OTROS"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Century Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(1153, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 72)
        Me.Label15.TabIndex = 398
        Me.Label15.Text = "ADM"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(1118, 574)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 55)
        Me.Button1.TabIndex = 401
        Me.Button1.Text = "desactivar menú"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Century Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(29, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(314, 72)
        Me.Label17.TabIndex = 402
        Me.Label17.Text = "AGENTES"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdColegiados
        '
        Me.cmdColegiados.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdColegiados.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdColegiados.FlatAppearance.BorderSize = 0
        Me.cmdColegiados.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColegiados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColegiados.ForeColor = System.Drawing.Color.White
        Me.cmdColegiados.Image = CType(resources.GetObject("cmdColegiados.Image"), System.Drawing.Image)
        Me.cmdColegiados.Location = New System.Drawing.Point(45, 98)
        Me.cmdColegiados.Name = "cmdColegiados"
        Me.cmdColegiados.Size = New System.Drawing.Size(98, 98)
        Me.cmdColegiados.TabIndex = 403
        Me.cmdColegiados.Text = "colegiados"
        Me.cmdColegiados.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdColegiados.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1150, 401)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 98)
        Me.Button2.TabIndex = 404
        Me.Button2.Text = "salir"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(146, 98)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 98)
        Me.Button3.TabIndex = 405
        Me.Button3.Text = "propietarios"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(247, 98)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(98, 98)
        Me.Button4.TabIndex = 406
        Me.Button4.Text = "clientes"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = False
        '
        'cmdFactF
        '
        Me.cmdFactF.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactF.FlatAppearance.BorderSize = 0
        Me.cmdFactF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFactF.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFactF.ForeColor = System.Drawing.Color.White
        Me.cmdFactF.Image = CType(resources.GetObject("cmdFactF.Image"), System.Drawing.Image)
        Me.cmdFactF.Location = New System.Drawing.Point(423, 300)
        Me.cmdFactF.Name = "cmdFactF"
        Me.cmdFactF.Size = New System.Drawing.Size(98, 98)
        Me.cmdFactF.TabIndex = 407
        Me.cmdFactF.Text = "Listado Fact"
        Me.cmdFactF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFactF.UseVisualStyleBackColor = False
        '
        'cmdFactS
        '
        Me.cmdFactS.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactS.FlatAppearance.BorderSize = 0
        Me.cmdFactS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFactS.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFactS.ForeColor = System.Drawing.Color.White
        Me.cmdFactS.Image = CType(resources.GetObject("cmdFactS.Image"), System.Drawing.Image)
        Me.cmdFactS.Location = New System.Drawing.Point(525, 300)
        Me.cmdFactS.Name = "cmdFactS"
        Me.cmdFactS.Size = New System.Drawing.Size(98, 98)
        Me.cmdFactS.TabIndex = 408
        Me.cmdFactS.Text = "Nueva Fact"
        Me.cmdFactS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFactS.UseVisualStyleBackColor = False
        '
        'cmdFactC
        '
        Me.cmdFactC.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactC.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactC.FlatAppearance.BorderSize = 0
        Me.cmdFactC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFactC.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFactC.ForeColor = System.Drawing.Color.White
        Me.cmdFactC.Image = CType(resources.GetObject("cmdFactC.Image"), System.Drawing.Image)
        Me.cmdFactC.Location = New System.Drawing.Point(423, 401)
        Me.cmdFactC.Name = "cmdFactC"
        Me.cmdFactC.Size = New System.Drawing.Size(98, 98)
        Me.cmdFactC.TabIndex = 409
        Me.cmdFactC.Text = "Contaplus"
        Me.cmdFactC.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFactC.UseVisualStyleBackColor = False
        '
        'cmdFactM
        '
        Me.cmdFactM.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactM.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactM.FlatAppearance.BorderSize = 0
        Me.cmdFactM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFactM.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFactM.ForeColor = System.Drawing.Color.White
        Me.cmdFactM.Image = CType(resources.GetObject("cmdFactM.Image"), System.Drawing.Image)
        Me.cmdFactM.Location = New System.Drawing.Point(699, 300)
        Me.cmdFactM.Name = "cmdFactM"
        Me.cmdFactM.Size = New System.Drawing.Size(98, 98)
        Me.cmdFactM.TabIndex = 410
        Me.cmdFactM.Text = "Listado Fact"
        Me.cmdFactM.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFactM.UseVisualStyleBackColor = False
        '
        'cmdFactG
        '
        Me.cmdFactG.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactG.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactG.FlatAppearance.BorderSize = 0
        Me.cmdFactG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFactG.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFactG.ForeColor = System.Drawing.Color.White
        Me.cmdFactG.Image = CType(resources.GetObject("cmdFactG.Image"), System.Drawing.Image)
        Me.cmdFactG.Location = New System.Drawing.Point(800, 300)
        Me.cmdFactG.Name = "cmdFactG"
        Me.cmdFactG.Size = New System.Drawing.Size(98, 98)
        Me.cmdFactG.TabIndex = 411
        Me.cmdFactG.Text = "Nueva Fact"
        Me.cmdFactG.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFactG.UseVisualStyleBackColor = False
        '
        'cmdFactP
        '
        Me.cmdFactP.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactP.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdFactP.FlatAppearance.BorderSize = 0
        Me.cmdFactP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFactP.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFactP.ForeColor = System.Drawing.Color.White
        Me.cmdFactP.Image = CType(resources.GetObject("cmdFactP.Image"), System.Drawing.Image)
        Me.cmdFactP.Location = New System.Drawing.Point(699, 401)
        Me.cmdFactP.Name = "cmdFactP"
        Me.cmdFactP.Size = New System.Drawing.Size(98, 98)
        Me.cmdFactP.TabIndex = 412
        Me.cmdFactP.Text = "Contaplus"
        Me.cmdFactP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFactP.UseVisualStyleBackColor = False
        '
        'cmdUsuarios
        '
        Me.cmdUsuarios.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdUsuarios.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdUsuarios.FlatAppearance.BorderSize = 0
        Me.cmdUsuarios.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUsuarios.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUsuarios.ForeColor = System.Drawing.Color.White
        Me.cmdUsuarios.Image = CType(resources.GetObject("cmdUsuarios.Image"), System.Drawing.Image)
        Me.cmdUsuarios.Location = New System.Drawing.Point(1150, 98)
        Me.cmdUsuarios.Name = "cmdUsuarios"
        Me.cmdUsuarios.Size = New System.Drawing.Size(98, 98)
        Me.cmdUsuarios.TabIndex = 413
        Me.cmdUsuarios.Text = "agenda"
        Me.cmdUsuarios.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdUsuarios.UseVisualStyleBackColor = False
        '
        'cmdAyuda
        '
        Me.cmdAyuda.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAyuda.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAyuda.FlatAppearance.BorderSize = 0
        Me.cmdAyuda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAyuda.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAyuda.ForeColor = System.Drawing.Color.White
        Me.cmdAyuda.Image = My.Resources.Resources.ayuda
        Me.cmdAyuda.Location = New System.Drawing.Point(1254, 300)
        Me.cmdAyuda.Name = "cmdAyuda"
        Me.cmdAyuda.Size = New System.Drawing.Size(98, 98)
        Me.cmdAyuda.TabIndex = 414
        Me.cmdAyuda.Text = "ayuda"
        Me.cmdAyuda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAyuda.UseVisualStyleBackColor = False
        Me.cmdAyuda.Visible = False
        '
        'cmdContratos
        '
        Me.cmdContratos.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdContratos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdContratos.FlatAppearance.BorderSize = 0
        Me.cmdContratos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContratos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContratos.ForeColor = System.Drawing.Color.White
        Me.cmdContratos.Image = CType(resources.GetObject("cmdContratos.Image"), System.Drawing.Image)
        Me.cmdContratos.Location = New System.Drawing.Point(423, 199)
        Me.cmdContratos.Name = "cmdContratos"
        Me.cmdContratos.Size = New System.Drawing.Size(98, 98)
        Me.cmdContratos.TabIndex = 415
        Me.cmdContratos.Text = "contratos"
        Me.cmdContratos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdContratos.UseVisualStyleBackColor = False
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
        Me.cmdCobros.Location = New System.Drawing.Point(975, 98)
        Me.cmdCobros.Name = "cmdCobros"
        Me.cmdCobros.Size = New System.Drawing.Size(98, 98)
        Me.cmdCobros.TabIndex = 416
        Me.cmdCobros.Text = "cobros"
        Me.cmdCobros.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCobros.UseVisualStyleBackColor = False
        '
        'lblActualizaciones
        '
        Me.lblActualizaciones.BackColor = System.Drawing.Color.Transparent
        Me.lblActualizaciones.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActualizaciones.ForeColor = System.Drawing.Color.White
        Me.lblActualizaciones.Location = New System.Drawing.Point(604, 552)
        Me.lblActualizaciones.Name = "lblActualizaciones"
        Me.lblActualizaciones.Size = New System.Drawing.Size(644, 202)
        Me.lblActualizaciones.TabIndex = 417
        Me.lblActualizaciones.Text = "Últimas Actualizaciones"
        '
        'cmdCOAATRegEntrada
        '
        Me.cmdCOAATRegEntrada.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCOAATRegEntrada.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCOAATRegEntrada.FlatAppearance.BorderSize = 0
        Me.cmdCOAATRegEntrada.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCOAATRegEntrada.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCOAATRegEntrada.ForeColor = System.Drawing.Color.White
        Me.cmdCOAATRegEntrada.Image = CType(resources.GetObject("cmdCOAATRegEntrada.Image"), System.Drawing.Image)
        Me.cmdCOAATRegEntrada.Location = New System.Drawing.Point(423, 98)
        Me.cmdCOAATRegEntrada.Name = "cmdCOAATRegEntrada"
        Me.cmdCOAATRegEntrada.Size = New System.Drawing.Size(98, 98)
        Me.cmdCOAATRegEntrada.TabIndex = 418
        Me.cmdCOAATRegEntrada.Text = "reg.entrada"
        Me.cmdCOAATRegEntrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCOAATRegEntrada.UseVisualStyleBackColor = False
        '
        'cmdCOAATRegSalida
        '
        Me.cmdCOAATRegSalida.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCOAATRegSalida.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCOAATRegSalida.FlatAppearance.BorderSize = 0
        Me.cmdCOAATRegSalida.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCOAATRegSalida.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCOAATRegSalida.ForeColor = System.Drawing.Color.White
        Me.cmdCOAATRegSalida.Image = CType(resources.GetObject("cmdCOAATRegSalida.Image"), System.Drawing.Image)
        Me.cmdCOAATRegSalida.Location = New System.Drawing.Point(525, 98)
        Me.cmdCOAATRegSalida.Name = "cmdCOAATRegSalida"
        Me.cmdCOAATRegSalida.Size = New System.Drawing.Size(98, 98)
        Me.cmdCOAATRegSalida.TabIndex = 419
        Me.cmdCOAATRegSalida.Text = "reg.salida"
        Me.cmdCOAATRegSalida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCOAATRegSalida.UseVisualStyleBackColor = False
        '
        'cmdAgenciaRegEntrada
        '
        Me.cmdAgenciaRegEntrada.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAgenciaRegEntrada.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAgenciaRegEntrada.FlatAppearance.BorderSize = 0
        Me.cmdAgenciaRegEntrada.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAgenciaRegEntrada.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAgenciaRegEntrada.ForeColor = System.Drawing.Color.White
        Me.cmdAgenciaRegEntrada.Image = CType(resources.GetObject("cmdAgenciaRegEntrada.Image"), System.Drawing.Image)
        Me.cmdAgenciaRegEntrada.Location = New System.Drawing.Point(699, 98)
        Me.cmdAgenciaRegEntrada.Name = "cmdAgenciaRegEntrada"
        Me.cmdAgenciaRegEntrada.Size = New System.Drawing.Size(98, 98)
        Me.cmdAgenciaRegEntrada.TabIndex = 420
        Me.cmdAgenciaRegEntrada.Text = "reg.entrada"
        Me.cmdAgenciaRegEntrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAgenciaRegEntrada.UseVisualStyleBackColor = False
        '
        'cmdAgenciaRegSalida
        '
        Me.cmdAgenciaRegSalida.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAgenciaRegSalida.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdAgenciaRegSalida.FlatAppearance.BorderSize = 0
        Me.cmdAgenciaRegSalida.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAgenciaRegSalida.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAgenciaRegSalida.ForeColor = System.Drawing.Color.White
        Me.cmdAgenciaRegSalida.Image = CType(resources.GetObject("cmdAgenciaRegSalida.Image"), System.Drawing.Image)
        Me.cmdAgenciaRegSalida.Location = New System.Drawing.Point(800, 98)
        Me.cmdAgenciaRegSalida.Name = "cmdAgenciaRegSalida"
        Me.cmdAgenciaRegSalida.Size = New System.Drawing.Size(98, 98)
        Me.cmdAgenciaRegSalida.TabIndex = 421
        Me.cmdAgenciaRegSalida.Text = "reg.salida"
        Me.cmdAgenciaRegSalida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAgenciaRegSalida.UseVisualStyleBackColor = False
        '
        'btnRemesas
        '
        Me.btnRemesas.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnRemesas.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnRemesas.FlatAppearance.BorderSize = 0
        Me.btnRemesas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemesas.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemesas.ForeColor = System.Drawing.Color.White
        Me.btnRemesas.Image = CType(resources.GetObject("btnRemesas.Image"), System.Drawing.Image)
        Me.btnRemesas.Location = New System.Drawing.Point(975, 199)
        Me.btnRemesas.Name = "btnRemesas"
        Me.btnRemesas.Size = New System.Drawing.Size(98, 98)
        Me.btnRemesas.TabIndex = 422
        Me.btnRemesas.Text = "remesas"
        Me.btnRemesas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRemesas.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button7.FlatAppearance.BorderSize = 0
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Location = New System.Drawing.Point(975, 401)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(98, 98)
        Me.Button7.TabIndex = 424
        Me.Button7.Text = "históricos"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button7.UseVisualStyleBackColor = False
        Me.Button7.Visible = False
        '
        'btnTransferencias
        '
        Me.btnTransferencias.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnTransferencias.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnTransferencias.FlatAppearance.BorderSize = 0
        Me.btnTransferencias.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTransferencias.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransferencias.ForeColor = System.Drawing.Color.White
        Me.btnTransferencias.Image = CType(resources.GetObject("btnTransferencias.Image"), System.Drawing.Image)
        Me.btnTransferencias.Location = New System.Drawing.Point(975, 300)
        Me.btnTransferencias.Name = "btnTransferencias"
        Me.btnTransferencias.Size = New System.Drawing.Size(98, 98)
        Me.btnTransferencias.TabIndex = 425
        Me.btnTransferencias.Text = "transfers"
        Me.btnTransferencias.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTransferencias.UseVisualStyleBackColor = False
        '
        'btnAuzalan
        '
        Me.btnAuzalan.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnAuzalan.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnAuzalan.FlatAppearance.BorderSize = 0
        Me.btnAuzalan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAuzalan.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAuzalan.ForeColor = System.Drawing.Color.White
        Me.btnAuzalan.Image = CType(resources.GetObject("btnAuzalan.Image"), System.Drawing.Image)
        Me.btnAuzalan.Location = New System.Drawing.Point(1150, 199)
        Me.btnAuzalan.Name = "btnAuzalan"
        Me.btnAuzalan.Size = New System.Drawing.Size(98, 98)
        Me.btnAuzalan.TabIndex = 426
        Me.btnAuzalan.Text = "auzalan"
        Me.btnAuzalan.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAuzalan.UseVisualStyleBackColor = False
        '
        'cmdContratosInternos
        '
        Me.cmdContratosInternos.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdContratosInternos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdContratosInternos.FlatAppearance.BorderSize = 0
        Me.cmdContratosInternos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContratosInternos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContratosInternos.ForeColor = System.Drawing.Color.White
        Me.cmdContratosInternos.Image = My.Resources.Resources.registroc4
        Me.cmdContratosInternos.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdContratosInternos.Location = New System.Drawing.Point(699, 200)
        Me.cmdContratosInternos.Name = "cmdContratosInternos"
        Me.cmdContratosInternos.Size = New System.Drawing.Size(98, 98)
        Me.cmdContratosInternos.TabIndex = 427
        Me.cmdContratosInternos.Text = "contr. internos"
        Me.cmdContratosInternos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdContratosInternos.UseVisualStyleBackColor = False
        Me.cmdContratosInternos.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(42, 381)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(215, 186)
        Me.Panel1.TabIndex = 429
        Me.Panel1.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(214, 30)
        Me.Label3.TabIndex = 429
        Me.Label3.Text = "Agencia Seguros"
        '
        'cmdformacion
        '
        Me.cmdformacion.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdformacion.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdformacion.FlatAppearance.BorderSize = 0
        Me.cmdformacion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdformacion.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdformacion.ForeColor = System.Drawing.Color.White
        Me.cmdformacion.Image = CType(resources.GetObject("cmdformacion.Image"), System.Drawing.Image)
        Me.cmdformacion.Location = New System.Drawing.Point(1150, 300)
        Me.cmdformacion.Name = "cmdformacion"
        Me.cmdformacion.Size = New System.Drawing.Size(98, 98)
        Me.cmdformacion.TabIndex = 430
        Me.cmdformacion.Text = "formación"
        Me.cmdformacion.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdformacion.UseVisualStyleBackColor = False
        '
        'fprincipal_fondo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1397, 773)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdformacion)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdContratosInternos)
        Me.Controls.Add(Me.btnAuzalan)
        Me.Controls.Add(Me.btnTransferencias)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.btnRemesas)
        Me.Controls.Add(Me.cmdAgenciaRegSalida)
        Me.Controls.Add(Me.cmdAgenciaRegEntrada)
        Me.Controls.Add(Me.cmdCOAATRegSalida)
        Me.Controls.Add(Me.cmdCOAATRegEntrada)
        Me.Controls.Add(Me.cmdCobros)
        Me.Controls.Add(Me.cmdContratos)
        Me.Controls.Add(Me.cmdAyuda)
        Me.Controls.Add(Me.cmdUsuarios)
        Me.Controls.Add(Me.cmdFactP)
        Me.Controls.Add(Me.cmdFactG)
        Me.Controls.Add(Me.cmdFactM)
        Me.Controls.Add(Me.cmdFactC)
        Me.Controls.Add(Me.cmdFactS)
        Me.Controls.Add(Me.cmdFactF)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdColegiados)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.fxg_principal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblActualizaciones)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fprincipal_fondo"
        Me.Text = "v"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents fxg_principal As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmdColegiados As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents cmdFactF As System.Windows.Forms.Button
    Friend WithEvents cmdFactS As System.Windows.Forms.Button
    Friend WithEvents cmdFactC As System.Windows.Forms.Button
    Friend WithEvents cmdFactM As System.Windows.Forms.Button
    Friend WithEvents cmdFactG As System.Windows.Forms.Button
    Friend WithEvents cmdFactP As System.Windows.Forms.Button
    Friend WithEvents cmdUsuarios As System.Windows.Forms.Button
    Friend WithEvents cmdAyuda As System.Windows.Forms.Button
    Friend WithEvents cmdContratos As System.Windows.Forms.Button
    Friend WithEvents cmdCobros As System.Windows.Forms.Button
    Friend WithEvents lblActualizaciones As System.Windows.Forms.Label
    Friend WithEvents cmdCOAATRegEntrada As System.Windows.Forms.Button
    Friend WithEvents cmdCOAATRegSalida As System.Windows.Forms.Button
    Friend WithEvents cmdAgenciaRegEntrada As System.Windows.Forms.Button
    Friend WithEvents cmdAgenciaRegSalida As System.Windows.Forms.Button
    Friend WithEvents btnRemesas As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents btnTransferencias As System.Windows.Forms.Button
    Friend WithEvents btnAuzalan As System.Windows.Forms.Button
    Friend WithEvents cmdContratosInternos As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdformacion As System.Windows.Forms.Button
End Class

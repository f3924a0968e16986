Partial Class fcolegiados
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.Osexo0.Location = New System.Drawing.Point(110, 81)
        Me.Osexo0.Name = "Osexo0"
        Me.Osexo0.Size = New System.Drawing.Size(69, 20)
        Me.Osexo0.TabIndex = 156
        Me.Osexo0.TabStop = True
        Me.Osexo0.Text = "Hombre"
        Me.Osexo0.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(2, 81)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(34, 16)
        Me.Label26.TabIndex = 158
        Me.Label26.Text = "Sexo"
        '
        'lblCuentas
        '
        Me.lblCuentas.BackColor = System.Drawing.Color.Transparent
        Me.lblCuentas.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuentas.Location = New System.Drawing.Point(10, 695)
        Me.lblCuentas.Name = "lblCuentas"
        Me.lblCuentas.Size = New System.Drawing.Size(102, 21)
        Me.lblCuentas.TabIndex = 162
        Me.lblCuentas.Text = "IBAN Cargos"
        '
        'tcolegiado19
        '
        Me.tcolegiado19.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado19.Location = New System.Drawing.Point(127, 689)
        Me.tcolegiado19.MaxLength = 24
        Me.tcolegiado19.Name = "tcolegiado19"
        Me.tcolegiado19.Size = New System.Drawing.Size(179, 21)
        Me.tcolegiado19.TabIndex = 19
        '
        'tcolegiado18
        '
        Me.tcolegiado18.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado18.Location = New System.Drawing.Point(127, 666)
        Me.tcolegiado18.MaxLength = 24
        Me.tcolegiado18.Name = "tcolegiado18"
        Me.tcolegiado18.Size = New System.Drawing.Size(179, 21)
        Me.tcolegiado18.TabIndex = 18
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(319, 173)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(99, 16)
        Me.Label30.TabIndex = 170
        Me.Label30.Text = "Cta. contable D."
        '
        'tcolegiado31
        '
        Me.tcolegiado31.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado31.Location = New System.Drawing.Point(429, 167)
        Me.tcolegiado31.MaxLength = 20
        Me.tcolegiado31.Name = "tcolegiado31"
        Me.tcolegiado31.Size = New System.Drawing.Size(97, 21)
        Me.tcolegiado31.TabIndex = 22
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(319, 100)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(90, 16)
        Me.Label32.TabIndex = 166
        Me.Label32.Text = "Cuota Colegial"
        '
        'Tcolegiado20
        '
        Me.Tcolegiado20.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tcolegiado20.Location = New System.Drawing.Point(325, 118)
        Me.Tcolegiado20.MaxLength = 10
        Me.Tcolegiado20.Name = "Tcolegiado20"
        Me.Tcolegiado20.Size = New System.Drawing.Size(84, 21)
        Me.Tcolegiado20.TabIndex = 20
        '
        'cmdCalculoAcreditado_CuentaContable
        '
        Me.cmdCalculoAcreditado_CuentaContable.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdCalculoAcreditado_CuentaContable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCalculoAcreditado_CuentaContable.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculoAcreditado_CuentaContable.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCalculoAcreditado_CuentaContable.Location = New System.Drawing.Point(532, 179)
        Me.cmdCalculoAcreditado_CuentaContable.Name = "cmdCalculoAcreditado_CuentaContable"
        Me.cmdCalculoAcreditado_CuentaContable.Size = New System.Drawing.Size(64, 20)
        Me.cmdCalculoAcreditado_CuentaContable.TabIndex = 171
        Me.cmdCalculoAcreditado_CuentaContable.Text = "calcular"
        Me.cmdCalculoAcreditado_CuentaContable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkNoRemesar
        '
        Me.chkNoRemesar.AutoSize = True
        Me.chkNoRemesar.BackColor = System.Drawing.Color.Transparent
        Me.chkNoRemesar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNoRemesar.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoRemesar.Location = New System.Drawing.Point(531, 77)
        Me.chkNoRemesar.Name = "chkNoRemesar"
        Me.chkNoRemesar.Size = New System.Drawing.Size(87, 20)
        Me.chkNoRemesar.TabIndex = 172
        Me.chkNoRemesar.TabStop = False
        Me.chkNoRemesar.Text = "No remesar"
        Me.chkNoRemesar.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label35.Location = New System.Drawing.Point(412, 171)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(19, 22)
        Me.Label35.TabIndex = 174
        Me.Label35.Text = "*"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(5, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(45, 16)
        Me.Label36.TabIndex = 177
        Me.Label36.Text = "Estado"
        '
        'OSituacion1
        '
        Me.OSituacion1.AutoCheck = False
        Me.OSituacion1.AutoSize = True
        Me.OSituacion1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.OSituacion1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OSituacion1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OSituacion1.Location = New System.Drawing.Point(158, 2)
        Me.OSituacion1.Name = "OSituacion1"
        Me.OSituacion1.Size = New System.Drawing.Size(56, 21)
        Me.OSituacion1.TabIndex = 176
        Me.OSituacion1.Text = "Baja"
        Me.OSituacion1.UseVisualStyleBackColor = False
        '
        'OSituacion0
        '
        Me.OSituacion0.AutoCheck = False
        Me.OSituacion0.AutoSize = True
        Me.OSituacion0.BackColor = System.Drawing.Color.LightSteelBlue
        Me.OSituacion0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OSituacion0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OSituacion0.Location = New System.Drawing.Point(110, 2)
        Me.OSituacion0.Name = "OSituacion0"
        Me.OSituacion0.Size = New System.Drawing.Size(53, 21)
        Me.OSituacion0.TabIndex = 175
        Me.OSituacion0.Text = "Alta"
        Me.OSituacion0.UseVisualStyleBackColor = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(1238, 515)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(51, 16)
        Me.Label37.TabIndex = 180
        Me.Label37.Text = "Nº Bajas"
        Me.Label37.Visible = False
        '
        'tcolegiado51
        '
        Me.tcolegiado51.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado51.Location = New System.Drawing.Point(1201, 512)
        Me.tcolegiado51.Name = "tcolegiado51"
        Me.tcolegiado51.Size = New System.Drawing.Size(75, 21)
        Me.tcolegiado51.TabIndex = 179
        Me.tcolegiado51.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(5, 58)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(103, 16)
        Me.Label38.TabIndex = 186
        Me.Label38.Text = "Fecha última alta"
        '
        'tcolegiado53
        '
        Me.tcolegiado53.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado53.Location = New System.Drawing.Point(110, 54)
        Me.tcolegiado53.MaxLength = 10
        Me.tcolegiado53.Name = "tcolegiado53"
        Me.tcolegiado53.Size = New System.Drawing.Size(87, 21)
        Me.tcolegiado53.TabIndex = 24
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(218, 82)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(73, 16)
        Me.Label39.TabIndex = 184
        Me.Label39.Text = "Causa baja"
        Me.Label39.Visible = False
        '
        'tcolegiado47
        '
        Me.tcolegiado47.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado47.Location = New System.Drawing.Point(51, 3)
        Me.tcolegiado47.MaxLength = 150
        Me.tcolegiado47.Multiline = True
        Me.tcolegiado47.Name = "tcolegiado47"
        Me.tcolegiado47.Size = New System.Drawing.Size(241, 52)
        Me.tcolegiado47.TabIndex = 27
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(5, 84)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(89, 16)
        Me.Label40.TabIndex = 182
        Me.Label40.Text = "Fecha de baja"
        '
        'tcolegiado46
        '
        Me.tcolegiado46.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado46.Location = New System.Drawing.Point(110, 79)
        Me.tcolegiado46.MaxLength = 10
        Me.tcolegiado46.Name = "tcolegiado46"
        Me.tcolegiado46.Size = New System.Drawing.Size(87, 21)
        Me.tcolegiado46.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.PanelCausaBaja)
        Me.Panel1.Controls.Add(Me.cmd_Inhab_Activo)
        Me.Panel1.Controls.Add(Me.Inhab_Activo)
        Me.Panel1.Controls.Add(Me.Label88)
        Me.Panel1.Controls.Add(Me.cmd_Incom_Activo)
        Me.Panel1.Controls.Add(Me.Incom_Activo)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cmdColegiados_movColegiados)
        Me.Panel1.Controls.Add(Me.OSituacion1)
        Me.Panel1.Controls.Add(Me.cmbcSituacion)
        Me.Panel1.Controls.Add(Me.OSituacion0)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.txtFechaCaducidad)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.tcolegiado53)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.tcolegiado46)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Location = New System.Drawing.Point(317, 232)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(306, 165)
        Me.Panel1.TabIndex = 187
        '
        'PanelCausaBaja
        '
        Me.PanelCausaBaja.Controls.Add(Me.tcolegiado47)
        Me.PanelCausaBaja.Controls.Add(Me.Label34)
        Me.PanelCausaBaja.Location = New System.Drawing.Point(7, 107)
        Me.PanelCausaBaja.Name = "PanelCausaBaja"
        Me.PanelCausaBaja.Size = New System.Drawing.Size(296, 58)
        Me.PanelCausaBaja.TabIndex = 534
        Me.PanelCausaBaja.Visible = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(5, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 52)
        Me.Label34.TabIndex = 183
        Me.Label34.Text = "Causa de la Baja"
        '
        'cmd_Inhab_Activo
        '
        Me.cmd_Inhab_Activo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_Inhab_Activo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd_Inhab_Activo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Inhab_Activo.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmd_Inhab_Activo.Location = New System.Drawing.Point(133, 141)
        Me.cmd_Inhab_Activo.Name = "cmd_Inhab_Activo"
        Me.cmd_Inhab_Activo.Size = New System.Drawing.Size(64, 20)
        Me.cmd_Inhab_Activo.TabIndex = 434
        Me.cmd_Inhab_Activo.Text = "ver"
        Me.cmd_Inhab_Activo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Inhab_Activo
        '
        Me.Inhab_Activo.AutoSize = True
        Me.Inhab_Activo.BackColor = System.Drawing.Color.Transparent
        Me.Inhab_Activo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Inhab_Activo.Location = New System.Drawing.Point(112, 145)
        Me.Inhab_Activo.Name = "Inhab_Activo"
        Me.Inhab_Activo.Size = New System.Drawing.Size(15, 14)
        Me.Inhab_Activo.TabIndex = 433
        Me.Inhab_Activo.UseVisualStyleBackColor = False
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(5, 119)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(102, 16)
        Me.Label88.TabIndex = 432
        Me.Label88.Text = "Incompatibilidad"
        '
        'cmd_Incom_Activo
        '
        Me.cmd_Incom_Activo.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmd_Incom_Activo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd_Incom_Activo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Incom_Activo.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.cmd_Incom_Activo.Location = New System.Drawing.Point(133, 115)
        Me.cmd_Incom_Activo.Name = "cmd_Incom_Activo"
        Me.cmd_Incom_Activo.Size = New System.Drawing.Size(64, 20)
        Me.cmd_Incom_Activo.TabIndex = 431
        Me.cmd_Incom_Activo.Text = "ver"
        Me.cmd_Incom_Activo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Incom_Activo
        '
        Me.Incom_Activo.AutoSize = True
        Me.Incom_Activo.BackColor = System.Drawing.Color.Transparent
        Me.Incom_Activo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Incom_Activo.Location = New System.Drawing.Point(112, 121)
        Me.Incom_Activo.Name = "Incom_Activo"
        Me.Incom_Activo.Size = New System.Drawing.Size(15, 14)
        Me.Incom_Activo.TabIndex = 430
        Me.Incom_Activo.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 142)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 16)
        Me.Label7.TabIndex = 428
        Me.Label7.Text = "Inhabilitación"
        '
        'cmdColegiados_movColegiados
        '
        Me.cmdColegiados_movColegiados.AccessibleDescription = "uuu"
        Me.cmdColegiados_movColegiados.AccessibleName = "ooo"
        Me.cmdColegiados_movColegiados.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdColegiados_movColegiados.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdColegiados_movColegiados.FlatAppearance.BorderSize = 0
        Me.cmdColegiados_movColegiados.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColegiados_movColegiados.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColegiados_movColegiados.ForeColor = System.Drawing.SystemColors.Window
        Me.cmdColegiados_movColegiados.Location = New System.Drawing.Point(213, 5)
        Me.cmdColegiados_movColegiados.Name = "cmdColegiados_movColegiados"
        Me.cmdColegiados_movColegiados.Size = New System.Drawing.Size(90, 40)
        Me.cmdColegiados_movColegiados.TabIndex = 426
        Me.cmdColegiados_movColegiados.Text = "Histórico Altas/Bajas"
        Me.cmdColegiados_movColegiados.UseVisualStyleBackColor = False
        '
        'cmbcSituacion
        '
        Me.cmbcSituacion.Enabled = False
        Me.cmbcSituacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcSituacion.FormattingEnabled = True
        Me.cmbcSituacion.Location = New System.Drawing.Point(110, 24)
        Me.cmbcSituacion.Name = "cmbcSituacion"
        Me.cmbcSituacion.Size = New System.Drawing.Size(87, 24)
        Me.cmbcSituacion.TabIndex = 192
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label31.Location = New System.Drawing.Point(93, 6)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(19, 22)
        Me.Label31.TabIndex = 427
        Me.Label31.Text = "*"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(5, 32)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(58, 16)
        Me.Label27.TabIndex = 193
        Me.Label27.Text = "Situación"
        '
        'txtFechaCaducidad
        '
        Me.txtFechaCaducidad.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaCaducidad.Location = New System.Drawing.Point(213, 79)
        Me.txtFechaCaducidad.MaxLength = 10
        Me.txtFechaCaducidad.Name = "txtFechaCaducidad"
        Me.txtFechaCaducidad.Size = New System.Drawing.Size(86, 21)
        Me.txtFechaCaducidad.TabIndex = 26
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(213, 46)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(86, 32)
        Me.Label33.TabIndex = 188
        Me.Label33.Text = "Fecha Acreditación "
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cColegiadoConSaldo
        '
        Me.cColegiadoConSaldo.AutoSize = True
        Me.cColegiadoConSaldo.BackColor = System.Drawing.Color.Transparent
        Me.cColegiadoConSaldo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cColegiadoConSaldo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cColegiadoConSaldo.Location = New System.Drawing.Point(478, 120)
        Me.cColegiadoConSaldo.Name = "cColegiadoConSaldo"
        Me.cColegiadoConSaldo.Size = New System.Drawing.Size(140, 20)
        Me.cColegiadoConSaldo.TabIndex = 425
        Me.cColegiadoConSaldo.Text = "Colegiado con saldo"
        Me.cColegiadoConSaldo.UseVisualStyleBackColor = False
        Me.cColegiadoConSaldo.Visible = False
        '
        'tcolegiado63
        '
        Me.tcolegiado63.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado63.Location = New System.Drawing.Point(640, 625)
        Me.tcolegiado63.Multiline = True
        Me.tcolegiado63.Name = "tcolegiado63"
        Me.tcolegiado63.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tcolegiado63.Size = New System.Drawing.Size(286, 85)
        Me.tcolegiado63.TabIndex = 51
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(1181, 330)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(83, 16)
        Me.Label41.TabIndex = 194
        Me.Label41.Text = "Año Titulación"
        Me.Label41.Visible = False
        '
        'tcolegiado44
        '
        Me.tcolegiado44.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado44.Location = New System.Drawing.Point(1284, 327)
        Me.tcolegiado44.MaxLength = 10
        Me.tcolegiado44.Name = "tcolegiado44"
        Me.tcolegiado44.Size = New System.Drawing.Size(82, 21)
        Me.tcolegiado44.TabIndex = 30
        Me.tcolegiado44.Visible = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(1174, 262)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(69, 16)
        Me.Label42.TabIndex = 192
        Me.Label42.Text = "Esc. Univer."
        Me.Label42.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(324, 473)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(89, 16)
        Me.Label43.TabIndex = 190
        Me.Label43.Text = "Nº del Consejo "
        '
        'tcolegiado56
        '
        Me.tcolegiado56.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado56.Location = New System.Drawing.Point(427, 470)
        Me.tcolegiado56.MaxLength = 10
        Me.tcolegiado56.Name = "tcolegiado56"
        Me.tcolegiado56.Size = New System.Drawing.Size(185, 21)
        Me.tcolegiado56.TabIndex = 28
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(324, 448)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(86, 16)
        Me.Label44.TabIndex = 198
        Me.Label44.Text = "1ª Colegiación"
        '
        'cFechaPrimeraColegiacion
        '
        Me.cFechaPrimeraColegiacion.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cFechaPrimeraColegiacion.Location = New System.Drawing.Point(427, 445)
        Me.cFechaPrimeraColegiacion.MaxLength = 10
        Me.cFechaPrimeraColegiacion.Name = "cFechaPrimeraColegiacion"
        Me.cFechaPrimeraColegiacion.Size = New System.Drawing.Size(82, 21)
        Me.cFechaPrimeraColegiacion.TabIndex = 32
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(324, 497)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(100, 16)
        Me.Label45.TabIndex = 196
        Me.Label45.Text = "Col.procedencia"
        '
        'tcolegiado45
        '
        Me.tcolegiado45.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado45.Location = New System.Drawing.Point(427, 495)
        Me.tcolegiado45.MaxLength = 150
        Me.tcolegiado45.Name = "tcolegiado45"
        Me.tcolegiado45.Size = New System.Drawing.Size(185, 21)
        Me.tcolegiado45.TabIndex = 31
        '
        'cmbEjerciente
        '
        Me.cmbEjerciente.Enabled = False
        Me.cmbEjerciente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEjerciente.FormattingEnabled = True
        Me.cmbEjerciente.Location = New System.Drawing.Point(448, 573)
        Me.cmbEjerciente.Name = "cmbEjerciente"
        Me.cmbEjerciente.Size = New System.Drawing.Size(172, 24)
        Me.cmbEjerciente.TabIndex = 33
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(321, 581)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(63, 16)
        Me.Label49.TabIndex = 204
        Me.Label49.Text = "Categoría"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(321, 607)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(110, 16)
        Me.Label50.TabIndex = 205
        Me.Label50.Text = "Naturaleza jurídica"
        '
        'ONatJur1
        '
        Me.ONatJur1.AutoSize = True
        Me.ONatJur1.BackColor = System.Drawing.Color.Transparent
        Me.ONatJur1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ONatJur1.Location = New System.Drawing.Point(537, 606)
        Me.ONatJur1.Name = "ONatJur1"
        Me.ONatJur1.Size = New System.Drawing.Size(84, 20)
        Me.ONatJur1.TabIndex = 174
        Me.ONatJur1.TabStop = False
        Me.ONatJur1.Text = "Asalariado"
        Me.ONatJur1.UseVisualStyleBackColor = False
        '
        'ONatJur0
        '
        Me.ONatJur0.AutoSize = True
        Me.ONatJur0.BackColor = System.Drawing.Color.Transparent
        Me.ONatJur0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ONatJur0.Location = New System.Drawing.Point(448, 606)
        Me.ONatJur0.Name = "ONatJur0"
        Me.ONatJur0.Size = New System.Drawing.Size(93, 20)
        Me.ONatJur0.TabIndex = 173
        Me.ONatJur0.TabStop = False
        Me.ONatJur0.Text = "Org. Público"
        Me.ONatJur0.UseVisualStyleBackColor = False
        '
        'ONatJur3
        '
        Me.ONatJur3.AutoSize = True
        Me.ONatJur3.BackColor = System.Drawing.Color.Transparent
        Me.ONatJur3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ONatJur3.Location = New System.Drawing.Point(537, 625)
        Me.ONatJur3.Name = "ONatJur3"
        Me.ONatJur3.Size = New System.Drawing.Size(51, 20)
        Me.ONatJur3.TabIndex = 176
        Me.ONatJur3.TabStop = False
        Me.ONatJur3.Text = "Otro"
        Me.ONatJur3.UseVisualStyleBackColor = False
        '
        'ONatJur2
        '
        Me.ONatJur2.AutoSize = True
        Me.ONatJur2.BackColor = System.Drawing.Color.Transparent
        Me.ONatJur2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ONatJur2.Location = New System.Drawing.Point(448, 625)
        Me.ONatJur2.Name = "ONatJur2"
        Me.ONatJur2.Size = New System.Drawing.Size(62, 20)
        Me.ONatJur2.TabIndex = 175
        Me.ONatJur2.TabStop = False
        Me.ONatJur2.Text = "Liberal"
        Me.ONatJur2.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(4, 1)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(99, 16)
        Me.Label51.TabIndex = 210
        Me.Label51.Text = "Trabajo Administ."
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(321, 694)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(97, 16)
        Me.Label52.TabIndex = 216
        Me.Label52.Text = "Org. contratado"
        '
        'tcolegiado100
        '
        Me.tcolegiado100.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado100.Location = New System.Drawing.Point(448, 691)
        Me.tcolegiado100.MaxLength = 50
        Me.tcolegiado100.Name = "tcolegiado100"
        Me.tcolegiado100.Size = New System.Drawing.Size(170, 21)
        Me.tcolegiado100.TabIndex = 34
        '
        'cmbAgente
        '
        Me.cmbAgente.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgente.FormattingEnabled = True
        Me.cmbAgente.Location = New System.Drawing.Point(821, 604)
        Me.cmbAgente.Name = "cmbAgente"
        Me.cmbAgente.Size = New System.Drawing.Size(106, 24)
        Me.cmbAgente.TabIndex = 218
        Me.cmbAgente.TabStop = False
        Me.cmbAgente.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(769, 610)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(47, 16)
        Me.Label46.TabIndex = 217
        Me.Label46.Text = "Agente"
        Me.Label46.Visible = False
        '
        'cmbGrupo
        '
        Me.cmbGrupo.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGrupo.FormattingEnabled = True
        Me.cmbGrupo.Location = New System.Drawing.Point(693, 185)
        Me.cmbGrupo.Name = "cmbGrupo"
        Me.cmbGrupo.Size = New System.Drawing.Size(110, 24)
        Me.cmbGrupo.TabIndex = 219
        Me.cmbGrupo.Visible = False
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(644, 188)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(43, 16)
        Me.Label53.TabIndex = 220
        Me.Label53.Text = "Grupo"
        Me.Label53.Visible = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(781, 116)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(70, 16)
        Me.Label54.TabIndex = 224
        Me.Label54.Text = "Nº Premaat"
        '
        'tcolegiado33
        '
        Me.tcolegiado33.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado33.Location = New System.Drawing.Point(853, 113)
        Me.tcolegiado33.MaxLength = 10
        Me.tcolegiado33.Name = "tcolegiado33"
        Me.tcolegiado33.Size = New System.Drawing.Size(72, 21)
        Me.tcolegiado33.TabIndex = 35
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(769, 212)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(54, 16)
        Me.Label55.TabIndex = 226
        Me.Label55.Text = "Subv Ba"
        Me.Label55.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(862, 185)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(43, 21)
        Me.TextBox1.TabIndex = 225
        Me.TextBox1.TabStop = False
        Me.TextBox1.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(781, 264)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(43, 16)
        Me.Label56.TabIndex = 228
        Me.Label56.Text = "Cuota"
        Me.Label56.Visible = False
        '
        'tcolegiado21
        '
        Me.tcolegiado21.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado21.Location = New System.Drawing.Point(821, 258)
        Me.tcolegiado21.Name = "tcolegiado21"
        Me.tcolegiado21.Size = New System.Drawing.Size(71, 21)
        Me.tcolegiado21.TabIndex = 227
        Me.tcolegiado21.TabStop = False
        Me.tcolegiado21.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(662, 281)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(83, 16)
        Me.Label57.TabIndex = 230
        Me.Label57.Text = "Cuota Comp."
        Me.Label57.Visible = False
        '
        'tcolegiado22
        '
        Me.tcolegiado22.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado22.Location = New System.Drawing.Point(723, 282)
        Me.tcolegiado22.Name = "tcolegiado22"
        Me.tcolegiado22.Size = New System.Drawing.Size(71, 21)
        Me.tcolegiado22.TabIndex = 229
        Me.tcolegiado22.TabStop = False
        Me.tcolegiado22.Visible = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(680, 72)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(80, 16)
        Me.Label58.TabIndex = 234
        Me.Label58.Text = "Fecha efecto"
        Me.Label58.Visible = False
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(629, 248)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(73, 16)
        Me.Label59.TabIndex = 233
        Me.Label59.Text = "Concepto 2"
        Me.Label59.Visible = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(629, 222)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(73, 16)
        Me.Label60.TabIndex = 232
        Me.Label60.Text = "Concepto 1"
        Me.Label60.Visible = False
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(629, 116)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(70, 16)
        Me.Label61.TabIndex = 231
        Me.Label61.Text = "Fecha alta "
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(629, 137)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(71, 16)
        Me.Label62.TabIndex = 235
        Me.Label62.Text = "Fecha baja"
        '
        'tcolegiado58
        '
        Me.tcolegiado58.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado58.Location = New System.Drawing.Point(708, 112)
        Me.tcolegiado58.MaxLength = 10
        Me.tcolegiado58.Name = "tcolegiado58"
        Me.tcolegiado58.Size = New System.Drawing.Size(69, 21)
        Me.tcolegiado58.TabIndex = 36
        '
        'tcolegiado57
        '
        Me.tcolegiado57.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado57.Location = New System.Drawing.Point(708, 215)
        Me.tcolegiado57.Name = "tcolegiado57"
        Me.tcolegiado57.Size = New System.Drawing.Size(215, 21)
        Me.tcolegiado57.TabIndex = 237
        Me.tcolegiado57.TabStop = False
        Me.tcolegiado57.Visible = False
        '
        'tcolegiado61
        '
        Me.tcolegiado61.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado61.Location = New System.Drawing.Point(759, 66)
        Me.tcolegiado61.MaxLength = 10
        Me.tcolegiado61.Name = "tcolegiado61"
        Me.tcolegiado61.Size = New System.Drawing.Size(69, 21)
        Me.tcolegiado61.TabIndex = 38
        Me.tcolegiado61.Visible = False
        '
        'tcolegiado60
        '
        Me.tcolegiado60.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado60.Location = New System.Drawing.Point(708, 242)
        Me.tcolegiado60.Name = "tcolegiado60"
        Me.tcolegiado60.Size = New System.Drawing.Size(215, 21)
        Me.tcolegiado60.TabIndex = 238
        Me.tcolegiado60.TabStop = False
        Me.tcolegiado60.Visible = False
        '
        'tcolegiado62
        '
        Me.tcolegiado62.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado62.Location = New System.Drawing.Point(707, 135)
        Me.tcolegiado62.MaxLength = 10
        Me.tcolegiado62.Name = "tcolegiado62"
        Me.tcolegiado62.Size = New System.Drawing.Size(71, 21)
        Me.tcolegiado62.TabIndex = 37
        '
        'Textpremcompanterior
        '
        Me.Textpremcompanterior.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Textpremcompanterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Textpremcompanterior.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Textpremcompanterior.Location = New System.Drawing.Point(1282, 307)
        Me.Textpremcompanterior.Name = "Textpremcompanterior"
        Me.Textpremcompanterior.Size = New System.Drawing.Size(71, 21)
        Me.Textpremcompanterior.TabIndex = 242
        Me.Textpremcompanterior.TabStop = False
        Me.Textpremcompanterior.Visible = False
        '
        'TextPrematanterior
        '
        Me.TextPrematanterior.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TextPrematanterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPrematanterior.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPrematanterior.Location = New System.Drawing.Point(1282, 274)
        Me.TextPrematanterior.Name = "TextPrematanterior"
        Me.TextPrematanterior.Size = New System.Drawing.Size(71, 21)
        Me.TextPrematanterior.TabIndex = 241
        Me.TextPrematanterior.TabStop = False
        Me.TextPrematanterior.Visible = False
        '
        'tcolegiado35
        '
        Me.tcolegiado35.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado35.Location = New System.Drawing.Point(708, 265)
        Me.tcolegiado35.Name = "tcolegiado35"
        Me.tcolegiado35.Size = New System.Drawing.Size(69, 21)
        Me.tcolegiado35.TabIndex = 244
        Me.tcolegiado35.TabStop = False
        Me.tcolegiado35.Visible = False
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(637, 272)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(75, 16)
        Me.Label63.TabIndex = 243
        Me.Label63.Text = "Prestaciones"
        Me.Label63.Visible = False
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(632, 424)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(70, 16)
        Me.Label64.TabIndex = 247
        Me.Label64.Text = "Tiene S.R.C."
        '
        'CMusaat
        '
        Me.CMusaat.AutoSize = True
        Me.CMusaat.BackColor = System.Drawing.Color.Transparent
        Me.CMusaat.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMusaat.Location = New System.Drawing.Point(708, 426)
        Me.CMusaat.Name = "CMusaat"
        Me.CMusaat.Size = New System.Drawing.Size(15, 14)
        Me.CMusaat.TabIndex = 186
        Me.CMusaat.UseVisualStyleBackColor = False
        '
        'cmbMUSAATPLUS
        '
        Me.cmbMUSAATPLUS.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMUSAATPLUS.FormattingEnabled = True
        Me.cmbMUSAATPLUS.Location = New System.Drawing.Point(799, 420)
        Me.cmbMUSAATPLUS.Name = "cmbMUSAATPLUS"
        Me.cmbMUSAATPLUS.Size = New System.Drawing.Size(129, 24)
        Me.cmbMUSAATPLUS.TabIndex = 39
        '
        'tcolegiado42
        '
        Me.tcolegiado42.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado42.Location = New System.Drawing.Point(857, 553)
        Me.tcolegiado42.MaxLength = 15
        Me.tcolegiado42.Name = "tcolegiado42"
        Me.tcolegiado42.Size = New System.Drawing.Size(71, 21)
        Me.tcolegiado42.TabIndex = 48
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(801, 554)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(39, 16)
        Me.Label65.TabIndex = 255
        Me.Label65.Text = "SRC 2"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(801, 531)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(39, 16)
        Me.Label66.TabIndex = 254
        Me.Label66.Text = "SRC 1"
        '
        'tcolegiado41
        '
        Me.tcolegiado41.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado41.Location = New System.Drawing.Point(857, 526)
        Me.tcolegiado41.MaxLength = 15
        Me.tcolegiado41.Name = "tcolegiado41"
        Me.tcolegiado41.Size = New System.Drawing.Size(71, 21)
        Me.tcolegiado41.TabIndex = 47
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(794, 477)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(61, 16)
        Me.Label67.TabIndex = 252
        Me.Label67.Text = "Nº POLIZA"
        '
        'tcolegiado34
        '
        Me.tcolegiado34.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcolegiado34.Location = New System.Drawing.Point(857, 472)
        Me.tcolegiado34.MaxLength = 10
        Me.tcolegiado34.Name = "tcolegiado34"
        Me.tcolegiado34.Size = New System.Drawing.Size(71, 21)
        Me.tcolegiado34.TabIndex = 45
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(632, 477)
        Me.Label68.Name = "Label68"
    End Sub

End Class

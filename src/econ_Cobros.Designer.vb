<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class econ_Cobros
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_Cobros))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.lbl_Resultados = New System.Windows.Forms.Label()
    Me.txt_busqueda5 = New System.Windows.Forms.TextBox()
    Me.cbo_busqueda5 = New System.Windows.Forms.ComboBox()
    Me.txt_busqueda4 = New System.Windows.Forms.TextBox()
    Me.cbo_busqueda4 = New System.Windows.Forms.ComboBox()
    Me.txt_busqueda3 = New System.Windows.Forms.TextBox()
    Me.cbo_busqueda3 = New System.Windows.Forms.ComboBox()
    Me.txt_busqueda2 = New System.Windows.Forms.TextBox()
    Me.cbo_busqueda2 = New System.Windows.Forms.ComboBox()
    Me.txt_busqueda1 = New System.Windows.Forms.TextBox()
    Me.cbo_busqueda1 = New System.Windows.Forms.ComboBox()
    Me.txt_busqueda0 = New System.Windows.Forms.TextBox()
    Me.lbl_busquedas0 = New System.Windows.Forms.Label()
    Me.cbo_busqueda0 = New System.Windows.Forms.ComboBox()
    Me.BuscarSoloPendientes = New System.Windows.Forms.CheckBox()
    Me.CmdBuscar = New System.Windows.Forms.Button()
    Me.DGridRemesas = New System.Windows.Forms.DataGridView()
    Me.ColegiadoOficial = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Colegiado = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.FormaPago = New System.Windows.Forms.DataGridViewComboBoxColumn()
    Me.Banco = New System.Windows.Forms.DataGridViewComboBoxColumn()
    Me.Transferencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Pagado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.FechaPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Panel1.SuspendLayout()
    CType(Me.DGridRemesas, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel1.Controls.Add(Me.lbl_Resultados)
    Me.Panel1.Controls.Add(Me.txt_busqueda5)
    Me.Panel1.Controls.Add(Me.cbo_busqueda5)
    Me.Panel1.Controls.Add(Me.txt_busqueda4)
    Me.Panel1.Controls.Add(Me.cbo_busqueda4)
    Me.Panel1.Controls.Add(Me.txt_busqueda3)
    Me.Panel1.Controls.Add(Me.cbo_busqueda3)
    Me.Panel1.Controls.Add(Me.txt_busqueda2)
    Me.Panel1.Controls.Add(Me.cbo_busqueda2)
    Me.Panel1.Controls.Add(Me.txt_busqueda1)
    Me.Panel1.Controls.Add(Me.cbo_busqueda1)
    Me.Panel1.Controls.Add(Me.txt_busqueda0)
    Me.Panel1.Controls.Add(Me.lbl_busquedas0)
    Me.Panel1.Controls.Add(Me.cbo_busqueda0)
    Me.Panel1.Controls.Add(Me.BuscarSoloPendientes)
    Me.Panel1.Controls.Add(Me.CmdBuscar)
    Me.Panel1.Location = New System.Drawing.Point(16, 27)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(1162, 170)
    Me.Panel1.TabIndex = 425
    '
    'lbl_Resultados
    '
    Me.lbl_Resultados.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lbl_Resultados.AutoSize = True
    Me.lbl_Resultados.BackColor = System.Drawing.Color.Transparent
    Me.lbl_Resultados.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Resultados.ForeColor = System.Drawing.Color.SteelBlue
    Me.lbl_Resultados.Location = New System.Drawing.Point(9, 143)
    Me.lbl_Resultados.Name = "lbl_Resultados"
    Me.lbl_Resultados.Size = New System.Drawing.Size(125, 16)
    Me.lbl_Resultados.TabIndex = 436
    Me.lbl_Resultados.Text = "Total resultados: 0"
    '
    'txt_busqueda5
    '
    Me.txt_busqueda5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txt_busqueda5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_busqueda5.Location = New System.Drawing.Point(692, 100)
    Me.txt_busqueda5.Name = "txt_busqueda5"
    Me.txt_busqueda5.Size = New System.Drawing.Size(206, 21)
    Me.txt_busqueda5.TabIndex = 432
    '
    'cbo_busqueda5
    '
    Me.cbo_busqueda5.DropDownHeight = 100
    Me.cbo_busqueda5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cbo_busqueda5.FormattingEnabled = True
    Me.cbo_busqueda5.IntegralHeight = False
    Me.cbo_busqueda5.Location = New System.Drawing.Point(462, 99)
    Me.cbo_busqueda5.Name = "cbo_busqueda5"
    Me.cbo_busqueda5.Size = New System.Drawing.Size(224, 24)
    Me.cbo_busqueda5.TabIndex = 435
    Me.cbo_busqueda5.TabStop = False
    '
    'txt_busqueda4
    '
    Me.txt_busqueda4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txt_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_busqueda4.Location = New System.Drawing.Point(692, 68)
    Me.txt_busqueda4.Name = "txt_busqueda4"
    Me.txt_busqueda4.Size = New System.Drawing.Size(206, 21)
    Me.txt_busqueda4.TabIndex = 431
    '
    'cbo_busqueda4
    '
    Me.cbo_busqueda4.DropDownHeight = 100
    Me.cbo_busqueda4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cbo_busqueda4.FormattingEnabled = True
    Me.cbo_busqueda4.IntegralHeight = False
    Me.cbo_busqueda4.Location = New System.Drawing.Point(462, 67)
    Me.cbo_busqueda4.Name = "cbo_busqueda4"
    Me.cbo_busqueda4.Size = New System.Drawing.Size(224, 24)
    Me.cbo_busqueda4.TabIndex = 434
    Me.cbo_busqueda4.TabStop = False
    '
    'txt_busqueda3
    '
    Me.txt_busqueda3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txt_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_busqueda3.Location = New System.Drawing.Point(692, 37)
    Me.txt_busqueda3.Name = "txt_busqueda3"
    Me.txt_busqueda3.Size = New System.Drawing.Size(206, 21)
    Me.txt_busqueda3.TabIndex = 430
    '
    'cbo_busqueda3
    '
    Me.cbo_busqueda3.DropDownHeight = 100
    Me.cbo_busqueda3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cbo_busqueda3.FormattingEnabled = True
    Me.cbo_busqueda3.IntegralHeight = False
    Me.cbo_busqueda3.Location = New System.Drawing.Point(462, 36)
    Me.cbo_busqueda3.Name = "cbo_busqueda3"
    Me.cbo_busqueda3.Size = New System.Drawing.Size(224, 24)
    Me.cbo_busqueda3.TabIndex = 433
    Me.cbo_busqueda3.TabStop = False
    '
    'txt_busqueda2
    '
    Me.txt_busqueda2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txt_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_busqueda2.Location = New System.Drawing.Point(242, 99)
    Me.txt_busqueda2.Name = "txt_busqueda2"
    Me.txt_busqueda2.Size = New System.Drawing.Size(206, 21)
    Me.txt_busqueda2.TabIndex = 425
    '
    'cbo_busqueda2
    '
    Me.cbo_busqueda2.DropDownHeight = 100
    Me.cbo_busqueda2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cbo_busqueda2.FormattingEnabled = True
    Me.cbo_busqueda2.IntegralHeight = False
    Me.cbo_busqueda2.Location = New System.Drawing.Point(12, 98)
    Me.cbo_busqueda2.Name = "cbo_busqueda2"
    Me.cbo_busqueda2.Size = New System.Drawing.Size(224, 24)
    Me.cbo_busqueda2.TabIndex = 429
    Me.cbo_busqueda2.TabStop = False
    '
    'txt_busqueda1
    '
    Me.txt_busqueda1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txt_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_busqueda1.Location = New System.Drawing.Point(242, 67)
    Me.txt_busqueda1.Name = "txt_busqueda1"
    Me.txt_busqueda1.Size = New System.Drawing.Size(206, 21)
    Me.txt_busqueda1.TabIndex = 424
    '
    'cbo_busqueda1
    '
    Me.cbo_busqueda1.DropDownHeight = 100
    Me.cbo_busqueda1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cbo_busqueda1.FormattingEnabled = True
    Me.cbo_busqueda1.IntegralHeight = False
    Me.cbo_busqueda1.Location = New System.Drawing.Point(12, 66)
    Me.cbo_busqueda1.Name = "cbo_busqueda1"
    Me.cbo_busqueda1.Size = New System.Drawing.Size(224, 24)
    Me.cbo_busqueda1.TabIndex = 428
    Me.cbo_busqueda1.TabStop = False
    '
    'txt_busqueda0
    '
    Me.txt_busqueda0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txt_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_busqueda0.Location = New System.Drawing.Point(242, 36)
    Me.txt_busqueda0.Name = "txt_busqueda0"
    Me.txt_busqueda0.Size = New System.Drawing.Size(206, 21)
    Me.txt_busqueda0.TabIndex = 423
    '
    'lbl_busquedas0
    '
    Me.lbl_busquedas0.AutoSize = True
    Me.lbl_busquedas0.BackColor = System.Drawing.Color.Transparent
    Me.lbl_busquedas0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_busquedas0.Location = New System.Drawing.Point(9, 9)
    Me.lbl_busquedas0.Name = "lbl_busquedas0"
    Me.lbl_busquedas0.Size = New System.Drawing.Size(58, 16)
    Me.lbl_busquedas0.TabIndex = 427
    Me.lbl_busquedas0.Text = "Filtrar Por:"
    '
    'cbo_busqueda0
    '
    Me.cbo_busqueda0.DropDownHeight = 100
    Me.cbo_busqueda0.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cbo_busqueda0.FormattingEnabled = True
    Me.cbo_busqueda0.IntegralHeight = False
    Me.cbo_busqueda0.Location = New System.Drawing.Point(12, 35)
    Me.cbo_busqueda0.Name = "cbo_busqueda0"
    Me.cbo_busqueda0.Size = New System.Drawing.Size(224, 24)
    Me.cbo_busqueda0.TabIndex = 426
    Me.cbo_busqueda0.TabStop = False
    '
    'BuscarSoloPendientes
    '
    Me.BuscarSoloPendientes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BuscarSoloPendientes.AutoSize = True
    Me.BuscarSoloPendientes.BackColor = System.Drawing.Color.Transparent
    Me.BuscarSoloPendientes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.BuscarSoloPendientes.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BuscarSoloPendientes.Location = New System.Drawing.Point(491, 8)
    Me.BuscarSoloPendientes.Name = "BuscarSoloPendientes"
    Me.BuscarSoloPendientes.Size = New System.Drawing.Size(148, 20)
    Me.BuscarSoloPendientes.TabIndex = 422
    Me.BuscarSoloPendientes.Text = "Buscar solo Pendientes"
    Me.BuscarSoloPendientes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.BuscarSoloPendientes.UseVisualStyleBackColor = False
    '
    'CmdBuscar
    '
    Me.CmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CmdBuscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
    Me.CmdBuscar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
    Me.CmdBuscar.FlatAppearance.BorderSize = 0
    Me.CmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CmdBuscar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CmdBuscar.ForeColor = System.Drawing.Color.White
    Me.CmdBuscar.Image = CType(resources.GetObject("CmdBuscar.Image"), System.Drawing.Image)
    Me.CmdBuscar.Location = New System.Drawing.Point(997, 31)
    Me.CmdBuscar.Name = "CmdBuscar"
    Me.CmdBuscar.Size = New System.Drawing.Size(98, 98)
    Me.CmdBuscar.TabIndex = 406
    Me.CmdBuscar.TabStop = False
    Me.CmdBuscar.Text = "buscar"
    Me.CmdBuscar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.CmdBuscar.UseVisualStyleBackColor = False
    '
    'DGridRemesas
    '
    Me.DGridRemesas.AllowUserToAddRows = False
    Me.DGridRemesas.AllowUserToDeleteRows = False
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.DGridRemesas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
    Me.DGridRemesas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.DGridRemesas.BackgroundColor = System.Drawing.Color.White
    Me.DGridRemesas.BorderStyle = System.Windows.Forms.BorderStyle.None
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DGridRemesas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.DGridRemesas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DGridRemesas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColegiadoOficial, Me.Colegiado, Me.FormaPago, Me.Banco, Me.Transferencia, Me.Importe, Me.Pagado, Me.FechaPago})
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DGridRemesas.DefaultCellStyle = DataGridViewCellStyle3
    Me.DGridRemesas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
    Me.DGridRemesas.Location = New System.Drawing.Point(14, 203)
    Me.DGridRemesas.Name = "DGridRemesas"
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DGridRemesas.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
    DataGridViewCellStyle5.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.DGridRemesas.RowsDefaultCellStyle = DataGridViewCellStyle5
    Me.DGridRemesas.Size = New System.Drawing.Size(1162, 472)
    Me.DGridRemesas.TabIndex = 427
    Me.DGridRemesas.TabStop = False
    '
    'ColegiadoOficial
    '
    Me.ColegiadoOficial.HeaderText = "NºCol./Cliente"
    Me.ColegiadoOficial.Name = "ColegiadoOficial"
    '
    'Colegiado
    '
    Me.Colegiado.HeaderText = "Colegiado/Cliente"
    Me.Colegiado.Name = "Colegiado"
    '
    'FormaPago
    '
    Me.FormaPago.AutoComplete = False
    Me.FormaPago.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
    Me.FormaPago.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.FormaPago.HeaderText = "Forma Pago"
    Me.FormaPago.Name = "FormaPago"
    Me.FormaPago.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.FormaPago.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
    Me.FormaPago.Width = 130
    '
    'Banco
    '
    Me.Banco.AutoComplete = False
    Me.Banco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Banco.HeaderText = "Banco"
    Me.Banco.MaxDropDownItems = 20
    Me.Banco.Name = "Banco"
    Me.Banco.Width = 130
    '
    'Transferencia
    '
    Me.Transferencia.HeaderText = "Remesas/Transf."
    Me.Transferencia.Name = "Transferencia"
    '
    'Importe
    '
    Me.Importe.HeaderText = "Importe"
    Me.Importe.Name = "Importe"
    '
    'Pagado
    '
    Me.Pagado.HeaderText = "Pagado"
    Me.Pagado.Name = "Pagado"
    Me.Pagado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Pagado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
    '
    'FechaPago
    '
    Me.FechaPago.HeaderText = "Fecha Pago"
    Me.FechaPago.Name = "FechaPago"
    '
    'econ_Cobros
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundImage = My.Resources.Resources.fondopanelH1
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.ClientSize = New System.Drawing.Size(1190, 704)
    Me.Controls.Add(Me.DGridRemesas)
    Me.Controls.Add(Me.Panel1)
    Me.DoubleBuffered = True
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "econ_Cobros"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "econ_Cobros"
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    CType(Me.DGridRemesas, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents BuscarSoloPendientes As System.Windows.Forms.CheckBox
  Friend WithEvents CmdBuscar As System.Windows.Forms.Button
  Friend WithEvents txt_busqueda5 As System.Windows.Forms.TextBox
  Friend WithEvents cbo_busqueda5 As System.Windows.Forms.ComboBox
  Friend WithEvents txt_busqueda4 As System.Windows.Forms.TextBox
  Friend WithEvents cbo_busqueda4 As System.Windows.Forms.ComboBox
  Friend WithEvents txt_busqueda3 As System.Windows.Forms.TextBox
  Friend WithEvents cbo_busqueda3 As System.Windows.Forms.ComboBox
  Friend WithEvents txt_busqueda2 As System.Windows.Forms.TextBox
  Friend WithEvents cbo_busqueda2 As System.Windows.Forms.ComboBox
  Friend WithEvents txt_busqueda1 As System.Windows.Forms.TextBox
  Friend WithEvents cbo_busqueda1 As System.Windows.Forms.ComboBox
  Friend WithEvents txt_busqueda0 As System.Windows.Forms.TextBox
  Friend WithEvents lbl_busquedas0 As System.Windows.Forms.Label
  Friend WithEvents cbo_busqueda0 As System.Windows.Forms.ComboBox
  Friend WithEvents lbl_Resultados As System.Windows.Forms.Label
  Public WithEvents DGridRemesas As System.Windows.Forms.DataGridView
  Friend WithEvents ColegiadoOficial As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Colegiado As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents FormaPago As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents Banco As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents Transferencia As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Pagado As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents FechaPago As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_cuadre_caja
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' The components are released only on an explicit Dispose call, and only if the
            ' container exists.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_cuadre_caja))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.cmdgenerar = New System.Windows.Forms.Button()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.finicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ffin = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtdelegacion = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(28, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 441
        Me.Label2.Text = "ENTIDAD"
        '
        'cmbEmpresa
        '
        Me.cmbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmpresa.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmpresa.FormattingEnabled = True
        Me.cmbEmpresa.Items.AddRange(New Object() {"COAAT", "AGENCIA", "FUNDACIÓN"})
        Me.cmbEmpresa.Location = New System.Drawing.Point(28, 44)
        Me.cmbEmpresa.Name = "cmbEmpresa"
        Me.cmbEmpresa.Size = New System.Drawing.Size(98, 24)
        Me.cmbEmpresa.TabIndex = 440
        Me.cmbEmpresa.TabStop = False
        '
        'cmdgenerar
        '
        Me.cmdgenerar.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdgenerar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdgenerar.FlatAppearance.BorderSize = 0
        Me.cmdgenerar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdgenerar.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdgenerar.ForeColor = System.Drawing.Color.White
        Me.cmdgenerar.Image = CType(resources.GetObject("cmdgenerar.Image"), System.Drawing.Image)
        Me.cmdgenerar.Location = New System.Drawing.Point(341, 25)
        Me.cmdgenerar.Name = "cmdgenerar"
        Me.cmdgenerar.Size = New System.Drawing.Size(98, 98)
        Me.cmdgenerar.TabIndex = 444
        Me.cmdgenerar.Text = "GENERAR"
        Me.cmdgenerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdgenerar.UseVisualStyleBackColor = False
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(124, 207)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 445
        '
        'finicio
        '
        Me.finicio.Location = New System.Drawing.Point(124, 99)
        Me.finicio.Name = "finicio"
        Me.finicio.Size = New System.Drawing.Size(100, 20)
        Me.finicio.TabIndex = 446
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 447
        Me.Label1.Text = "Fecha inicio"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label3.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 17)
        Me.Label3.TabIndex = 449
        Me.Label3.Text = "Fecha fin"
        '
        'ffin
        '
        Me.ffin.Location = New System.Drawing.Point(124, 129)
        Me.ffin.Name = "ffin"
        Me.ffin.Size = New System.Drawing.Size(100, 20)
        Me.ffin.TabIndex = 448
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label4.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(121, 378)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 17)
        Me.Label4.TabIndex = 450
        Me.Label4.Text = "Seleccione rango"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label5.Font = New System.Drawing.Font("Century Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 17)
        Me.Label5.TabIndex = 451
        Me.Label5.Text = "Delegación"
        '
        'txtdelegacion
        '
        Me.txtdelegacion.Location = New System.Drawing.Point(124, 162)
        Me.txtdelegacion.MaxLength = 2
        Me.txtdelegacion.Name = "txtdelegacion"
        Me.txtdelegacion.Size = New System.Drawing.Size(100, 20)
        Me.txtdelegacion.TabIndex = 452
        '
        'econ_cuadre_caja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.syveZo.My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(461, 428)
        Me.Controls.Add(Me.txtdelegacion)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ffin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.finicio)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.cmdgenerar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbEmpresa)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "econ_cuadre_caja"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LISTADO DE CUADRE DE CAJA"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbEmpresa As ComboBox
    Friend WithEvents cmdgenerar As Button
    Friend WithEvents MonthCalendar1 As MonthCalendar
    Friend WithEvents finicio As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ffin As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    ''' <summary>
    ''' The designer limits this box to two typed characters.
    ''' </summary>
    Friend WithEvents txtdelegacion As TextBox

    Private Sub MonthCalendar1_DateChanged(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' Caps the range at 31 days. It is set here, so the cap holds from the first date change
        ' onward.
        MonthCalendar1.MaxSelectionCount = 31

        ' A one-day click gives equal Start and End, so both boxes show the same date; a dragged
        ' range fills them with its first and last days.
        If MonthCalendar1.SelectionRange.Start = MonthCalendar1.SelectionRange.End Then
            ' The Date is turned into text by implicit conversion, in the current culture's short
            ' date form.
            finicio.Text = MonthCalendar1.SelectionStart
            ffin.Text = MonthCalendar1.SelectionRange.End
        Else
            finicio.Text = MonthCalendar1.SelectionStart
            ffin.Text = MonthCalendar1.SelectionRange.End
        End If
    End Sub


    ''' <summary>
    ''' This stays False until the first Activated event and is never reset here, so it holds across
    ''' later activations of the same instance.
    ''' </summary>
    Private valoresIniciales As Boolean = False

    ''' <summary>
    ''' Runs on every activation, not only the first show; only on the first do the entity and both
    ''' dates take these defaults, so later choices are kept.
    ''' </summary>
    Private Sub econ_Contabilidad_Activate(sender As Object, e As EventArgs) Handles MyBase.Activated
        If valoresIniciales Then Return
        valoresIniciales = True
        ' On a DropDownList this text selects the matching item, so it must equal one of the
        ' listed entries.
        cmbEmpresa.Text = "COAAT"
        ' Both boxes take the same value, so the default range is a single day.
        finicio.Text = G_FechaServidor_S
        ffin.Text = G_FechaServidor_S

    End Sub



    Private Sub CmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdgenerar.Click
        ' Only an exactly empty box becomes "0". Spaces are kept as typed.
        If txtdelegacion.Text = "" Then
            txtdelegacion.Text = "0"
        End If

        ' This runs after the default is written, so any read of txtdelegacion during the listing
        ' finds text rather than an empty box.
        imprimirlistado()
    End Sub

End Class

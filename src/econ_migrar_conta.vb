Imports Excel = Microsoft.Office.Interop.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_migrar_conta
    Inherits System.Windows.Forms.Form

    Dim dText As DataGridViewTextBoxEditingControl = Nothing
    Dim myDataSetGENERICOExcel = New DataSet
    Dim myDatasetGENERICO = New DataSet

    ''' <summary>
    ''' Builds every control and wires the grid's columns; the handlers below rely on these
    ''' controls, so InitializeComponent must run before the form is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base form release its own resources even if disposing the
        ' component container throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(econ_migrar_conta))
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.cmdValidarExcel = New System.Windows.Forms.Button()
        Me.txt_Pathexcel = New System.Windows.Forms.TextBox()
        Me.cmdBuscarFichero1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.cuenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.debe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Haber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Concepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nasiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblmensajes = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdValidarExcel
        '
        Me.cmdValidarExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdValidarExcel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdValidarExcel.FlatAppearance.BorderSize = 0
        Me.cmdValidarExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdValidarExcel.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdValidarExcel.ForeColor = System.Drawing.Color.White
        Me.cmdValidarExcel.Location = New System.Drawing.Point(27, 67)
        Me.cmdValidarExcel.Name = "cmdValidarExcel"
        Me.cmdValidarExcel.Size = New System.Drawing.Size(143, 25)
        Me.cmdValidarExcel.TabIndex = 442
        Me.cmdValidarExcel.TabStop = False
        Me.cmdValidarExcel.Text = "Crear Fichero CSV"
        Me.cmdValidarExcel.UseVisualStyleBackColor = False
        '
        'txt_Pathexcel
        '
        Me.txt_Pathexcel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Pathexcel.BackColor = System.Drawing.Color.White
        Me.txt_Pathexcel.Font = New System.Drawing.Font("Century Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pathexcel.Location = New System.Drawing.Point(26, 40)
        Me.txt_Pathexcel.Name = "txt_Pathexcel"
        Me.txt_Pathexcel.Size = New System.Drawing.Size(580, 21)
        Me.txt_Pathexcel.TabIndex = 439
        '
        'cmdBuscarFichero1
        '
        Me.cmdBuscarFichero1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscarFichero1.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarFichero1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.cmdBuscarFichero1.FlatAppearance.BorderSize = 0
        Me.cmdBuscarFichero1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarFichero1.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscarFichero1.ForeColor = System.Drawing.Color.White
        Me.cmdBuscarFichero1.Location = New System.Drawing.Point(612, 40)
        Me.cmdBuscarFichero1.Name = "cmdBuscarFichero1"
        Me.cmdBuscarFichero1.Size = New System.Drawing.Size(29, 21)
        Me.cmdBuscarFichero1.TabIndex = 440
        Me.cmdBuscarFichero1.TabStop = False
        Me.cmdBuscarFichero1.Text = "..."
        Me.cmdBuscarFichero1.UseVisualStyleBackColor = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label24.Location = New System.Drawing.Point(24, 21)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(158, 16)
        Me.Label24.TabIndex = 438
        Me.Label24.Text = "Elegir fichero de diario"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(726, 21)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 98)
        Me.Button3.TabIndex = 444
        Me.Button3.TabStop = False
        Me.Button3.Text = "documentos"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cuenta, Me.fecha, Me.debe, Me.Haber, Me.Concepto, Me.Nasiento})
        Me.DataGridView1.Location = New System.Drawing.Point(26, 136)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(798, 476)
        Me.DataGridView1.TabIndex = 445
        '
        'cuenta
        '
        Me.cuenta.HeaderText = "Cuenta"
        Me.cuenta.Name = "cuenta"
        Me.cuenta.ReadOnly = True
        '
        'fecha
        '
        Me.fecha.HeaderText = "Fecha"
        Me.fecha.Name = "fecha"
        Me.fecha.ReadOnly = True
        '
        'debe
        '
        Me.debe.HeaderText = "Debe"
        Me.debe.Name = "debe"
        Me.debe.ReadOnly = True
        '
        'Haber
        '
        Me.Haber.HeaderText = "Haber"
        Me.Haber.Name = "Haber"
        Me.Haber.ReadOnly = True
        '
        'Concepto
        '
        Me.Concepto.HeaderText = "Concepto"
        Me.Concepto.Name = "Concepto"
        Me.Concepto.ReadOnly = True
        '
        'Nasiento
        '
        Me.Nasiento.HeaderText = "Nº Asiento"
        Me.Nasiento.Name = "Nasiento"
        Me.Nasiento.ReadOnly = True
        '
        'lblmensajes
        '
        Me.lblmensajes.AutoSize = True
        Me.lblmensajes.BackColor = System.Drawing.Color.Transparent
        Me.lblmensajes.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmensajes.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblmensajes.Location = New System.Drawing.Point(24, 103)
        Me.lblmensajes.Name = "lblmensajes"
        Me.lblmensajes.Size = New System.Drawing.Size(0, 16)
        Me.lblmensajes.TabIndex = 446
        '
        'econ_migrar_conta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.syveZo.My.Resources.Resources.fondopanelH1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(849, 696)
        Me.Controls.Add(Me.lblmensajes)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.cmdValidarExcel)
        Me.Controls.Add(Me.txt_Pathexcel)
        Me.Controls.Add(Me.cmdBuscarFichero1)
        Me.Controls.Add(Me.Label24)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "econ_migrar_conta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Migración Contabilidad"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents on these fields is what lets the Handles clauses below attach to the controls'
    ''' events.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdValidarExcel As System.Windows.Forms.Button
    Friend WithEvents txt_Pathexcel As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarFichero1 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cuenta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents debe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Haber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Concepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nasiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblmensajes As System.Windows.Forms.Label

    Private Sub econ_migrar_conta_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        '--------------------------------------
        'BUSQUEDA DE CONCEPTOS GENERICOS 
        '--------------------------------------
        Try
            ' Activated fires each time the form regains focus, so this query runs on every
            ' activation, not only once.
            Dim myCommand = New SqlClient.SqlDataAdapter("Select * from _temp_generica_110", cn)
            ' The table is named TablaTemporal inside the dataset. Fill adds the query's rows to
            ' that table on each run, and it opens and closes cn itself when cn is closed.
            myCommand.Fill(myDatasetGENERICO, "TablaTemporal")
        Catch ex As Exception
            ' A failed query is recorded through AlmacenarERROR instead of being shown, and the
            ' form stays usable.
            AlmacenarERROR("Incidencia-migrar-conta-sica", ex.Message, "econ_migrar_conta_Activate", False)
        End Try

    End Sub

    ''' <summary>
    ''' Choosing a file immediately loads it into the grid, so there is no separate load step.
    ''' </summary>
    Private Sub cmdBuscarFichero1_Click_1(sender As Object, e As EventArgs) Handles cmdBuscarFichero1.Click
        Try
            ' Stays hidden until CargarExcel reads a file all the way through; a cancelled dialog
            ' leaves it hidden.
            cmdValidarExcel.Visible = False
            '-----------------------
            OpenFileDialog1.DefaultExt = "*.xls"
            ' Only the .xls extension is offered in the dialog, so .xlsx files are not listed.
            OpenFileDialog1.Filter = "Excel | *.xls"
            '-------------------
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                ' Cancelling leaves the previous path text and grid rows as they were.
                Exit Sub
            Else
                txt_Pathexcel.Text = OpenFileDialog1.FileName
                ' The path shown in the text box is the one loaded, and CargarExcel reports its
                ' own errors in a message box.
                CargarExcel(DataGridView1, txt_Pathexcel.Text)
            End If
        Catch ex As Exception

        End Try

    End Sub
    '----------------------------------------
    'CARGO HOJA DE EXCEL
    '----------------------------------------
    Sub CargarExcel(gDespacho As DataGridView, vLibro As String)
        Dim oExcel As Excel.Application
        Dim oBooks As Excel.Workbook
        Dim oSheet As Excel.Worksheet
        Dim ruta As String
        Dim vNombre As String
        '----------------------------------
        Dim vcelda As Integer
        Dim letracelda As String
        '-----------------------------------------------
        Dim cuenta As Object
        Dim valor01 As Object
        Dim Concepto As Object
        Dim fechaPago As Object
        Dim debe As Object
        Dim valorHaber As Object

        ' The wait cursor is reset on both the success path and the error path.
        Cursor = Cursors.WaitCursor
        ' Cleared first so that loading a second file does not add to the rows of the previous
        ' one.
        gDespacho.Rows.Clear()
        Try
            lblmensajes.Text = ""
            vNombre = ""
            '-----------------------------------------------
            'CARGAMOS EXCEL
            '-----------------------------------------------
            ruta = vLibro
            ' This starts a separate Excel instance through COM interop. Both exit paths below
            ' close the workbook and quit that instance.
            oExcel = New Excel.Application
            oBooks = oExcel.Workbooks.Open(ruta)

            Dim j = 1
            ' Only the first worksheet is used: j reaches 2 on the first pass, so the loop exits
            ' right after taking that sheet.
            For Each hoja As Excel.Worksheet In oBooks.Worksheets
                vNombre = hoja.Name
                ' The sheet is fetched again by its name from the workbook's Sheets collection,
                ' and that object is the one read in the loop.
                oSheet = oBooks.Sheets(vNombre)
                j = j + 1

                'Recorremos la matriz
                If j > 1 Then
                    Exit For
                End If
            Next
            '-------------------
            vcelda = 2
            ' Row 1 is treated as a header. Reading starts at row 2 and stops at the first row
            ' whose column A is empty.
            letracelda = "A" & vcelda
            '------------------
            While oSheet.Range(letracelda).Value <> vbEmpty
                '----------
                letracelda = "A" & vcelda
                ' Each cell value arrives as an Object, so numbers and dates keep the type Excel
                ' gives them until the grid formats them.
                cuenta = oSheet.Range(letracelda).Value
                '----------
                letracelda = "B" & vcelda
                fechaPago = oSheet.Range(letracelda).Value
                '-----------
                letracelda = "C" & vcelda
                Concepto = oSheet.Range(letracelda).Value
                ' Semicolons in the description become hyphens, for example "alta;baja" becomes
                ' "alta-baja", before it is shortened.
                Concepto = Replace(Concepto, ";", "-")
                ' Keeps at most the first 25 characters of the description; shorter text is
                ' unchanged.
                Concepto = Mid(Concepto, 1, 25)
                '--------------
                letracelda = "D" & vcelda
                debe = oSheet.Range(letracelda).Value
                '--------------
                letracelda = "E" & vcelda
                valorHaber = oSheet.Range(letracelda).Value
                '---------------
                letracelda = "F" & vcelda
                ' Column F of the sheet fills the last grid column, headed Nº Asiento.
                valor01 = oSheet.Range(letracelda).Value
                '-----------------------------------------------------

                vcelda = vcelda + 1
                ' Values follow the grid's column order, not the sheet's, so the description from
                ' column C lands in the fifth column, after debit (D) and credit (E).
                gDespacho.Rows.Add(cuenta, fechaPago, debe, valorHaber, Concepto, valor01)
                ' The address is moved to the next row's column A before the loop condition checks
                ' it again.
                letracelda = "A" & vcelda
            End While
            '---------------------------------
            Cursor = Cursors.Default
            ' vcelda ends one past the last data row, so subtracting 2 gives the line count. For
            ' example, data in rows 2 to 11 leaves vcelda at 12 and reports 10 lines.
            MsgBox("Se van a extraer " & vcelda - 2 & " líneas. " & "Pulse crear CSV para generar fichero de traspaso a contaplus.")
            ' The button is shown and enabled only once every row has been read, so it cannot be
            ' used on a half-loaded grid.
            cmdValidarExcel.Visible = True
            cmdValidarExcel.Enabled = True
            '-----------------------
            oBooks.Close()
            ' Quit ends the Excel instance started above once the workbook is closed.
            oExcel.Quit()
        Catch ex As Exception
            Cursor = Cursors.Default
            ' Close(False) discards any changes to the workbook. The Nothing checks cover a
            ' failure before Excel or the workbook was created.
            If oBooks IsNot Nothing Then oBooks.Close(False)
            If oExcel IsNot Nothing Then oExcel.Quit()
            ' The button was already hidden when the file was chosen, so after an error it stays
            ' hidden and disabled.
            cmdValidarExcel.Enabled = False
            ' Every exception is reported as a wrong file structure, including a failure to open
            ' the file, with the library's own message added.
            MsgBox("El fichero de excel a exportar no tiene la estructura correcta. " & ex.Message.ToString, vbExclamation)
        End Try

    End Sub

    ''' <summary>
    ''' The button starts hidden, so it can only appear after a file has loaded completely.
    ''' </summary>
    Private Sub econ_migrar_conta_Load(sender As Object, e As EventArgs) Handles Me.Load
        cmdValidarExcel.Visible = False
    End Sub

End Class

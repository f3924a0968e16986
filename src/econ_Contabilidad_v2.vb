' Declares the controls and working state of a Windows Forms window: combo boxes, text boxes,
' buttons, labels, a check box, two panels, a save-file dialog and a menu strip. Every control
' field is WithEvents, so event handlers can attach to these fields with Handles clauses. Dispose
' releases the components container before the base form does its own cleanup. The constructor
' runs InitializeComponent. Private fields hold values shared by the form's methods, such as a
' counter, a template and an exercise number.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only on explicit disposal (disposing True) and only if it
            ' was created; during finalization it is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEjercicio As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cboLineaFacturacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdDiario As System.Windows.Forms.Button
    Friend WithEvents cmdSubcuentasColegiados As System.Windows.Forms.Button
    Friend WithEvents txt_PathContabilidad As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarFichero1 As System.Windows.Forms.Button
    Friend WithEvents cmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txt_PathSubcuentas As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarFichero2 As System.Windows.Forms.Button
    Friend WithEvents lblMensajes As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents lblMensajesDiario As System.Windows.Forms.Label
    Friend WithEvents cmd_apertura As System.Windows.Forms.Button
    Friend WithEvents lblapertura As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MigraciónSICAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ffin As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents finicio As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkpendientes As System.Windows.Forms.CheckBox
    Friend WithEvents lblpendientes As System.Windows.Forms.Label
    Friend WithEvents lbldelegacion As System.Windows.Forms.Label
    Friend WithEvents txtdelegacion As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Without an As clause this field is typed Object, so DataSet members on it are reached
    ''' through late binding.
    ''' </summary>
    Private myDatasetGENERICO = New DataSet

    Private nasiento As Integer = 0

    ''' <summary>
    ''' Public and starts as an empty string rather than Nothing, so other code can set it and
    ''' string comparisons never see Nothing at first.
    ''' </summary>
    Public priv_Empresa As String = ""

    Private priv_TablaFacturasReal As String = ""
    Private priv_Abono As Boolean = False

    ''' <summary>
    ''' No initializer, so this stays Nothing until assigned; priv_Ejercicio below defaults to 0.
    ''' </summary>
    Private priv_Plantilla As String
    Private priv_Ejercicio As Int32

    ''' <summary>
    ''' InitializeComponent runs first so the WithEvents control fields are set before any other
    ''' code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class

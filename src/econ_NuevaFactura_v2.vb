' Declares a Windows Forms form's grid columns, tab page, panel, labels, buttons and text boxes,
' plus private state fields with starting values. Dispose frees the designer's component container
' and then the base form.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML.Excel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_NuevaFactura_v2
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' Components are freed only on an explicit Dispose call, not during finalization, and
            ' only when a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles attach to these columns and controls.
    ''' </summary>
    Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Formapago As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Bancos As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents pagado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Clausula As System.Windows.Forms.TabPage
    Friend WithEvents panelElmevio As System.Windows.Forms.Panel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtClausulaElmevio As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents objbrarovan3 As System.Windows.Forms.Button
    Friend WithEvents objbrarovan2 As System.Windows.Forms.Button
    Friend WithEvents objbrarovan1 As System.Windows.Forms.Label
    Friend WithEvents tncontrato As System.Windows.Forms.TextBox

    Dim dText As DataGridViewTextBoxEditingControl = Nothing
    ''' <summary>
    ''' Typed As Object although a DataSet is created, so member calls on it are late-bound.
    ''' </summary>
    Public myDatasetGENERICO As Object = New DataSet
    Private myDataSetGENERICOExcel As Object = New DataSet

    Public priv_Empresa As String = ""
    Private priv_NumFactura As Long = 0
    Private priv_codCliente As Long = 0
    Private priv_codColegiado As Long = 0
    Private priv_codContrato As Long = 0
    Private priv_Norma As String = ""
    Private priv_TablaFacturasReal As String = ""
    Private priv_Abono As Boolean = False
    ''' <summary>
    ''' No initializer here, so this starts as Nothing rather than an empty string.
    ''' </summary>
    Private priv_Plantilla As String
    Private priv_PosNeg As Integer = 1
    ''' <summary>
    ''' With no initializer, this Integer starts at zero.
    ''' </summary>
    Private priv_Ejercicio As Integer
    Private F_TablaFacturas As String
    Dim TipoObra As String = ""

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so the defaults above already hold when
    ''' the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class

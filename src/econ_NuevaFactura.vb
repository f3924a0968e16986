' Declares the controls and fields of a Windows Forms form: buttons, labels, text boxes, combo
' boxes, radio buttons, a check box, a panel and a file dialog, plus private state such as two
' DataSets, string fields, numeric codes and a sign value. The constructor builds the form through
' InitializeComponent. Dispose releases the component container and then the base form.
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports System.Web
Imports Newtonsoft.Json


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_NuevaFactura
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to these controls' events.
    ''' </summary>
    Friend WithEvents cmdQuitarColegiado As System.Windows.Forms.Button
    Friend WithEvents chkPagado As System.Windows.Forms.CheckBox
    Friend WithEvents lblMensajes As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbEjercicio As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents lblFactRectificada As System.Windows.Forms.Label
    Friend WithEvents txtFactRectificada As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents pnlAbono As System.Windows.Forms.Panel
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblcodconcepto As System.Windows.Forms.Label
    Friend WithEvents cmdImportarExcel As System.Windows.Forms.Button
    Friend WithEvents cmdValidarExcel As System.Windows.Forms.Button
    Friend WithEvents TXTMENSAJES As System.Windows.Forms.TextBox
    Friend WithEvents txt_Pathexcel As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarFichero1 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents txtConceptoGeneral As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label

    ''' <summary>
    ''' These two fields have no As clause, so their static type is Object and member calls on them
    ''' are late-bound. The DataSets are created when the form is constructed.
    ''' </summary>
    Public myDatasetGENERICO = New DataSet
    Private myDataSetGENERICOExcel = New DataSet
    Public priv_Empresa As String = ""
    Private priv_NumFactura As Long = 0
    Private priv_codCliente As Long = 0
    Private priv_codColegiado As Long = 0
    Private priv_codContrato As Long = 0

    Private priv_Norma As String = ""
    Private priv_TablaFacturasReal As String = ""
    Private priv_Abono As Boolean = False

    Private priv_Plantilla As String
    Private priv_PosNeg As Integer = 1

    ''' <summary>
    ''' With no initializer this Integer starts at 0.
    ''' </summary>
    Private priv_Ejercicio As Integer

    ''' <summary>
    ''' Dim at class level makes a Private field. Unlike the priv_ strings, which start as "", this
    ''' one starts as Nothing.
    ''' </summary>
    Dim F_TablaFacturas As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Only on the disposing path are managed components released. The Nothing check covers
            ' a form with no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

' Holds the state of a contract window. The control fields are declared WithEvents so their events
' can be bound with Handles clauses. Public fields (contract number, file code, desktop and cloud
' paths, intervention and work type, tariffs) can be read or set by other code. Private fields
' keep the combo selections and duplicate-contract data. The constructor builds the controls, and
' Dispose releases the component container before the base form cleans up.
Imports ClosedXML.Excel
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Imports System.Object

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fCONTRATOSInterno
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FechaAnulado As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents ccodigoCSV As System.Windows.Forms.Label
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents CGMUSAAT As System.Windows.Forms.CheckBox
    Friend WithEvents AyudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbAyuntamiento As System.Windows.Forms.ComboBox
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents DemoPANELDEMUSAATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DemoNuevaRenunciaDeContratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblObraAnterior As System.Windows.Forms.Label
    Friend WithEvents txtObraAnterior As System.Windows.Forms.TextBox
    Friend WithEvents PanelObraAnterior As System.Windows.Forms.Panel
    Friend WithEvents btnObraAnteriorAbrir As System.Windows.Forms.Button
    Friend WithEvents PEMseguridad As System.Windows.Forms.Label
    Friend WithEvents CVCTP As System.Windows.Forms.CheckBox
    Friend WithEvents CIT As System.Windows.Forms.CheckBox
    Friend WithEvents txtTexto1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFecha1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button

    Dim L_PintarFormulario As Boolean = True

    Public L_ncontrato As Long = 0
    Public L_codExpediente As String = ""
    Private l_ContratoAnteriorPrograma As String = ""
    Public EsDigital As Boolean = False
    Public L_RutaExpediente_Desktop As String = ""
    Public L_RutaExpediente_Desktop_Base As String = ""
    Public L_RutaExpediente_Cloud As String = ""
    Public L_RutaExpediente_Cloud_Base As String = ""
    Public L_Modificacion As Boolean = False
    Public L_ContratoDigitalSica As Boolean = False
    Public L_Delegacion As String
    Private L_ccodigoCEV As String

    Private ProvinciaenCombo As String

    Private MunicipioenCombo As String

    Private CPenCombo As String

    ' Para gestionar el contrato duplicado
    Dim L_Duplicado As String = ""
    ''' <summary>
    ''' Starts at zero alongside the empty L_Duplicado string, so neither holds duplicate data until
    ''' it is set.
    ''' </summary>
    Dim L_Duplicado_nContratoOriginal As Long = 0

    Dim L_cncontratoexportacion As Long = 0

    Dim L_ContratoVisado As Boolean = False

    Public L_CambioEstado As String = ""

    Public L_TipoIntervencion As String = ""

    Public L_TipoOBRA As String = ""
    ''' <summary>
    ''' Both tariffs are Double, so fractional amounts are kept; each starts at zero.
    ''' </summary>
    Public L_TARIFA1 As Double = 0
    Public L_TARIFA2 As Double = 0

    ''' <summary>
    ''' InitializeComponent runs first so the WithEvents control fields hold their controls before
    ''' any other code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only the explicit dispose path (disposing True) releases the container, so managed
            ' components are not touched during finalization; the Nothing check covers a form that
            ' never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents incluir347 As System.Windows.Forms.Label
    Friend WithEvents lbldepartamento As System.Windows.Forms.Label
    Friend WithEvents departamento As System.Windows.Forms.Label
    Friend WithEvents lblproyecto As System.Windows.Forms.Label
    Friend WithEvents proyecto As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button

    Public FormContrato As fCONTRATOS
    ''' <summary>
    ''' Without an As clause this is an Object. It stays 0 (no contract) when the window is opened
    ''' from Listados > Avisos de Gastos, which no contract assigns.
    ''' </summary>
    Public L_ncontrato = 0

    Public L_RutaCarpeta As String

    ''' <summary>
    ''' Starts as True, so any check on this flag sees a fill in progress until code clears it.
    ''' </summary>
    Dim L_llenandoGrid_Avisos As Boolean = True

    Dim L_TablaMinutas As String = "AVISOS2015"

    Dim L_NumAvisoFactura As Long = 0
    Dim L_ncliente As Long = 0

    ''' <summary>
    ''' Declared without an As clause, so at class level this field is typed Object even under
    ''' Option Infer, and every member call on it is late-bound.
    ''' </summary>
    Dim myDatasetGENERICO = New DataSet
    Dim myDataSetGENERICOExcel = New DataSet


    Dim LineaF As String

    'VALORES FIJOS PREDETERMINADOS CON EL IVA INCLUIDO
    Dim vTarifa As Double = 0
    ''' <summary>
    ''' Each of these stays 0 until it is loaded, so any total computed before that leaves the
    ''' concept out.
    ''' </summary>
    Dim vRedap As Double = 0
    Dim vSuplementoGestionCobro As Double = 0
    Dim vSuplementoDigital As Double = 0
    Dim vSuplementoUrgente As Double = 0
    Dim vSuplementoCIT As Double = 0
    Dim vSuplementoVV As Double = 0
    Dim vSuplementoVO As Double = 0
    Dim vSuplementoBonificacionDigital_CR As Double = 0

    Dim vRioja_TarifaEspecial As Double = 0
    Dim CuentaContableEspecial As String = ""
    Dim vSuplementoREDOC As Double = 0

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because every one of them is
    ''' Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form invalida a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose; the finalizer path
            ' passes False and must not touch other managed objects.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base Form still releases its handle even when disposing the
            ' component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

' Holds the Windows Forms form class C_LIQUIDACIONES, with its control fields, its state fields
' and how it is built and torn down. The constructor calls InitializeComponent, which must run
' before any handler or caller uses the WithEvents control fields. Public fields such as
' FormContrato, L_ncontrato, L_RutaCarpeta and L_Honorarios can be written by other code. Private
' fields keep running values such as tariffs, supplements and flags for the form's own methods.
' Dispose frees the designer's component container first and then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if components.Dispose throws, so the
        ' form's window handle and child controls are still released.
        Try
            ' Components are freed only on an explicit Dispose call, where disposing is True. They
            ' are not freed when called from finalization, and components stays Nothing if the
            ' designer added no components.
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
    ''' Each WithEvents field is Nothing until InitializeComponent assigns it, and reassigning one
    ''' moves its Handles-bound event handlers to the new control.
    ''' </summary>
    Friend WithEvents PanelFactVisadosPropietarios As System.Windows.Forms.Panel
    Friend WithEvents CrearFacturasPropiedad2 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents NFpro_Colegiado As System.Windows.Forms.Label
    Friend WithEvents NFpro_honorarios As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents NFpro_fecha As System.Windows.Forms.TextBox
    Friend WithEvents NFpro_cmbirpf As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdCrearFacturasPropiedad As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents NFpro_Concepto As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents NFpro_ccolegiado As System.Windows.Forms.Label
    Friend WithEvents lblmensajes2 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdEliminarCliente As System.Windows.Forms.Button
    Friend WithEvents cmdAgregarCliente As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents cmdNuevaFacturaGastos As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtConceptoHonorarios As System.Windows.Forms.TextBox
    Friend WithEvents lblPropiedadNombre As System.Windows.Forms.Label
    Friend WithEvents codPropiedad As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Concepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtPorcentajePropiedad As System.Windows.Forms.Label
    Friend WithEvents lblTotalPropiedad As System.Windows.Forms.Label
    Friend WithEvents cmdReclamaciones As System.Windows.Forms.Button
    Friend WithEvents Borrar As System.Windows.Forms.Button
    Friend WithEvents cmdCrearProformaPropietarios As System.Windows.Forms.Button
    Friend WithEvents lblTablaLiquidacion As System.Windows.Forms.Label
    Friend WithEvents lblNumFactLiquidacion As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FacturasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerMinutasCSDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AyudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents codPropietarioTEMP As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblPromotor As System.Windows.Forms.Label
    Friend WithEvents txtPorcentajePro As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents cmdImprimirAviso As Button
    Friend WithEvents cmbivapropietarios As ComboBox
    Friend WithEvents Label6 As Label

    Public FormContrato As fCONTRATOS
    ''' <summary>
    ''' Declared without a type, so under Visual Basic rules this field is Object and can hold any
    ''' value the caller assigns.
    ''' </summary>
    Public L_ncontrato
    Public L_RutaCarpeta As String
    ''' <summary>
    ''' Starts at zero, so code reading it before a caller sets it sees no fees.
    ''' </summary>
    Public L_Honorarios As Double = 0
    Public l_ContratoAnteriorPrograma As String
    ''' <summary>
    ''' The text starts as AVISOS2015 and can be changed at run time.
    ''' </summary>
    Dim L_TablaMinutas As String = "AVISOS2015"
    Dim L_NumAvisoFactura As Long = 0
    ''' <summary>
    ''' A flag that starts as False, so code that checks it treats the grid as not being filled
    ''' until something sets it to True.
    ''' </summary>
    Dim L_llenandoGrid_Liquidacion As Boolean = False
    ''' <summary>
    ''' A class-level field without As is typed Object even when a DataSet is assigned, so calls
    ''' made through it are late-bound. The same holds for the Excel dataset on the next line.
    ''' </summary>
    Dim myDatasetGENERICO = New DataSet
    Dim myDataSetGENERICOExcel = New DataSet
    Dim LineaF As String
    ''' <summary>
    ''' The tariff and every supplement value below start at zero, so any sum over them is zero
    ''' until they are filled in.
    ''' </summary>
    Dim vTarifa As Double = 0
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
    ''' InitializeComponent must come first, because it creates and wires the controls that every
    ''' other member reads.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class

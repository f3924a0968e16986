' Declares the designer-side half of a Windows Forms window. It holds the window's check boxes,
' text boxes, combo boxes, labels and a button as WithEvents fields, along with a few state fields
' and disposal of designer components. Controls stay Nothing until the constructor runs
' InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Colg_VentanillaUnica
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to whichever control InitializeComponent assigns
    ''' here.
    ''' </summary>
    Friend WithEvents vufechaTitulacion8 As System.Windows.Forms.TextBox
    Friend WithEvents vuTitulacion8 As System.Windows.Forms.CheckBox
    Friend WithEvents vuTitulacion5 As System.Windows.Forms.CheckBox
    Friend WithEvents vufechaTitulacion1 As System.Windows.Forms.TextBox
    Friend WithEvents vufechaTitulacion2 As System.Windows.Forms.TextBox
    Friend WithEvents vuTitulacion4 As System.Windows.Forms.CheckBox
    Friend WithEvents vuTitulacion7 As System.Windows.Forms.CheckBox
    Friend WithEvents vuTitulacion6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbEscuela01 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEscuela04 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmbEscuela07 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEscuela06 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEscuela05 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEscuela03 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEscuela02 As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cmdRegistroTitulo As System.Windows.Forms.Button
    Friend WithEvents cmbEscuela08 As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents wsactualizar As System.Windows.Forms.ComboBox
    Friend WithEvents Fecha_Alta_Activatie As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label

    Public Sub_ProvinciaenCombo As String
    Public Sub_MunicipioenCombo As String
    ''' <summary>
    ''' Dim at class level makes these private; the flag starts False.
    ''' </summary>
    Dim Sub_Modificacion As Boolean = False
    ''' <summary>
    ''' Holds zero until some code assigns it.
    ''' </summary>
    Dim Sub_ccolegiado As Int64
    ''' <summary>
    ''' Field initialisers run before the constructor body, so this is already True when
    ''' InitializeComponent executes.
    ''' </summary>
    Dim Cargando As Boolean = True

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose, not from the finalizer
            ' path, and only if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form is still disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class

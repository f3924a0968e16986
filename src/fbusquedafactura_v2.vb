' Windows Forms designer form whose fields hold a set of search controls, company and fiscal-year
' pickers, and PDF, collections and exit buttons. A class-level dataset and a fixed query over the
' _temp_Generica table are kept for loading result rows. Public fields vtabla and vtotal let other
' code exchange a table name and a running total with the form. The constructor builds the
' controls, and Dispose releases the designer container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fbusquedafactura_v2
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_busquedas2 As System.Windows.Forms.Label
    Friend WithEvents txt_busqueda1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_busquedas1 As System.Windows.Forms.Label
    Friend WithEvents txt_busqueda3 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_busquedas0 As System.Windows.Forms.Label
    Friend WithEvents cmd_buscar As System.Windows.Forms.Label
    Friend WithEvents cbo_busqueda2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_busqueda1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_busqueda3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_busqueda0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
    Friend WithEvents chkAgregar As System.Windows.Forms.CheckBox
    Friend WithEvents cmdImprimirPDF As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEjercicio As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdCobros As System.Windows.Forms.Button
    Friend WithEvents lblsumaimporte As System.Windows.Forms.Label
    Friend WithEvents txtpagada As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Declared without an As clause, so the field is typed Object and calls made through it are
    ''' late-bound.
    ''' </summary>
    Dim myDatasetGENERICO = New System.Data.DataSet
    ''' <summary>
    ''' Returns fifteen columns sorted by NumIntger1 descending, so rows with the largest value come
    ''' first.
    ''' </summary>
    Dim myDatasetGENERICO_SQL As String = "Select NumIntger1, Fecha1, Texto1, Texto2, Texto3, Texto4, Numerico1, Booleano2, Booleano1, Texto8, Texto5, Texto6, Texto7, numerico2,numerico3 from _temp_Generica ORDER BY NumIntGer1 DESC"
    Private F_Empresa As String = ""
    ''' <summary>
    ''' Starts at 0 until code assigns it.
    ''' </summary>
    Private F_Ejercicio As Integer

    Public vtabla As String = ""

    Public vtotal As Double = 0

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs if releasing the components
        ' throws.
        Try
            ' components is Nothing when the designer created no container, and it is released
            ' only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

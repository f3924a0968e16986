' Declares part of a Windows Forms form class. It disposes the designer's component container
' together with the form, and declares grid column fields and a tooltip as WithEvents. It also
' holds variables about an invoice and its payer. The constructor builds the controls through
' InitializeComponent.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridViewAutoSizeMode
Imports clases

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_Cobros_v2
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' Components are released only on explicit disposal (disposing True), and the Nothing
            ' check covers a form whose designer created no container.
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
    ''' WithEvents lets methods with Handles clauses receive these columns' events.
    ''' </summary>
    Friend WithEvents rclavefactura As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents formapago As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents banco As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fvenc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pagado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents fcobro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cont As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents fcont As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents devuelto As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents fdevol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nrem As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents anulado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents rpendiente As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

   'Variables con información de la factura
   Dim F_Cliente_Nombre As String
   Dim F_Cliente_Codigo As String
   Dim F_Factura_Numero As String
   Dim F_Tabla_Factura As String
	Dim F_Factura_numfactcompleto As String
	Dim F_Factura_FormaPago As String
   Dim F_Factura_Contabilizado As Boolean
   Dim F_Factura_Pendiente_Remesar As Boolean
	Dim F_RECEPTOR_Colegiado As Long
	Dim F_RECEPTOR_Cliente As Long
   Dim F_RECEPTOR_CCC As String
	Dim F_Modificado_FormaPago As String = ""
	''' <summary>
	''' Both save flags start as True.
	''' </summary>
	Dim F_Guardar_FormaPago As Boolean = True
	Dim F_Guardar_Importe As Boolean = True


	Private f_abono As Boolean

	''' <summary>
	''' Starts as Nothing, so any code that uses it must check for Nothing first.
	''' </summary>
	Private dText As DataGridViewTextBoxEditingControl = Nothing

	''' <summary>
	''' InitializeComponent must run before any other initialization, so the controls and column
	''' fields exist when later code touches them.
	''' </summary>
	Public Sub New()

		' Llamada necesaria para el diseñador.
		InitializeComponent()

		' Agregue cualquier inicialización después de la llamada a InitializeComponent().

	End Sub

End Class

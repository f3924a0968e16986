' Declares a Windows Forms dialog: its labels, text boxes, check box and six numbered pairs of
' text boxes and buttons, plus private fields holding invoice, client, payment-method and receiver
' state. The constructor runs InitializeComponent before any of these are used, and Dispose
' releases the component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_ModificarFactura
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose, when disposing is True, and
            ' only if a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label16 As Label
    Friend WithEvents TB_NContrato1 As TextBox
    Friend WithEvents chknocontabilizar As CheckBox
    Friend WithEvents lblnumfactrectificada As Label
    Friend WithEvents labelDelgacion As Label
    Friend WithEvents txtDelegacion As TextBox
    Friend WithEvents LabelProy As Label
    Friend WithEvents txtProy_1 As TextBox
    Friend WithEvents txtProy_2 As TextBox
    Friend WithEvents txtProy_3 As TextBox
    Friend WithEvents txtProy_4 As TextBox
    Friend WithEvents txtProy_5 As TextBox
    Friend WithEvents txtProy_6 As TextBox
    Friend WithEvents btnEliminar_1 As Button
    Friend WithEvents btnEliminar_2 As Button
    Friend WithEvents btnEliminar_3 As Button
    Friend WithEvents btnEliminar_4 As Button
    Friend WithEvents btnEliminar_5 As Button
    Friend WithEvents btnEliminar_6 As Button
    Friend WithEvents Label17 As Label
    Friend WithEvents txtDel_6 As TextBox
    Friend WithEvents txtDel_5 As TextBox
    Friend WithEvents txtDel_4 As TextBox
    Friend WithEvents txtDel_3 As TextBox
    Friend WithEvents txtDel_2 As TextBox
    Friend WithEvents txtDel_1 As TextBox

    ''' <summary>
    ''' Dim at class level makes these fields Private, and they are shared by the form's methods.
    ''' </summary>
    Dim F_Cliente_Nombre As String
    Dim F_Cliente_Codigo As String
    Dim F_Factura_Numero As String
    Dim F_Tabla_Factura As String
    Dim F_Factura_FormaPago As String
    Dim F_Factura_Contabilizado As Boolean
    Dim F_Factura_Pendiente_Remesar As Boolean
    Dim F_RECEPTOR_Colegiado As Long
    Dim F_RECEPTOR_Cliente As Long
    Dim F_RECEPTOR_CCC As String
    ''' <summary>
    ''' This starts as an empty string, while the other string fields start as Nothing.
    ''' </summary>
    Dim F_Modificado_FormaPago As String = ""

    ''' <summary>
    ''' Both flags start as True.
    ''' </summary>
    Dim F_Guardar_FormaPago As Boolean = True
    Dim F_Guardar_Importe As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub
End Class

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Public EsNUEVO As Boolean = False
    Public Modificacion As Boolean = False
    Public importXml As Boolean = False
    Public vWsActualizar As Integer = 2
    Private galvaTor_usuario As String = ""
    Private galvaTor_password As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose, never from the
            ' finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is always released, even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

' Part of a designer-built Windows form that declares four grid text columns, string fields for
' SQL text, a public reference to a fCONTRATOS form and a public Boolean flag that starts True,
' along with the form's constructor and disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Emplazamiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Usuario As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim SQLTablas As String
    Dim SQLWhere As String
    Dim SQLWhere2 As String

    Public fcontratoOrigen As fCONTRATOS
    Dim numPropietarios As Long = 1

    Public EjecutarEvento_comboEstado_SelectedIndexChanged As Boolean = True

    ''' <summary>
    ''' InitializeComponent has to run before any control field is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally, so the base form is still disposed even if disposing the
            ' component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

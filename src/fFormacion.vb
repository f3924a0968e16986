' Designer part of a Windows Forms window that exposes public state fields, each with a default on
' every new instance, and releases its component container when the form is disposed.
Imports Newtonsoft.Json
Imports ClosedXML.Excel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fFormacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so code outside this class can set these fields.
    ''' </summary>
    Public L_ncurso As Long = 0
    Public L_codCSV As String
    Public L_Modificacion As Boolean = False
    Public L_CambioEstado As String = ""
    Public Guardar As Boolean = True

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
            ' Inside Finally so the base form still disposes if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class

' Windows Forms form part that frees its component container on dispose and declares a modify
' button, SQL text fields, a data reader and new-record state.
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports System.Deployment.Application
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_registros_generales
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal sits in Finally so the form is still released even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents B_Modificar As System.Windows.Forms.Button

    ''' <summary>
    ''' Dim at class level makes these fields private to the form.
    ''' </summary>
    Dim tipo_operacion, sql, sql2 As String
    Dim reader As SqlDataReader
    Dim Nuevo As Boolean
    Private Ultimo_Registro As String
End Class

' Designer-generated half of a partial Windows Forms class that holds the grid column fields,
' three private SQL text fields, a link back to an fCONTRATOSInterno form and an owner counter.
' The constructor and the Dispose override handle the form's lifetime, and the other partial
' halves of the class share these fields.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fbusquedaconInterno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent is the constructor's only step, so any added setup belongs after that
    ''' call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its resources even if disposing the
        ' component container throws.
        Try
            ' Owned components are disposed only on an explicit Dispose call, and this is skipped
            ' when no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of the class attach handlers to these columns with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents FechaFO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Urgente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Estado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaAnexo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Norma As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Presupuesto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Colegiados As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Propietarios As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IntervencionProfesional As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoIntervencion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoObra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Municipio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ayuntamiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Emplazamiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Usuario As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These string fields start as Nothing until other code assigns them.
    ''' </summary>
    Private SQLTablas As String
    Private SQLWhere As String
    Private SQLWhere2 As String
    ''' <summary>
    '''  Variable con el nombre del formulario origen
    ''' </summary>
    ''' <remarks></remarks>
    Public fcontratoOrigen As fCONTRATOSInterno
    ''' <summary>
    ''' This counter starts at 1, not 0.
    ''' </summary>
    Private numPropietarios As Long = 1

End Class

' Declares the designer half of a Windows Forms form built around a receipt grid, with menu
' entries for returned receipts, remittance disks, SEPA XML returns, listings and an Excel dump,
' plus a label for a summed amount. Every control is held in a WithEvents field, so methods can
' bind to its events through Handles clauses. The constructor builds the controls, and the Dispose
' override releases the component container before the base form tears down.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These menu items are WithEvents, so a Handles clause only fires once the field holds a
    ''' control instance.
    ''' </summary>
    Friend WithEvents CargarRecibosDevueltosMARCADOSDeFUNDACIÓNSerieDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeTODASLASLÍNEASToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecibosFUNDACIÓNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblsumaimporte As System.Windows.Forms.Label
    Friend WithEvents RemesasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerarDiscoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Grid columns in declaration order; FormaPago and Banco are combo-box columns, while Pagado,
    ''' Cont, devuelto, anulado and rpendiente are checkbox columns.
    ''' </summary>
    Friend WithEvents rclave As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColegiadoOficial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Colegiado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents numfact As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FormaPago As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Banco As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fvenc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pagado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FechaPago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cont As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents fcont As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Transferencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents devuelto As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents fdevol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rnumremesadevolucion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Entidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents anulado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents rpendiente As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents motivodev As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VolcarBúsquedaActualAExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Public and writable, it holds "Nadie" until something assigns a caller name.
    ''' </summary>
    Public QuienMeLlamo As String = "Nadie"
    ''' <summary>
    ''' One As clause types all three names as String; each starts as Nothing until assigned.
    ''' </summary>
    Dim SQLTablas, SQLWhere, SQLWhere2 As String

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents fields hold controls before any handler
    ''' or caller touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if releasing the component container
        ' throws.
        Try
            ' AndAlso short-circuits, so the container is left alone when disposing is False or
            ' when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class

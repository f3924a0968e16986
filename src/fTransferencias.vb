' Holds the form's designer-managed members: the control fields, a SQL data adapter with a
' dataset, a constructor that builds the controls, and a Dispose override that releases the
' component container before the base form.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fTransferencias
    Inherits System.Windows.Forms.Form

    'Descartar il override del form per pulire la lista dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True), not
            ' from finalization, and only if it was ever created; when it is Nothing, this step is
            ' skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This lets the base Form release its own resources once the container has been
            ' handled.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events, and Friend
    ''' makes the controls reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmd_buscar As System.Windows.Forms.Label
    Friend WithEvents lbl_busquedas0 As System.Windows.Forms.Label
    Friend WithEvents txt_busqueda4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_busqueda0 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbfiniBusqueda As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraspasosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeLiquidacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevoTraspasoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrearDiscoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbl_Resultados As System.Windows.Forms.Label
    Friend WithEvents Musaat As System.Windows.Forms.Button
    Friend WithEvents CmdExcel As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents lbffinBusqueda As System.Windows.Forms.Label
    Friend WithEvents GenerarExcelTransferenciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The adapter has no instance here, so it stays Nothing until some code assigns one.
    ''' </summary>
    Dim DA_Generica As SqlDataAdapter
    ''' <summary>
    ''' The dataset is created as the form instance is constructed, before the constructor body
    ''' runs, so it already exists once New finishes.
    ''' </summary>
    Dim DS_Generica = New DataSet

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent runs, so it must be called
    ''' before any control is used.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria da Progettazione Windows Form.
        InitializeComponent()

    End Sub

End Class

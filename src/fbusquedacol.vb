' Part of a Windows Forms search form. It frees the designer's component container when the form
' is disposed and declares event-bound menu items, buttons and a checkbox. It also exposes public
' fields holding a caller label, pieces of a search query and references to other forms. The
' constructor builds the controls before any other use of the form.
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Imports System.Data.OleDb
Imports System.Data.SqlClient



Imports ClosedXML
Imports ClosedXML.Excel
Imports System.Threading.Thread


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fbusquedacol
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' disposing is False when Dispose runs from the finalizer, and then managed components
            ' are not touched; components can be Nothing when no container was created.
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
    ''' WithEvents lets Handles clauses bind click handlers to these fields, and rebinds them
    ''' whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents ResidentesDeAltaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrearFacturasDeCuotaColegialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AyudaComoCrearFacturasCuotaColegialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentanillaÚnicaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerarXMLVentanillaÚnicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarAcreditadoDeVentanillaÚnicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComunicarDatosVentanillaÚnicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AyudaComunicaciónONLINEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColegiadosGenerarCSVOutlookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlataformaCompartidaCOAATIESToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaciónMasivaTodosLosColegiadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdLibroConEtiqueta As System.Windows.Forms.Button
    Friend WithEvents CmdEnviar As System.Windows.Forms.Button
    Friend WithEvents BorraSociedadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This holds "Nadie" until other code assigns a caller name.
    ''' </summary>
    Public QuienMeLlamo As String = "Nadie"

    Public FormContratos As fCONTRATOS
    ''' <summary>
    ''' L_queryWhere and L_Tipo_Busqueda_Combo start as empty strings, but the four combo
    ''' Select/From/Where/orderby fields start as Nothing, so code that joins them must handle
    ''' Nothing.
    ''' </summary>
    Public L_queryWhere As String = ""
    Public L_Tipo_Busqueda_Combo As String = ""
    Public L_Tipo_Busqueda_Combo_Select As String
    Public L_Tipo_Busqueda_Combo_From As String
    Public L_Tipo_Busqueda_Combo_Where As String
    Public L_Tipo_Busqueda_Combo_orderby As String

    Public FNuevaTransferencia As fNuevaTransferencia


    Public form_econ_NuevaFactura_v2 As econ_NuevaFactura_v2

    ''' <summary>
    ''' The WithEvents fields above stay Nothing until InitializeComponent runs, so it must come
    ''' first in the constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class

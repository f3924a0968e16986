' Partial half of a Windows Forms window for a works incident book ("libro de incidencias"): it
' declares the controls that the designer code wires up, and the public fields that carry a
' contract number and an OptimizaLIE object. It also builds, once per form instance, the Arial
' fonts used when writing PDF pages with iTextSharp. Field initializers run before the constructor
' body, so the font file is loaded before InitializeComponent creates any control.
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class C_LibroIncidencias
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally clause makes sure the base form is still disposed if releasing the component
        ' container throws.
        Try
            ' When disposing is False, managed components are left alone and only the base class
            ' cleans up.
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
    ''' The WithEvents fields let event handlers declared with a Handles clause attach to these
    ''' controls.
    ''' </summary>
    Friend WithEvents LblMensajes As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtContrato As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtVisado As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtNumLibro As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtEmplazamiento As System.Windows.Forms.TextBox
    Friend WithEvents TxtNombrePro As System.Windows.Forms.TextBox
    Friend WithEvents TxtTipoObra As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtAutor As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtDirectorObra As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtDirectorEjecucion As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtCoordinador As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtContratista As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmdEliminar As System.Windows.Forms.Button
    Friend WithEvents TxtCoord As System.Windows.Forms.TextBox
    Friend WithEvents lblcoordinador As System.Windows.Forms.Label
    Friend WithEvents TxtProyectista As System.Windows.Forms.TextBox
    Friend WithEvents lblproyectista As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the txt prefix, these two fields are Labels, not TextBoxes.
    ''' </summary>
    Friend WithEvents txtBadajozRecurso As Global.System.Windows.Forms.Label
    Friend WithEvents txtBadajozFecha As Global.System.Windows.Forms.Label
    Friend WithEvents txtBZpag2 As Global.System.Windows.Forms.TextBox
    Friend WithEvents txtBZpag1 As Global.System.Windows.Forms.TextBox
    Friend WithEvents lblBZ As Global.System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As Global.System.Windows.Forms.ToolTip
    Friend WithEvents cmdLibroConEtiqueta As Global.System.Windows.Forms.Button
    Friend WithEvents cmdLibroSinEtiqueta As Global.System.Windows.Forms.Button
    Friend WithEvents panelOptimiza As Global.System.Windows.Forms.Panel
    Friend WithEvents Button1 As Global.System.Windows.Forms.Button
    Friend WithEvents txtLIEproyecto As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label6 As Global.System.Windows.Forms.Label
    Friend WithEvents Label2 As Global.System.Windows.Forms.Label
    Friend WithEvents cmdGuardar As Global.System.Windows.Forms.Button

    ''' <summary>
    ''' Every instance of this form creates its own new fCONTRATOS form as soon as it is
    ''' constructed.
    ''' </summary>
    Public formcontratos As New fCONTRATOS
    ''' <summary>
    ''' These fields have no initializer, so the string starts as Nothing, the Long as 0, and objLIE
    ''' as Nothing until assigned.
    ''' </summary>
    Public L_ncontrato As String
    Public L_cncontratoexportacion As Long
    Public objLIE As OptimizaLIE
    ''' <summary>
    ''' The year is captured once, when the form is created, so a form left open past the year
    ''' change keeps the old year.
    ''' </summary>
    Dim vAnio As String = CStr(Year(Now))
    ''' <summary>
    ''' The path is a plain concatenation, so G_PathReportsNET must end with a separator. Cp1252
    ''' covers Spanish accented letters, and EMBEDDED puts the font inside each PDF. If the file is
    ''' missing, constructing the form fails.
    ''' </summary>
    Dim fuente_arial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", "Cp1252", BaseFont.EMBEDDED)
    Dim ColorNegro As BaseColor = BaseColor.BLACK
    ''' <summary>
    ''' Arial_10 and Arial_12 are italic, not regular. Only the names ending in b are bold.
    ''' </summary>
    Dim Arial_10 As New iTextSharp.text.Font(fuente_arial, 10, Font.Italic, ColorNegro)
    Dim Arial_10b As New iTextSharp.text.Font(fuente_arial, 10, iTextSharp.text.Font.BOLD, ColorNegro)
    Dim Arial_12 As New iTextSharp.text.Font(fuente_arial, 12, Font.Italic, ColorNegro)
    Dim Arial_12b As New iTextSharp.text.Font(fuente_arial, 12, iTextSharp.text.Font.BOLD, ColorNegro)
    Dim Arial_15b As New iTextSharp.text.Font(fuente_arial, 15, iTextSharp.text.Font.BOLD, ColorNegro)
    Dim Arial_18b As New iTextSharp.text.Font(fuente_arial, 18, iTextSharp.text.Font.BOLD, ColorNegro)

    Public Sub New()
        InitializeComponent()
    End Sub
End Class

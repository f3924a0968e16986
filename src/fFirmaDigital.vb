' Designer half of a Windows Forms form that prepares four non-embedded Times base fonts for
' iTextSharp PDF output and declares the contract, date, path and certificate-path fields used by
' the rest of the class; the constructor only builds the designer controls.
Imports System.Deployment.Application
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Imaging
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports iTextSharp.text.pdf.parser
Imports System.Web
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

    'Tipos de letra
    Private L_Times As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_ROMAN, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
    ''' <summary>
    ''' CP1252 covers Spanish accented letters, and NOT_EMBEDDED leaves the Times glyphs to the PDF
    ''' viewer, which keeps output files small.
    ''' </summary>
    Private L_Times_negrita As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
    Private L_Times_italic As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_ITALIC, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
    Private L_Times_italic_negrita As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_BOLDITALIC, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

    Public L_ncontrato As Long
    Public L_codExpediente As String
    Dim L_FechaContrato As Date
    Dim L_RutaBase As String

    Public L_ccodigoCEV As String
    Public FormContrato As fCONTRATOS

    Dim L_FechaVisado As Date
    Dim L_RutaVisado As String
    Dim L_codVisado As String
    Dim L_FechaHoy_PC_Local As String
    Dim L_RutaWeb As String = ""

    ''' <summary>
    ''' A VB bound of 50 gives 51 slots, indexes 0 through 50, and the companion index starts at 0.
    ''' </summary>
    Dim RutasCertificadosPublico(50) As String
    Dim RutasCertificadosPublico_Indice As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form release its handle even if disposing the
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose, not during finalization, and
            ' the container stays Nothing when the designer adds no components.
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
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents txtTextoFirma As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopiarSellar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkVisadoTelematico As System.Windows.Forms.CheckBox
    Friend WithEvents CopiarEnPrivadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAutomatizado As System.Windows.Forms.Button
    Friend WithEvents chkBloquear As System.Windows.Forms.CheckBox
End Class

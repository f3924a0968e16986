Imports System.Security.Cryptography
Imports Newtonsoft.Json

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports ClosedXML.Excel


Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Private L_PintarFormulario As Boolean = True

    Public L_ncontrato As Long = 0
    Public L_codExpediente As String = ""
    Dim l_ContratoAnteriorPrograma As String = ""

    Public EsDigital As Boolean = False

    Public L_RutaExpediente_Desktop As String = ""
    Public L_RutaExpediente_Desktop_Base As String = ""

    Public L_RutaExpediente_Cloud As String = ""
    Public L_RutaExpediente_Cloud_Base As String = ""

    Public L_Modificacion As Boolean = False

    Public L_ContratoDigitalSica As Boolean = False
    Dim L_Duplicado As String = ""
    Dim L_Duplicado_nContratoOriginal As Long = 0
    Dim L_cncontratoexportacion As Long = 0

    Public L_ContratoVisado As Boolean = False

    Public L_CambioEstado As String = ""

    Public L_TipoIntervencion As String = ""
    Public L_TipoOBRA As String = ""

    Public L_TARIFA1 As Double = 0
    Public L_TARIFA2 As Double = 0

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so it must run before any code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer adds no components, and it is disposed
            ' only on an explicit Dispose, not from the finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its handle and controls if disposing
            ' the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

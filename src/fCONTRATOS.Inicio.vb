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

    ''' <summary>
    ''' Marks the contract as changed so that closing the form asks to save it (the search form
    ''' calls it after changing the work code).
    ''' </summary>
    Public Sub Activar_GuardarContrato()
        L_Modificacion = True
    End Sub

    ''' <summary>
    ''' Clears the visa, dates and code of the contract shown, fills the province of the college
    ''' when it is empty and saves it as a new contract, as fCONTRATOSInterno.NuevoContrato does.
    ''' </summary>
    Public Sub NuevoContrato()
        CodVisado.Text = ""
        FechaVisado.Text = ""
        FechaCertificado.Text = ""
        FechaFin.Text = ""
        CodExpediente.Text = ""
        FechaContrato.Text = ""
        cncontratoexportacion.Text = ""
        If Provincia.Text = "" Then
            Select Case UCase(variables.G_ProvinciaColegio)
                Case "CORDOBA"
                    Provincia.Text = "CORDOBA"
                Case Else
                    Provincia.Text = variables.G_Provincia_s
            End Select
        End If
        cmbcEstadoDigital.Text = "ALTA"
        Documentacion.Checked = False
        cokdescarga.Checked = False
        EsDigital = False
        Almacenar()
    End Sub

End Class

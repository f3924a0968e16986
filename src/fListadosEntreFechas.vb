' Declares a Windows Forms dialog whose fields are date pickers, combo boxes, buttons, labels and
' a text box, grouped into several panels: date range, general parameter, month and year,
' situation, a Historico_Consejo panel and an IMC panel. The constructor builds these controls
' through InitializeComponent, so each control field is Nothing until that call returns. The
' public string Funcion_aEjecutar is a plain field that callers can set on an instance. Dispose
' releases the component container and then hands over to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared Friend WithEvents, so other code in the same assembly can reach it.
    ''' Methods with a Handles clause on a control stay attached even if the field is later
    ''' reassigned to a new control.
    ''' </summary>
    Friend WithEvents PanelFechas As System.Windows.Forms.Panel
    Friend WithEvents dtpFichaInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFichaFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_busquedas0 As System.Windows.Forms.Label
    Friend WithEvents PanelGeneral As System.Windows.Forms.Panel
    Friend WithEvents PGtxtParametro1 As System.Windows.Forms.TextBox
    Friend WithEvents PGlblTitulo As System.Windows.Forms.Label
    Friend WithEvents PGlblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblPF_mensaje As System.Windows.Forms.Label
    Friend WithEvents lblPG_mensaje As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PGcmdAceptar As System.Windows.Forms.Button
    Friend WithEvents PanelEstadillo As System.Windows.Forms.Panel
    Friend WithEvents CmdMovimientosAnuales As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmdMovimientos As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbAnio As System.Windows.Forms.ComboBox
    Friend WithEvents CmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents PanelSituacion As System.Windows.Forms.Panel
    Friend WithEvents CmdListadoSituacion As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpFfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DtpFini As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Historico_Consejo As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBLTITULO2 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents DtpFfinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFinicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents PanelIMC As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents PIMCcmdAceptar As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents dtpMovFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents dtpMovIni As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' It has no initializer, so it stays Nothing until a caller assigns it. Because it is a field
    ''' rather than a constructor argument, it can be set at any time after New.
    ''' </summary>
    Public Funcion_aEjecutar As String

    ''' <summary>
    ''' InitializeComponent must stay the first call. Code added after it can rely on the controls
    ''' existing; code placed before it would find every control field still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws, so
        ' the base form still releases its own resources.
        Try
            ' The container is disposed only on an explicit Dispose call, when disposing is True.
            ' On the finalizer path it is skipped, because managed objects may already be
            ' finalized. The Nothing check covers forms where no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

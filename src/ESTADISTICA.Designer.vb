<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ESTADISTICA
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents Button3 As Windows.Forms.Button
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents txtAnio1 As Windows.Forms.TextBox
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents Button1 As Windows.Forms.Button
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Panel4 As Windows.Forms.Panel
    Friend WithEvents chk62 As Windows.Forms.CheckBox
    Friend WithEvents chk61 As Windows.Forms.CheckBox
    Friend WithEvents chk55 As Windows.Forms.CheckBox
    Friend WithEvents chk54 As Windows.Forms.CheckBox
    Friend WithEvents chk53 As Windows.Forms.CheckBox
    Friend WithEvents chk52 As Windows.Forms.CheckBox
    Friend WithEvents chk51 As Windows.Forms.CheckBox
    Friend WithEvents chk43 As Windows.Forms.CheckBox
    Friend WithEvents chk41 As Windows.Forms.CheckBox
    Friend WithEvents chk42 As Windows.Forms.CheckBox
    Friend WithEvents chk39 As Windows.Forms.CheckBox
    Friend WithEvents chk38 As Windows.Forms.CheckBox
    Friend WithEvents chk37 As Windows.Forms.CheckBox
    Friend WithEvents chk36 As Windows.Forms.CheckBox
    Friend WithEvents chk35 As Windows.Forms.CheckBox
    Friend WithEvents chk34 As Windows.Forms.CheckBox
    Friend WithEvents chk33 As Windows.Forms.CheckBox
    Friend WithEvents chk32 As Windows.Forms.CheckBox
    Friend WithEvents chk31 As Windows.Forms.CheckBox
    Friend WithEvents chk22 As Windows.Forms.CheckBox
    Friend WithEvents chk21 As Windows.Forms.CheckBox
    Friend WithEvents chk14 As Windows.Forms.CheckBox
    Friend WithEvents chk13 As Windows.Forms.CheckBox
    Friend WithEvents chk11 As Windows.Forms.CheckBox
    Friend WithEvents chk12 As Windows.Forms.CheckBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents CheckBox3 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As Windows.Forms.CheckBox
    Friend WithEvents Panel5 As Windows.Forms.Panel
    Friend WithEvents rd3 As Windows.Forms.RadioButton
    Friend WithEvents rd2 As Windows.Forms.RadioButton
    Friend WithEvents rd1 As Windows.Forms.RadioButton
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents tfecha2 As Windows.Forms.TextBox
    Friend WithEvents tFecha1 As Windows.Forms.TextBox
    Friend WithEvents Panel6 As Windows.Forms.Panel
    Friend WithEvents txtCat_Fecha1 As Windows.Forms.TextBox
    Friend WithEvents Button4 As Windows.Forms.Button
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents LogoDorteno As Windows.Forms.Panel
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents Panel3 As Windows.Forms.Panel
    Friend WithEvents rdMunicipio As Windows.Forms.RadioButton
    Friend WithEvents rdLocalidad As Windows.Forms.RadioButton
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Panel7 As Windows.Forms.Panel
    Friend WithEvents Panel8 As Windows.Forms.Panel
    Friend WithEvents rdMunicipio_2 As Windows.Forms.RadioButton
    Friend WithEvents rdLocalidad_2 As Windows.Forms.RadioButton
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents tfecha2_2 As Windows.Forms.TextBox
    Friend WithEvents tFecha1_1 As Windows.Forms.TextBox
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents Label13 As Windows.Forms.Label
    Friend WithEvents CheckBox3_3 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox1_1 As Windows.Forms.CheckBox
    Friend WithEvents Button1_1 As Windows.Forms.Button
    Friend WithEvents Panel9 As Windows.Forms.Panel
    Friend WithEvents rd3_3 As Windows.Forms.RadioButton
    Friend WithEvents rd2_2 As Windows.Forms.RadioButton
    Friend WithEvents rd1_1 As Windows.Forms.RadioButton
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents CheckBox2 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox2_2 As Windows.Forms.CheckBox
End Class

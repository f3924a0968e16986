Partial Class Colg_VentanillaUnica
    Inherits System.Windows.Forms.Form

    Friend WithEvents vuCP As System.Windows.Forms.ComboBox
    Friend WithEvents vuPoblacion As System.Windows.Forms.ComboBox
    Friend WithEvents vuProvincia As System.Windows.Forms.ComboBox
    Friend WithEvents vuAdministrador2DNI As System.Windows.Forms.TextBox
    Friend WithEvents vuAdministrador2 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents vuAdministrador1DNI As System.Windows.Forms.TextBox
    Friend WithEvents vuAdministrador1 As System.Windows.Forms.TextBox
    Friend WithEvents vuActividad As System.Windows.Forms.TextBox
    Friend WithEvents vuDuracionSociedad As System.Windows.Forms.TextBox
    Friend WithEvents vuNotarioAutorizante As System.Windows.Forms.TextBox
    Friend WithEvents vuOrdenProtocolo As System.Windows.Forms.TextBox
    Friend WithEvents vuReseniaEscritura As System.Windows.Forms.TextBox
    Friend WithEvents vuFechaEscritura As System.Windows.Forms.TextBox
    Friend WithEvents label As System.Windows.Forms.Label
    Friend WithEvents cmdGuardar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
    Friend WithEvents conActivatie As System.Windows.Forms.CheckBox
    Friend WithEvents vucddatos_url As System.Windows.Forms.CheckBox
    Friend WithEvents vucddatos_Email As System.Windows.Forms.CheckBox
    Friend WithEvents vucddatos_Fax As System.Windows.Forms.CheckBox
    Friend WithEvents vucddatos_Movil As System.Windows.Forms.CheckBox
    Friend WithEvents vucddatos_Telefono As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents vufechaTitulacion7 As System.Windows.Forms.TextBox
    Friend WithEvents vufechaTitulacion6 As System.Windows.Forms.TextBox
    Friend WithEvents vufechaTitulacion5 As System.Windows.Forms.TextBox
    Friend WithEvents vufechaTitulacion4 As System.Windows.Forms.TextBox
    Friend WithEvents vufechaTitulacion3 As System.Windows.Forms.TextBox
    Friend WithEvents vuTitulacion2 As System.Windows.Forms.CheckBox
    Friend WithEvents vuTitulacion3 As System.Windows.Forms.CheckBox
    Friend WithEvents vuTitulacion1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents vufechaTitulacion9 As System.Windows.Forms.TextBox
    Friend WithEvents vuTitulacion9 As System.Windows.Forms.CheckBox

End Class

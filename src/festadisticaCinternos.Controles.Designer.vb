Partial Class festadisticaCinternos
    Inherits System.Windows.Forms.Form

    Friend WithEvents TColegiado60 As System.Windows.Forms.TextBox
    Friend WithEvents TColegiado62 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents CmbMedianeras As System.Windows.Forms.ComboBox
    Friend WithEvents CmbUsoEdificio As System.Windows.Forms.ComboBox
    Friend WithEvents CmbNivel As System.Windows.Forms.ComboBox
    Friend WithEvents CmbEjecucion As System.Windows.Forms.ComboBox
    Friend WithEvents CmbGeotecnico As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCalidad As System.Windows.Forms.ComboBox
    Friend WithEvents LblMensaje As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Volumen As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtTotal2 As TextBox
    Friend WithEvents txtTotal1 As TextBox
    Friend WithEvents TColegiado66 As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents lblDelegacion As Label
    Friend WithEvents cmbDelegacion As ComboBox
End Class

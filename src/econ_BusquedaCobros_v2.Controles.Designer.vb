Partial Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    Public WithEvents DGridRemesas As DataGridView
    Friend WithEvents cbo_busqueda0 As ComboBox
    Friend WithEvents lbl_busquedas0 As Label
    Friend WithEvents txt_busqueda0 As TextBox
    Friend WithEvents cbo_busqueda1 As ComboBox
    Friend WithEvents txt_busqueda1 As TextBox
    Friend WithEvents cbo_busqueda2 As ComboBox
    Friend WithEvents txt_busqueda2 As TextBox
    Friend WithEvents cbo_busqueda3 As ComboBox
    Friend WithEvents txt_busqueda3 As TextBox
    Friend WithEvents cbo_busqueda4 As ComboBox
    Friend WithEvents txt_busqueda4 As TextBox
    Friend WithEvents cbo_busqueda5 As ComboBox
    Friend WithEvents txt_busqueda5 As TextBox
    Friend WithEvents lbl_Resultados As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblupdate As Label
    Friend WithEvents cmdCobros As Button
    Friend WithEvents cmd_buscar As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents cksinfactura As CheckBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents TraspasosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CrearCartasDevoluciones As CheckBox
    Friend WithEvents RemesasToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents AgregarNuevaRemesaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GestionarRemesasDeDevolucionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents FacturasNORRAVIASerieFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasNORRAVIASerieSSinIvaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasNORRAVIASerieCCuotasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents reciboscoaatToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents FacturasAGENCIASerieMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasAGENCIASerieGToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasAGENCIASeriePCuotasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RecibosAGENCIAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasAGENCIASerieAASISAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasAGENCIASerieEMAPHREToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasAGENCIASerieZZURICHToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemesarRecibosDevueltosToolStripMenuItem As ToolStripMenuItem
End Class

Partial Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form

    Friend WithEvents CargarRecibosDevueltosNORRAVIAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As ToolStripMenuItem
    Friend WithEvents RemesarRecibosDevueltosMARCADOSToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargarRecibosDevueltosNORRAVIASerieFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargarRecibosDevueltosNORRAVIASerieCSinIvaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargarRecibosDevueltosNORRAVIASerieRecibosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem13 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As ToolStripMenuItem
    Friend WithEvents FacturasAGENCIASerieSSinIVAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As ToolStripMenuItem
    Friend WithEvents cmdImprimirPDF As Button
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents FacturasFUNDACIÓNSerieDToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents CargarRecibosDevueltosFUNDACIÓNSerieDToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
End Class

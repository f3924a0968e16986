Partial Public Class fPrincipal
    Inherits Form

#Region "Colegio"
    Private Sub EntradasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EntradasToolStripMenuItem.Click
        ' The constructor string picks the register the window works on; each Entrada/Salida item
        ' passes its own string. With no MdiParent set, the window opens outside the main window.
        Dim f As New frm_registros_generales("Entrada")
        f.Show()
    End Sub

    Private Sub SalidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalidasToolStripMenuItem.Click
        Dim f As New frm_registros_generales("Salida")
        f.Show()
    End Sub

    Private Sub NuevoContratoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoContratoToolStripMenuItem.Click
        ' A new instance on each click, so several contracts can be open at once as children of
        ' FORM_PRINCIPAL.
        Dim frm As New fCONTRATOS
        frm.MdiParent = FORM_PRINCIPAL
        ' NuevoContrato runs before Show, so the window is prepared before it first appears.
        frm.NuevoContrato()
        frm.Show()
    End Sub

    Private Sub RevisarContratosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RevisarContratosToolStripMenuItem.Click
        Abrir_Form_Busquedas_Contratos()
    End Sub

    Private Sub ContratoDePruebasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContratoDePruebasToolStripMenuItem.Click
        Dim frm As New fCONTRATOS
        frm.MdiParent = FORM_PRINCIPAL
        ' The window is shown only when MostrarContrato returns True, so if the query loads
        ' nothing the user sees no contract.
        If frm.MostrarContrato("Select * from contratos WHERE codexpediente='C-2015/00000'") = True Then
            frm.Show()
        End If
    End Sub

    Private Sub ImportarContratosGalvaTorCloudToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarContratosGalvaTorCloudToolStripMenuItem.Click
        ' ShowDialog is modal, so the main window waits until this window is closed.
        galvaTorCloud.ShowDialog()
    End Sub

    Private Sub NuevaFacturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevaFacturaToolStripMenuItem.Click
        ' The three helpers below take the company key; the Agencia and Fundación menus call them
        ' with "AGENCIA" and "FUNDACION".
        NuevaFactura("COAAT")
    End Sub

    Private Sub BuscarFacturasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BuscarFacturasToolStripMenuItem.Click
        BuscarFacturas("COAAT")
    End Sub

    Private Sub RemesasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemesasToolStripMenuItem.Click
        ' Modal, unlike Transferencias below, which opens with Show and leaves the main window
        ' usable.
        fRemesas.ShowDialog()
    End Sub

    Private Sub TransferenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferenciasToolStripMenuItem.Click
        fTransferencias.Show()
    End Sub

    Private Sub ContabilidadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContabilidadToolStripMenuItem.Click
        Contabilidad("COAAT")
    End Sub

    ''' <summary>
    ''' With a contract window active, signs through that contract (as its FICHEROS button does);
    ''' otherwise the user is told to open one first.
    ''' </summary>
    Private Sub SellarYFirmarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SellarYFirmarToolStripMenuItem.Click
        Try
            ' The type test comes before the CType, so the cast cannot fail. PerformClick runs the
            ' button's own handler, so the menu signs exactly as the contract window does, and it
            ' does nothing if that button cannot be selected.
            If TypeOf Me.ActiveMdiChild Is fCONTRATOS Then
                CType(Me.ActiveMdiChild, fCONTRATOS).cmdFirmaDigital.PerformClick()
            Else
                MsgBox("Abra primero el contrato cuyos documentos quiere sellar y firmar", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            ' Any exception from the contract's handler ends here and is logged rather than shown.
            AlmacenarERROR("Incidencia-89", ex.Message, "SellarYFirmarToolStripMenuItem_Click", False)
        End Try
    End Sub

    Private Sub AlmacenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenToolStripMenuItem.Click
        Almacen.ShowDialog()
    End Sub

    ' The college's training courses: search, then the course record.
    Private Sub CursosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CursosToolStripMenuItem.Click
        Call Abrir_Form_Busquedas_Cursos()
    End Sub
#End Region

#Region "Agencia y Fundación"
    Private Sub EntradasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EntradasToolStripMenuItem1.Click
        ' Same register window as in Colegio, opened with the Agencia string; the Fundación items
        ' below pass the Fundacion strings.
        Dim f As New frm_registros_generales("Entrada Agencia")
        f.Show()
    End Sub

    Private Sub SalidasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SalidasToolStripMenuItem1.Click
        Dim f As New frm_registros_generales("Salida Agencia")
        f.Show()
    End Sub

    Private Sub NuevaFacturaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NuevaFacturaToolStripMenuItem1.Click
        NuevaFactura("AGENCIA")
    End Sub

    Private Sub BuscarFacturasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BuscarFacturasToolStripMenuItem1.Click
        BuscarFacturas("AGENCIA")
    End Sub

    Private Sub ContabilidadToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ContabilidadToolStripMenuItem1.Click
        Contabilidad("AGENCIA")
    End Sub

    Private Sub EntradasToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles EntradasToolStripMenuItem2.Click
        Dim f As New frm_registros_generales("Entrada Fundacion")
        f.Show()
    End Sub

    Private Sub SalidasToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles SalidasToolStripMenuItem2.Click
        Dim f As New frm_registros_generales("Salida Fundacion")
        f.Show()
    End Sub

    Private Sub NuevaFacturaToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles NuevaFacturaToolStripMenuItem2.Click
        NuevaFactura("FUNDACION")
    End Sub

    Private Sub ListadosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ListadosToolStripMenuItem1.Click
        ' This Listados item runs the invoice search for FUNDACION.
        BuscarFacturas("FUNDACION")
    End Sub

    Private Sub ContabilidadToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ContabilidadToolStripMenuItem2.Click
        Contabilidad("FUNDACION")
    End Sub

    ' The same three forms that the start screen's Nueva Fact / Listado Fact / Contaplus buttons
    ' open, bound to the company of the menu.
    Private Sub NuevaFactura(ByVal Empresa As String)
        ' priv_Empresa is set before ShowDialog, so the company is in place when the dialog opens;
        ' each call overwrites the value left by the previous one.
        With econ_NuevaFactura_v2
            .priv_Empresa = Empresa
            .ShowDialog()
        End With
    End Sub

    Private Sub BuscarFacturas(ByVal Empresa As String)
        ' The combo box is set only after this call returns, so it relies on that call leaving
        ' Public_form_fBusquedasFacturas_V2 pointing at a form; with no Try here, Nothing would
        ' raise an exception to the menu.
        Call Abrir_Form_Busquedas_Facturas()
        Public_form_fBusquedasFacturas_V2.cmbEmpresa.Text = Empresa
    End Sub

    Private Sub Contabilidad(ByVal Empresa As String)
        With econ_Contabilidad_v2
            .priv_Empresa = Empresa
            .ShowDialog()
        End With
    End Sub
#End Region

#Region "Agentes"
    Private Sub ColegiadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColegiadosToolStripMenuItem.Click
        Call Abrir_Form_Busquedas_Colegiados()
    End Sub

    Private Sub PropietariosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropietariosToolStripMenuItem.Click
        Call Abrir_Form_Busquedas_Propietarios()
    End Sub

    Private Sub ClientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientesToolStripMenuItem.Click
        Call Abrir_Form_Busquedas_Clientes()
    End Sub
#End Region

#Region "Económico"
    ' The accounts the invoices take: each billing concept with its ledger account.
    Private Sub CuentasContablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CuentasContablesToolStripMenuItem.Click
        ' Each maintenance item opens the grid editor on a SELECT * of its table, with the menu
        ' text as the window title.
        AbrirTablaGeneral("Cuentas Contables", "Select * from conceptos")
    End Sub

    Private Sub FormasDePagoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormasDePagoToolStripMenuItem.Click
        AbrirTablaGeneral("Formas de Pago", "Select * from _adm_formaspago")
    End Sub

    Private Sub BancosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BancosToolStripMenuItem.Click
        AbrirTablaGeneral("Bancos", "Select * from bancos")
    End Sub

    Private Sub SalidasDeCajaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalidasDeCajaToolStripMenuItem.Click
        AbrirTablaGeneral("Salidas de Caja", "Select * from SalidasCaja")
    End Sub

    Private Sub ListadoDeCajaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoDeCajaToolStripMenuItem.Click
        ' These economic reports all open modally with ShowDialog.
        econ_cuadre_caja.ShowDialog()
    End Sub

    Private Sub FicheroFiscalidadColegiadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FicheroFiscalidadColegiadosToolStripMenuItem.Click
        econ_fiscal.ShowDialog()
    End Sub

    Private Sub LibroFacturasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroFacturasEmitidasToolStripMenuItem.Click
        econ_libro_facturas_emitidas.ShowDialog()
    End Sub

    Private Sub DeclaraciónInformativa182ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeclaraciónInformativa182ToolStripMenuItem.Click
        econ_mod182.ShowDialog()
    End Sub

    Private Sub Declaración347ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Declaración347ToolStripMenuItem.Click
        econ_mod347.ShowDialog()
    End Sub
#End Region

#Region "Listados"
    Private Sub CertificadoContratoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificadoContratoToolStripMenuItem.Click
        util_Listas.ShowDialog()
    End Sub

    Private Sub ColegioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColegioToolStripMenuItem.Click
        ' Each of these three items passes its own list key ("peritosJ", "peritosC", "ite")
        ' together with this window.
        generar_ListadoBolsaBU("peritosJ", Me)
    End Sub

    Private Sub PeritosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeritosToolStripMenuItem.Click
        generar_ListadoBolsaBU("peritosC", Me)
    End Sub

    Private Sub JuzgadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JuzgadosToolStripMenuItem.Click
        generar_ListadoBolsaBU("ite", Me)
    End Sub

    Private Sub ListadoEntreFechasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoEntreFechasToolStripMenuItem.Click
        ' fListadosEntreFechas is one shared form: Funcion_aEjecutar says which listing to run,
        ' and only the panel that listing needs is made visible before Show.
        fListadosEntreFechas.Funcion_aEjecutar = "Liquidaciones_Abonos_EntreFecha"
        fListadosEntreFechas.PanelFechas.Visible = True
        fListadosEntreFechas.MdiParent = FORM_PRINCIPAL
        fListadosEntreFechas.Show()
    End Sub

    Private Sub NºDeRemesaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NºDeRemesaToolStripMenuItem.Click
        fListadosEntreFechas.Funcion_aEjecutar = "Listado_NumFechaRemesa"
        fListadosEntreFechas.PanelGeneral.Visible = True
        fListadosEntreFechas.MdiParent = FORM_PRINCIPAL
        fListadosEntreFechas.Show()
    End Sub

    ' The works started in a month: the Fomento disk window, whose "inicio obra" lists them.
    Private Sub IniciosDeObraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IniciosDeObraToolStripMenuItem.Click
        ' A new Historicos each time; the Fomento panel and estado = 1 are set before Show so the
        ' window opens in that mode.
        Dim vhist As New Historicos
        vhist.PanelEstadisticaFomento.Visible = True
        vhist.estado = 1
        vhist.MdiParent = FORM_PRINCIPAL
        vhist.Show()
    End Sub

    Private Sub InformesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformesToolStripMenuItem.Click
        FrmInformes.Show()
    End Sub

    Private Sub CartasReclamaciónPropiedadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CartasReclamaciónPropiedadToolStripMenuItem.Click
        Dim F_VerReclamacion As New C_Reclamacion_Cartas
        F_VerReclamacion.CmbImpreso.Text = "Todos"
        ' The end date is the working date plus 360 days, not a calendar year, so it falls 5 or 6
        ' days short of the same day next year. The date is turned into text by the current
        ' culture.
        F_VerReclamacion.DtpFfin.Text = G_FechaServidor_S.AddDays(360)
        F_VerReclamacion.ShowDialog()
    End Sub

    Private Sub EnvioEmailsMasivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnvioEmailsMasivosToolStripMenuItem.Click
        FrmEmail_Masivo.Show()
    End Sub
#End Region

#Region "Remesas y Transferencias"
    Private Sub AgregarNuevaRemesaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevaRemesaToolStripMenuItem.Click
        fRemesas.ShowDialog()
    End Sub

    Private Sub HistóricoDeRemesasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HistóricoDeRemesasToolStripMenuItem.Click
        ' The folder name is appended with no separator, so G_HistoricosDiscos must end in a path
        ' separator or Explorer gets the wrong path.
        Process.Start("explorer.exe", G_HistoricosDiscos & "Remesas")
    End Sub

    Private Sub AyudaGenerarCuotasColegialesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyudaGenerarCuotasColegialesToolStripMenuItem.Click
        ' Opens the help page in the default browser.
        Process.Start("http://ayuda.example/827-2/")
    End Sub

    Private Sub DEMONuevasRemesasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DEMONuevasRemesasToolStripMenuItem.Click
        ' The DEMO item opens the same fRemesas as the two other Remesas items.
        fRemesas.ShowDialog()
    End Sub

    Private Sub TransferenciasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TransferenciasToolStripMenuItem1.Click
        fTransferencias.Show()
    End Sub
#End Region

#Region "Administrador"
    Private Sub PoblacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PoblacionesToolStripMenuItem.Click
        fmodificarpueblos.Show()
    End Sub

    Private Sub UsuariosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsuariosToolStripMenuItem.Click
        ' AbrirTablaGeneral returns the form, so this caller can show the password button only on
        ' the users table.
        Dim f As fGeneral_Grid = AbrirTablaGeneral("Usuarios", "Select * from usuarios")
        f.usuarios_cmdpassword.Visible = True
    End Sub

    Private Sub CuentasEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CuentasEmailToolStripMenuItem.Click
        AbrirTablaGeneral("Cuentas Email", "Select * from _adm_correoelectronico")
    End Sub

    Private Sub ParámetrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParámetrosToolStripMenuItem.Click
        AbrirTablaGeneral("Parámetros", "Select * from variables")
    End Sub

    Private Sub TablasFacturaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TablasFacturaciónToolStripMenuItem.Click
        AbrirTablaGeneral("Tablas Facturación", "Select * from _adm_facturaciontablas")
    End Sub

    Private Sub EliminarBloqueosContratosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarBloqueosContratosToolStripMenuItem.Click
        ' No WHERE clause and no confirmation: every contract lock of every user is removed at
        ' once.
        funcionesGenerales.LanzarSQL("DELETE FROM CONTRATOS_BLOQUEO", "cn")
    End Sub

    Private Sub EliminarBloqueosDeVisadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarBloqueosDeVisadosToolStripMenuItem.Click
        ' Resets the CalculandoCodigoVisado flag in variables to 0, whatever state it was left in.
        funcionesGenerales.LanzarSQL("UPDATE   variables SET vvalori=0 where vnombre='CalculandoCodigoVisado'", "cn")
    End Sub

    ''' <summary>
    ''' Sets the working date; Timer1 then warns while it differs from the server's date.
    ''' </summary>
    Private Sub CambioFechaDeOperacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambioFechaDeOperacionesToolStripMenuItem.Click
        ' The box opens with the current working date as dd/MM/yyyy; Cancel returns an empty
        ' string.
        Dim nuevaFecha As String = InputBox("Nueva fecha de operaciones", "Cambio Fecha de Operaciones", Format(G_FechaServidor_S, "dd/MM/yyyy"))
        ' IsDate follows the current culture, and an empty or unreadable entry leaves the date and
        ' the timer unchanged.
        If IsDate(nuevaFecha) Then
            ' .Date drops any time part, so later comparisons are made by day.
            G_FechaServidor_S = CDate(nuevaFecha).Date
            ' The backslash makes the d of "de" literal, so the long form is the day, the month
            ' name and the year joined by "de".
            G_FechaServidor_S_larga = Format(G_FechaServidor_S, "d \de MMMM \de yyyy")
            ' 60000 ms means the check runs once a minute from now on.
            Timer1.Interval = 60000
            Timer1.Enabled = True
        End If
    End Sub

    ' The program's table editor (fGeneral_Grid) on one table, inside this window.
    Private Function AbrirTablaGeneral(ByVal Titulo As String, ByVal vsql As String) As fGeneral_Grid
        ' MdiParent is this window, while the other handlers use FORM_PRINCIPAL.
        Dim f As New fGeneral_Grid
        f.Text = Titulo
        f.MdiParent = Me
        f.Show()
        ' CargarGrid runs after Show, so the window is already open when the query fills it.
        f.CargarGrid(vsql)
        Return f
    End Function
#End Region

#Region "Ventanas"
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    ' Closes every window but the background menu.
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        ' MdiChildren returns an array, so closing children inside the loop does not disturb it.
        For Each f As Form In Me.MdiChildren
            If Not TypeOf f Is fprincipal_fondo Then f.Close()
        Next
    End Sub

    Private Sub ActivarMenúToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivarMenúToolStripMenuItem.Click
        ' An existing background form is shown and raised, and Exit Sub stops here, so a second
        ' one is never created.
        For Each f As Form In Me.MdiChildren
            If TypeOf f Is fprincipal_fondo Then
                f.Visible = True
                f.BringToFront()
                Exit Sub
            End If
        Next
        ' Reached only when no background form exists among the children.
        Dim fondo As New fprincipal_fondo
        fondo.MdiParent = Me
        fondo.Show()
    End Sub

    Private Sub DesactivarMenúToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesactivarMenúToolStripMenuItem.Click
        For Each f As Form In Me.MdiChildren
            ' Hidden rather than closed, so Activar Menú can show the same form again.
            If TypeOf f Is fprincipal_fondo Then f.Visible = False
        Next
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        ' Closing the main window also closes its MDI children.
        Me.Close()
    End Sub
#End Region

#Region "zalvovel"
    ''' <summary>
    ''' One handler serves two menu items; comparing sender with
    ''' ImportarSábanaPREMAATToolStripMenuItem picks the first argument.
    ''' </summary>
    Private Sub RemesasTodoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemesasTodoToolStripMenuItem.Click, ImportarSábanaPREMAATToolStripMenuItem.Click
        Try
            ' The keyword's trailing space separates it from the working date, which the current
            ' culture turns into text, giving for example "PREMAAT " followed by that date.
            Process.Start(G_galvatorV2, If(sender Is ImportarSábanaPREMAATToolStripMenuItem, "PREMAAT ", "REMESAS_TODO ") & G_FechaServidor_S)
        Catch ex As Exception
            ' If the program cannot be started, the error is logged instead of reaching the menu.
            AlmacenarERROR("Incidencia-168-4", ex.Message, "Acceso a syveZo v2", False)
        End Try
    End Sub
#End Region

End Class

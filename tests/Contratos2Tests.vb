''' <summary>Contract screen, second part (J38–J50): incidences, C.F.O., statistics, expenses, settlements,
''' claim letters, tariffs, history, archive, search listings, locks, internal contracts.</summary>
<Collection("Programa")>
Public Class Contratos2Tests
    ''' <summary>
    ''' The shared program fixture. Unlike the member tests, no Preparar runs here, so each test
    ''' starts from what earlier tests left behind.
    ''' </summary>
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
    End Sub

    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        ' Takes the first background child of the main MDI window; First throws if none is open.
        Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First()
    End Function

    ' Raises a grid's cell event (OnCellClick...) on a row's first cell, as a click does.
    Private Shared Sub Celda(grid As DataGridView, evento As String, fila As Integer)
        ' The protected DataGridView method named by evento is found by reflection and invoked
        ' with column 0 and the given row, which runs the form's handlers as a click would. A
        ' misspelt name makes GetMethod return Nothing, and the call then throws.
        GetType(DataGridView).GetMethod(evento, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, New Object() {New DataGridViewCellEventArgs(0, fila)})
    End Sub

    ' fondo "contratos" opens the contract search.
    Private Function Busqueda() As Global.syveZo.fbusquedacon
        Return p.Ui(Function()
                        ' The six criteria boxes of the shared search window are emptied so that
                        ' criteria left by an earlier test do not narrow this search.
                        Fondo().cmdContratos.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasContratos
                        For Each t In {b.txt_busqueda0, b.txt_busqueda1, b.txt_busqueda2, b.txt_busqueda3, b.txt_busqueda4, b.txt_busqueda5}
                            t.Text = ""
                        Next
                        Return b
                    End Function)
    End Function

    ' Searches a file number ("Expediente") and opens the contract with a double-click on its row.
    Private Function AbrirContrato(expediente As String) As Global.syveZo.fCONTRATOS
        Dim b = Busqueda()
        ' p.Abiertos collects the contract windows that open during the search and the
        ' double-click. Single requires exactly one.
        Return p.Abiertos(Of Global.syveZo.fCONTRATOS)(Sub()
                                                            b.cbo_busqueda0.Text = "Expediente"
                                                            b.txt_busqueda0.Text = expediente
                                                            Programa.Clic(b.cmd_buscar)
                                                            Programa.DobleClic(b.fxg_busqueda, 0)
                                                        End Sub).Single()
    End Function

    ' Opens the contract, runs the test's steps and closes it again (an open contract is locked).
    Private Sub ConContrato(expediente As String, pasos As Action(Of Global.syveZo.fCONTRATOS))
        ' The highest log id before the contract opens marks where this test's log entries begin.
        ' ISNULL gives 0 when the log table is empty.
        Dim desde = CLng(p.Valor("SELECT ISNULL(MAX(id), 0) FROM logs"))
        Dim f = AbrirContrato(expediente)
        Try
            pasos(f)
        Catch ex As Exception
            ' The failure is rethrown with the log rows written since the contract opened and
            ' every modal text, and the original exception is kept as inner.
            Throw New Exception(ex.Message & " | errores: " & String.Join(" | ", p.Tabla("SELECT origen, mensaje FROM logs WHERE id>@p0", desde).Rows.Cast(Of DataRow)().Select(Function(r) r(0) & ": " & r(1))) & " | avisos: " & String.Join(" | ", p.Modales), ex)
        Finally
            ' The contract is closed even after a failure, so that its lock is not left for the
            ' next test. The IsDisposed check skips a window that a step already closed.
            p.Ui(Sub() If Not f.IsDisposed Then f.Close())
        End Try
    End Sub

    ' Runs steps inside the modal window the step "abrir" shows, then closes it.
    Private Sub EnModal(Of T As Form)(abrir As Action, pasos As Action(Of T), Optional interior As Action = Nothing)
        ' The handler runs inside the modal call, so an exception from the steps is kept here and
        ' rethrown only after the window is gone.
        Dim fallo As Exception = Nothing
        Dim visto As String = Nothing
        ' The handler is registered before the window opens. It records the window's type name and
        ' runs the steps. It then cancels the window if the steps left it open, even when they
        ' threw.
        p.Responder(Sub(m)
                        visto = m.GetType().Name
                        Try
                            pasos(DirectCast(m, T))
                        Catch ex As Exception
                            fallo = ex
                        End Try
                        If Not m.IsDisposed Then m.DialogResult = DialogResult.Cancel
                    End Sub)
        ' An inner handler is registered after this window's own handler, so it is there when a
        ' step opens a second window.
        If interior IsNot Nothing Then interior()
        p.Ui(abrir)
        ' Not shown: a blank window takes the answer, so that no later window gets it.
        If visto Is Nothing Then p.Ui(Sub() Call New Form().ShowDialog())
        ' A window of the wrong type is reported before any failure from the steps.
        Assert.Equal(GetType(T).Name, visto)
        ' The steps' exception is wrapped with the window's type name and kept as the inner
        ' exception.
        If fallo IsNot Nothing Then Throw New Exception("En " & visto & ": " & fallo.Message, fallo)
    End Sub

    ' Answers a modal window that a step inside another modal window opens: the program's answer goes to
    ' the outer one, so this one is found among the open windows.
    Private Sub EnModalInterior(Of T As Form)(pasos As Action(Of T))
        p.Responder(Sub(exterior)
                        ' Single requires exactly one open window of that type.
                        Dim m = Application.OpenForms.OfType(Of T)().Single()
                        pasos(m)
                        ' Cancel closes the inner window once its steps are done.
                        m.DialogResult = DialogResult.Cancel
                    End Sub)
    End Sub

    Private ReadOnly Property Word As String
        Get
            ' The Word and Excel outputs go to the "word" and "excel" subfolders of p.Salida.
            Return IO.Path.Combine(p.Salida, "word")
        End Get
    End Property

    Private ReadOnly Property Excel As String
        Get
            Return IO.Path.Combine(p.Salida, "excel")
        End Get
    End Property

    <Fact>
    Public Sub J38_Anotar_una_incidencia_al_contrato_e_imprimirla()
        ' Every test here works on contract C-2026/00001, which the SQL checks address as contract
        ' number 1.
        ConContrato("C-2026/00001", Sub(f)
            Dim antes = p.Ficheros(Word, "*.docx")
            ' A double-click on an incidence of the list notes it for the contract.
            EnModal(Of Global.syveZo.fincidencias)(Sub() f.IncidenciasToolStripMenuItem.PerformClick(),
                Sub(m)
                    ' The row is found by the text in column 1, so its position in the list does
                    ' not matter.
                    Dim fila = m.GridIncidencias.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "FALTA LA HOJA DE ENCARGO")
                    ' The double-click lands on column 1 of that row.
                    Programa.DobleClic(m.GridIncidencias, fila.Index, 1)
                End Sub)
            ' Opened again, the contract's pending incidences go to the Word letter.
            EnModal(Of Global.syveZo.fincidencias)(Sub() f.IncidenciasToolStripMenuItem.PerformClick(), Sub(m) m.CmdImprimir.PerformClick())
            Dim t = p.Tabla("SELECT ciincidencia, ciestado, ciresponsable FROM contratosincidencias2 WHERE cicontrato=1")
            Dim incidencia = t.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("ciincidencia")) = "FALTA LA HOJA DE ENCARGO")
            ' The noted incidence is stored as PENDIENTE with the logged-in user, Administrador,
            ' as responsible.
            Assert.Equal("PENDIENTE", CStr(incidencia("ciestado")))
            Assert.Equal("Administrador", CStr(incidencia("ciresponsable")))
            Dim texto = Programa.TextoDocx(p.Nuevo(Word, "*.docx", antes))
            Assert.Contains("Su expediente C-2026/00001", texto)
            Assert.Contains("FALTA LA HOJA DE ENCARGO", texto)
        End Sub)
    End Sub

    <Fact>
    Public Sub J38_Nueva_incidencia_cancelada_no_se_guarda()
        ConContrato("C-2026/00001", Sub(f)
            ' The incidence list is counted before New is pressed.
            Dim antes = CLng(p.Valor("SELECT COUNT(*) FROM listaincidencias"))
            ' EnModal cancels the window right after New, so the new incidence is abandoned before
            ' it is saved.
            EnModal(Of Global.syveZo.fincidencias)(Sub() f.IncidenciasToolStripMenuItem.PerformClick(), Sub(m) m.CmdNuevo.PerformClick())
            Assert.Equal(antes, CLng(p.Valor("SELECT COUNT(*) FROM listaincidencias")))
        End Sub)
    End Sub

    <Fact>
    Public Sub J39_Certificado_final_de_obra_guarda_fechas_y_movimiento()
        ConContrato("C-2026/00001", Sub(f)
            Dim texto As String = Nothing
            EnModal(Of Global.syveZo.C_CFO)(Sub() f.CmdFinObra.PerformClick(),
                Sub(m)
                    m.TxtFechaFin.Text = "15/03/2026"
                    m.TxtFechaCertificado.Text = "20/03/2026"
                    m.txtEjecucion.Text = "2"
                    ' Both dates and the execution value are typed before the button saves them.
                    m.CmdFinObra.PerformClick()
                    texto = m.LblMensajes.Text
                End Sub)
            Assert.Equal("GUARDADO CORRECTAMENTE", texto)
            ' Single picks the one C.F.O. row certified on 20/03/2026, so other C.F.O. rows on the
            ' contract do not disturb the check.
            Dim cfo = p.Tabla("SELECT cfodenominacion, cfofechaparcial, cfofechavisado FROM contratos_cfo WHERE cfoncontrato=1").Rows.Cast(Of DataRow)().Single(Function(r) CDate(r("cfofechavisado")) = #3/20/2026#)
            Assert.Equal("FIN DE OBRA", CStr(cfo("cfodenominacion")))
            Assert.Equal(#3/15/2026#, CDate(cfo("cfofechaparcial")))
            ' The end-of-works date is copied into the contract row.
            Assert.Equal(#3/15/2026#, CDate(p.Valor("SELECT fechafin FROM contratos WHERE ncontrato=1")))
            ' The execution value goes into the contract's statistics row.
            Assert.Equal(2, CInt(p.Valor("SELECT ejecucion FROM estadistica WHERE encontrato=1")))
            ' A C.F.O. movement records the end-of-works date in its description.
            Assert.Contains("Fecha Fin de Obra: 15/03/2026", CStr(p.Valor("SELECT mov_descripcion FROM contrato_movimientos WHERE mov_ncontrato=1 AND mov_denominacion='C.F.O.'")))
            ' The open contract window shows the new end date without being reopened.
            p.Ui(Sub() Assert.Equal("15/03/2026", f.FechaFin.Text))
        End Sub)
    End Sub

    <Fact>
    Public Sub J40_Intro_en_una_superficie_vacia_no_falla()
        ConContrato("C-2026/00001", Sub(f)
            EnModal(Of Global.syveZo.festadistica)(Sub() f.cmdEstadistica.PerformClick(),
                Sub(m)
                    ' The surface box is emptied before Enter is sent to it.
                    m.TColegiado50.Text = ""
                    ' Control.OnKeyPress is protected, so it is invoked by reflection with Enter,
                    ' raising KeyPress as typing would. An exception from the handler reaches
                    ' EnModal's catch and fails the test.
                    GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(m.TColegiado50, New Object() {New KeyPressEventArgs(ChrW(Keys.Enter))})
                End Sub)
        End Sub)
    End Sub

    <Fact>
    Public Sub J40_Hoja_de_estadistica_guarda_en_estadistica_y_en_el_contrato()
        ConContrato("C-2026/00001", Sub(f)
            Dim texto As String = Nothing
            EnModal(Of Global.syveZo.festadistica)(Sub() f.cmdEstadistica.PerformClick(),
                Sub(m)
                    ' Before anything is typed, the sheet shows a surface total of 300.
                    Assert.Equal(300.0, CDbl(m.TColegiado49.Text))
                    m.TColegiado37.Text = "21"
                    ' The parts 250 + 50 + 0 add up to the 300 typed in TColegiado55 and expected
                    ' later in edifsobresuperficie.
                    m.TColegiado50.Text = "250" : m.TColegiado51.Text = "50" : m.TColegiado52.Text = "0"
                    m.TColegiado55.Text = "300" : m.TColegiado57.Text = "0"
                    m.TColegiado54.Text = "3" : m.TColegiado47.Text = "1" : m.TColegiado46.Text = "A"
                    ' The cadastral reference, the number of floors and the volume are read back
                    ' from the tables after saving.
                    m.TColegiado60.Text = "1234567VK4713S0001AB"
                    m.Volumen.Text = "950"
                    m.CmdGuardar.PerformClick()
                    texto = m.LblMensaje.Text
                End Sub)
            Assert.Equal("Guardado Correctamente", texto)
            Dim e = p.Tabla("SELECT ref_catastral, edifsobrenplantas, edifsobresuperficie FROM estadistica WHERE encontrato=1").Rows(0)
            Assert.Equal("1234567VK4713S0001AB", CStr(e("ref_catastral")))
            Assert.Equal(3, CInt(e("edifsobrenplantas")))
            Assert.Equal(300.0, CDbl(e("edifsobresuperficie")))
            ' The volume is written to the contract row as well as to the statistics sheet.
            Assert.Equal(950.0, CDbl(p.Valor("SELECT volumen FROM contratos WHERE ncontrato=1")))
            ' The open contract window shows the new volume.
            p.Ui(Sub() Assert.Equal("950", f.VOLUMEN.Text))
        End Sub)
    End Sub

    <Fact>
    Public Sub J40_Hoja_de_estadistica_con_el_PEM_de_seguridad_vacio_guarda_el_contrato()
        ' Both values are read before the test changes them and written back in Finally, so later
        ' tests find the fixture unchanged.
        Dim intervencion = p.Valor("SELECT tipointervencionprofesional FROM estadistica WHERE encontrato=1")
        Dim pem = p.Valor("SELECT pemseguridad FROM contratos WHERE ncontrato=1")
        Try
            ConContrato("C-2026/00001", Sub(f)
                Dim texto As String = Nothing
                EnModal(Of Global.syveZo.festadistica)(Sub() f.cmdEstadistica.PerformClick(),
                    Sub(m)
                        ' Intervention 01 opens the safety budget, which the user empties.
                        m.TColegiado37.Text = "01"
                        m.TColegiado50.Text = "250" : m.TColegiado51.Text = "50" : m.TColegiado52.Text = "0"
                        m.TColegiado55.Text = "300" : m.TColegiado57.Text = "0"
                        m.TColegiado54.Text = "3" : m.TColegiado47.Text = "1" : m.TColegiado46.Text = "A"
                        m.Volumen.Text = "960"
                        ' The safety budget box is left empty for the save.
                        m.TColegiado66.Text = ""
                        m.CmdGuardar.PerformClick()
                        texto = m.LblMensaje.Text
                    End Sub)
                Assert.Equal("Guardado Correctamente", texto)
                Dim c = p.Tabla("SELECT volumen, pemseguridad FROM contratos WHERE ncontrato=1").Rows(0)
                Assert.Equal(960.0, CDbl(c("volumen")))
                ' The empty safety budget is stored as 0 instead of stopping the save.
                Assert.Equal(0.0, CDbl(c("pemseguridad")))
            End Sub)
        Finally
            p.Valor("UPDATE estadistica SET tipointervencionprofesional=@p0 WHERE encontrato=1", intervencion)
            p.Valor("UPDATE contratos SET pemseguridad=@p0 WHERE ncontrato=1", pem)
        End Try
    End Sub

    <Fact>
    Public Sub J41_Aviso_de_gastos_del_contrato_se_guarda_y_se_imprime()
        ' The log id is taken before the contract opens, so the check at the end also covers the
        ' window opened from the main menu.
        Dim desde = CLng(p.Valor("SELECT ISNULL(MAX(id), 0) FROM logs"))
        ConContrato("C-2026/00001", Sub(f)
            Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
            Dim antes = p.Ficheros(carpeta, "*.pdf")
            Dim texto As String = Nothing
            Dim factura As String() = Nothing
            EnModal(Of Global.syveZo.C_Avisos_Facturas)(Sub() f.cmdCalcular.PerformClick(),
                Sub(m)
                    m.cmdNuevoAvisoFactura.PerformClick()
                    ' Clicking the first member row bills the notice to that member.
                    Celda(m.GridColegiados, "OnCellClick", 0)
                    m.cmdMasConceptos.PerformClick()
                    ' The concept is chosen by its text among the combo's items.
                    m.cmbConcepto.SelectedIndex = m.cmbConcepto.Items.IndexOf("Certificado colegial")
                    m.cmdAceptarConcepto.PerformClick()
                    m.cmdGuardarFactura.PerformClick()
                    texto = m.lblMensajes.Text
                    ' The first notice in the grid is selected for printing.
                    m.gridAvisos.Rows(0).Cells(0).Selected = True
                    m.cmdImprimirAviso.PerformClick()
                    ' Facturar Aviso: the expense invoice opens on its line and with the contract's code.
                    m.cmdNuevaFacturaGastos.PerformClick()
                    ' Last takes the most recently opened invoice window.
                    Dim n = Application.OpenForms.OfType(Of Global.syveZo.econ_NuevaFactura_v2)().Last()
                    ' The billing line and the contract code are read before the window closes.
                    ' The code is joined from its two boxes.
                    factura = {n.cboLineaFacturacion.Text, n.TnumContrato1.Text & "/" & n.TnumContrato2.Text}
                    n.Close()
                End Sub)
            Assert.Equal({"Facturas Varias 2026", "2026/00001"}, factura)
            ' Last takes the newest row of this concept, since other rows of the same concept can
            ' already exist on the contract.
            Dim fila = p.Tabla("SELECT numfact, codcolegiado, importe, iva FROM AVISOS2015 WHERE numcontrato=1 AND concepto='Certificado colegial'").Rows.Cast(Of DataRow)().Last()
            Assert.Equal("Aviso " & CStr(fila("numfact")) & " guardado", texto)
            Assert.Equal(1, CInt(fila("codcolegiado")))
            ' The Certificado colegial line is 15 at 21 % VAT.
            Assert.Equal(15D, CDec(fila("importe")))
            Assert.Equal(21D, CDec(fila("iva")))
            Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(carpeta, "*.pdf", antes)))
            Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
            lector.Close()
            Assert.Contains("Certificado colegial", pagina)
        End Sub)
        ' Listados > Reclamaciones > Avisos de Gastos: the same window with no contract.
        EnModal(Of Global.syveZo.C_Avisos_Facturas)(Sub() DirectCast(p.Principal, Global.syveZo.fPrincipal).AvisosDeGastosToolStripMenuItem.PerformClick(), Sub(m) Assert.Equal(0, m.gridAvisos.Rows.Count))
        ' Neither of the two named incidences may have been logged since the test began.
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM logs WHERE id>@p0 AND incidencia IN ('Incidencia-322', 'Incidencia-126-1')", desde)))
    End Sub

    <Fact>
    Public Sub J41_Aviso_con_dos_lineas_iguales_muestra_la_suma_de_las_dos()
        ConContrato("C-2026/00001", Sub(f)
            Dim aviso As Object = Nothing, importe As Object = Nothing
            EnModal(Of Global.syveZo.C_Avisos_Facturas)(Sub() f.cmdCalcular.PerformClick(),
                Sub(m)
                    m.cmdNuevoAvisoFactura.PerformClick()
                    Celda(m.GridColegiados, "OnCellClick", 0)
                    ' The same concept is added twice to one notice.
                    For i = 1 To 2
                        m.cmdMasConceptos.PerformClick()
                        m.cmbConcepto.SelectedIndex = m.cmbConcepto.Items.IndexOf("Seguro RC profesional")
                        m.cmdAceptarConcepto.PerformClick()
                    Next
                    m.cmdGuardarFactura.PerformClick()
                    ' The notice number and its shown amount are read from the first grid row by
                    ' column name.
                    aviso = m.gridAvisos.Rows(0).Cells("NumIntger1").Value
                    importe = m.gridAvisos.Rows(0).Cells("Numerico1").Value
                End Sub)
            ' Both lines are stored under the same notice number.
            Assert.Equal(2L, CLng(p.Valor("SELECT COUNT(*) FROM AVISOS2015 WHERE numfact=@p0", aviso)))
            ' The shown amount must equal, to 2 decimal places, the sum over both lines of amount
            ' plus VAT minus withholding.
            Assert.Equal(CDbl(p.Valor("SELECT SUM(importe + importe * iva / 100 - importe * irpf / 100) FROM AVISOS2015 WHERE numfact=@p0", aviso)), CDbl(importe), 2)
        End Sub)
    End Sub

    <Fact>
    Public Sub J41_Aviso_con_medio_centimo_de_IVA_imprime_el_pie_como_las_lineas()
        ' The next notice number is MAX + 1, or 1 when the table is empty.
        Dim aviso = CLng(p.Valor("SELECT ISNULL(MAX(numfact), 0) + 1 FROM AVISOS2015"))
        ' The notice is inserted directly with 12,50 at 21 % and no withholding, so the printed
        ' amounts depend only on rounding.
        p.Valor("INSERT INTO AVISOS2015 (numfact, numcontrato, codcolegiado, fvccliente, fecha, concepto, importe, iva, irpf, pagado) VALUES (@p0, 1, 1, 0, @p1, 'Copia de planos', 12.5, 21, 0, 0)", aviso, Date.Today)
        ConContrato("C-2026/00001", Sub(f)
            Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
            Dim antes = p.Ficheros(carpeta, "*.pdf")
            EnModal(Of Global.syveZo.C_Avisos_Facturas)(Sub() f.cmdCalcular.PerformClick(),
                Sub(m)
                    ' The first notice in the grid is selected and printed.
                    m.gridAvisos.Rows(0).Cells(0).Selected = True
                    m.cmdImprimirAviso.PerformClick()
                End Sub)
            Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(carpeta, "*.pdf", antes)))
            Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
            lector.Close()
            ' 12,50 at 21 % is a tax of 2,625: the line and the footer both show 2,63 and 15,13.
            Assert.Equal(2, Text.RegularExpressions.Regex.Matches(pagina, "2,63 €").Count)
            Assert.Equal(2, Text.RegularExpressions.Regex.Matches(pagina, "15,13 €").Count)
        End Sub)
    End Sub

    <Fact>
    Public Sub J42_Liquidacion_del_contrato_guarda_un_aviso_de_honorarios()
        Dim desde = CLng(p.Valor("SELECT ISNULL(MAX(id), 0) FROM logs"))
        ConContrato("C-2026/00001", Sub(f)
            Dim texto As String = Nothing
            ' C_GestionCobro is ticked on the contract before the settlements window opens.
            p.Ui(Sub() f.C_GestionCobro.Checked = True)
            EnModal(Of Global.syveZo.C_LIQUIDACIONES)(Sub() f.cmdLiquidaciones.PerformClick(),
                Sub(m)
                    m.cmdNuevoAvisoFactura.PerformClick()
                    Celda(m.GridColegiados, "OnCellClick", 0)
                    m.cmdMasConceptos.PerformClick()
                    m.cmbConcepto.SelectedIndex = m.cmbConcepto.Items.IndexOf("Curso de formación")
                    m.cmdAceptarConcepto.PerformClick()
                    m.cmdGuardarFactura.PerformClick()
                    texto = m.lblMensajes.Text
                    ' Pressed again: a new blank notice, its lines' grid formatted (no Incidencia-322, "--xx35--").
                    m.cmdNuevoAvisoFactura.PerformClick()
                End Sub)
            Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM logs WHERE id>@p0 AND incidencia='Incidencia-322'", desde)))
            ' Single requires exactly one notice of this concept on the contract.
            Dim fila = p.Tabla("SELECT numfact, codcolegiado, importe FROM AVISOS2015 WHERE numcontrato=1 AND concepto='Curso de formación'").Rows.Cast(Of DataRow)().Single()
            Assert.Equal("Aviso " & CStr(fila("numfact")) & " guardado", texto)
            Assert.Equal(1, CInt(fila("codcolegiado")))
            ' The concept is billed at 120.
            Assert.Equal(120D, CDec(fila("importe")))
        End Sub)
    End Sub

    ' Granada's fee of an urgent contract: the urgency supplement is the urgent-procedures rate.
    <Fact>
    Public Sub J42_Tarifa_de_Granada_de_un_contrato_urgente_toma_el_suplemento_de_urgencia()
        Dim provincia = Global.syveZo.variables.G_ProvinciaColegio
        ' The province global is set to Granada for this test only and restored in Finally.
        Global.syveZo.variables.G_ProvinciaColegio = "GRANADA"
        Try
            ConContrato("C-2026/00001", Sub(f)
                Dim urgente As Object = Nothing
                ' The contract is marked urgent before its settlement is calculated.
                p.Ui(Sub() f.cchkUrgente.Checked = True)
                EnModal(Of Global.syveZo.C_LIQUIDACIONES)(Sub() f.cmdLiquidaciones.PerformClick(),
                    Sub(m)
                        m.cmdNuevoAvisoFactura.PerformClick()
                        m.Button3.PerformClick()
                        ' vSuplementoUrgente is a private field of the settlements window, read by
                        ' reflection.
                        urgente = GetType(Global.syveZo.C_LIQUIDACIONES).GetField("vSuplementoUrgente", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m)
                    End Sub)
                ' The supplement must equal the program's urgent-procedures rate,
                ' G_GestionesUrgentes.
                Assert.Equal(Global.syveZo.variables.G_GestionesUrgentes, CDbl(urgente))
            End Sub)
        Finally
            Global.syveZo.variables.G_ProvinciaColegio = provincia
        End Try
    End Sub

    <Fact>
    Public Sub J43_Carta_de_reclamacion_a_la_propiedad_en_PDF()
        ConContrato("C-2026/00001", Sub(f)
            Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
            Dim antes = p.Ficheros(carpeta, "*.pdf")
            ' Stays -1 if the letters window never opens.
            Dim filas As Integer = -1
            ' A settlement of the contract's fees, billed to its owner.
            p.Valor("INSERT INTO FACTLIQUIDACION2026 (flnumfact, flcodcolegiado, flpropietario, flnumcontrato, flfecha, flconcepto, flhonorarios, flconceptoshonorarios1, flcantidadhonorarios1, fliva, flporcentajeirpf, fltransferenciaelectronica) VALUES (1, 1, 1, 1, @p0, 'LIQUIDACION', 920, 'HONORARIOS DIRECCION DE OBRA', 920, 21, 15, 0)", Date.Today)
            p.Ui(Sub() f.C_GestionCobro.Checked = True)
            ' Crear facturas propiedad, then the owners' panel's Crear Facturas: the owner's claim letters.
            EnModal(Of Global.syveZo.C_LIQUIDACIONES)(Sub() f.cmdLiquidaciones.PerformClick(),
                Sub(m)
                    ' The settlement row is made current before the owner's invoices are created.
                    m.GridLiquidacion.CurrentCell = m.GridLiquidacion.Rows(0).Cells("NumIntger1")
                    m.cmdCrearFacturasPropiedad.PerformClick()
                    m.CrearFacturasPropiedad2.PerformClick()
                    m.Button5.PerformClick()
                    m.cmdReclamaciones.PerformClick()
                End Sub,
                Sub() EnModalInterior(Of Global.syveZo.C_Reclamacion_Cartas)(
                    Sub(c)
                        filas = c.midatagrid.Rows.Count
                        ' A cell of the first letter row is made current before printing.
                        c.midatagrid.CurrentCell = c.midatagrid.Rows(0).Cells(1)
                        c.CmdImprimir.PerformClick()
                    End Sub))
            ' The five letter models for the owner each hold 975,20, which is the 920 fee plus
            ' 193,20 VAT (21 %) minus 138 withholding (15 %).
            Assert.Equal({975.2D, 975.2D, 975.2D, 975.2D, 975.2D}, p.Tabla("SELECT acimporte FROM avisoscartas WHERE acfacturaorigentabla='FACTLIQUIDACION2026' AND acfacturaorigen=1 AND accodpropietario=1 ORDER BY acmodelo").Rows.Cast(Of DataRow)().Select(Function(r) CDec(r(0))).ToArray())
            ' The letters grid shows six rows.
            Assert.Equal(6, filas)
            Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(carpeta, "*.pdf", antes)))
            Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
            lector.Close()
            ' The fixture owner is named on the letter.
            Assert.Contains("PROMOTORA DE PRUEBA SA", pagina)
            ' The footer's subtotal, VAT and total are worked out on the fee, not on the stored total.
            For Each cifra In {"920,00 €", "193,20 €", "1.113,20 €"}
                Assert.Contains(cifra, pagina)
            Next
        End Sub)
    End Sub

    <Fact>
    Public Sub J43_Carta_de_reclamacion_de_un_colegio_de_Alava_en_PDF()
        ' A model '0' letter for contract 2: fees of 100 plus 21 % VAT give the stored 121.
        p.Valor("INSERT INTO avisoscartas (accodpropietario, acccolegiado, acncontrato, acfechaemision, acimporte, aciva, acirpf, acirpf_vi, acmodelo, acnumaviso, acimpreso, acpagado, acconceptoshonorarios1, accantidadhonorarios1) VALUES (1, 1, 2, @p0, 121, 21, 0, 0, '0', 1, 0, 0, 'HONORARIOS', 100)", Date.Today)
        ' The id of the letter just inserted is read back as the table's highest id.
        Dim id = CLng(p.Valor("SELECT MAX(id) FROM avisoscartas"))
        ' The letter is written to temporales as C<member number>REC<id>.pdf, over any earlier one.
        Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim carta = "C*REC" & id & ".pdf"
        For Each vieja In p.Ficheros(carpeta, carta)
            IO.File.Delete(vieja)
        Next
        Dim provincia = Global.syveZo.variables.G_ProvinciaColegio
        Global.syveZo.variables.G_ProvinciaColegio = "ALAVA"
        Try
            ' Listados > Cartas Reclamación Propiedad: imprimir on the letter (model 0, the invoice notice).
            EnModal(Of Global.syveZo.C_Reclamacion_Cartas)(Sub() DirectCast(p.Principal, Global.syveZo.fPrincipal).CartasReclamaciónPropiedadToolStripMenuItem.PerformClick(),
                Sub(c)
                    ' The letter row is found by its id column, not by its position in the grid.
                    c.midatagrid.CurrentCell = c.midatagrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CLng(r.Cells("id").Value) = id).Cells(1)
                    c.CmdImprimir.PerformClick()
                End Sub)
        Finally
            Global.syveZo.variables.G_ProvinciaColegio = provincia
        End Try
        ' Single requires exactly one file matching C*REC<id>.pdf, since older ones were deleted
        ' above.
        Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Ficheros(carpeta, carta).Single()))
        Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
        lector.Close()
        ' Alava's footer (withholding and data-protection notes) is drawn outside the page's text
        ' object: text objects (BT ... ET) do not nest.
        Assert.Contains("Bezeroaren", pagina)
        ' Only lines that are exactly "BT" or "ET" are kept and joined, and the pattern accepts
        ' only pairs that alternate. BT, ET, BT, ET gives "BTETBTET" and passes; BT, BT, ET, ET
        ' gives "BTBTETET" and fails.
        Assert.Matches("^(BTET)+$", String.Concat(pagina.Split(ChrW(10)).Where(Function(l) l = "BT" OrElse l = "ET")))
    End Sub

    <Fact>
    Public Sub J44_Asignar_una_tarifa_al_contrato_desde_las_normas()
        ConContrato("C-2026/00001", Sub(f)
            Dim tarifa As String = Nothing
            EnModal(Of Global.syveZo.C_Normas)(Sub() f.cmdTarifa.PerformClick(),
                Sub(m)
                    ' Node N2 is selected by its key, and the selection fills the visa tariff
                    ' label.
                    m.miTreeView.SelectedNode = m.miTreeView.Nodes("N2")
                    ' The label is read before CmdNorma assigns the norm to the contract.
                    tarifa = m.lblTarifaVisado.Text
                    m.CmdNorma.PerformClick()
                End Sub)
            Assert.Equal("40,00 €", tarifa)
            ' The contract's Norma box now shows N2.
            p.Ui(Sub() Assert.Equal("N2", f.Norma.Text))
        End Sub)
    End Sub

    <Fact>
    Public Sub J45_Historico_de_movimientos_muestra_y_anota_movimientos()
        ConContrato("C-2026/00001", Sub(f)
            Dim filas As Integer = -1
            EnModal(Of Global.syveZo.C_Movimientos)(Sub() f.cmdObservaciones.PerformClick(),
                Sub(m)
                    m.txtDenominacion.Text = "LLAMADA"
                    m.txtDescripcion.Text = "Llamada al promotor"
                    m.cmdAgregar.PerformClick()
                    ' The grid's DataTable is filtered on the new denomination, so exactly one
                    ' LLAMADA row is expected.
                    filas = DirectCast(m.gridMovimientos.DataSource, DataTable).Select("mov_denominacion='LLAMADA'").Length
                End Sub)
            Assert.Equal(1, filas)
            Dim fila = p.Tabla("SELECT mov_descripcion, mov_usuario FROM contrato_movimientos WHERE mov_ncontrato=1 AND mov_denominacion='LLAMADA'").Rows(0)
            Assert.Equal("Llamada al promotor", CStr(fila("mov_descripcion")))
            ' The movement is recorded under the logged-in user.
            Assert.Equal("Administrador", CStr(fila("mov_usuario")))
        End Sub)
    End Sub

    <Fact>
    Public Sub J46_Almacen_crea_un_contenedor_y_guarda_su_ubicacion()
        ConContrato("C-2026/00001", Sub(f)
            Dim texto As String = Nothing
            Dim numero As String = Nothing, contenido As String = Nothing, encontrados As Integer
            EnModal(Of Global.syveZo.Almacen)(Sub() f.AlmacenToolStripMenuItem.PerformClick(),
                Sub(m)
                    ' New puts the new container's number in the combo, and it is read straight
                    ' away.
                    Programa.Clic(m.CmdNuevo)
                    numero = m.CmbContenedor.Text
                    m.TxtPasillo.Text = "P3"
                    m.TxtCelda.Text = "C7"
                    m.CmdGuardar.PerformClick()
                    ' The save confirmation names the container.
                    texto = m.LblResultado2.Text
                    ' The contracts since 2025 found, ticked and stored in the container with ">>".
                    m.DTPdesde.Value = #1/1/2025#
                    Programa.Clic(m.CmdBuscar)
                    For Each expediente As DataGridViewRow In m.DGExpedientes.Rows
                        ' Each contract found is ticked in the almacenar column before ">>" stores
                        ' them.
                        expediente.Cells("almacenar").Value = True
                    Next
                    Programa.Clic(m.LblAgregar)
                    encontrados = m.DGExpedientes.Rows.Count
                    ' The label text and the container grid's row count are joined, to be compared
                    ' in one assertion.
                    contenido = m.LblResultado2.Text & " " & m.DGContenedor.Rows.Count
                End Sub)
            ' The container number starts with the server's year.
            Assert.Equal(CStr(Year(Global.syveZo.variables.G_FechaServidor_S)), numero.Substring(0, 4))
            Assert.Equal("El contenedor: " & numero & " se ha guardado correctamente", texto)
            ' At least two contracts since 2025 are expected.
            Assert.True(encontrados >= 2, encontrados & " expedientes")
            ' The label reads "Expediente(s): n" and the container grid has n rows, n being the
            ' number of contracts found.
            Assert.Equal("Expediente(s): " & encontrados & " " & encontrados, contenido)
            ' The container holds as many stored contract rows as were found.
            Assert.Equal(CLng(encontrados), CLng(p.Valor("SELECT COUNT(*) FROM almacen_visados, almacen WHERE avclave=clave AND num_contenedor=@p0", numero)))
            Dim fila = p.Tabla("SELECT ub_pasillo, ub_celda FROM almacen WHERE num_contenedor=@p0", numero).Rows(0)
            Assert.Equal("P3", CStr(fila("ub_pasillo")))
            Assert.Equal("C7", CStr(fila("ub_celda")))
        End Sub)
    End Sub

    <Fact>
    Public Sub J46_Almacen_un_expediente_pasado_a_otro_contenedor_queda_solo_en_este()
        ConContrato("C-2026/00001", Sub(f)
            Dim numeros As New List(Of String)
            EnModal(Of Global.syveZo.Almacen)(Sub() f.AlmacenToolStripMenuItem.PerformClick(),
                Sub(m)
                    m.DTPdesde.Value = #1/1/2025#
                    ' Stored in one new container, then in a second one.
                    For i = 1 To 2
                        Programa.Clic(m.CmdNuevo)
                        numeros.Add(m.CmbContenedor.Text)
                        Programa.Clic(m.CmdBuscar)
                        For Each expediente As DataGridViewRow In m.DGExpedientes.Rows
                            If CStr(expediente.Cells("Expediente").Value) = "C-2026/00001" Then expediente.Cells("almacenar").Value = True
                        Next
                        Programa.Clic(m.LblAgregar)
                    Next
                End Sub)
            Dim contenedores = p.Tabla("SELECT num_contenedor FROM almacen_visados, almacen WHERE avclave=clave AND avncontrato=1").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
            ' Only the second container is left for contract 1, so moving the contract took it out
            ' of the first.
            Assert.Equal({numeros(1)}, contenedores)
        End Sub)
    End Sub

    <Fact>
    Public Sub J47_Volcar_a_Excel_la_busqueda_de_contratos()
        Dim b = Busqueda()
        Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
        ' "*.xls*" matches both .xls and .xlsx output.
        Dim antes = p.Ficheros(carpeta, "*.xls*")
        p.Ui(Sub()
                 b.cbo_busqueda0.Text = "Expediente"
                 b.txt_busqueda0.Text = "C-2026/00001"
                 Programa.Clic(b.cmd_buscar)
                 b.VolcarAExcelLaBúsquedaToolStripMenuItem.PerformClick()
             End Sub)
        Dim ruta = p.Nuevo(carpeta, "*.xls*", antes)
        ' The workbook is loaded from the bytes returned by Programa.Leer, through a MemoryStream.
        Dim hoja = New ClosedXML.Excel.XLWorkbook(New IO.MemoryStream(Programa.Leer(ruta))).Worksheets.First()
        ' Cell A1 holds the list title.
        Assert.Equal("LISTADO DE EXPEDIENTES", hoja.Cell(1, 1).GetString())
        ' The contract may be in any used cell of the sheet.
        Assert.Contains("C-2026/00001", hoja.RangeUsed().Cells().Select(Function(c) c.GetString()))
    End Sub

    ' Listados > Punteo de VISADO Excel for February 2026: contract 1 (visa date 10/02/2026) with its date under FECHA VISADO.
    <Fact>
    Public Sub J47_Punteo_de_visado_en_Excel_pone_la_fecha_de_visado_bajo_su_titulo()
        Dim b = Busqueda()
        Dim antes = p.Ficheros(Excel, "*.xlsx")
        ' Two answers are queued: the first and the last day of February 2026.
        p.Responder(Programa.Escribir("01/02/2026"))
        p.Responder(Programa.Escribir("28/02/2026"))
        p.Ui(Sub() b.PunteoDeVISADOExcelToolStripMenuItem.PerformClick())
        Dim hoja = New ClosedXML.Excel.XLWorkbook(New IO.MemoryStream(Programa.Leer(p.Nuevo(Excel, "*.xlsx", antes)))).Worksheets.First()
        ' Cell C5 holds the FECHA VISADO header.
        Assert.Equal("FECHA VISADO", hoja.Cell(5, 3).GetString())
        ' The contract's row is found in column A.
        Dim fila = hoja.Column(1).CellsUsed().Single(Function(c) c.GetString() = "C-2026/00001").Address.RowNumber
        ' Column C of that row holds the visa date as a date value.
        Assert.Equal(#2/10/2026#, hoja.Cell(fila, 3).GetDateTime())
    End Sub

    ' Listados > Punteo de FACTURACIÓN from December 2025 to March 2026: the invoices of both years' tables, in order.
    <Fact>
    Public Sub J47_Punteo_de_facturacion_de_dos_anos()
        ' Invoice 7 of 15/12/2025 is added to the 2025 table, so the range spans both years'
        ' tables.
        p.Valor("INSERT INTO FACTVARIOSCUOTA2025 (numfact, codcolegiado, concepto, importe, fecha, iva, pagado, numcontrato, fvccliente) VALUES (7, 1, 'Certificado colegial', 15, '2025-12-15', 21, 0, 0, 0)")
        Dim b = Busqueda()
        Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
        ' This listing is written to temporales as .xls.
        Dim antes = p.Ficheros(carpeta, "*.xls")
        p.Responder(Programa.Escribir("01/12/2025"))
        p.Responder(Programa.Escribir("31/03/2026"))
        p.Ui(Sub() b.PunteoDeFACTURACIÓNPDFToolStripMenuItem.PerformClick())
        Dim hoja = New ClosedXML.Excel.XLWorkbook(New IO.MemoryStream(Programa.Leer(p.Nuevo(carpeta, "*.xls", antes)))).Worksheets.First()
        ' After the two header cells, 2025's invoice 7 comes before 2026's invoice 1.
        Assert.Equal({"7", "1"}, hoja.Column(1).CellsUsed().Skip(2).Select(Function(c) c.GetString()).ToArray())
    End Sub

    ' Search > Libros: the lists of order and incident books given between two dates.
    <Fact>
    Public Sub J48_Listados_de_libros_de_ordenes_y_de_incidencias()
        Dim b = Busqueda()
        Dim listas = p.Ui(Function()
                              ' Both menus open their windows without blocking, and each is then
                              ' found as the single open window of its type.
                              b.LibrosDeÓrdenesToolStripMenuItem.PerformClick()
                              b.LibrosDeIncidenciasToolStripMenuItem.PerformClick()
                              Dim o = Application.OpenForms.OfType(Of Global.syveZo.C_ListadoLibroOrdenes)().Single()
                              Dim i = Application.OpenForms.OfType(Of Global.syveZo.C_ListadoLibroIncidencias)().Single()
                              ' Each search starts on 1/1/2026.
                              o.dtpDesde.Value = #1/1/2026# : o.cmdBuscar.PerformClick()
                              i.dtpDesde.Value = #1/1/2026# : i.cmdBuscar.PerformClick()
                              ' The DataTables are kept, so they can still be checked after the
                              ' windows close.
                              Dim r = {DirectCast(o.gridLibros.DataSource, DataTable), DirectCast(i.gridLibros.DataSource, DataTable)}
                              o.Close() : i.Close()
                              Return r
                          End Function)
        ' The books of contract 1 given on 02/03/2026 and 03/03/2026.
        Assert.Contains(listas(0).Rows.Cast(Of DataRow)(), Function(r) CStr(r("locontrato")) = "1" AndAlso CDate(r("lofecha")) = #3/2/2026#)
        Assert.Contains(listas(1).Rows.Cast(Of DataRow)(), Function(r) CStr(r("licontrato")) = "1" AndAlso CDate(r("lifecha")) = #3/3/2026#)
    End Sub

    <Fact>
    Public Sub J49_Eliminar_bloqueos_de_contratos_y_de_visados()
        ConContrato("C-2026/00001", Sub(f)
            ' An open contract is locked.
            Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contratos_bloqueo WHERE ncontratobloqueado=1")))
            Dim b = Busqueda()
            p.Ui(Sub()
                     ' The visa-code flag is set to 1 through the program's own LanzarSQL on "cn",
                     ' so that removing visa locks has something to clear.
                     Global.syveZo.funcionesGenerales.LanzarSQL("UPDATE variables SET vvalori=1 WHERE vnombre='CalculandoCodigoVisado'", "cn")
                     b.EliminarBloqueoDeContratosToolStripMenuItem.PerformClick()
                     b.EliminarBloqueoDeVisadosToolStripMenuItem.PerformClick()
                 End Sub)
            ' All lock rows are gone, not only this contract's.
            Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM contratos_bloqueo")))
            ' The visa-code flag is back to 0.
            Assert.Equal(0, CInt(p.Valor("SELECT vvalori FROM variables WHERE vnombre='CalculandoCodigoVisado'")))
        End Sub)
    End Sub
    ' Agency mode: fondo "contr. internos", the internal contracts' search, a double-click opens the
    ' contract (college database) and ESTADÍSTICA shows its statistics sheet.
    <Fact>
    Public Sub J50_Buscar_y_abrir_un_contrato_interno_con_su_estadistica_y_su_panel_MUSAAT()
        ' The highest log id before anything runs.
        Dim desde = CLng(p.Valor("SELECT ISNULL(MAX(id), 0) FROM logs"))
        ' The start screen as an agency's start lays it out (the button is shown only then).
        Dim b = p.Ui(Function()
                         ' G_MODO_TRABAJO is a global. It is Agencia only while a new background
                         ' window is created, shown and clicked, and is then restored in Finally,
                         ' where the extra window is also closed.
                         Dim modo = Global.syveZo.variables.G_MODO_TRABAJO
                         Global.syveZo.variables.G_MODO_TRABAJO = "Agencia"
                         Dim agencia As New Global.syveZo.fprincipal_fondo With {.MdiParent = p.Principal}
                         Try
                             agencia.Show()
                             agencia.cmdContratosInternos.PerformClick()
                         Finally
                             Global.syveZo.variables.G_MODO_TRABAJO = modo
                             agencia.Close()
                         End Try
                         ' The internal contracts' search opened by the button is read from its
                         ' global.
                         Return Global.syveZo.variables.Public_form_fBusquedasContratosInternos
                     End Function)
        ' Nothing here means the button did not open the internal search.
        Assert.NotNull(b)
        ' The internal contract is searched and opened with a double-click; Single requires
        ' exactly one window.
        Dim f = p.Abiertos(Of Global.syveZo.fCONTRATOSInterno)(Sub()
                                                                    b.cbo_busqueda0.Text = "Expediente"
                                                                    b.txt_busqueda0.Text = "I-2026/0001"
                                                                    Programa.Clic(b.cmd_buscar)
                                                                    Programa.DobleClic(b.fxg_busqueda, 0)
                                                                End Sub).Single()
        Try
            Dim superficie As Double
            p.Ui(Sub() Assert.Equal("I-2026/0001", f.CodExpediente.Text))
            ' The statistics sheet shows a surface total of 200.
            EnModal(Of Global.syveZo.festadisticaCinternos)(Sub() f.cmdEstadistica.PerformClick(), Sub(m) superficie = CDbl(m.TColegiado49.Text))
            Assert.Equal(200.0, superficie)
            ' Otros > RENUNCIA DE CONTRATOS: the selected member's renunciation, as the renuncias button
            ' shows it for the college database (read only).
            Dim renuncia As String = Nothing
            EnModal(Of Global.syveZo.fRenuncias)(Sub()
                                                     ' The official-number cell of the first member row
                                                     ' is made current before the menu is pressed.
                                                     f.GridColegiados.CurrentCell = f.GridColegiados.Rows(0).Cells("CColegiadoOficial")
                                                     f.DemoNuevaRenunciaDeContratoToolStripMenuItem.PerformClick()
                                                 End Sub, Sub(m) renuncia = m.lblseguro.Text)
            ' The label starts with the member's official number and name.
            Assert.StartsWith("Colegiado(2001) - PRUEBA INTERNO, JUAN:", renuncia)
            ' "..." (site) with the contracts' search closed: the internal search keeps its one page.
            p.Ui(Sub()
                     ' The ?. operator skips the close when no contracts' search is open.
                     Global.syveZo.variables.Public_form_fBusquedasContratos?.Close()
                     f.cmdEmplazamiento.PerformClick()
                     ' The tab captions are compared as a whole, so an extra tab would fail the
                     ' test.
                     Assert.Equal({"Buscar Expediente"}, b.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text).ToArray())
                 End Sub)
            ' musaat: the panel lists the contract's member; sociedad, for a member who is not a company, shows nothing and logs no error.
            p.Ui(Sub()
                     f.Button1.PerformClick()
                     ' Last takes the newest panel of that type.
                     Dim m = Application.OpenForms.OfType(Of Global.syveZo.fComunicacionesMUSAAT)().Last()
                     ' Its second combo lists only the contract's member.
                     Assert.Equal({"PRUEBA INTERNO JUAN"}, m.ComboBox2.Items.Cast(Of String)().ToArray())
                     m.Close()
                     f.cmdSociedad.PerformClick()
                 End Sub)
            ' No log entry at all may have been written since the test began.
            Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM logs WHERE id>@p0", desde)))
            ' A separate connection is opened with cnColegio's connection string, so the lock
            ' count is read from the college database.
            Using c As New SqlClient.SqlConnection(Global.syveZo.variables.cnColegio.ConnectionString)
                c.Open()
                ' The open internal contract holds one lock row for contract 1 there.
                Assert.Equal(1, CInt(New SqlClient.SqlCommand("SELECT COUNT(*) FROM contratos_bloqueo WHERE ncontratobloqueado=1", c).ExecuteScalar()))
            End Using
            ' The members' grid (Incidencia-235) and the site search (Incidencia-265-2) load without errors.
            Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM logs WHERE id>@p0 AND incidencia IN ('Incidencia-235', 'Incidencia-265-2')", desde)))
        Finally
            ' The internal contract is closed even when an assertion fails.
            p.Ui(Sub() f.Close())
        End Try
    End Sub
End Class

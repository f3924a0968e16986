''' <summary>
''' Registers, agenda, help and web pages, statistics, listings, job-pool lists, disks and mass
''' mail (jobs J76 to J95), each from the start screen or the main menu.
''' </summary>
<Collection("Programa")>
Public Class ListadosTests
    ''' <summary>
    ''' Shared driver of the program under test, used here to run steps on the UI thread (Ui), queue
    ''' answers for the next windows or message boxes (Responder), pick up newly opened forms
    ''' (Nuevas, Abiertos), query the database (Valor, Tabla) and list files (Ficheros).
    ''' </summary>
    Private ReadOnly p As Programa

    ''' <summary>
    ''' xUnit hands the same Programa instance to every class in the "Programa" collection, so the
    ''' running program, its database and its open windows carry over from one test to the next.
    ''' </summary>
    Public Sub New(programa As Programa)
        p = programa
    End Sub

    ' The start screen, shown again (Ventanas > Activar Menú) in case a step before hid it.
    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        ' Clicking the menu item first makes sure a start screen is showing. First with Visible
        ' then picks the shown one among any hidden instances, and throws if none is visible.
        Dim mostrar = Function()
                          Menu().ActivarMenúToolStripMenuItem.PerformClick()
                          Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First(Function(f) f.Visible)
                      End Function
        ' Fondo is called both from the test thread and from inside steps already on the UI
        ' thread, so it marshals through p.Ui only when InvokeRequired says so; otherwise the
        ' lambda runs directly.
        Return If(p.Principal.InvokeRequired, p.Ui(mostrar), mostrar())
    End Function

    Private Function Menu() As Global.syveZo.fPrincipal
        ' DirectCast throws InvalidCastException if the main window is not an fPrincipal, so the
        ' menu items used below are reached only on that form.
        Return DirectCast(p.Principal, Global.syveZo.fPrincipal)
    End Function

    ' Mono here has no program to open a web page, a folder or a file with (the desktop's "open"):
    ' Process.Start of one fails with Win32Exception ("Cannot find the specified file"). A step that
    ' ends by opening one either succeeds or fails there; the work before it is done.
    Private Sub Abriendo(paso As Action, Optional manejador As String = Nothing)
        Try
            ' This is the same marshalling choice as in Fondo: the step runs on the UI thread
            ' whether Abriendo is called from the test thread or from inside another step.
            If p.Principal.InvokeRequired Then p.Ui(paso) Else paso()
        Catch ex As Exception
            ' When the step went through p.Ui, the original exception arrives wrapped, so its
            ' InnerException is examined; a direct call yields the exception itself.
            Dim causa = If(p.Principal.InvokeRequired, If(ex.InnerException, ex), ex)
            ' Anything other than a Win32Exception raised from Process.Start, every assertion
            ' failure included, is rethrown unchanged, so only the final opening may fail quietly.
            If Not TypeOf causa Is System.ComponentModel.Win32Exception OrElse Not causa.StackTrace.Contains("Process.Start") Then Throw
            ' With a handler name given, the stack trace must include it, which proves the failed
            ' opening came from that click handler. Without one, any Process.Start failure is
            ' accepted, and a step that succeeds is not checked at all.
            If manejador IsNot Nothing Then Assert.Contains(manejador, causa.StackTrace)
        End Try
    End Sub

    ' What a step wrote on the console (the Internet Explorer stand-in notes each address there).
    Private Function Consola(paso As Action) As String
        ' Console.Out is process-wide, so anything else written to the console while the step runs
        ' is captured too; the previous writer is kept so it can be put back.
        Dim anterior = Console.Out
        Dim escrito As New IO.StringWriter
        Console.SetOut(escrito)
        Try
            ' The step always goes through p.Ui here, unlike Abriendo, which decides by
            ' InvokeRequired.
            p.Ui(paso)
        Finally
            ' Restoring in Finally keeps a failing step from leaving later tests writing into this
            ' StringWriter.
            Console.SetOut(anterior)
        End Try
        ' Only text written during the step is returned; an exception from the step propagates
        ' after the restore, and then nothing is returned.
        Return escrito.ToString()
    End Function

    ' The files a step wrote into the program's temporary folder (templates copied and filled) or
    ' that the Excel and Word stand-ins saved when shown; newest last.
    Private Function Escritos(paso As Action, Optional patron As String = "*") As List(Of String)
        ' The three folders are scanned together, so a step's output is found whether the program
        ' wrote it itself or through the output folders of the Excel and Word Application types.
        Dim carpetas = {Global.syveZo.variables.G_PathReportsNET_temporales, Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida, Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida}
        ' The snapshot is taken before the step. ToList forces it now; a deferred query would run
        ' after the step and already see the new files.
        Dim antes = carpetas.SelectMany(Function(c) p.Ficheros(c, patron)).ToList()
        ' Running through Abriendo lets a step that ends by opening its written file still return
        ' its list when that opening fails.
        Abriendo(paso)
        ' Except drops every path that already existed, so a file rewritten in place under the
        ' same name is not reported. Sorting by last write time puts the newest last, which
        ' callers take with Last() or expect alone with Single().
        Return carpetas.SelectMany(Function(c) p.Ficheros(c, patron)).Except(antes).OrderBy(Function(f) IO.File.GetLastWriteTimeUtc(f)).ToList()
    End Function

    ' Opens a modal window with a step and works in it. The work is posted to the window's own message
    ' loop (not run inside the harness's answer), so the message boxes it raises are answered too.
    Private Sub EnVentana(Of T As Form)(abrir As Action, trabajo As Action(Of T))
        ' The handler is queued before the window opens because p.Ui(abrir) does not return while
        ' the modal is shown; the handler receives the opened form as f.
        p.Responder(Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                                 Try
                                                                     ' DirectCast throws if the first window to open is
                                                                     ' not a T; that exception still reaches the Finally,
                                                                     ' so the window is closed anyway.
                                                                     trabajo(DirectCast(f, T))
                                                                 Finally
                                                                     ' Closing in Finally lets ShowDialog return even
                                                                     ' when trabajo fails an assertion, so the test ends
                                                                     ' with that failure instead of waiting on the open
                                                                     ' modal.
                                                                     f.Close()
                                                                 End Try
                                                             End Sub)))
        ' This returns only after the modal has been closed, so values that trabajo stored in
        ' captured variables are ready for the asserts that follow.
        p.Ui(abrir)
    End Sub

    ' A workbook the program saved (under .xls too: the stand-in writes .xlsx content).
    Private Shared Function Hojas(fichero As String) As ClosedXML.Excel.XLWorkbook
        ' The whole file is read into memory first, so the workbook keeps no handle on the
        ' program's file while it is inspected.
        Return New ClosedXML.Excel.XLWorkbook(New IO.MemoryStream(IO.File.ReadAllBytes(fichero)))
    End Function

    <Fact>
    Public Sub J76_Registro_de_entradas_de_la_Fundacion_y_del_COAAT_guarda_numera_y_busca()
        ' Fundación > Registro > Entradas: two entries in a row, each listed after saving.
        Dim fundacion = p.Nuevas(Of Global.syveZo.frm_registros_generales)(Sub() Menu().EntradasToolStripMenuItem2.PerformClick()).Single()
        For Each asunto In {"DONACION", "CONVENIO"}
            p.Ui(Sub()
                     fundacion.cbo_datos.Text = "Instancia"
                     fundacion.txtDatos3.Text = "AYUNTAMIENTO DE PRUEBA"
                     fundacion.txt_datos2.Text = asunto
                     fundacion.btn_guardar.PerformClick()
                 End Sub)
        Next
        p.Ui(Sub()
                 ' Rows are read after both saves. Skipping the new-row placeholder, column 4 must
                 ' hold the later subject first and then the earlier one.
                 Assert.Equal({"CONVENIO", "DONACION"}, fundacion.G_Busqueda.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(4).Value)).ToArray())
                 fundacion.Close()
             End Sub)
        ' Then the COAAT register.
        Dim f = p.Nuevas(Of Global.syveZo.frm_registros_generales)(Sub() Fondo().cmdCOAATRegEntrada.PerformClick()).Single()
        ' The year comes from the server's working date, not the machine clock, because that is
        ' the year the proposed numbers carry.
        Dim anio = Global.syveZo.variables.G_FechaServidor_S.Year
        Dim numeros As New List(Of String)
        For Each asunto In {"SOLICITUD DE VISADO", "ALEGACIONES"}
            p.Ui(Sub()
                     ' The number is read before saving because the form proposes it before the
                     ' entry exists and replaces it with the next one after the save.
                     numeros.Add(f.TB_Numero.Text)
                     f.cbo_datos.Text = "Instancia"
                     f.txtDatos3.Text = "AYUNTAMIENTO DE PRUEBA"
                     f.txt_datos2.Text = asunto
                     f.btn_guardar.PerformClick()
                 End Sub)
        Next
        ' Numbers run per year, "RE/<year>-" and five digits.
        Dim siguiente = Function(n As String) "RE/" & anio & "-" & Format(CInt(n.Substring(8)) + 1, "00000")
        Assert.Matches("^RE/" & anio & "-\d{5}$", numeros(0))
        ' The second entry must take exactly the successor of the first, so no number is skipped
        ' between saves.
        Assert.Equal(siguiente(numeros(0)), numeros(1))
        ' The database row stored under the second number must carry the second subject, which
        ' ties the number shown on screen to the saved entry.
        Assert.Equal("ALEGACIONES", CStr(p.Valor("SELECT reconceptoasunto FROM registro_entradas WHERE renumeroentrada=@p0", numeros(1))))
        ' After saving, the grid lists this month's entries, newest first, and the next number is proposed.
        p.Ui(Sub()
                 Assert.Equal(numeros(1), CStr(f.G_Busqueda.Rows(0).Cells(0).Value))
                 Assert.Equal(siguiente(numeros(1)), f.TB_Numero.Text)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub J76_La_busqueda_desde_hoy_lista_la_entrada_de_hoy()
        Dim f = p.Nuevas(Of Global.syveZo.frm_registros_generales)(Sub() Fondo().cmdCOAATRegEntrada.PerformClick()).Single()
        p.Ui(Sub()
                 ' The proposed number is kept before saving, since the save moves TB_Numero on to
                 ' the next one.
                 Dim numero = f.TB_Numero.Text
                 f.cbo_datos.Text = "Instancia"
                 f.txtDatos3.Text = "AYUNTAMIENTO DE PRUEBA"
                 f.txt_datos2.Text = "ENTRADA DE HOY"
                 f.btn_guardar.PerformClick()
                 ' The entry bears the working date; a search from that same day lists it.
                 f.Desde.Value = Global.syveZo.variables.G_FechaServidor_S
                 ' Setting Desde to the working date itself, not a day earlier, checks that the
                 ' lower bound of the search includes that day.
                 f.buscar.PerformClick()
                 Assert.Contains(numero, f.G_Busqueda.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub J77_Agenda_nuevo_aviso_se_lista_y_se_elimina()
        ' cmdUsuarios on the start screen opens the agenda grid; the notice form then comes from
        ' the grid's Nuevo button.
        Dim g = p.Nuevas(Of Global.syveZo.fAgenda_grid)(Sub() Fondo().cmdUsuarios.PerformClick()).Single()
        Dim a = p.Nuevas(Of Global.syveZo.AvisoAgenda)(Sub() g.btn_nuevo.PerformClick()).Single()
        p.Ui(Sub()
                 ' The recipient defaults to the logged-in user.
                 Assert.Equal(Global.syveZo.variables.G_Login_S, a.cmbPara.Text)
                 a.txtTitulo.Text = "LLAMAR A PRUEBA"
                 a.txtObserv.Text = "Recordatorio de la agenda"
                 ' Three days back keeps the date before today, which is within the range the grid
                 ' lists.
                 a.avisoFecha.Value = Global.syveZo.variables.G_FechaServidor_S.AddDays(-3)
                 a.btn_guardar.PerformClick()
             End Sub)
        ' Single fails if another notice with this title exists, since the title is the only
        ' lookup key.
        Dim fila = p.Tabla("SELECT id, para, pendiente FROM agenda_avisos WHERE tituloaviso=@p0", "LLAMAR A PRUEBA").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(Global.syveZo.variables.G_Login_S, CStr(fila("para")))
        ' A new notice is stored as pending, which is one of the conditions for the grid to list
        ' it.
        Assert.True(CBool(fila("pendiente")))
        ' The grid lists it (pending, for this user, up to today); its double-click opens it to edit and delete.
        Dim filaGrid = p.Ui(Function() g.midatagrid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("Titulo").Value) = "LLAMAR A PRUEBA").Index)
        ' The row index was taken on the UI thread above and is used here to double-click that
        ' exact row.
        Dim m = p.Nuevas(Of Global.syveZo.AvisoAgenda)(Sub() Programa.DobleClic(g.midatagrid, filaGrid)).Single()
        ' This answer is queued after the edit window opens and before Eliminar, so the
        ' confirmation that the deletion raises gets OK.
        p.Responder(DialogResult.OK)
        p.Ui(Sub()
                 Assert.Equal("Modificar Aviso", m.Text)
                 Assert.Equal("Recordatorio de la agenda", m.txtObserv.Text)
                 ' Only the date part of the picker is compared with the day saved three days
                 ' back.
                 Assert.Equal(Global.syveZo.variables.G_FechaServidor_S.AddDays(-3), m.avisoFecha.Value.Date)
                 m.btnEliminar.PerformClick()
             End Sub)
        ' The lookup is by id, not by title, so the deletion is proven for this exact row.
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM agenda_avisos WHERE id=@p0", fila("id"))))
        p.Ui(Sub() g.Close())
    End Sub

    <Fact>
    Public Sub J78_Auzalan_abre_la_pagina_de_acceso()
        Dim escrito = Consola(Sub() Fondo().btnAuzalan.PerformClick())
        ' Each Contains checks one captured line on its own; the order of the lines is not
        ' checked.
        Assert.Contains("Internet Explorer: https://auzalan.net/views/login/login.aspx", escrito)
        ' The college's account (AUZALAN_* rows) fills the login form, which is then sent.
        Assert.Contains("Internet Explorer: txtUsuario.value = colegio.madrid", escrito)
        Assert.Contains("Internet Explorer: txtPassword.value = auzalan", escrito)
        ' The click line is what sets this login, which is submitted, apart from the training
        ' site's login in the next test.
        Assert.Contains("Internet Explorer: clic en btnLoguear", escrito)
    End Sub

    <Fact>
    Public Sub J79_Formacion_abre_el_sitio_de_formacion()
        Dim escrito = Consola(Sub() Fondo().cmdformacion.PerformClick())
        Assert.Contains("Internet Explorer: https://formacion.auzalan.net/project/login/login.aspx", escrito)
        ' The training site's form is filled and left for the user to send.
        Assert.Contains("Internet Explorer: txtusuario.value = colegio.madrid", escrito)
        Assert.Contains("Internet Explorer: txtpassword.value = auzalan", escrito)
        ' No click line at all may be written, so that form stays unsent.
        Assert.DoesNotContain("clic en", escrito)
    End Sub

    <Fact>
    Public Sub J80_La_ayuda_de_un_formulario_abre_su_pagina()
        Dim f = p.Nuevas(Of Global.syveZo.frm_registros_generales)(Sub() Fondo().cmdCOAATRegSalida.PerformClick()).Single()
        ' The help button's failure is accepted only if it arose in that form's Button1_Click.
        Abriendo(Sub() f.Button1.PerformClick(), "frm_registros_generales.Button1_Click")
        p.Ui(Sub() f.Close())
        ' Remesas > Ayuda generar cuotas colegiales opens the fees' help page (here it fails there: no viewer).
        Dim fallo = Assert.ThrowsAny(Of Exception)(Sub() p.Ui(Sub() Menu().AyudaGenerarCuotasColegialesToolStripMenuItem.PerformClick()))
        ' InnerException is read because p.Ui wraps what the handler threw, as the handling in
        ' Abriendo also relies on.
        Assert.Contains("fPrincipal.AyudaGenerarCuotasColegialesToolStripMenuItem_Click", fallo.InnerException.StackTrace)
    End Sub

    <Fact>
    Public Sub J81_Gestor_de_contenido_abre_la_web()
        ' The test passes if the click either succeeds or fails only while opening the page from
        ' its own handler.
        Abriendo(Sub() Menu().GestorDeContenidoToolStripMenuItem.PerformClick(), "fPrincipal.GestorDeContenidoToolStripMenuItem_Click")
    End Sub
    ' The statistics window opens modally from Listados > Informes Estadísticos; its buttons are
    ' clicked while it is open.
    <Fact>
    Public Sub J82_Estadistica_por_municipios_y_memoria_anual()
        ' Both lists are filled inside the modal and read after it closes; a value still Nothing
        ' means the step never got that far.
        Dim municipios As List(Of String) = Nothing, anual As List(Of String) = Nothing
        ' Two works on wells (94) visado in 2019, one in 2020.
        For Each c In {New Object() {9821, "2019-01-01"}, New Object() {9822, "2019-12-31 18:00"}, New Object() {9823, "2020-01-01"}}
            ' CDate turns the text into a Date before it is passed as a parameter.
            p.Valor("INSERT INTO contratos (ncontrato, fechavisado) VALUES (@p0, @p1)", c(0), CDate(c(1)))
            p.Valor("INSERT INTO estadistica (encontrato, tipointervencionprofesional) VALUES (@p0, '94')", c(0))
        Next
        EnVentana(Of Global.syveZo.ESTADISTICA)(Sub() Menu().InformesEstadísticosToolStripMenuItem.PerformClick(),
                                               Sub(est)
                                                   est.tFecha1.Text = "01/01/2026"
                                                   est.CheckBox1.Checked = True
                                                   est.rdLocalidad.Checked = True
                                                   ' Each export is diffed on its own, so municipios
                                                   ' holds only the files from Button1 and anual only
                                                   ' those from Button3.
                                                   municipios = Escritos(Sub() est.Button1.PerformClick(), "*.xls*")
                                                   est.txtAnio1.Text = "2019"
                                                   anual = Escritos(Sub() est.Button3.PerformClick(), "*.xls*")
                                               End Sub)
        ' A failure before Button3 leaves anual as Nothing. The message then lists the modal texts
        ' seen so far, which shows where the run stopped.
        Assert.True(anual IsNot Nothing, "avisos: " & String.Join(" | ", p.Modales))
        ' Contract 1 (visado 10/02/2026, MADRID, destination 1 "Vivienda", 4 dwellings, 250000).
        Dim hoja = Hojas(municipios.Last()).Worksheet("ESTADISTICA")
        Assert.StartsWith("ESTADÍSTICAS PERIODO 01/01/2026", hoja.Cell("A1").GetString())
        Assert.Equal("MADRID", hoja.Cell("A5").GetString())
        Assert.Equal("Vivienda", hoja.Cell("C5").GetString())
        Assert.Equal(4.0, hoja.Cell("H5").GetDouble())
        Assert.Equal(250000.0, hoja.Cell("I5").GetDouble())
        Assert.Equal(1.0, hoja.Cell("J5").GetDouble())
        Dim memoria = Hojas(anual.Last()).Worksheets.First()
        Assert.Equal("Estadística de trabajos profesionales 2019", memoria.Cell(2, 2).GetString())
        ' The two works of the chosen year land in row 57, column 5, while row 56 stays at 0, so
        ' the count is not spread over a neighbouring line.
        Assert.Equal(2.0, memoria.Cell(57, 5).GetDouble())
        Assert.Equal(0.0, memoria.Cell(56, 5).GetDouble())
    End Sub

    <Fact>
    Public Sub J83_Estadillo_movimientos_del_mes_y_Recalcular()
        ' Two members whose joining and leaving both fall in the month chosen below give one alta
        ' and one baja, with different residency values.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, acreditado, situacion, fechacolegiado) VALUES (9831, '9831', 'ALTA ESTADILLO, EVA', '98310000A', 'Residente', 'Alta', @p0)", New Date(2016, 3, 15))
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, acreditado, situacion, fechacolegiado, fechabaja) VALUES (9832, '9832', 'BAJA ESTADILLO, JOSE', '98320000B', 'No Residente', 'Baja', @p0, @p1)", New Date(2001, 1, 1), New Date(2016, 3, 20))
        Dim libros As List(Of String) = Nothing, resumen As List(Of String) = Nothing
        ' This month is derived from the server date, so the summary check follows the program's
        ' clock and not the machine's.
        Dim mes = Global.syveZo.variables.G_FechaServidor_S.AddMonths(-1)
        Dim b = p.Ui(Function()
                         Fondo().cmdColegiados.PerformClick()
                         ' The members search window is reached through the shared variable that
                         ' is set when cmdColegiados opens it.
                         Return Global.syveZo.variables.Public_form_fBusquedasColegiados
                     End Function)
        EnVentana(Of Global.syveZo.fListadosEntreFechas)(Sub() b.EstadilloColegiadosToolStripMenuItem.PerformClick(),
                                                         Sub(f)
                                                             f.CmbAnio.Text = "2016"
                                                             ' Index 2 is the third month, the month in which
                                                             ' both inserted members fall.
                                                             f.CmbMes.SelectedIndex = 2
                                                             libros = Escritos(Sub() f.CmdMovimientos.PerformClick(), "*.xls*")
                                                         End Sub)
        Dim libro = Hojas(libros.Single())
        Assert.Equal("Desde la fecha '01/3/2016' hasta la fecha '31/3/2016'", libro.Worksheet("altas").Cell(2, 1).GetString())
        Assert.Equal("ALTA ESTADILLO, EVA", libro.Worksheet("altas").Cell(8, 4).GetString())
        ' An empty row 9 shows that the new member is the only one listed in that month's altas.
        Assert.Equal("", libro.Worksheet("altas").Cell(9, 4).GetString())
        Assert.Equal("BAJA ESTADILLO, JOSE", libro.Worksheet("bajas").Cell(8, 4).GetString())
        ' Recalcular (a notice, then OK to the confirmation) stores last month's counts; that month's summary adds them up.
        p.Responder(Sub(v)
                        Dim f = DirectCast(v, Global.syveZo.fListadosEntreFechas)
                        f.Button3.PerformClick()
                        f.CmbAnio.Text = CStr(mes.Year)
                        ' Months 1 to 12 map to indexes 0 to 11, so the twelfth month gives index
                        ' 11.
                        f.CmbMes.SelectedIndex = mes.Month - 1
                        resumen = Escritos(Sub() f.CmdMovimientos.PerformClick(), "*.xls*")
                        f.Close()
                    End Sub)
        p.Responder(DialogResult.OK)
        p.Responder(DialogResult.OK)
        ' This returns after the handler has closed the window, so resumen is set by then.
        p.Ui(Sub() b.EstadilloColegiadosToolStripMenuItem.PerformClick())
        ' Single requires exactly one stored row for that month and year, so Recalcular may not
        ' leave duplicates.
        Dim cuentas = p.Tabla("SELECT hmcresidentes, hmcnoresidentes FROM histomovimientocolegiados WHERE hmcmes=@p0 AND hmcanyo=@p1", mes.Month, mes.Year).Rows.Cast(Of DataRow)().Single()
        ' The summary's cell D15 must equal residents plus non-residents; for example, 30 and 12
        ' stored give 42.
        Assert.Equal(CDbl(CLng(cuentas(0)) + CLng(cuentas(1))), Hojas(resumen.Single()).Worksheet("resumen").Cell(15, 4).GetDouble())
    End Sub

    <Fact>
    Public Sub J84_Disco_diario_del_Consejo()
        Dim b = p.Ui(Function()
                         Fondo().cmdContratos.PerformClick()
                         Return Global.syveZo.variables.Public_form_fBusquedasContratos
                     End Function)
        ' This item opens a non-modal MDI child, found as the single fListadosEntreFechas among
        ' the main window's children.
        Dim f = p.Ui(Function()
                         b.EstadísticaDiariaConsejoToolStripMenuItem1.PerformClick()
                         Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fListadosEntreFechas)().Single()
                     End Function)
        ' The returned list is not used. Escritos runs the step and tolerates a final opening, and
        ' the disk is then looked up in the historicos folder.
        Escritos(Sub()
                                  f.DateTimePicker1.Value = New Date(2026, 2, 1)
                                  f.DateTimePicker2.Value = New Date(2026, 3, 1)
                                  f.Button4.PerformClick()
                              End Sub, "Disco_Consejo_*.txt")
        ' Contract 1, visado 10/02/2026, one line in the disk named after the two dates.
        Dim lineas = IO.File.ReadAllLines(Disco("Consejo", "Disco_Consejo_20260201_20260301*.txt"))
        Assert.Equal(1, lineas.Length)
        ' The contract code and the date are written side by side with no separator, hence one
        ' joined prefix.
        Assert.StartsWith("C-2026/00001" & "10/02/2026", lineas(0))
        p.Ui(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub J83_Informe_movimientos_colegiales_cuenta_los_dias_enteros()
        Dim b = p.Ui(Function()
                         Fondo().cmdContratos.PerformClick()
                         Return Global.syveZo.variables.Public_form_fBusquedasContratos
                     End Function)
        Dim f = p.Ui(Function()
                         b.InformeMovimientosColegialesToolStripMenuItem.PerformClick()
                         Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fListadosEntreFechas)().Single()
                     End Function)
        ' Days picked while the pickers keep a clock time; contract 1 came in on 02/02/2026.
        Dim libros = Escritos(Sub()
                                  ' Both pickers carry a 10:00 clock time, yet the report must
                                  ' count whole days from the first to the last, both inclusive.
                                  f.dtpMovIni.Value = New Date(2026, 2, 2, 10, 0, 0)
                                  f.dtpMovFin.Value = New Date(2026, 2, 10, 10, 0, 0)
                                  f.PIMCcmdAceptar.PerformClick()
                              End Sub, "*.xlsx")
        ' The reference count uses the day after the end date as an exclusive bound, so contracts
        ' at any time on the last day are included. The check entradas > 0 rules out a match of
        ' two zeros.
        Dim entradas = CLng(p.Valor("SELECT COUNT(*) FROM contratos WHERE fechacontrato >= '2026-02-02' AND fechacontrato < '2026-02-11'"))
        Assert.True(entradas > 0)
        ' Cell F4 of the first sheet must hold that same count.
        Assert.Equal(CDbl(entradas), Hojas(libros.Single()).Worksheets.First().Cell("F4").GetDouble())
        p.Ui(Sub() f.Close())
    End Sub

    ' Historico > disks (Fomento, MUSAAT, Catalana) open a Historicos window for the month chosen.
    Private Function Historico(menu As Func(Of Global.syveZo.fbusquedacon, ToolStripMenuItem), mes As Integer, anio As Integer) As Global.syveZo.Historicos
        ' Each call reopens the contracts search from the start screen, so the menu function
        ' receives the form currently held in the shared variable.
        Dim b = p.Ui(Function()
                         Fondo().cmdContratos.PerformClick()
                         Return Global.syveZo.variables.Public_form_fBusquedasContratos
                     End Function)
        Dim h = p.Abiertos(Of Global.syveZo.Historicos)(Sub() menu(b).PerformClick()).Single()
        p.Ui(Sub()
                 ' Months 1 to 12 map to indexes 0 to 11; the year is typed as text.
                 h.ComboBoxMes.SelectedIndex = mes - 1
                 h.ComboBoxAno.Text = CStr(anio)
             End Sub)
        Return h
    End Function

    Private Function Disco(carpeta As String, patron As String) As String
        ' Backslashes become slashes for Mono's paths. The folder setting must end with a
        ' separator because carpeta is appended directly. Single fails when no file or several
        ' files match.
        Return IO.Directory.GetFiles(Global.syveZo.variables.G_HistoricosDiscos.Replace("\", "/") & carpeta, patron).Single()
    End Function

    <Fact>
    Public Sub J85_Disco_mensual_de_Fomento_inicios_de_obra()
        ' Contract 2: visado 10/06/2025, a new building (intervention 12).
        Dim h = Historico(Function(b) b.EstadísticaMensualFomentoToolStripMenuItem, 6, 2025)
        ' The modal texts are counted before the click, so only messages raised by this step are
        ' checked below.
        Dim avisos = p.Modales.Count
        ' The disk's folder is opened in Explorer once it is written.
        p.AbreEnExplorador(Global.syveZo.variables.G_HistoricosDiscos & "Fomento", Sub() h.InicioObra.PerformClick())
        Assert.DoesNotContain(p.Modales.Skip(avisos), Function(m) m.Contains("Incidencia"))
        Dim lineas = IO.File.ReadAllLines(Disco("Fomento", "JUNIO_2025_INICIO_OBRAS.txt"))
        Assert.Equal(1, lineas.Length)
        ' The line must carry the visado date in the disk's digit form.
        Assert.Contains("10062025", lineas(0))
        p.Ui(Sub() h.Close())
    End Sub

    <Fact>
    Public Sub J86_Disco_MUSAAT_del_mes_y_su_historico_sin_duplicar()
        ' A member insured with MUSAAT (basic cover) and a contract of his visado on 05/03/2017.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, direccion, cp, conmusat, musaatplus, importecobertura, situacion, sociedad) VALUES (9861, '9861', 'ASEGURADO MUSAAT, PIO', '98610000C', 'CALLE SEGURO 1', '28001', 1, 'BASICA', 150000, 'Alta', 0)")
        p.Valor("INSERT INTO contratos (ncontrato, codexpediente, codvisado, fechavisado, presupuesto, superficie, volumen, codpos, municipio, provincia, emplazamiento) VALUES (9861, '2017/0861', '2017/0861', @p0, 100000, 120, 360, '28001', 'MADRID', 'MADRID', 'CALLE OBRA 9')", New Date(2017, 3, 5))
        p.Valor("INSERT INTO estadistica (encontrato, tipoobra, tipointervencionprofesional, destinoprincipal) VALUES (9861, 1, 12, 1)")
        p.Valor("INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage, src) VALUES (9861, 9861, 100, 0)")
        ' Run twice for the month: the second run replaces the month's history instead of adding to it.
        For vez = 1 To 2
            Dim h = Historico(Function(b) b.DemoMUSAATGenerarDiscoToolStripMenuItem, 3, 2017)
            Abriendo(Sub() h.Musaat.PerformClick())
            ' Label10 shows how many records were found: one, for the single inserted contract.
            Assert.Equal("1", p.Ui(Function() h.Label10.Text))
            ' "siguiente >" keeps the month's records in the history, shows them and writes the disk.
            Abriendo(Sub() h.Button8.PerformClick())
            ' "Finalizar" opens the disk's folder in Explorer.
            p.AbreEnExplorador(Global.syveZo.variables.G_HistoricosDiscos & "Musaat", Sub() h.Button10.PerformClick())
            p.Ui(Sub()
                     ' The history grid must show one row for the month, in M_LIQUID's
                     ' month-and-year form, in both rounds.
                     Assert.Equal({"032017"}, h.DataGridView2.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("M_LIQUID").Value)).ToArray())
                     h.Close()
                 End Sub)
        Next
        ' Single after two rounds is the proof that the second run replaced the month's row.
        Dim fila = p.Tabla("SELECT nom_apel, m_liquid FROM musaat_historico WHERE contrato=@p0", 9861).Rows.Cast(Of DataRow)().Single()
        Assert.Equal("032017", CStr(fila("m_liquid")))
        Assert.StartsWith("ASEGURADO MUSAAT, PIO", CStr(fila("nom_apel")))
        Dim lineas = IO.File.ReadAllLines(Disco("Musaat", "2017_MARZO_MUSAAT.txt"))
        ' The disk written in the second round must also list the insured member exactly once.
        Assert.Single(lineas, Function(l) l.Contains("ASEGURADO MUSAAT, PIO"))
    End Sub

    <Fact>
    Public Sub J87_Disco_de_Catalana_Occidente()
        ' A case communicated to Catalana (new, February 2017) and a member insured with it.
        p.Valor("INSERT INTO dorteno_registros (data_fitxer, vor_t, codexpediente, codvisado, ccolegiadooficial, prom_nom) VALUES ('022017', 'A', '2017/0871', '2017/0871', '9871', 'PROMOTOR CATALANA')")
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, musaatplus, situacion, sociedad) VALUES (9871, '9871', 'ASEGURADA CATALANA, ROSA', '98710000D', 'DORTENO', 'Alta', 0)")
        p.Valor("INSERT INTO colegiados_dorteno (ccolegiado, ccolegiadooficial) VALUES (9871, '9871')")
        Dim h = Historico(Function(b) b.DemoDORTENOGenerarDiscoToolStripMenuItem, 2, 2017)
        ' OK is queued before the click to close the message that summarises the written disks;
        ' its text stays in p.Modales for the check below.
        p.Responder(DialogResult.OK)
        ' The disks' folder is opened in Explorer once they are written.
        p.AbreEnExplorador(Global.syveZo.variables.G_HistoricosDiscos & "Catalana", Sub() h.Button12.PerformClick())
        ' The summary must count one new case and one member.
        Assert.Contains(p.Modales, Function(m) m.Contains("-Altas: 1") AndAlso m.Contains("-1 Colegiados de Catalana"))
        Assert.Contains("2017/0871", IO.File.ReadAllText(Disco("Catalana", "Disco_Expedientes_022017.txt")))
        Assert.Contains("ASEGURADA CATALANA, ROSA", IO.File.ReadAllText(Disco("Catalana", "Disco_Colegiados_022017.txt")))
        p.Ui(Sub() h.Close())
    End Sub
    ' Writes into the extranet database (the web's job-pool requests).
    Private Sub Extranet(sql As String)
        ' The connection string comes from the program's own settings, so rows land where its
        ' job-pool menus read. Using closes the connection even if the command fails.
        Using conexion As New SqlClient.SqlConnection(Global.syveZo.My.MySettings.Default.netExtranet)
            conexion.Open()
            Dim cmd As New SqlClient.SqlCommand(sql, conexion)
            ' The SQL runs as given with no parameters, so callers pass literal values only.
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' The job-pool list a menu item fills from the bolsa_listados template and shows.
    Private Function Bolsa(item As ToolStripMenuItem) As ClosedXML.Excel.IXLWorksheet
        ' Last() takes the newest of the written workbooks, and the list is on its first sheet.
        Return Hojas(Escritos(Sub() item.PerformClick(), "*.xls*").Last()).Worksheets.First()
    End Function

    <Fact>
    Public Sub J88_Bolsa_de_empleo_lista_del_Ayuntamiento()
        Extranet("INSERT INTO cee (apellidos, nombre, ccolegiadooficial, [e-mail], direccion, cp, poblacion, provincia, movil, burgos) VALUES ('GARCIA LOPEZ', 'ANA', '1001', 'ana@localhost', 'CALLE MAYOR 1', '28001', 'MADRID', 'MADRID', '600000001', '1')")
        Dim hoja = Bolsa(Menu().AyuntamientoToolStripMenuItem)
        Assert.Equal("PROFESIONALES QUE SOLICITAN SU INCLUSIÓN EN LA LISTA AYUNTAMIENTO BURGOS", hoja.Cell(1, 1).GetString())
        ' The two-word surname from the request is split over columns 1 and 2, with the first name
        ' in column 3.
        Assert.Equal("GARCIA", hoja.Cell(6, 1).GetString())
        Assert.Equal("LOPEZ", hoja.Cell(6, 2).GetString())
        Assert.Equal("ANA", hoja.Cell(6, 3).GetString())
        ' The tax ID comes from the member's record in the main database.
        Assert.Equal("00000001R", hoja.Cell(6, 4).GetString())
        ' Street, postcode and town are joined in one cell, with a dash before the province.
        Assert.Equal("CALLE MAYOR 1 28001 MADRID - MADRID", hoja.Cell(6, 6).GetString())
    End Sub

    <Fact>
    Public Sub J89_Bolsa_de_empleo_por_areas()
        ' Two requests for area 2 (3D modelling): only the practising member in Alta is listed.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, cejerciente, csituacion) VALUES (9891, '9891', 'EJERCIENTE, LUZ', '98910000E', 'Alta', 'Ejerciente', 'Liberal')")
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, cejerciente, csituacion) VALUES (9892, '9892', 'NO EJERCIENTE, PAZ', '98920000F', 'Alta', 'No Ejerciente', 'Liberal')")
        Extranet("INSERT INTO particulares (apellidos, nombre, ccolegiadooficial, area2) VALUES ('EJERCIENTE', 'LUZ', '9891', '1')")
        Extranet("INSERT INTO particulares (apellidos, nombre, ccolegiadooficial, area2) VALUES ('NO EJERCIENTE', 'PAZ', '9892', '1')")
        Dim hoja = Bolsa(Menu().ModeladoYPresentación3DToolStripMenuItem)
        Assert.StartsWith("Profesionales en el área de MODELADO Y PRESENTACIÓN 3D", hoja.Cell(1, 1).GetString())
        ' Here column 1 carries the member number, unlike the Ayuntamiento list, which starts with
        ' the surname.
        Assert.Equal("9891", hoja.Cell(6, 1).GetString())
        Assert.Equal("LUZ", hoja.Cell(6, 3).GetString())
        ' An empty row 7 shows that the non-practising member was left out, although both asked
        ' for the same area.
        Assert.Equal("", hoja.Cell(7, 1).GetString())
    End Sub

    <Fact>
    Public Sub J90_Bolsa_de_empleo_de_particulares()
        ' Nothing is inserted here, so the request that is checked must already be in the extranet
        ' database when the test runs.
        Dim hoja = Bolsa(Menu().ParticularesToolStripMenuItem)
        Assert.Equal("PROFESIONALES QUE SOLICITAN SU INCLUSIÓN EN LA LISTA BOLSA PARTICULARES", hoja.Cell(1, 1).GetString())
        Assert.Equal("PARTICULAR", hoja.Cell(6, 1).GetString())
        Assert.Equal("PRUEBA", hoja.Cell(6, 2).GetString())
        Assert.Equal("ROSA", hoja.Cell(6, 3).GetString())
        Assert.Equal("600000009", hoja.Cell(6, 7).GetString())
    End Sub

    <Fact>
    Public Sub J91_Lista_parametrizable_guardada_se_ve_y_pasa_a_Excel()
        ' A list saved from the advanced search ("lista por búsqueda", Busqueda_Avanzada's select): the members in Alta.
        p.Valor("INSERT INTO aux_busqueda_colegiados_sql (consulta_nombre, consulta_select, consulta_from, consulta_where, consulta_orderby, tipo) VALUES ('LISTA PRUEBA ALTAS', 'ccolegiado, ccolegiadooficial as NºCOL, nombre as NOMBRE_COL ', 'Colegiados', 'situacion=''Alta'' and nombre like ''PRUEBA%''', 'nombre', 'colegiados')")
        Dim filas As DataTable = Nothing, libros As List(Of String) = Nothing
        ' util_Listas opens modally from the CertificadoContrato item, so viewing and exporting
        ' happen inside EnVentana.
        EnVentana(Of Global.syveZo.util_Listas)(Sub() Menu().CertificadoContratoToolStripMenuItem.PerformClick(),
                                                Sub(f)
                                                    f.cmbListas.Text = "LISTA PRUEBA ALTAS"
                                                    f.cmdVer.PerformClick()
                                                    ' The grid's DataSource is kept so its rows can be
                                                    ' compared after the window closes.
                                                    filas = DirectCast(f.gridlistas.DataSource, DataTable)
                                                    libros = Escritos(Sub() f.cmdExcel.PerformClick(), "*.xls*")
                                                End Sub)
        ' The rows come in name order, as the saved order by requests.
        Assert.Equal({"PRUEBA DOS, LUIS", "PRUEBA UNO, ANA"}, filas.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE_COL"))).ToArray())
        Dim hoja = Hojas(libros.Last()).Worksheets.First()
        Assert.Contains(hoja.CellsUsed(), Function(c) c.GetString() = "PRUEBA UNO, ANA")
        ' SMS to the list: its members with their mobiles, sent to the SMS provider (the web services stand-in of
        ' tests/run.sh, which keeps each message in $SYVEZO_WEB_OUT); each is stored with the provider's reply.
        Dim web = If(Environment.GetEnvironmentVariable("SYVEZO_WEB_OUT"), "/tmp/syveZo-web")
        ' Files already present are remembered, so only this test's messages are compared.
        Dim enviados = p.Ficheros(web, "sms-*.txt")
        Dim destinatarios As String() = Nothing
        ' The two handlers are used in the order the windows open: first the list window, then the
        ' SMS window that cmdSMS opens from it.
        p.Responder(Sub(f)
                        Dim l = DirectCast(f, Global.syveZo.util_Listas)
                        l.cmbListas.Text = "LISTA PRUEBA ALTAS"
                        l.cmdSMS.PerformClick()
                        l.Close()
                    End Sub)
        p.Responder(Sub(f)
                        Dim sms = DirectCast(f, Global.syveZo.ListaSMS)
                        ' Each row gives number, name and mobile joined by spaces, in grid order.
                        destinatarios = sms.gridlistas.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("COD").Value & " " & r.Cells("Nombre").Value & " " & r.Cells("Movil").Value)).ToArray()
                        sms.txtContenido.Text = "Aviso a la lista J91"
                        sms.cmdSMS.PerformClick()
                        sms.Close()
                    End Sub)
        ' This returns once both windows have been closed, so destinatarios is set by then.
        p.Ui(Sub() Menu().CertificadoContratoToolStripMenuItem.PerformClick())
        Assert.Equal({"1002 PRUEBA DOS, LUIS 600000002", "1001 PRUEBA UNO, ANA 600000001"}, destinatarios)
        Dim recibidos = p.Ficheros(web, "sms-*.txt").Except(enviados).Select(Function(r) IO.File.ReadAllText(r)).ToList()
        Assert.Equal(2, recibidos.Count)
        ' The mobile goes out with an international prefix in front of it, and the text must reach
        ' the message unchanged.
        Assert.Contains(recibidos, Function(r) r.Contains("Destinatario: 0034600000002") AndAlso r.Contains("Texto: Aviso a la lista J91"))
        Dim estados = p.Tabla("SELECT movil, estado FROM historicosms WHERE mensaje='Aviso a la lista J91'").Rows.Cast(Of DataRow)()
        Assert.Equal({"600000001", "600000002"}, estados.Select(Function(r) CStr(r("movil"))).OrderBy(Function(m) m).ToArray())
        ' Every stored status must begin with the provider's OK and an id.
        Assert.All(estados, Sub(r) Assert.StartsWith("OK ID:", CStr(r("estado"))))
    End Sub

    <Fact>
    Public Sub J92_Listado_de_liquidaciones_y_abonos_entre_fechas()
        ' A credit note of 100 (21% VAT, 15% withholding) to member 1001 on 15/03/2026.
        p.Valor("INSERT INTO FACTVARIOSCUOTAABONOS2026 (numfact, numfactcompleto, codcolegiado, fvccliente, importe, iva, irpf, fecha) VALUES (9921, 'AB-', 1, 0, 100, 21, 15, @p0)", New Date(2026, 3, 15))
        ' A 2026 liquidación of 1000 in fees (same VAT and withholding), and a credit note of two equal lines of 50.
        p.Valor("INSERT INTO FACTLIQUIDACION2026 (flnumfact, flcodcolegiado, flfecha, flhonorarios, flcantidad1, flcantidad2, flcantidad3, flcantidad4, flcantidad5, fliva, flporcentajeirpf, flcontabilizada) VALUES (9922, 1, @p0, 1000, 0, 0, 0, 0, 0, 21, 15, 1)", New Date(2026, 3, 16))
        ' Both lines share number 9923, so the listing must merge them into one total.
        For linea = 1 To 2
            p.Valor("INSERT INTO FACTVARIOSCUOTAABONOS2026 (numfact, numfactcompleto, codcolegiado, fvccliente, importe, iva, irpf, fecha) VALUES (9923, 'AB-', 1, 0, 50, 21, 15, @p0)", New Date(2026, 3, 15))
        Next
        Dim f = p.Ui(Function()
                         Menu().ListadoEntreFechasToolStripMenuItem.PerformClick()
                         ' The menu item opens a non-modal MDI child, found as the only
                         ' fListadosEntreFechas among the main window's children.
                         Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fListadosEntreFechas)().Single()
                     End Function)
        Dim libros = Escritos(Sub()
                                  f.dtpFichaInicial.Value = New Date(2026, 3, 1)
                                  f.dtpFichaFinal.Value = New Date(2026, 3, 31)
                                  f.Button1.PerformClick()
                              End Sub, "*.xls*")
        Dim hoja = Hojas(libros.Last()).Worksheets.First()
        ' The row is found by the full number, the stored prefix followed by numfact; Single fails
        ' if it is listed twice.
        Dim fila = hoja.CellsUsed().Single(Function(c) c.GetString() = "AB-9921").Address.RowNumber
        Assert.Equal("1001", hoja.Cell(fila, 2).GetString())
        Assert.Equal("PRUEBA UNO, ANA", hoja.Cell(fila, 3).GetString())
        ' 100 plus 21% VAT minus 15% withholding gives 100 + 21 − 15 = 106, compared to two
        ' decimal places.
        Assert.Equal(106.0, hoja.Cell(fila, 4).GetDouble(), 2)
        Dim total = Function(numero As String) hoja.Cell(hoja.CellsUsed().Single(Function(c) c.GetString() = numero).Address.RowNumber, 4).GetDouble()
        Assert.Equal(1060.0, total("L-9922"), 2)
        ' 50 + 50 = 100 also gives 106, so the two lines must appear summed on one row.
        Assert.Equal(106.0, total("AB-9923"), 2)
        p.Ui(Sub()
                 ' The status label confirms that the run reached its end.
                 Assert.Equal("Listado Generado, abra el excel", f.lblPF_mensaje.Text)
                 f.Close()
             End Sub)
    End Sub
    ' Answers an InputBox with a value.
    Private Sub ResponderTexto(valor As String)
        p.Responder(Sub(f)
                        ' This looks at the top-level controls and one level inside each
                        ' container, taking the first TextBox. A box nested deeper is not found,
                        ' and First then throws.
                        Dim caja = f.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is TextBox, {c}, c.Controls.Cast(Of Control)())).OfType(Of TextBox)().First()
                        caja.Text = valor
                        ' Programa.Aceptar then accepts the dialog with the typed value.
                        Programa.Aceptar(f)
                    End Sub)
    End Sub

    <Fact>
    Public Sub J93_Informe_de_una_consulta_guardada_en_Excel_y_PDF()
        ' The stored query has an '@' placeholder and one parameter label, so each export asks for
        ' its value through an input box.
        p.Valor("INSERT INTO aux_busqueda_compleja_sql (consulta_nombre, consulta_sql, imagen, parametro1, consulta_bdd) VALUES ('COLEGIADO POR NUMERO', 'SELECT ccolegiadooficial, nombre FROM colegiados WHERE ccolegiadooficial=''@''', 'EncabezadoGeneralColegio_v1.jpg', 'Número de colegiado', 'syveZo')")
        Dim f = p.Nuevas(Of Global.syveZo.FrmInformes)(Sub() Menu().InformesToolStripMenuItem.PerformClick()).Single()
        Dim fila = p.Ui(Function() f.GridConsultas.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "COLEGIADO POR NUMERO").Index)
        p.Ui(Sub()
                 ' ClearSelection and then selecting one cell leave the chosen query as the only
                 ' selection.
                 f.GridConsultas.ClearSelection()
                 f.GridConsultas.Rows(fila).Cells(0).Selected = True
                 f.TxtTitulo.Text = "Colegiado pedido"
             End Sub)
        ' An answer is queued before each export, because each export asks for the parameter
        ' again.
        ResponderTexto("1001")
        Dim hoja = Hojas(Escritos(Sub() f.CmdExcel.PerformClick(), "*.xls*").Last()).Worksheets.First()
        Assert.Contains(hoja.CellsUsed(), Function(c) c.GetString() = "PRUEBA UNO, ANA")
        ' The absence of the other member shows that the answer filtered the query.
        Assert.DoesNotContain(hoja.CellsUsed(), Function(c) c.GetString() = "PRUEBA DOS, LUIS")
        ResponderTexto("1001")
        Dim pdf = Escritos(Sub() f.CmdInforme.PerformClick(), "*.pdf").Single()
        ' Forcing a collection and waiting for finalizers releases any writer left open on the PDF
        ' before it is read.
        GC.Collect() : GC.WaitForPendingFinalizers()
        ' FileShare.ReadWrite lets the read succeed even if a handle on the file is still open.
        Using lector As New IO.StreamReader(New IO.FileStream(pdf, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            Dim texto = lector.ReadToEnd()
            ' Only the header and the end marker are checked; the content is not parsed.
            Assert.StartsWith("%PDF", texto)
            Assert.Contains("%%EOF", texto)
        End Using
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J94_Inicios_de_obra_del_mes()
        ' Contract 2: visado 10/06/2025, a new building (intervention 12).
        Dim h = p.Abiertos(Of Global.syveZo.Historicos)(Sub() Menu().IniciosDeObraToolStripMenuItem.PerformClick()).Single()
        p.Ui(Sub()
                 Assert.True(h.InicioObra.Visible)
                 ' Index 5 is the sixth month, the month in the expected file name below.
                 h.ComboBoxMes.SelectedIndex = 5
                 h.ComboBoxAno.Text = "2025"
             End Sub)
        Dim avisos = p.Modales.Count
        ' The disk's folder is opened in Explorer once it is written.
        p.AbreEnExplorador(Global.syveZo.variables.G_HistoricosDiscos & "Fomento", Sub() h.InicioObra.PerformClick())
        Assert.DoesNotContain(p.Modales.Skip(avisos), Function(m) m.Contains("Incidencia"))
        Dim lineas = IO.File.ReadAllLines(Disco("Fomento", "JUNIO_2025_INICIO_OBRAS.txt"))
        Assert.Equal(1, lineas.Length)
        Assert.Contains("10062025", lineas(0))
        p.Ui(Sub() h.Close())
    End Sub

    ' Sending goes through SMTP to the account of _adm_correoelectronico (127.0.0.1:2525), where the
    ' mail stand-in writes each message it takes as an .eml in $SYVEZO_MAIL_OUT: one per recipient,
    ' with the subject and the letter attached; each recipient is logged as sent.
    <Fact>
    Public Sub J95_Envio_masivo_lista_los_destinatarios_y_registra_el_envio()
        ' Slashes suit Mono paths, and the folder must end with a separator because the file name
        ' is appended directly.
        Dim carpeta = Global.syveZo.variables.G_Carpeta_EMAIL_Masivo.Replace("\", "/")
        Dim correo = If(Environment.GetEnvironmentVariable("SYVEZO_MAIL_OUT"), "/tmp/syveZo-mail")
        IO.Directory.CreateDirectory(carpeta)
        IO.Directory.CreateDirectory(correo)
        ' Mail files already present are excluded below, so only this run's messages count.
        Dim antes = IO.Directory.GetFiles(correo, "*.eml")
        ' The letter is written as plain text; its name is what the form matches to a member.
        IO.File.WriteAllText(carpeta & "C00001001.pdf", "%PDF-1.4 carta")
        Dim f = p.Nuevas(Of Global.syveZo.FrmEmail_Masivo)(Sub() Menu().EnvioEmailsMasivosToolStripMenuItem.PerformClick()).Single()
        Dim destinatarios As New List(Of String)
        p.Ui(Sub()
                 Dim fila = f.DGEmailMasivo.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(1).Value) = "C00001001.pdf")
                 Assert.Equal("PRUEBA UNO, ANA", CStr(fila.Cells(3).Value))
                 Assert.Equal("ana@localhost", CStr(fila.Cells(4).Value))
                 ' Every listed address is collected, so the counts below cover all rows and not
                 ' just this letter.
                 destinatarios.AddRange(f.DGEmailMasivo.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(4).Value)))
                 f.CmdEnviar.PerformClick()
                 ' The summary must report as many sent as there are listed rows, and none failed.
                 Assert.Matches("Emails enviados correctamente: " & destinatarios.Count & "\s+Emails fallidos: 0", f.TxtInfoEmail.Text)
                 Assert.Contains("OK -->PRUEBA UNO, ANA - ana@localhost", f.TxtInfoEmail.Text)
                 f.Close()
             End Sub)
        Dim llegados = IO.Directory.GetFiles(correo, "*.eml").Except(antes).Select(Function(x) IO.File.ReadAllText(x)).ToList()
        Assert.Equal(destinatarios.Count, llegados.Count)
        For Each d In destinatarios.Distinct()
            ' For each address, the number of mails with a matching To header must equal the times
            ' it was listed. (?m) with \r?$ accepts CRLF line ends, and Escape keeps the dots
            ' literal.
            Assert.Equal(destinatarios.Where(Function(x) x = d).Count(), llegados.Where(Function(m) Text.RegularExpressions.Regex.IsMatch(m, "(?m)^To: " & Text.RegularExpressions.Regex.Escape(d) & "\r?$")).Count())
        Next
        ' The exact CRLF-framed To line together with the attachment name picks this letter out
        ' among all mails to the same address.
        Dim carta = llegados.Single(Function(m) m.Contains(vbCrLf & "To: ana@localhost" & vbCrLf) AndAlso m.Contains("filename=C00001001.pdf"))
        Assert.Matches("(?m)^Subject: .*Carta", carta)
        Assert.Contains("filename=C00001001.pdf", carta)
        ' The base64 of the written bytes proves the attachment carries the file's content
        ' unchanged.
        Assert.Contains(Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("%PDF-1.4 carta")), carta)
        ' The newest MailLog by write time is taken, the one this send wrote or updated.
        Dim log = IO.Directory.GetFiles(Global.syveZo.variables.G_HistoricosDiscos.Replace("\", "/"), "MailLog*").OrderBy(Function(x) IO.File.GetLastWriteTimeUtc(x)).Last()
        Assert.Contains("OK -->PRUEBA UNO, ANA - ana@localhost", IO.File.ReadAllText(log))
        ' The letter is removed so later runs of the form do not list it again; a failing assert
        ' above leaves it in place.
        IO.File.Delete(carpeta & "C00001001.pdf")
    End Sub

    ' A row whose Enviar box the user unchecks and checks again is sent like the others.
    <Fact>
    Public Sub J95_Envio_masivo_envia_la_fila_marcada_de_nuevo()
        Dim carpeta = Global.syveZo.variables.G_Carpeta_EMAIL_Masivo.Replace("\", "/")
        IO.Directory.CreateDirectory(carpeta)
        IO.File.WriteAllText(carpeta & "C00001001.pdf", "%PDF-1.4 carta")
        Dim f = p.Nuevas(Of Global.syveZo.FrmEmail_Masivo)(Sub() Menu().EnvioEmailsMasivosToolStripMenuItem.PerformClick()).Single()
        p.Ui(Sub()
                 Dim fila = f.DGEmailMasivo.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(1).Value) = "C00001001.pdf")
                 ' Unchecking and then checking again through Value mirrors the user's toggle; the
                 ' row must still be sent.
                 fila.Cells(0).Value = False
                 fila.Cells(0).Value = True
                 f.CmdEnviar.PerformClick()
                 Assert.Contains("OK -->PRUEBA UNO, ANA - ana@localhost", f.TxtInfoEmail.Text)
                 f.Close()
             End Sub)
        IO.File.Delete(carpeta & "C00001001.pdf")
    End Sub
End Class

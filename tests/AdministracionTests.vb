''' <summary>
''' MUSAAT sheet and SRC disks, galvaTorCloud import and push, towns, users, settings, incidences,
''' working date, logs, VU names, college switch, developer fixes, windows, exit and training
''' courses (jobs J96 to J112), each from the main menu or the start screen.
''' </summary>
<Collection("Programa")>
Public Class AdministracionTests
    ''' <summary>
    ''' The collection fixture xUnit hands to every class in the "Programa" collection; every step
    ''' on the running program, its windows and its databases goes through it.
    ''' </summary>
    Private ReadOnly p As Programa

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so the culture below is set again
    ''' before every test, on the thread that runs it.
    ''' </summary>
    Public Sub New(programa As Programa)
        p = programa
        ' The program runs in Spanish (CargarVariables); a step run by Ui takes the caller's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("es-ES")
    End Sub

    ''' <summary>
    ''' Every menu item clicked below belongs to the program's main window. This cast gives access
    ''' to them and throws if Principal is any other form type.
    ''' </summary>
    Private Function Menu() As Global.syveZo.fPrincipal
        Return DirectCast(p.Principal, Global.syveZo.fPrincipal)
    End Function

    ''' <summary>
    ''' The background menu window among the main window's MDI children. First throws when no child
    ''' of that type is open. A child that is only hidden, as after Desactivar menú, is still found.
    ''' </summary>
    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First()
    End Function

    ' The innermost modal window (a message box over a dialog).
    Private Shared Function Interior() As Form
        ' Relies on OpenForms keeping windows in the order they were opened, so the last modal and
        ' visible one is the newest. Last throws when no modal window is showing.
        Return Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Modal AndAlso f.Visible)
    End Function

    ' A dialog's work runs from its own message loop, so the windows it opens get the answers queued after it.
    Private Sub EnDialogo(accion As Action(Of Form))
        ' The callback handed to p.Responder only posts accion with BeginInvoke and returns at
        ' once. accion then runs later from f's own message loop, so any message box or file
        ' dialog it opens can still be answered by the queue below.
        p.Responder(Sub(f) f.BeginInvoke(New MethodInvoker(Sub() accion(f))))
    End Sub

    Private Shared Function Controles(f As Control) As IEnumerable(Of Control)
        ' Walks the control tree depth-first and lazily, each parent before its children. A panel
        ' holding a text box yields the panel, then the text box, so a First over it stops at the
        ' first match without walking the rest.
        Return f.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controles(c)))
    End Function

    ' Answers for the message boxes, input boxes and file dialogs the program opens, in order. Each
    ' waits while the innermost window is one of the program's own (a file dialog pumps messages
    ' while it fills its list, before it shows), so no answer reaches the wrong window.
    Private ReadOnly respuestas As New Queue(Of Action(Of Form))

    ''' <summary>
    ''' Only the answer that makes the queue non-empty registers Paso. Later answers are reached by
    ''' Paso registering itself again while answers remain, so at most one Paso is waiting at any
    ''' time. The lock is needed because answers are queued from the test's thread while Paso runs
    ''' on the program's side.
    ''' </summary>
    Private Sub Despues(respuesta As Action(Of Form))
        SyncLock respuestas
            respuestas.Enqueue(respuesta)
            If respuestas.Count = 1 Then p.Responder(AddressOf Paso)
        End SyncLock
    End Sub

    ''' <summary>
    ''' When the innermost window is one of the program's own, no answer is taken and Paso only
    ''' registers again, so it retries on the next window shown. Otherwise the oldest answer is
    ''' dequeued and applied to that window.
    ''' </summary>
    Private Sub Paso(f As Form)
        Dim v = Interior()
        Dim respuesta As Action(Of Form) = Nothing
        SyncLock respuestas
            If Not v.GetType().FullName.StartsWith("syveZo.") Then respuesta = respuestas.Dequeue()
            If respuestas.Count > 0 Then p.Responder(AddressOf Paso)
        End SyncLock
        ' The answer runs after the lock is released. An answer that closes or opens a window
        ' therefore never blocks a Despues call made from the test's thread meanwhile.
        If respuesta IsNot Nothing Then respuesta(v)
    End Sub

    ' An input box's text box, or a file dialog's file-name box (its only editable combo box), and OK.
    Private Sub Escribir(texto As String)
        Despues(Sub(v)
                    ' First throws when the window has neither kind of box, so a text answer that
                    ' reaches a plain message box fails there. A DropDownList combo, such as a
                    ' file-type list, cannot take text and is passed over.
                    Dim caja = Controles(v).First(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                    caja.Text = texto
                    ' Only after the text is in the box is the window confirmed, so the program
                    ' reads the value typed.
                    Programa.Aceptar(v)
                End Sub)
    End Sub

    Private Sub Contestar(resultado As DialogResult)
        ' Setting DialogResult on a modal window closes it, and the ShowDialog or MessageBox call
        ' that opened it returns that result.
        Despues(Sub(v) v.DialogResult = resultado)
    End Sub

    ' A query on the web database (cnExtranet), on the program's thread.
    Private Function Web(sql As String) As DataTable
        ' Runs on the program's thread because it borrows the program's own open connection to the
        ' web database.
        Return p.Ui(Function()
                        Dim t As New DataTable
                        t.Load(New SqlClient.SqlCommand(sql, Global.syveZo.variables.cnExtranet).ExecuteReader())
                        Return t
                    End Function)
    End Function

    Private Function Vistos(desde As Integer) As String
        ' Lists the windows recorded in p.Modales since a count taken earlier, joined by " | ", to
        ' explain a failed assertion. For example, with avisos at 5, only the sixth entry onwards
        ' is shown.
        Return String.Join(" | ", p.Modales.Skip(desde))
    End Function

    ' A new member saved through fondo colegiados > INCLUIR and its record's Guardar, insured with MUSAAT number nmusaat.
    Private Function NuevoColegiado(nif As String, numero As String, nombre As String, nmusaat As String) As Long
        ' The lambda sets the member's MUSAAT number, and puts 0 into two further fields, before
        ' the record is saved.
        Dim f = p.NuevoColegiado(nif, numero, nombre, Sub(n)
                                                          n.tcolegiado32.Text = nmusaat
                                                          n.tcolegiado41.Text = "0" : n.tcolegiado42.Text = "0"
                                                      End Sub)
        ' The record window is closed on the program's thread, the only thread allowed to touch
        ' it. The key is then read back through the member's NIF.
        p.Ui(Sub() f.Close())
        Return CLng(p.Valor("SELECT ccolegiado FROM colegiados WHERE dni=@p0", nif))
    End Function

    <Fact>
    Public Sub J96_Importar_la_sabana_MUSAAT_y_generar_el_disco_SRC1()
        ' The member's MUSAAT number 4396 is the one the sheet line carries, so the import can
        ' pair the line with member 1096, as the report checked at the end shows.
        Dim codigo = NuevoColegiado("45454545J", "1096", "MUTUALISTA J96, JUAN", "4396")
        ' One fixed-width line: policy 12-34567, type, MUSAAT number, name, term date, amount.
        Dim linea = "000001" & "12" & " " & "34567" & "Aparejadores/Arquitectos Técni" & "  4396" &
                    "MUTUALISTA J96, JUAN".PadRight(60) & Space(20) & "01/01/2026".PadRight(13) & Space(24) & "125,50".PadLeft(10)
        IO.Directory.CreateDirectory(p.Salida)
        Dim ruta = IO.Path.Combine(p.Salida, "sabana_j96.txt")
        ' Written without a byte-order mark, so the first fixed-width field starts at the file's
        ' first byte.
        IO.File.WriteAllText(ruta, linea & vbCrLf, New Text.UTF8Encoding(False))
        Dim disco = Global.syveZo.variables.G_HistoricosDiscos & "DiscoExportacionesSabana.txt"
        ' The disk is removed first, so the lines read at the end are only those this run wrote.
        If IO.File.Exists(disco) Then IO.File.Delete(disco)
        Dim cargados As String = Nothing
        Dim referencias As Integer
        ' Counting the windows seen so far lets later assertions look only at the ones this import
        ' opens.
        Dim avisos = p.Modales.Count
        ' The clicks run in this order inside the sheet window's own loop. The two answers queued
        ' after this call, the file path and then an OK, go to the windows these clicks open, in
        ' that order.
        EnDialogo(Sub(f)
                      Dim s = DirectCast(f, Global.syveZo.fSabanaMusaat)
                      Programa.Clic(s.Label2)
                      Programa.Clic(s.cmd_buscar)
                      ' Read right after loading, before the save and the disk change the labels:
                      ' the number of lines loaded and their total, expected as "1|125,50".
                      cargados = s.Label4.Text & "|" & s.Label5.Text
                      Programa.Clic(s.Label6)
                      s.CmdExcel.PerformClick()
                      s.btn_guardar.PerformClick()
                      s.SRC1ToolStripMenuItem.PerformClick()
                      ' Counted before Eliminar disco, which removes this year's SRC1 rows from
                      ' sabana_musaat.
                      referencias = p.Tabla("SELECT nreferencia FROM sabana_musaat WHERE ccolegiado=@p0", codigo).Rows.Count
                      ' Eliminar disco: the load of this year's SRC1 is deleted.
                      s.EliminarDiscoToolStripMenuItem.PerformClick()
                      ' The load reference is the server year followed by SRC1; a server date in
                      ' 2026 gives "2026SRC1".
                      s.ComboBox1.Text = Year(Global.syveZo.variables.G_FechaServidor_S) & "SRC1"
                      Programa.Clic(s.Label22)
                      s.CmdBorrar.PerformClick()
                      ' Closing the modal sheet window ends its dialog, so the menu click below
                      ' returns.
                      s.Close()
                  End Sub)
        ' Both answers are queued before the click, because PerformClick does not return until the
        ' sheet window closes.
        Escribir(ruta)
        Contestar(DialogResult.OK)
        Dim carpeta = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        ' The files already in the Excel output folder are listed first, so p.Nuevo later picks
        ' out only the workbook this run adds.
        Dim antes = p.Ficheros(carpeta, "*")
        p.Ui(Sub() Menu().ImportarSábanaMUSAATPrimaFijaToolStripMenuItem.PerformClick())
        ' The amount comes out with a decimal comma because the program runs in Spanish.
        Assert.True("1|125,50" = cargados, cargados & " avisos: " & Vistos(avisos))
        ' Each column read here comes from a field of the fixed-width line. "12", a space and
        ' "34567" become the policy "12-34567", and from the 30-character type field only
        ' "Aparejadores" is expected.
        Dim col = p.Tabla("SELECT src1, npoliza, ctipopoliza, conmusat, musaatplus FROM colegiados WHERE ccolegiado=@p0", codigo).Rows(0)
        ' "125,50" read under the Spanish culture becomes 125.5.
        Assert.Equal(125.5, CDbl(col("src1")))
        Assert.Equal("12-34567", CStr(col("npoliza")))
        Assert.Equal("Aparejadores", CStr(col("ctipopoliza")))
        Assert.True(CBool(col("conmusat")))
        Assert.Equal(1, referencias)
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM sabana_musaat WHERE nreferencia=@p0", Year(Global.syveZo.variables.G_FechaServidor_S) & "SRC1")))
        ' The printed sheet lists the loaded line.
        Dim hoja = New ClosedXML.Excel.XLWorkbook(p.Nuevo(carpeta, "*.xls*", antes)).Worksheets.First()
        Assert.Equal("DISCO SABANA MUSAAT", hoja.Cell(1, 1).GetString())
        ' Row 3 holds the first data line under the title rows: the MUSAAT number in column 3 and
        ' the amount in column 5.
        Assert.Equal("4396", hoja.Cell(3, 3).GetString())
        Assert.Equal(125.5, hoja.Cell(3, 5).GetDouble())
        Assert.Contains("Ok- Poliza: 4396 Colegiado: 1096", IO.File.ReadAllText(Global.syveZo.variables.G_HistoricosDiscos & "InformaSabanaMusaat.txt"))
        ' The SRC1 disk: one line per loaded policy, the amount at the end.
        Dim lineas = IO.File.ReadAllLines(disco)
        ' On the disk the policy keeps its space, "12 34567", rather than the dash stored on the
        ' member.
        Assert.Contains(lineas, Function(l) l.StartsWith("12 34567") AndAlso l.EndsWith("125,50"))
        ' The insured member (SRC1 to charge) would enter other tests' fee runs.
        p.Valor("DELETE FROM colegiados WHERE ccolegiado=@p0", codigo)
    End Sub

    <Fact>
    Public Sub J97_Importar_contratos_de_galvaTorCloud()
        ' Filled inside the import window with each listed row as its CodExpediente, "=", and the
        ' value of its second column.
        Dim listados As New List(Of String)
        EnDialogo(Sub(f)
                      Dim g = DirectCast(f, Global.syveZo.galvaTorCloud)
                      ' The list loads when the window is shown; a window manager then activates it (Xvfb has none to do it).
                      GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, New Object() {EventArgs.Empty})
                      For Each fila As DataGridViewRow In g.DataGridView1.Rows
                          If Not fila.IsNewRow Then listados.Add(CStr(fila.Cells("CodExpediente").Value) & "=" & CStr(fila.Cells(1).Value))
                      Next
                      ' Button2 imports the rows as listed, and both are found copied below.
                      g.Button2.PerformClick()
                      g.Close()
                  End Sub)
        p.Ui(Sub() Menu().ImportarContratosGalvaTorCloudToolStripMenuItem.PerformClick())
        ' The web contracts pending import, each with the next file number of the program.
        Assert.Equal(2, listados.Count)
        Assert.Contains(listados, Function(l) l.StartsWith("W-2026/0501="))
        ' Imported contracts take numbers from 38000 up, which is why they are deleted by those
        ' numbers below. Sorting by codexpediente puts 0501 first, so Rows(1) is contract 0502.
        Dim importados = p.Tabla("SELECT codexpediente, clasetrabajo, provincia FROM contratos WHERE ncontrato>=38000 ORDER BY codexpediente")
        Assert.Equal({"W-2026/0501", "W-2026/0502"}, importados.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
        Assert.Equal("REFORMA DE LOCAL", CStr(importados.Rows(1)("clasetrabajo")))
        Assert.Equal("TOLEDO", CStr(importados.Rows(1)("provincia")))
        ' The imported numbers would become the last contract number of other tests.
        p.Valor("DELETE FROM contratos WHERE ncontrato IN (38000, 38001)")
        ' The import marks the web's contracts as exported; other tests list them as pending.
        PendientesEnLaWeb()
    End Sub

    <Fact>
    Public Sub J97_La_lista_no_se_rehace_al_volver_a_la_ventana_ni_al_abrirla_otra_vez()
        Dim vistas As New List(Of String)
        ' Opening the window twice checks that a second opening shows the same grid as the first,
        ' with no columns added again and the same first row.
        For vez = 1 To 2
            EnDialogo(Sub(f)
                          Dim g = DirectCast(f, Global.syveZo.galvaTorCloud)
                          ' Activating the window by hand loads its list, as OnActivated does in
                          ' the import above.
                          Programa.Activar(g)
                          g.DataGridView1.Rows(0).Cells(0).Value = False
                          ' Back to the window, as when a message box over it closes: the unticked row stays so.
                          Programa.Activar(g)
                          ' Records the number of columns, the first row's tick and its cell 10,
                          ' the web contract number that Importar matches on.
                          vistas.Add(g.DataGridView1.Columns.Count & " " & CStr(g.DataGridView1.Rows(0).Cells(0).Value) & " " & CStr(g.DataGridView1.Rows(0).Cells(10).Value))
                          g.Close()
                      End Sub)
            p.Ui(Sub() Menu().ImportarContratosGalvaTorCloudToolStripMenuItem.PerformClick())
        Next
        Assert.Equal(2, vistas.Count)
        ' An activation that rebuilt the grid would tick the row again or add columns, so the
        ' record would not start with "11 False ".
        Assert.StartsWith("11 False ", vistas(0))
        Assert.Equal(vistas(0), vistas(1))
    End Sub

    ' The web's contracts 501 and 502 pending import again, and the program's copies of them gone.
    Private Sub PendientesEnLaWeb()
        ' Runs on the program's thread with its web connection. It sets 501 and 502 back to not
        ' exported, so the next listing shows them as pending.
        p.Ui(Sub()
                 Dim cmd As New SqlClient.SqlCommand("UPDATE contratos SET cestadoexportacion=0 WHERE ncontrato IN (501, 502)", Global.syveZo.variables.cnExtranet)
                 cmd.ExecuteNonQuery()
             End Sub)
        ' Called both before and after each import, so every one starts from the same two pending
        ' contracts whatever ran before it.
        p.Valor("DELETE FROM contratos WHERE codexpediente LIKE 'W-2026/05%'")
    End Sub

    ' Opens the import window, ticks the contracts named (by web number) and unticks the rest, then imports.
    Private Sub Importar(ParamArray marcados() As String)
        EnDialogo(Sub(f)
                      Dim g = DirectCast(f, Global.syveZo.galvaTorCloud)
                      ' Activating loads the pending list before rows are ticked.
                      Programa.Activar(g)
                      For Each fila As DataGridViewRow In g.DataGridView1.Rows
                          ' The match is on cell 10's text. marcados {"501"} ticks only the row
                          ' reading "501", and with no arguments every row ends up unticked.
                          If Not fila.IsNewRow Then fila.Cells(0).Value = marcados.Contains(CStr(fila.Cells(10).Value))
                      Next
                      g.Button2.PerformClick()
                      g.Close()
                  End Sub)
        p.Ui(Sub() Menu().ImportarContratosGalvaTorCloudToolStripMenuItem.PerformClick())
    End Sub

    <Fact>
    Public Sub J97_Importar_solo_los_marcados_y_una_sola_vez()
        PendientesEnLaWeb()
        Try
            ' Only 501 is ticked: 502 stays pending on the web; a second import, with both ticked, brings 502 alone.
            Importar("501")
            Assert.Equal({"W-2026/0501"}, p.Tabla("SELECT codexpediente FROM contratos WHERE codexpediente LIKE 'W-2026/05%'").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
            ' On the web, 1 marks a contract already exported and 0 one still pending, so only the
            ' ticked 501 is marked.
            Assert.Equal({"501 1", "502 0"}, Web("SELECT ncontrato, cestadoexportacion FROM contratos WHERE ncontrato IN (501, 502) ORDER BY ncontrato").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0)) & " " & CStr(r(1))).ToArray())
            Importar("501", "502")
            ' Exactly two codes, ordered: a second copy of 0501 would show as a third entry.
            Assert.Equal({"W-2026/0501", "W-2026/0502"}, p.Tabla("SELECT codexpediente FROM contratos WHERE codexpediente LIKE 'W-2026/05%' ORDER BY codexpediente").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
        Finally
            PendientesEnLaWeb()
        End Try
    End Sub

    <Fact>
    Public Sub J97_Importar_no_reusa_un_numero_de_contrato_ocupado()
        PendientesEnLaWeb()
        ' Contract 38000 already exists: the imported ones take the numbers after it.
        p.Valor("INSERT INTO contratos (ncontrato, codexpediente) VALUES (38000, 'C-J97/38000')")
        Try
            Importar("501", "502")
            Dim importados = p.Tabla("SELECT ncontrato FROM contratos WHERE codexpediente LIKE 'W-2026/05%'").Rows.Cast(Of DataRow)().Select(Function(r) CLng(r(0))).ToArray()
            Assert.Equal(2, importados.Length)
            ' Both imported numbers come after the occupied one.
            Assert.All(importados, Sub(n) Assert.True(n > 38000))
            ' The existing contract keeps its own code, so the import did not write over it.
            Assert.Equal("C-J97/38000", CStr(p.Valor("SELECT codexpediente FROM contratos WHERE ncontrato=38000")))
        Finally
            ' The occupied row is removed before the web contracts are reset, leaving number 38000
            ' free for the other import runs.
            p.Valor("DELETE FROM contratos WHERE ncontrato=38000")
            PendientesEnLaWeb()
        End Try
    End Sub

    <Fact>
    Public Sub J97_Importar_sin_ninguno_marcado_no_da_error()
        PendientesEnLaWeb()
        Dim avisos = p.Modales.Count
        ' Nothing ticked: nothing is copied, and no message shows over the import window.
        Importar()
        ' Any window recorded since avisos whose entry starts with MessageBoxForm fails the check,
        ' and every window seen is listed as the reason.
        Assert.False(p.Modales.Skip(avisos).Any(Function(m) m.StartsWith("MessageBoxForm")), Vistos(avisos))
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM contratos WHERE codexpediente LIKE 'W-2026/05%'")))
    End Sub

    <Fact>
    Public Sub J98_Actualizar_todos_los_colegiados_en_galvaTorCloud()
        Dim avisos = p.Modales.Count
        ' The OK answers the message box that ends the export.
        Contestar(DialogResult.OK)
        p.Ui(Sub() Menu().ActualizarColegiadosToolStripMenuItem.PerformClick())
        Assert.True(p.Modales.Skip(avisos).Any(Function(m) m.Contains("Exportación Completada")), Vistos(avisos))
        ' The web database now holds members 1002 and 1003, with 1002's NIF as stored by the
        ' program.
        Dim enLaWeb = Web("SELECT ccolegiadooficial, nombre, dni FROM colegiados WHERE ccolegiadooficial IN ('1002','1003')")
        Assert.Equal(2, enLaWeb.Rows.Count)
        Assert.Equal("00000002W", CStr(enLaWeb.Select("ccolegiadooficial='1002'")(0)("dni")))
    End Sub

    <Fact>
    Public Sub J99_Poblaciones_agregar_buscar_modificar_y_borrar()
        ' Single fails unless the menu opens exactly one new towns window.
        Dim f = p.Nuevas(Of Global.syveZo.fmodificarpueblos)(Sub() Menu().PoblacionesToolStripMenuItem.PerformClick()).Single()
        ' A single OK is queued for the message box this sequence of buttons shows.
        Contestar(DialogResult.OK)
        p.Ui(Sub()
                 f.btn_guardar.PerformClick()
                 ' The fields are typed in mixed case, and the checks below expect the town and
                 ' council read back in upper case.
                 f.TextBox1.Text = "Madrid" : f.TextBox2.Text = "Pueblo J99" : f.TextBox3.Text = "28999" : f.TextBox4.Text = "999" : f.TextBox5.Text = "Ayto J99"
                 f.Button5.PerformClick()
                 f.Button6.PerformClick()
             End Sub)
        Assert.Equal("AYTO J99", CStr(p.Valor("SELECT ayuntamiento FROM pueblos WHERE poblacion=@p0 AND cp='28999'", "PUEBLO J99")))
        ' Search by province and town, open the row, change its postcode.
        Contestar(DialogResult.OK)
        p.Ui(Sub()
                 f.CB_Provincia.Text = "MADRID"
                 f.CB_poblacion.Text = "PUEBLO J99"
                 f.Button3.PerformClick()
                 ' The search must find only the town just added, not counting the grid's new-row
                 ' line.
                 Assert.Equal(1, f.datagrid_busqueda.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                 ' Opening the found row loads it into the text boxes, so the save that follows
                 ' changes that town's postcode.
                 Programa.DobleClic(f.datagrid_busqueda, 0)
                 f.TextBox3.Text = "28998"
                 f.Button5.PerformClick()
             End Sub)
        Assert.Equal("28998", CStr(p.Valor("SELECT cp FROM pueblos WHERE poblacion=@p0", "PUEBLO J99")))
        Contestar(DialogResult.OK)
        p.Ui(Sub()
                 ' Button2 and then Button4 delete the town; the queued OK answers the message
                 ' this shows.
                 f.Button2.PerformClick()
                 f.Button4.PerformClick()
             End Sub)
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM pueblos WHERE poblacion=@p0", "PUEBLO J99")))
    End Sub

    <Fact>
    Public Sub J99_Poblacion_anadida_tras_ver_otra_no_toma_sus_datos()
        Dim f = p.Nuevas(Of Global.syveZo.fmodificarpueblos)(Sub() Menu().PoblacionesToolStripMenuItem.PerformClick()).Single()
        ' View a town, go back, add another without touching its council, save, then change its postcode.
        Contestar(DialogResult.OK)
        ' The second save is only attempted if Button5 is still enabled after the first. Only then
        ' is another OK queued and the button clicked.
        Dim guardar = p.Ui(Function()
                               f.CB_Provincia.Text = "MADRID" : f.CB_poblacion.Text = "GETAFE"
                               f.Button3.PerformClick()
                               Programa.DobleClic(f.datagrid_busqueda, 0)
                               f.Button6.PerformClick()
                               f.btn_guardar.PerformClick()
                               f.TextBox1.Text = "Madrid" : f.TextBox2.Text = "Pueblo J99B" : f.TextBox3.Text = "28777" : f.TextBox4.Text = "777"
                               f.Button5.PerformClick()
                               f.TextBox3.Text = "28778"
                               Return f.Button5.Enabled
                           End Function)
        If guardar Then Contestar(DialogResult.OK) : p.Ui(Sub() f.Button5.PerformClick())
        ' The new town's council stays empty, not GETAFE's, which was on screen just before.
        Assert.Equal("", CStr(p.Valor("SELECT ISNULL(ayuntamiento,'') FROM pueblos WHERE poblacion=@p0", "PUEBLO J99B")))
        ' GETAFE keeps postcode 28901, so the change to 28778 went to the new town and not to the
        ' one viewed earlier.
        Assert.Equal("28901", CStr(p.Valor("SELECT cp FROM pueblos WHERE poblacion='GETAFE'")))
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J100_Usuarios_cambiar_la_contrasena()
        ' Single fails unless exactly one grid window opens for Usuarios.
        Dim g = p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub() Menu().UsuariosToolStripMenuItem.PerformClick()).Single()
        ' The text goes to the input box the password button opens.
        Escribir("clave j100")
        Dim mensaje = p.Ui(Function()
                               Assert.True(g.usuarios_cmdpassword.Visible)
                               ' Single fails unless exactly one row belongs to user VISADOS.
                               ' Making one of its cells current is what points the password
                               ' button at that row.
                               Dim fila = g.midatagrid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("usuario").Value) = "VISADOS")
                               g.midatagrid.ClearSelection()
                               g.midatagrid.CurrentCell = fila.Cells("nombre")
                               fila.Cells("nombre").Selected = True
                               g.usuarios_cmdpassword.PerformClick()
                               ' The grid's edit is committed before saving, so the new password
                               ' is in the data being saved.
                               g.midatagrid.EndEdit()
                               g.btn_guardar.PerformClick()
                               Dim texto = g.lblMensajes.Text
                               g.Close()
                               Return texto
                           End Function)
        Assert.Equal("GUARDADO CORRECTAMENTE", mensaje)
        ' The password is kept as the MD5 of its upper-case text.
        Dim md5 = String.Concat(Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes("CLAVE J100")).Select(Function(b) b.ToString("x2")))
        Assert.Equal(md5, CStr(p.Valor("SELECT password FROM usuarios WHERE usuario='VISADOS'")))
    End Sub

    <Fact>
    Public Sub J101_Parametros_rutas_cuentas_email_y_ruta_click_once()
        ' Rutas: only the Variables rows that hold a path.
        Dim rutas = p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub() Menu().RutasToolStripMenuItem.PerformClick()).Single()
        ' The names are read from the vnombre column, leaving out the grid's new-row line.
        Dim nombres = p.Ui(Function()
                               Dim t = rutas.midatagrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("vnombre").Value)).ToList()
                               rutas.Close()
                               Return t
                           End Function)
        Assert.Contains("PathReportsNET", nombres)
        Assert.Contains("HistoricosDiscos", nombres)
        Assert.DoesNotContain("NombreColegio", nombres)
        ' Parámetros: a value edited in the grid is saved to Variables.
        Dim g = p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub() Menu().ParámetrosToolStripMenuItem.PerformClick()).Single()
        Dim mensaje = p.Ui(Function()
                               ' The grid is bound through a BindingSource to a DataTable, so a
                               ' row added to the table is saved like one typed in the grid.
                               Dim tabla = DirectCast(DirectCast(g.midatagrid.DataSource, BindingSource).DataSource, DataTable)
                               tabla.Rows.Add("ParametroJ101", Nothing, Nothing, 101, "valor J101")
                               ' If the save button could not be selected, the visibility and
                               ' enabled state of the window and the button are reported instead
                               ' of a silent click.
                               Assert.True(g.btn_guardar.CanSelect, g.Visible & " " & g.btn_guardar.Visible & " " & g.btn_guardar.Enabled & " " & g.Enabled)
                               g.btn_guardar.PerformClick()
                               Dim texto = g.lblMensajes.Text
                               g.Close()
                               Return texto
                           End Function)
        Assert.Equal("GUARDADO CORRECTAMENTE", mensaje)
        Assert.Equal("valor J101", CStr(p.Valor("SELECT vvalors FROM Variables WHERE vnombre='ParametroJ101'")))
        ' Cuentas Email: a new sending account.
        Dim c = p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub() Menu().CuentasEmailToolStripMenuItem.PerformClick()).Single()
        p.Ui(Sub()
                 Dim tabla = DirectCast(DirectCast(c.midatagrid.DataSource, BindingSource).DataSource, DataTable)
                 Dim fila = tabla.NewRow()
                 ' The account's host is the local machine; its priority 9 is what the check reads
                 ' back.
                 fila("mail_host") = "127.0.0.1" : fila("mail_email_from") = "j101@localhost" : fila("prioridad") = 9
                 tabla.Rows.Add(fila)
                 c.btn_guardar.PerformClick()
                 c.Close()
             End Sub)
        Assert.Equal(9, CInt(p.Valor("SELECT prioridad FROM _adm_correoelectronico WHERE mail_email_from='j101@localhost'")))
        ' ...and deleted again (the program sends through every account it finds).
        Dim cuentas = p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub() Menu().CuentasEmailToolStripMenuItem.PerformClick()).Single()
        p.Ui(Sub()
                 Dim tabla = DirectCast(DirectCast(cuentas.midatagrid.DataSource, BindingSource).DataSource, DataTable)
                 ' Delete only marks the row as deleted, and the save that follows removes it from
                 ' the database.
                 tabla.Select("mail_email_from='j101@localhost'").Single().Delete()
                 cuentas.btn_guardar.PerformClick()
                 cuentas.Close()
             End Sub)
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM _adm_correoelectronico WHERE mail_email_from='j101@localhost'")))
        ' Ruta click Once: the folder the program runs from.
        Dim avisos = p.Modales.Count
        p.Ui(Sub() Menu().RutaClickOnceToolStripMenuItem.PerformClick())
        ' Some message box shown by the menu item must include the folder the process started
        ' from.
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains(Application.StartupPath))
    End Sub

    <Fact>
    Public Sub J102_Traspaso_de_incidencias()
        Dim avisos = p.Modales.Count
        ' The date is typed into the input box the transfer opens.
        Escribir("01/01/2026")
        p.Ui(Sub() Menu().TraspasoIncidenciasToolStripMenuItem.PerformClick())
        Assert.True(p.Modales.Skip(avisos).Any(Function(m) m.Contains("Fin ok")), Vistos(avisos))
        ' Ordered by text, "FALTA EL…" sorts before "FALTA LA…", so Rows(0) is the safety-study
        ' incidence whose state and date are checked.
        Dim t = p.Tabla("SELECT ciestado, cifecha, ciincidencia FROM CONTRATOSINCIDENCIAS2 WHERE cicontrato=9102 ORDER BY ciincidencia")
        Assert.Equal({"FALTA EL ESTUDIO DE SEGURIDAD", "FALTA LA HOJA DE ENCARGO"}, t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ciincidencia"))).ToArray())
        Assert.Equal("PENDIENTE", CStr(t.Rows(0)("ciestado")))
        Assert.Equal(New Date(2026, 3, 15), CDate(t.Rows(0)("cifecha")))
    End Sub

    <Fact>
    Public Sub J103_Cambio_de_la_fecha_de_operaciones()
        ' The server date is kept so the finally block can set it back.
        Dim hoy = Global.syveZo.variables.G_FechaServidor_S
        Dim avisos = p.Modales.Count
        Try
            ' The date three days before is typed day/month/year, the form the input box reads.
            Escribir(hoy.AddDays(-3).ToString("dd/MM/yyyy"))
            p.Ui(Sub() Menu().CambioFechaDeOperacionesToolStripMenuItem.PerformClick())
            Assert.Equal(hoy.AddDays(-3), Global.syveZo.variables.G_FechaServidor_S)
            ' While the working date differs from the server's, the timer warns.
            p.Ui(Sub()
                     Assert.True(Menu().Timer1.Enabled)
                     ' The interval is cut to one second and the thread sleeps 1.6 seconds, so at
                     ' least one tick has fired before the check.
                     Menu().Timer1.Interval = 1000
                 End Sub)
            Threading.Thread.Sleep(1600)
            Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("LA FECHA ACTUAL ES DISTINTA"))
        Finally
            p.Ui(Sub() Menu().Timer1.Enabled = False)
            ' The warnings still open are closed before the date is set back.
            While p.Ui(Function() Application.OpenForms.Cast(Of Form)().Any(Function(v) v.Modal AndAlso v.Visible))
                Threading.Thread.Sleep(100)
            End While
            ' The same menu item, answered the same way, sets the original date back.
            Escribir(hoy.ToString("dd/MM/yyyy"))
            p.Ui(Sub() Menu().CambioFechaDeOperacionesToolStripMenuItem.PerformClick())
            ' The timer stays on after the date is set back; the other tests run with it off, as the program starts.
            p.Ui(Sub() Menu().Timer1.Enabled = False)
        End Try
        ' Checked after the finally block, so it holds whether or not the assertions inside the
        ' try failed.
        Assert.Equal(hoy, Global.syveZo.variables.G_FechaServidor_S)
    End Sub

    <Fact>
    Public Sub J104_Historico_SMS_errores_y_log()
        ' The SMS history's grid is bound to a DataTable, which must hold the message sent to
        ' mobile 600000001.
        Dim sms = p.Nuevas(Of Global.syveZo.HistoricoSMS)(Sub() Menu().SMSToolStripMenuItem.PerformClick()).Single()
        p.Ui(Sub()
                 Dim filas = DirectCast(sms.gridSMS.DataSource, DataTable)
                 Assert.Contains(filas.Rows.Cast(Of DataRow)(), Function(r) CStr(r("mensaje")) = "Su visado está listo" AndAlso CStr(r("movil")) = "600000001")
                 sms.Close()
             End Sub)
        ' An error the program logs is listed by Errores y Accesos and by the full log.
        p.Ui(Sub() Global.syveZo.funcionesGenerales.AlmacenarERROR("Incidencia-J104", "Error de prueba J104", "AdministracionTests"))
        ' Both menu items open the same log window. For each one, the filter J104 must find
        ' exactly one row, with this message and the user Administrador.
        For Each opcion In {Menu().ErroresYAccesosToolStripMenuItem, Menu().VerLogToolStripMenuItem}
            Dim log = p.Nuevas(Of Global.syveZo.fSQL)(Sub() opcion.PerformClick()).Single()
            p.Ui(Sub()
                     log.txtFiltro.Text = "J104"
                     log.cmdBuscar.PerformClick()
                     Dim filas = DirectCast(log.gridLog.DataSource, DataTable)
                     Assert.Equal("Error de prueba J104", CStr(filas.Rows.Cast(Of DataRow)().Single()("mensaje")))
                     Assert.Equal("Administrador", CStr(filas.Rows(0)("usuario")))
                     log.Close()
                 End Sub)
        Next
    End Sub

    <Fact>
    Public Sub J105_Convertir_nombre_en_nombre_y_apellidos_para_VU()
        Dim avisos = p.Modales.Count
        ' The OK answers the message the conversion shows when it ends.
        Contestar(DialogResult.OK)
        p.Ui(Sub() Menu().ConvertirNombreEnNombreApellidosParaVUToolStripMenuItem.PerformClick())
        Assert.True(p.Modales.Skip(avisos).Any(Function(m) m.Contains("fin ok")), Vistos(avisos))
        ' Member 2's name as split for VU: first name LUIS, surnames PRUEBA DOS.
        Dim fila = p.Tabla("SELECT vunombre, vuapellidos FROM colegiados WHERE ccolegiado=2").Rows(0)
        Assert.Equal("LUIS", CStr(fila("vunombre")))
        Assert.Equal("PRUEBA DOS", CStr(fila("vuapellidos")))
    End Sub

    <Fact>
    Public Sub J106_Cambiar_de_colegio()
        ' The current province and prefix are kept so the finally block can switch back to them.
        Dim provincia = Global.syveZo.variables.G_ProvinciaColegio
        Dim prefijo = Global.syveZo.variables.G_ProvinciaColegio_Prefijo
        Try
            ' The two answers reach the two input boxes in the order they open: province first,
            ' then prefix.
            Escribir("GRANADA")
            Escribir("GR")
            p.Ui(Sub() Menu().CambiarColegioToolStripMenuItem.PerformClick())
            Assert.Equal("GRANADA", Global.syveZo.variables.G_ProvinciaColegio)
            Assert.Equal("GR", Global.syveZo.variables.G_ProvinciaColegio_Prefijo)
        Finally
            Escribir(provincia)
            Escribir(prefijo)
            p.Ui(Sub() Menu().CambiarColegioToolStripMenuItem.PerformClick())
        End Try
        Assert.Equal(provincia, Global.syveZo.variables.G_ProvinciaColegio)
    End Sub

    ' Colegio > Sellar y Firmar with no contract window in front: the user is told to open one, and the
    ' signing screen is not shown.
    <Fact>
    Public Sub J29_Sellar_y_firmar_sin_contrato_abierto()
        ' Only windows opened by this click are searched, both for the warning and for a signing
        ' window.
        Dim avisos = p.Modales.Count
        p.Ui(Sub() Menu().SellarYFirmarToolStripMenuItem.PerformClick())
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("Abra primero el contrato"))
        Assert.DoesNotContain(p.Modales.Skip(avisos), Function(m) m.StartsWith("fFirmaDigital"))
    End Sub

    <Fact>
    Public Sub J107_Insert_into_contratos_y_eliminar_colegiados_de_la_web()
        ' The query typed into the input box picks web contract 501. The INSERT built from it is
        ' then found in the logs by that contract's file code.
        Escribir("SELECT * FROM CONTRATOS WHERE ncontrato=501")
        p.Ui(Sub() Menu().INSERTINTOCONTRATOSToolStripMenuItem.PerformClick())
        Dim sql = CStr(p.Valor("SELECT mensaje FROM logs WHERE incidencia='SIN-INCIDENCIA' AND mensaje LIKE @p0", "%W-2026/0501%"))
        Assert.StartsWith("INSERT INTO CONTRATOS (", sql)
        Assert.Contains("VIVIENDA UNIFAMILIAR", sql)
        Dim avisos = p.Modales.Count
        ' Only the member number typed is removed from the web: 9107 is gone afterwards and 1001
        ' is still there.
        Escribir("9107")
        p.Ui(Sub() Menu().EliminarColegiadosDeLaWebToolStripMenuItem.PerformClick())
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("Colegiados eliminados de la web: 1"))
        Assert.Equal(0, Web("SELECT ccolegiado FROM colegiados WHERE ccolegiadooficial='9107'").Rows.Count)
        Assert.Equal(1, Web("SELECT ccolegiado FROM colegiados WHERE ccolegiadooficial='1001'").Rows.Count)
    End Sub

    <Fact>
    Public Sub J108_Ventanas_cascada_mosaico_cerrar_todo_y_menu()
        ' Both grid windows are gathered from one call, so the list holds the two windows the
        ' layouts act on.
        Dim ventanas = p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub()
                                                                       Menu().FormasDePagoToolStripMenuItem.PerformClick()
                                                                       Menu().BancosToolStripMenuItem.PerformClick()
                                                                   End Sub)
        Assert.Equal(2, ventanas.Count)
        ' The background window's state and bounds are kept so they can be put back after the
        ' layouts move it.
        Dim estado = p.Ui(Function() Fondo().WindowState)
        Dim limites = p.Ui(Function() Fondo().Bounds)
        p.Ui(Sub()
                 ' Both windows on top of each other: Cascada spreads them diagonally.
                 For Each v In ventanas
                     v.WindowState = FormWindowState.Normal
                     ' Both windows start at the same place and size, so any difference afterwards
                     ' comes from the menu item.
                     v.Bounds = New Drawing.Rectangle(0, 0, 300, 200)
                 Next
                 Menu().ToolStripMenuItem3.PerformClick()
                 Dim a = ventanas(0).Location, b = ventanas(1).Location
                 Assert.True(a.X <> b.X AndAlso a.Y <> b.Y, "cascada: " & a.ToString() & " " & b.ToString())
                 ' Side-by-side tiling must give the windows different left edges, and the next
                 ' item different top edges.
                 Menu().ToolStripMenuItem4.PerformClick()
                 Assert.True(ventanas(0).Left <> ventanas(1).Left, "vertical: " & ventanas(0).Bounds.ToString() & " " & ventanas(1).Bounds.ToString())
                 Menu().ToolStripMenuItem5.PerformClick()
                 Assert.True(ventanas(0).Top <> ventanas(1).Top, "horizontal: " & ventanas(0).Bounds.ToString() & " " & ventanas(1).Bounds.ToString())
                 Menu().ToolStripMenuItem6.PerformClick()
                 Assert.True(ventanas.All(Function(v) v.IsDisposed OrElse Not v.Visible), "cerrar todo")
                 ' Desactivar menú hides the background menu window and Activar menú shows it
                 ' again.
                 Menu().DesactivarMenúToolStripMenuItem.PerformClick()
                 Assert.False(Fondo().Visible)
                 Menu().ActivarMenúToolStripMenuItem.PerformClick()
                 Assert.True(Fondo().Visible)
                 ' The layouts also moved the background menu: put it back.
                 Fondo().Bounds = limites
                 Fondo().WindowState = estado
             End Sub)
    End Sub

    <Fact>
    Public Sub J109_Salir_cierra_el_programa()
        Dim pedido = False
        ' The handler records that closing was asked and cancels it, so Salir is checked without
        ' ending the program the other tests still use.
        Dim cancelar As FormClosingEventHandler = Sub(s, e)
                                                      pedido = True
                                                      e.Cancel = True
                                                  End Sub
        p.Ui(Sub()
                 ' The handler is added and removed on the program's thread. The finally block
                 ' removes it even if the click throws.
                 AddHandler p.Principal.FormClosing, cancelar
                 Try
                     Menu().SalirToolStripMenuItem.PerformClick()
                 Finally
                     RemoveHandler p.Principal.FormClosing, cancelar
                 End Try
             End Sub)
        Assert.True(pedido)
        p.Ui(Sub() Assert.False(p.Principal.IsDisposed))
    End Sub

    <Fact>
    Public Sub J110_Incidencias_de_todos_los_contratos()
        Dim g = p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub() Menu().IncidenciasToolStripMenuItem.PerformClick()).Single()
        ' The number of rows is taken from the database first, so the grid can be checked to hold
        ' every incidence with no filter.
        Dim total = CInt(p.Valor("SELECT COUNT(*) FROM CONTRATOSINCIDENCIAS2"))
        p.Ui(Sub()
                 Assert.Equal("Incidencias", g.Text)
                 Dim tabla = DirectCast(DirectCast(g.midatagrid.DataSource, BindingSource).DataSource, DataTable)
                 Assert.Equal(total, tabla.Rows.Count)
                 Assert.True(tabla.Columns.Contains("CIIncidencia") AndAlso tabla.Columns.Contains("CIContrato"))
                 g.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub J112_Cursos_nuevo_guardar_buscar_y_abrir()
        ' The courses search window opens first; its Nuevo button opens a new course record.
        Dim b = p.Nuevas(Of Global.syveZo.fbusquedacur)(Sub() Menu().CursosToolStripMenuItem.PerformClick()).Single()
        Dim f = p.Abiertos(Of Global.syveZo.fFormacion)(Sub() Programa.Clic(b.cmdNuevo)).Single()
        Dim codigo = p.Ui(Function()
                              f.NombreCurso.Text = "CURSO J112 DE PREVENCION"
                              f.Lugar.Text = "Sede colegial"
                              ' Prices are typed with decimal commas, read under the Spanish
                              ' culture. They come back from the database as 52.5, and in the
                              ' sheet as 80.25 and 10.75.
                              f.PrecioCol.Text = "52,50"
                              f.PrecioNoCol.Text = "80,25"
                              f.PrecioOtros.Text = "10,75"
                              f.CmdGuardar.PerformClick()
                              Assert.Equal("Guardado Correctamente", f.lblmensajes.Text)
                              ' The course code is read from the record after saving, since the
                              ' save fills it in.
                              Return CInt(f.IDCurso.Text)
                          End Function)
        Dim fila = p.Tabla("SELECT nombre, lugarimparticion, [precio colegiado], estado, codcsv FROM form_cursos WHERE cod_curso=@p0", codigo).Rows(0)
        Assert.Equal("CURSO J112 DE PREVENCION", CStr(fila("nombre")))
        Assert.Equal(52.5D, CDec(fila("precio colegiado")))
        Assert.Equal("EN PROGRAMACIÓN", CStr(fila("estado")))
        ' Two confirmed students and a maximum of one: the course is saved as full.
        p.Valor("INSERT INTO form_inscripciones ([cod curso], iccolegiado, confirmado) VALUES (@p0, 1, 1)", codigo)
        p.Valor("INSERT INTO form_inscripciones ([cod curso], iccolegiado, confirmado) VALUES (@p0, 2, 1)", codigo)
        p.Ui(Sub()
                 ' With two confirmed students and a maximum of one, saving again sets the
                 ' course's completo flag.
                 f.MaxAlumnos.Text = "1"
                 f.CmdGuardar.PerformClick()
             End Sub)
        Assert.True(CBool(p.Valor("SELECT completo FROM form_cursos WHERE cod_curso=@p0", codigo)))
        ' The search lists it; a double-click opens its record.
        Dim abiertos = p.Abiertos(Of Global.syveZo.fFormacion)(Sub()
                                                                    f.Close()
                                                                    b.cbo_busqueda0.Text = "Curso"
                                                                    b.txt_busqueda0.Text = "J112"
                                                                    Programa.Clic(b.cmd_buscar)
                                                                    Assert.Equal(1, b.fxg_busqueda.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                                                                    Programa.DobleClic(b.fxg_busqueda, 0)
                                                                End Sub)
        ' ECONOMICO: the course's income sheet, from its template.
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        ' The temporary workbooks already present are listed, so p.Nuevo finds the income sheet
        ' this click writes.
        Dim antes = p.Ficheros(temporales, "*.xlsx")
        p.Ui(Sub()
                 Assert.Equal("CURSO J112 DE PREVENCION", abiertos.Single().NombreCurso.Text)
                 abiertos.Single().cmdEconomico.PerformClick()
             End Sub)
        Dim hoja = New ClosedXML.Excel.XLWorkbook(p.Nuevo(temporales, "*.xlsx", antes)).Worksheet("Hoja1")
        Assert.Equal("CURSO J112 DE PREVENCION", hoja.Cell("D1").GetString())
        ' The three prices as saved, cents included.
        Assert.Equal({52.5, 80.25, 10.75}, {hoja.Cell("C7").GetDouble(), hoja.Cell("H7").GetDouble(), hoja.Cell("L7").GetDouble()})
        Assert.Equal("Precio colegiado", hoja.Cell("B7").GetString())
        ' FICHEROS: the course's document folders; a file is listed with its subfolder.
        Dim carpeta = IO.Path.Combine(Global.syveZo.variables.G_PathContabilidad_ruta.Replace("\", "/"), "DOC_CURSO", CStr(codigo))
        IO.Directory.CreateDirectory(IO.Path.Combine(carpeta, "ACTAS"))
        IO.File.WriteAllText(IO.Path.Combine(carpeta, "ACTAS", "acta.pdf"), "%PDF-1.4")
        ' A subfolder whose name is part of the course's path, and a file in the course folder itself ("\").
        IO.Directory.CreateDirectory(IO.Path.Combine(carpeta, "DOC"))
        IO.File.WriteAllText(IO.Path.Combine(carpeta, "DOC", "programa.pdf"), "%PDF-1.4")
        IO.File.WriteAllText(IO.Path.Combine(carpeta, "cartel.pdf"), "%PDF-1.4")
        Dim subcarpetas As String() = Nothing
        ' Answers the files window: reads each listed file with its subfolder, sorts them so the
        ' listing order does not matter, and closes the window with Cancel.
        p.Responder(Sub(v)
                        subcarpetas = DirectCast(v, Global.syveZo.fFicheros).DGridFicheros.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("Fichero").Value) & " " & CStr(r.Cells("Subcarpeta").Value)).OrderBy(Function(t) t).ToArray()
                        v.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub()
                 ' The files window opened here is the one answered just above; the record and the
                 ' search window are then closed.
                 abiertos.Single().cmdFicheros.PerformClick()
                 abiertos.Single().Close()
                 b.Close()
             End Sub)
        ' DOC is listed as its own subfolder even though DOC_CURSO in the course's path starts the
        ' same way. A file in the course folder itself is shown with "\".
        Assert.Equal({"acta.pdf ACTAS", "cartel.pdf \", "programa.pdf DOC"}, subcarpetas)
        ' Only ACTAS and DOC were made by hand, so 05_CERTIFICADOS comes from opening the files
        ' window.
        Assert.True(IO.Directory.Exists(IO.Path.Combine(carpeta, "05_CERTIFICADOS")), carpeta)
        ' Saving, reopening and closing the course left exactly one row with its code.
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM form_cursos WHERE cod_curso=@p0", codigo)))
    End Sub
End Class

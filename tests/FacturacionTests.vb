''' <summary>Invoicing, collections, returns and remittances (jobs J51-J63).</summary>
<Collection("Programa")>
Public Class FacturacionTests
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
        p.Preparar()
    End Sub

    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        Return p.Fondo()
    End Function

    ' A message box keeps its text in a private field; other windows show it in labels.
    Private Shared Function Texto(f As Form) As String
        ' Builds the text from the window's caption, then adds each non-public instance String
        ' field whose name contains "text". The name check lowercases first, so "Text", "_text"
        ' and "TEXT" all match. Reflection with these flags reads the fields declared on the
        ' window's own type. For a box captioned "Aviso" whose message field holds "Hecho", the
        ' result is "Aviso Hecho".
        Dim partes As New List(Of String) From {f.Text}
        ' Only fields of type String are read; a field of another type is skipped even when its
        ' name contains "text".
        For Each campo In f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If campo.FieldType Is GetType(String) AndAlso campo.Name.ToLower().Contains("text") Then partes.Add(CStr(campo.GetValue(f)))
        Next
        ' A field holding Nothing becomes Nothing through CStr, and an empty caption stays empty;
        ' both are filtered out here, so the joined text has no doubled or trailing spaces.
        Return String.Join(" ", partes.Where(Function(s) Not String.IsNullOrEmpty(s)))
    End Function

    ''' <summary>
    ''' A click that opens a modal window; the step runs inside it, then the window is closed. The
    ''' windows opened over it, at any depth (message boxes, pickers), get the answers in order, the
    ''' rest Cancel (a timer does not tick again inside its own tick, so each window gets a timer of its
    ''' own). Returns their texts.
    ''' </summary>
    Private Function Modal(clic As Action, paso As Action(Of Form), ParamArray respuestas() As Action(Of Form)) As List(Of String)
        ' Collects the texts of the windows found over the first one, in the order the timers find
        ' them: an outer window's text always comes before the texts of windows opened over it.
        Dim textos As New List(Of String)
        ' A single queue is shared by every nesting level, so answers are used in the order
        ' windows appear, depth first. If the window taking answer 1 opens another window from
        ' inside its step, that inner window takes answer 2 before any later window of the outer
        ' step.
        Dim cola As New Queue(Of Action(Of Form))(respuestas)
        ' The first window the click opens runs the step inside Dentro. Afterwards it is given
        ' Cancel, which ends its modal loop. The IsDisposed check keeps a window the step already
        ' closed from being touched.
        p.Responder(Sub(f)
                        Dentro(f, paso, cola, textos)
                        If Not f.IsDisposed Then f.DialogResult = DialogResult.Cancel
                    End Sub)
        ' The harness's timer ticks again once a nested message loop ends (an InputBox): its answers
        ' here leave the windows to this one.
        For i = 1 To 5000
            ' Each of these answers is Dejar, which leaves the window as it is, so whatever the
            ' harness hands to them stays for the Dentro timers and the shared queue to answer.
            p.Responder(AddressOf Dejar)
        Next
        Try
            p.Ui(clic)
        Finally
            ' The same call the constructor makes. Being in Finally, it also runs when the click
            ' or the step throws.
            p.Preparar()
        End Try
        ' The tests join these texts into their assertion messages, so a failure shows every
        ' message box and picker that appeared.
        Return textos
    End Function

    ''' <summary>
    ''' An empty answer: it neither closes the window nor picks a result.
    ''' </summary>
    Private Shared Sub Dejar(f As Form)
    End Sub

    ' Runs a step on a modal window while a timer of its own answers the windows opened over it.
    Private Shared Sub Dentro(f As Form, paso As Action(Of Form), cola As Queue(Of Action(Of Form)), textos As List(Of String))
        ' Each window gets its own 150 ms WinForms timer. It ticks on the UI thread while a modal
        ' loop (the window's own ShowDialog, or one nested in the step) pumps messages, so it can
        ' see windows opened while the step is blocked inside them.
        Dim reloj As New Timer With {.Interval = 150}
        AddHandler reloj.Tick, Sub()
                                   ' Application.OpenForms keeps forms in the order they were
                                   ' opened, so the last modal, visible one is the topmost dialog.
                                   ' Requiring Visible skips forms that are hidden or not yet
                                   ' shown.
                                   Dim arriba = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                   ' Nothing is open over this window yet, or it is itself the
                                   ' topmost one: this tick does nothing and the next one looks
                                   ' again.
                                   If arriba Is Nothing OrElse arriba Is f Then Return
                                   ' The text is read before the window's answer runs, because the
                                   ' answer usually closes it.
                                   textos.Add(Texto(arriba))
                                   ' The answer runs through Dentro, giving the found window a
                                   ' timer of its own. This tick stays blocked until that answer
                                   ' returns, so only the new timer can see windows opened over
                                   ' the found one. With the queue empty, no answer runs and the
                                   ' window only gets Cancel.
                                   If cola.Count > 0 Then Dentro(arriba, cola.Dequeue(), cola, textos)
                                   ' An answer that chose a result (Boton, Escribir's OK, an
                                   ' accept button) or closed the window is left alone; anything
                                   ' else gets Cancel. With one answer and two message boxes shown
                                   ' one after the other, the first takes the answer and the
                                   ' second is cancelled.
                                   If Not arriba.IsDisposed AndAlso arriba.DialogResult = DialogResult.None Then arriba.DialogResult = DialogResult.Cancel
                               End Sub
        ' Started before the step, so windows the step itself opens are answered while the step is
        ' blocked in their ShowDialog.
        reloj.Start()
        Try
            paso(f)
        Finally
            ' Disposing in Finally stops this timer even when the step throws, so it cannot go on
            ' cancelling windows that belong to a later step or test.
            reloj.Dispose()
        End Try
    End Sub

    ' The page contents of a PDF, where its texts stand in plain (standard fonts).
    Private Shared Function TextoPdf(fichero As String) As String
        ' Reads the raw content stream of each page, with pages numbered from 1, and decodes its
        ' bytes with code page 1252. Text drawn with standard fonts stands there as literal
        ' strings inside the drawing operators, which is why the tests can check names and numbers
        ' with Contains.
        Dim lector As New iTextSharp.text.pdf.PdfReader(fichero)
        Dim texto As New Text.StringBuilder
        For i = 1 To lector.NumberOfPages
            texto.AppendLine(Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(i)))
        Next
        ' The reader is closed before returning, so the PDF file is released.
        lector.Close()
        Return texto.ToString()
    End Function

    Private Shared Sub Elegir(c As ComboBox, texto As String)
        ' FindStringExact returns -1 when no item matches exactly, and -1 clears the selection
        ' instead of throwing. A missing series or concept therefore only shows up in later
        ' assertions.
        c.SelectedIndex = c.FindStringExact(texto)
    End Sub

    ' Fondo > Facturas: a Facturas Varias invoice for CLIENTE DE PRUEBA, chosen in the clients' search,
    ' with one "Certificado colegial" line paid in one instalment; guardar then runs on the form.
    Private Function FacturaACliente(guardar As Action(Of Global.syveZo.econ_NuevaFactura_v2)) As List(Of String)
        ' The click opens the new-invoice window as the step's window. Inside the step,
        ' cmdNuevoClientes opens the client search, which the single answer fills and
        ' double-clicks. The caller's guardar runs last, on the filled form, so each test can
        ' change instalments or the contract before saving. The returned list holds the texts of
        ' the windows opened over the invoice.
        Return Modal(Sub() Fondo().cmdFactS.PerformClick(),
                     Sub(f)
                         Dim n = DirectCast(f, Global.syveZo.econ_NuevaFactura_v2)
                         Elegir(n.cboLineaFacturacion, "Facturas Varias 2026")
                         n.cmdNuevoCliente.PerformClick()
                         n.cmdMasConceptos.PerformClick()
                         Elegir(n.cmbConcepto, "Certificado colegial")
                         n.cmdAceptarConcepto.PerformClick()
                         ' The instalment count is typed on the payment tab. This produces the
                         ' instalment row 0 whose amount cell J51's second test overwrites.
                         n.TabControl1.SelectedTab = n.TabFormaPago
                         n.txttotalvenci.Text = "1"
                         guardar(n)
                     End Sub,
                     Sub(b)
                         ' The search is run by name, and the double-click on row 0 takes the
                         ' first match as the invoice's client.
                         Dim c = DirectCast(b, Global.syveZo.fbusquedacli)
                         c.cbo_busqueda0.Text = "Nombre"
                         c.txt_busqueda0.Text = "CLIENTE DE PRUEBA"
                         c.Button1.PerformClick()
                         Programa.DobleClic(c.datagrid_busqueda, 0)
                     End Sub)
    End Function

    <Fact>
    Public Sub J51_Nueva_factura_a_un_cliente_elegido_en_la_busqueda()
        ' The highest log id before the run: the later count looks only at newer entries, so logs
        ' written by earlier tests do not count.
        Dim desde = CLng(p.Valor("SELECT ISNULL(MAX(id), 0) FROM logs"))
        ' The expected invoice number is the current highest plus one. It holds only while nothing
        ' else inserts into this table between this query and the save.
        Dim numero = CLng(p.Valor("SELECT MAX(numfact) FROM FACTVARIOSCUOTA2026")) + 1
        Dim mensaje As String = Nothing
        ' Snapshot of the PDFs already in the temporary reports folder, so p.Nuevo can pick out
        ' the one Imprimir writes.
        Dim pdfs = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf")
        Dim avisos = FacturaACliente(Sub(n)
                                         ' Save, read the status label, then print, all while the
                                         ' invoice window is still open; Modal cancels it
                                         ' afterwards.
                                         n.cmdGuardarFactura.PerformClick()
                                         mensaje = n.lblMensajes.Text
                                         n.cmdImprimir.PerformClick()
                                     End Sub)
        ' The failure message carries the label text and every window text, showing which message
        ' stopped the save.
        Assert.True(mensaje = "Factura guardada correctamente", mensaje & " | " & String.Join(" | ", avisos))
        ' The lines' grid is formatted on opening (no Incidencia-364).
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM logs WHERE id>@p0 AND incidencia='Incidencia-364'", desde)))
        Dim fila = p.Tabla("SELECT fvccliente, codcolegiado, concepto, importe, iva FROM FACTVARIOSCUOTA2026 WHERE numfact=@p0", numero).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(1L, CLng(fila("fvccliente")))
        Assert.Equal("Certificado colegial", CStr(fila("concepto")))
        ' The line stores the concept's base of 15. Its collection below is 18.15, which is 15
        ' plus 21 % IVA (3.15).
        Assert.Equal(15D, CDec(fila("importe")))
        Dim cobro = p.Tabla("SELECT rcliente, rimporte, rformapago, rcuentasalida FROM remesas WHERE rlinea=@p0 AND rclavefactura=@p1", "FACTVARIOSCUOTA2026", numero).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(1L, CLng(cobro("rcliente")))
        Assert.Equal(18.15D, CDec(cobro("rimporte")))
        Assert.Equal("Cargo Cuenta Bancaria", CStr(cobro("rformapago")))
        Assert.Equal("COLEGIO1", CStr(cobro("rcuentasalida")))
        ' Imprimir writes the invoice as it was stored.
        Dim texto = TextoPdf(p.Nuevo(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf", pdfs))
        ' The PDF shows the stored client name "CLIENTE DE PRUEBA SL", longer than the text typed
        ' into the search.
        Assert.Contains("CLIENTE DE PRUEBA SL", texto)
        Assert.Contains("Certificado colegial", texto)
        ' The invoice number predicted before saving must appear after "FACTURA Nº " in the
        ' printed page.
        Assert.Contains("FACTURA Nº " & numero, texto)
    End Sub

    <Fact>
    Public Sub J51_Vencimientos_que_no_suman_el_total_no_se_guardan()
        ' The same predicted number: after the rejected save, nothing may be stored under it.
        Dim numero = CLng(p.Valor("SELECT MAX(numfact) FROM FACTVARIOSCUOTA2026")) + 1
        Dim mensaje As String = Nothing
        FacturaACliente(Sub(n)
                            ' The one instalment is lowered below the invoice total (18,15).
                            n.gridvencimientos.Rows(0).Cells(2).Value = "10"
                            n.cmdGuardarFactura.PerformClick()
                            mensaje = n.lblMensajes.Text
                        End Sub)
        Assert.Equal("La suma de los vencimientos no coincide con el total de la factura", mensaje)
        ' A count of zero shows the check ran before any line was written.
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM FACTVARIOSCUOTA2026 WHERE numfact=@p0", numero)))
    End Sub

    <Fact>
    Public Sub J51_Un_contrato_no_encontrado_no_deja_el_anterior_en_la_factura()
        Dim numero = CLng(p.Valor("SELECT MAX(numfact) FROM FACTVARIOSCUOTA2026")) + 1
        Dim hallado As String = Nothing
        FacturaACliente(Sub(n)
                            ' Contract 1 is searched first and found, so the expedient label shows
                            ' its code.
                            n.TabControl1.SelectedTab = n.tabContrato
                            n.tncontrato.Text = "1"
                            n.cmdBuscarContrato.PerformClick()
                            hallado = n.lblExpediente.Text
                            ' A contract that does not exist is searched next; saving must then
                            ' store contract 0, not the one found before.
                            n.tncontrato.Text = "999999"
                            n.cmdBuscarContrato.PerformClick()
                            n.TabControl1.SelectedTab = n.TabFormaPago
                            n.cmdGuardarFactura.PerformClick()
                        End Sub)
        Assert.Contains("CodExpediente", hallado)
        Assert.Equal(0L, CLng(p.Valor("SELECT numcontrato FROM FACTVARIOSCUOTA2026 WHERE numfact=@p0", numero)))
    End Sub

    ' fondo "Listado Fact" (COAAT): the invoice list, searched on one series with no criterion.
    Private Function ListadoFacturas(serie As String) As Global.syveZo.fbusquedafactura_v2
        ' Inside one p.Ui call, cmdFactF opens the invoice search, which is reached through the
        ' global Public_form_fBusquedasFacturas_V2 rather than through Modal; the tests keep using
        ' it in later p.Ui calls. The three criterion boxes are emptied so text left from an
        ' earlier use of the same form cannot narrow the search, and only the chosen series
        ' applies.
        Return p.Ui(Function()
                        Fondo().cmdFactF.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasFacturas_V2
                        b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = "" : b.txt_busqueda3.Text = ""
                        Elegir(b.cbo_busqueda0, serie)
                        Programa.Clic(b.cmd_buscar)
                        Return b
                    End Function)
    End Function

    Private Shared Function FilaDe(b As Global.syveZo.fbusquedafactura_v2, numero As Long) As DataGridViewRow
        ' Single throws when the number is missing or appears on more than one row. The two-line
        ' test therefore also proves that an invoice's lines come as one row.
        Return b.datagrid_busqueda.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CLng(r.Cells("NumIntger1").Value) = numero)
    End Function

    <Fact>
    Public Sub J54_Buscar_reimprimir_y_borrar_facturas()
        Dim b = ListadoFacturas("Facturas Varias 2026")
        Dim pdfs = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf")
        p.Ui(Sub()
                 ' Invoice 1 of the series: client "PRUEBA UNO, ANA", total 18.15. Setting
                 ' CurrentCell selects its row for printing.
                 Dim fila = FilaDe(b, 1)
                 Assert.Equal("PRUEBA UNO, ANA", CStr(fila.Cells("Texto3").Value))
                 Assert.Equal(18.15, CDbl(fila.Cells("Numerico1").Value))
                 b.datagrid_busqueda.CurrentCell = fila.Cells("Texto3")
                 b.cmdImprimirPDF.PerformClick()
             End Sub)
        ' imprimir writes each selected invoice and joins them in one more PDF.
        Dim nuevos = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf").Except(pdfs).ToList()
        ' Two new files: the invoice's own PDF and the one that joins the selected invoices.
        Assert.Equal(2, nuevos.Count)
        Assert.All(nuevos, Sub(f) Assert.Contains("PRUEBA UNO, ANA", TextoPdf(f)))

        ' borrar removes the last invoice of the series with its collections, after an OK.
        p.Valor("INSERT INTO COAATISS2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada) VALUES (@p0, 2, 'Servicio a borrar', 40, @p1, 21, 0, 0, 0, 0, 0, 0)", 7, Date.Today)
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rorigen, rimporte, rpagado) VALUES (7, 'COAATISS2026', 2, 48.4, 0)")
        b = ListadoFacturas("Servicios Colegiales 2026")
        ' The OK answer is queued before the click, for the confirmation borrar asks for.
        p.Responder(DialogResult.OK)
        p.Ui(Sub()
                 b.datagrid_busqueda.CurrentCell = FilaDe(b, 7).Cells("Texto3")
                 b.Button2.PerformClick()
                 ' After the deletion the list is refreshed and ends with no rows.
                 Assert.Equal(0, b.datagrid_busqueda.Rows.Count)
             End Sub)
        ' Both the invoice and its collection must be gone from the database.
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM COAATISS2026 WHERE numfact=7")))
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM remesas WHERE rlinea='COAATISS2026' AND rclavefactura=7")))
    End Sub

    ' An invoice whose two lines are alike (same concept and amount): the list shows both summed.
    <Fact>
    Public Sub J54_Una_factura_con_dos_lineas_iguales_muestra_su_total()
        ' Two identical lines of invoice 8 at 50 each: the list's total is 2 × 50 = 100 plus 21 %,
        ' giving 121. FilaDe's Single also shows that both lines come as one row.
        For i = 1 To 2
            p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada) VALUES (8, 1, 'Anuncio bolsa', 50, @p0, 21, 0, 0, 0, 0, 0, 0)", Date.Today)
        Next
        Dim b = ListadoFacturas("Bolsa de Trabajo 2026")
        p.Ui(Sub() Assert.Equal(121.0, CDbl(FilaDe(b, 8).Cells("Numerico1").Value)))
    End Sub

    ' An invoice collected in two remittances, the second still with no payment method: the payment
    ' text of the first stands once.
    <Fact>
    Public Sub J54_Una_factura_con_un_cobro_sin_forma_de_pago_no_repite_la_del_anterior()
        ' Invoice 9 totals 50 + 21 % = 60.5. It is split into a paid collection of 30 by
        ' Transferencia and an unpaid one of 30.5 with no payment method.
        p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada) VALUES (9, 1, 'Anuncio bolsa', 50, @p0, 21, 0, 0, 0, 0, 0, 0)", Date.Today)
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rorigen, rimporte, rpagado, rformapago, rfechapago) VALUES (9, 'COAATIBB2026', 1, 30, 1, 'Transferencia', @p0)", Date.Today)
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rorigen, rimporte, rpagado) VALUES (9, 'COAATIBB2026', 1, 30.5, 0)")
        Dim b = ListadoFacturas("Bolsa de Trabajo 2026")
        Dim pdfs = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf")
        p.Ui(Sub()
                 b.datagrid_busqueda.CurrentCell = FilaDe(b, 9).Cells("Texto3")
                 b.cmdImprimirPDF.PerformClick()
             End Sub)
        Dim nuevos = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf").Except(pdfs).ToList()
        Assert.NotEmpty(nuevos)
        ' The method must appear exactly once in each new PDF: the second collection, which has no
        ' method, must not print the first one's method again.
        Assert.All(nuevos, Sub(f) Assert.Equal(1, Text.RegularExpressions.Regex.Matches(TextoPdf(f), "Transferencia").Count))
    End Sub

    <Fact>
    Public Sub J55_Modificar_importe_y_delegacion_de_una_factura()
        ' Invoice 3 has a base of 50 and a stored payment method before it is edited.
        p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada, fvcformapago) VALUES (@p0, 1, 'Anuncio bolsa', 50, @p1, 21, 0, 0, 0, 0, 0, 0, 'Transferencia')", 3, Date.Today)
        Dim b = ListadoFacturas("Bolsa de Trabajo 2026")
        Dim mensaje As String = Nothing, total As String = Nothing
        Modal(Sub()
                  b.datagrid_busqueda.CurrentCell = FilaDe(b, 3).Cells("Texto3")
                  ' Button1 on the selected row opens the modify window, which becomes the step's
                  ' window.
                  b.Button1.PerformClick()
              End Sub,
              Sub(f)
                  Dim m = DirectCast(f, Global.syveZo.econ_ModificarFactura)
                  Assert.Equal("Anuncio bolsa", m.tc1_1.Text)
                  ' tc1_3 takes the new amount of 80, which the assertion below reads back as
                  ' importe.
                  m.tc1_3.Text = "80"
                  m.txtDelegacion.Text = "2"
                  m.btn_guardar.PerformClick()
                  mensaje = m.lblMensajes.Text
                  total = m.TEXTTOTAL.Text
              End Sub)
        Assert.Equal("Guardado Correctamente", mensaje)
        ' Saving shows the invoice again as stored: 80 + 21 % IVA.
        Assert.Equal("96,80", total)
        Dim fila = p.Tabla("SELECT importe, departamento FROM COAATIBB2026 WHERE numfact=3").Rows(0)
        Assert.Equal(80D, CDec(fila("importe")))
        ' The delegation typed into txtDelegacion is stored in the departamento column.
        Assert.Equal("2", CStr(fila("departamento")))
    End Sub

    ' fondo "cobros" opens the receivables search (modal); a search by one criterion.
    Private Shared Sub BuscarCobros(c As Global.syveZo.econ_BusquedaCobros_v2, campo As String, valor As String)
        ' One criterion: the field name goes into the combo's text and the value into its box
        ' before the search runs.
        c.cbo_busqueda0.Text = campo
        c.txt_busqueda0.Text = valor
        Programa.Clic(c.cmd_buscar)
    End Sub

    <Fact>
    Public Sub J56_Buscar_un_cobro_pendiente_y_registrarlo_pagado()
        ' Invoice 5 has a base of 100. Its one unpaid collection of 121 (100 plus 21 %) carries
        ' the concept "BB26/5/1".
        p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada, fvcformapago, remesaelectronica, fvccuentacontable) VALUES (5, 2, 'Anuncio cobro', 100, @p0, 21, 0, 0, 0, 0, 0, 0, 'Caja', 0, '70540000')", Date.Today)
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rtipoorigen, rorigen, rorigenoficial, rcliente, rfechacreacion, rimporte, rconcepto1, rformapago, rnum_vencimiento, rpagado, rpendiente, rremesaelectronica, rcobrocontabilizado, anulado, abono, rcuentasalida) VALUES (5, 'COAATIBB2026', 'COBRO2', 2, '1002', 0, @p0, 121, 'BB26/5/1', 'Caja', 1, 0, 0, 0, 0, 0, 0, 'COLEGIO1')", Date.Today)
        ' -1 is a start value that can never match a row count, so a step that never ran fails the
        ' count assertion.
        Dim filas As Integer = -1, mensaje As String = Nothing
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim hojas = p.Ficheros(temporales, "*.xls")
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f)
                               Dim c = DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2)
                               ' The concept fragment "BB26/5/" matches only the collection
                               ' inserted above, hence one row.
                               BuscarCobros(c, "Concepto", "BB26/5/")
                               filas = c.DGridRemesas.Rows.Count
                               ' The export runs while the grid holds just the found row.
                               c.VolcarBúsquedaActualAExcelToolStripMenuItem.PerformClick()
                               ' The double-click on row 0, column 1 opens the collection window,
                               ' which the second action answers.
                               Programa.DobleClic(c.DGridRemesas, 0, 1)
                           End Sub,
                           Sub(g)
                               Dim cobro = DirectCast(g, Global.syveZo.econ_Cobros_v2)
                               Dim fila = cobro.gridcobros.Rows(0)
                               ' Cells 7 and 8 of the first row take the paid flag and the payment
                               ' date. OK then closes the window after the save.
                               fila.Cells(7).Value = True
                               fila.Cells(8).Value = Date.Today
                               cobro.btn_guardar.PerformClick()
                               mensaje = cobro.lblMensajes.Text
                               g.DialogResult = DialogResult.OK
                           End Sub)
        Assert.Equal(1, filas)
        ' Listado > Volcar búsqueda a Excel: the row found, under the title.
        Using libro As New ClosedXML.Excel.XLWorkbook(New IO.MemoryStream(Programa.Leer(p.Nuevo(temporales, "*.xls", hojas))))
            Dim hoja = libro.Worksheets.First()
            Assert.Equal("LISTADO DE COBROS", hoja.Cell(1, 1).GetString())
            Assert.Contains("BB26/5/1", hoja.Row(3).CellsUsed().Select(Function(c) c.GetString()))
        End Using
        Assert.True(mensaje = "Cobro/s guardado/s correctamente", mensaje & " | " & String.Join(" | ", avisos))
        Dim r = p.Tabla("SELECT rpagado, rfechapago, rimporte FROM remesas WHERE rlinea='COAATIBB2026' AND rclavefactura=5").Rows.Cast(Of DataRow)().Single()
        Assert.True(CBool(r("rpagado")))
        Assert.Equal(Date.Today, CDate(r("rfechapago")).Date)
        ' Registering the payment leaves the amount at 121.
        Assert.Equal(121D, CDec(r("rimporte")))
    End Sub

    ' The member picker (fbusquedacol) opened over a window: search by name, double-click the first row.
    Private Shared Function ElegirColegiado(nombre As String) As Action(Of Form)
        ' Builds a picker answer from the name fragment: "PRUEBA DOS" finds the member stored as
        ' "PRUEBA DOS, LUIS", and the first row found is taken.
        Return Sub(f)
                   Dim b = DirectCast(f, Global.syveZo.fbusquedacol)
                   b.cbo_busqueda0.Text = "Nombre"
                   b.txt_busqueda0.Text = nombre
                   b.Button1.PerformClick()
                   Programa.DobleClic(b.datagrid_busqueda, 0)
               End Sub
    End Function

    <Fact>
    Public Sub J57_Cobro_sin_factura_de_un_colegiado_y_su_recibo()
        ' Word's output folder is snapshotted, so the receipt document written by the print can be
        ' found afterwards.
        Dim carpeta = Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida
        Dim antes = p.Ficheros(carpeta, "*.docx")
        Dim mensaje As String = Nothing
        ' Three windows deep: the click opens the collections search, the step opens the
        ' no-invoice collection window (first answer), and that window's cmdNuevoColegiado opens
        ' the member picker (second answer).
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).cmdCobros.PerformClick(),
                           Sub(g)
                               Dim c = DirectCast(g, Global.syveZo.econ_CobroSinFactura_v2)
                               c.cmdNuevoColegiado.PerformClick()
                               Programa.Activar(c) ' back from the picker the window is activated again and takes the member
                               c.txtConceptoGeneral.Text = "Fotocopias"
                               c.TabControl1.SelectedTab = c.TabFormaPago
                               c.txttotalvenci.Text = "1 2" ' a space typed between digits (the box lets spaces through)
                               c.txttotalvenci.Text = "1"
                               ' Row 0 of the single instalment takes the amount "25,00" and the
                               ' method "Caja".
                               c.gridvencimientos.Rows(0).Cells(2).Value = "25,00"
                               c.gridvencimientos.Rows(0).Cells(3).Value = "Caja"
                               c.cmdGuardarFactura.PerformClick()
                               mensaje = c.lblMensajes.Text
                               ' The receipt is printed after the save, while the window is still
                               ' open.
                               c.btnprint.PerformClick()
                           End Sub,
                           ElegirColegiado("PRUEBA DOS"))
        Assert.True(mensaje = "Cobro guardado correctamente", mensaje & " | " & String.Join(" | ", avisos))
        ' The stored concept is "Cobro ", then the typed concept, then "-" and instalment number
        ' 1: "Fotocopias" becomes "Cobro Fotocopias-1".
        Dim r = p.Tabla("SELECT rtipoorigen, rorigen, rorigenoficial, rimporte, rformapago, rpagado, rcuentasalida FROM remesas WHERE rconcepto1=@p0", "Cobro Fotocopias-1").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("COBRO3", CStr(r("rtipoorigen")))
        ' Origin 2 and official number "1002" belong to PRUEBA DOS, the same pair J56 inserts for
        ' that member.
        Assert.Equal(2L, CLng(r("rorigen")))
        Assert.Equal("1002", CStr(r("rorigenoficial")))
        Assert.Equal(25D, CDec(r("rimporte")))
        Assert.Equal("Caja", CStr(r("rformapago")))
        Assert.True(CBool(r("rpagado")))
        Assert.Equal("COLEGIO1", CStr(r("rcuentasalida")))
        ' Imprimir Cobro fills the receipt template in Word.
        Dim recibo = Programa.TextoDocx(p.Nuevo(carpeta, "*.docx", antes))
        Assert.Contains("PRUEBA DOS, LUIS", recibo)
        Assert.Contains("Fotocopias", recibo)
        Assert.Contains("25,00", recibo)
    End Sub

    ' A receivable of a series, to be collected by direct debit and not yet in a remittance.
    Private Function Recibo(linea As String, concepto As String, importe As Decimal, fecha As Date, Optional cuenta As String = "COLEGIO1") As Long
        ' One direct-debit receivable of member 1 ("1001") with no invoice key (0). It is not in
        ' any remittance (rnumremesa 0), is instalment 1 and is unpaid. Its key is read back as
        ' the highest rclave, so it relies on the new row getting the highest key.
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rtipoorigen, rorigen, rorigenoficial, rcliente, rfechacreacion, rimporte, rconcepto1, rformapago, rnumremesa, rnum_vencimiento, rpagado, rpendiente, rremesaelectronica, rcobrocontabilizado, rdevolucion, rdevolucionpendiente, anulado, abono, rcuentasalida) VALUES (0, @p0, 'COBRO', 1, '1001', 0, @p1, @p2, @p3, 'Cargo Cuenta Bancaria', 0, 1, 0, 0, 1, 0, 0, 0, 0, 0, @p4)", linea, fecha, importe, concepto, cuenta)
        Return CLng(p.Valor("SELECT MAX(rclave) FROM remesas"))
    End Function

    <Fact>
    Public Sub J58_Traspasar_los_cobros_de_una_serie_a_una_remesa()
        ' Today is taken from the database server, the same clock the due-date check compares
        ' against. vencido is three days past due; futuro falls one month ahead.
        Dim hoy = CDate(p.Valor("SELECT GETDATE()")).Date
        Dim vencido = Recibo("COAATICC2026", "CC26/40/1", 90, hoy.AddDays(-3))
        Dim futuro = Recibo("COAATICC2026", "CC26/41/1", 90, hoy.AddMonths(1))
        ' The remittance the transfer should create is the highest number plus one.
        Dim numero = CLng(p.Valor("SELECT MAX(rnumremesa) FROM remesas")) + 1
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).FacturasNORRAVIASerieCCuotasToolStripMenuItem.PerformClick())
        ' The expected message has two spaces before the parenthesis, exactly as the program shows
        ' it.
        Assert.Contains("Remesa Generada correctamente, Nº  (" & numero & ")", String.Join(" | ", avisos))
        Dim r = p.Tabla("SELECT rnumremesa, rpendiente FROM remesas WHERE rclave=@p0", vencido).Rows(0)
        Assert.Equal(numero, CLng(r("rnumremesa")))
        ' The due receivable joins the new remittance and is left pending in it.
        Assert.True(CBool(r("rpendiente")))
        ' A receivable not yet due stays out.
        Assert.Equal(0L, CLng(p.Valor("SELECT rnumremesa FROM remesas WHERE rclave=@p0", futuro)))
    End Sub

    ' A direct-debit receivable that the bank returned; marked (rpendiente) or not.
    Private Function Devuelto(linea As String, concepto As String, marcado As Boolean, Optional cuenta As String = "COLEGIO1") As Long
        ' A receivable dated one month back for 48.4 (40 plus 21 %), then placed in remittance 7
        ' as returned. rpendiente carries the mark that the "marked" menu items select on.
        Dim clave = Recibo(linea, concepto, 48.4D, Date.Today.AddMonths(-1), cuenta)
        ' @p0 is the key and @p1 the mark, in the order the values are passed.
        p.Valor("UPDATE remesas SET rnumremesa=7, rdevolucion=1, rdevolucionpendiente=1, rpendiente=@p1 WHERE rclave=@p0", clave, marcado)
        Return clave
    End Function

    <Fact>
    Public Sub J59_Remesar_recibos_devueltos_marcados_y_todos()
        ' Two returned receipts of the same series: one marked and one not.
        Dim marcado = Devuelto("COAATISS2026", "SS26/50/1", True)
        Dim otro = Devuelto("COAATISS2026", "SS26/51/1", False)
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem.PerformClick())
        ' Only the marked receipt is counted by this menu item.
        Assert.Contains("Se pasarón 1 recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
        ' The marked receipt is voided and issued again, pending of the next remittance.
        Assert.True(CBool(p.Valor("SELECT anulado FROM remesas WHERE rclave=@p0", marcado)))
        ' The copy takes the concept with "-bis" appended, is outside any remittance (0), keeps
        ' the 48.4 and is unpaid.
        Dim nuevo = p.Tabla("SELECT rnumremesa, rimporte, rpagado, rtipoorigen FROM remesas WHERE rconcepto1='SS26/50/1-bis'").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(0L, CLng(nuevo("rnumremesa")))
        Assert.Equal(48.4D, CDec(nuevo("rimporte")))
        Assert.False(CBool(nuevo("rpagado")))
        ' The unmarked receipt gets no copy from the marked-only item.
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM remesas WHERE rconcepto1='SS26/51/1-bis'")))
        ' "All" takes the other one.
        avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                       Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).ToolStripMenuItem3.PerformClick())
        ' The "all" item then takes the remaining receipt; the marked one is already voided, so
        ' the count is 1 again.
        Assert.Contains("Se pasarón 1 recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
        Assert.True(CBool(p.Valor("SELECT anulado FROM remesas WHERE rclave=@p0", otro)))
        Assert.Equal(48.4D, CDec(p.Valor("SELECT rimporte FROM remesas WHERE rconcepto1='SS26/51/1-bis'")))
    End Sub

    <Fact>
    Public Sub J59_Recibos_devueltos_marcados_de_la_fundacion()
        ' Foundation receipts use the COLEGIO3 account, and the copy must keep it.
        Dim marcado = Devuelto("RECIBOS_FUNDACION", "RF26/54/1", True, "COLEGIO3")
        Dim otro = Devuelto("RECIBOS_FUNDACION", "RF26/55/1", False, "COLEGIO3")
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).ToolStripMenuItem24.PerformClick())
        Assert.Contains("Se pasarón 1 recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
        Assert.True(CBool(p.Valor("SELECT anulado FROM remesas WHERE rclave=@p0", marcado)))
        Assert.Equal(48.4D, CDec(p.Valor("SELECT rimporte FROM remesas WHERE rconcepto1='RF26/54/1-bis' AND rcuentasalida='COLEGIO3'")))
        ' The unmarked foundation receipt is left as it was.
        Assert.False(CBool(p.Valor("SELECT anulado FROM remesas WHERE rclave=@p0", otro)))
    End Sub

    <Fact>
    Public Sub J59_Recibo_devuelto_sin_numero_de_vencimiento()
        Dim clave = Devuelto("FACTURASVARIAS2026", "FV26/52/1", False)
        ' With no instalment number on the original, the copy must be given instalment 1.
        p.Valor("UPDATE remesas SET rnum_vencimiento=NULL WHERE rclave=@p0", clave)
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).ToolStripMenuItem22.PerformClick())
        Assert.Contains("Se pasarón 1 recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
        Assert.True(CBool(p.Valor("SELECT anulado FROM remesas WHERE rclave=@p0", clave)))
        Assert.Equal(1L, CLng(p.Valor("SELECT rnum_vencimiento FROM remesas WHERE rconcepto1='FV26/52/1-bis'")))
    End Sub

    <Fact>
    Public Sub J59_Recibo_devuelto_cuya_copia_falla_sigue_pendiente()
        ' A receipt with no client: its copy's INSERT cannot be written.
        Dim clave = Devuelto("COAATICC2026", "CC26/53/1", False)
        p.Valor("UPDATE remesas SET rcliente=NULL WHERE rclave=@p0", clave)
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).ToolStripMenuItem4.PerformClick())
        ' Nothing is reported as passed, because the only copy could not be written.
        Assert.Contains("No existen recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
        ' The original stays unvoided and still pending return: it is voided only after its copy
        ' is stored.
        Dim r = p.Tabla("SELECT anulado, rdevolucionpendiente FROM remesas WHERE rclave=@p0", clave).Rows(0)
        Assert.False(CBool(r("anulado")))
        Assert.True(CBool(r("rdevolucionpendiente")))
    End Sub

    <Fact>
    Public Sub J59_Remesar_devueltos_que_falla_a_medias_no_deja_copias()
        ' The FACTVARIOSCUOTA (COLEGIO1) and MUSAATPP (COLEGIO2) items: two returned receipts each, the
        ' second with no amount.
        Dim clics As New List(Of Action(Of Global.syveZo.econ_BusquedaCobros_v2)) From {
            Sub(f) f.CargarRecibosDevueltosNORRAVIAToolStripMenuItem.PerformClick(),
            Sub(f) f.ToolStripMenuItem8.PerformClick()}
        ' Paired by index with the clicks: k = 0 uses FACTVARIOSCUOTA2026 with COLEGIO1, and k = 1
        ' uses MUSAATPP2026 with COLEGIO2.
        Dim lineas = {"FACTVARIOSCUOTA2026", "MUSAATPP2026"}
        Dim cuentas = {"COLEGIO1", "COLEGIO2"}
        For k = 0 To 1
            Dim clic = clics(k)
            ' The concepts depend on k: for k = 0 they are "DV26/50/1" and "DV26/50/2".
            Dim primero = Devuelto(lineas(k), "DV26/5" & k & "/1", False, cuentas(k))
            Dim sinImporte = Devuelto(lineas(k), "DV26/5" & k & "/2", False, cuentas(k))
            p.Valor("UPDATE remesas SET rimporte=NULL WHERE rclave=@p0", sinImporte)
            ' The run fails on the receipt with no amount, after the first one's copy was made.
            Dim fallo As Exception = Nothing
            ' The exception is caught inside the step, so Modal still closes its windows and the
            ' test can go on to assert. A non-null fallo proves the run threw.
            Modal(Sub() Fondo().cmdCobros.PerformClick(),
                  Sub(f)
                      Try
                          clic(DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2))
                      Catch ex As Exception
                          fallo = ex
                      End Try
                  End Sub)
            Assert.NotNull(fallo)
            ' Nothing of it stays: no copy, and the first receipt is still a returned one.
            Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM remesas WHERE rconcepto1=@p0", "DV26/5" & k & "/1-bis")))
            Dim r = p.Tabla("SELECT anulado, rdevolucionpendiente FROM remesas WHERE rclave=@p0", primero).Rows(0)
            Assert.False(CBool(r("anulado")))
            Assert.True(CBool(r("rdevolucionpendiente")))
            ' Run again once the amount is there: each receipt gets one copy.
            p.Valor("UPDATE remesas SET rimporte=48.4 WHERE rclave=@p0", sinImporte)
            ' After the rerun, each receipt has exactly one copy, so the failed run left nothing
            ' behind that could double up.
            Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(), Sub(f) clic(DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2)))
            Assert.Contains("Se pasarón 2 recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
            Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM remesas WHERE rconcepto1=@p0", "DV26/5" & k & "/1-bis")))
            Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM remesas WHERE rconcepto1=@p0", "DV26/5" & k & "/2-bis")))
        Next
    End Sub

    ''' <summary>
    ''' Gathers every control nested at any depth below f, not including f itself, using an explicit
    ''' stack instead of recursion. The stack is built from f.Controls, so the last top-level
    ''' control is popped first. The callers' First therefore picks, among several matches, the one
    ''' this order reaches first.
    ''' </summary>
    Private Shared Function Controles(f As Control) As List(Of Control)
        Dim todos As New List(Of Control)
        Dim pila As New Stack(Of Control)(f.Controls.Cast(Of Control)())
        While pila.Count > 0
            Dim c = pila.Pop() : todos.Add(c)
            For Each h As Control In c.Controls : pila.Push(h) : Next
        End While
        Return todos
    End Function

    ' The open-file dialog opened over a window: the file name typed in, then its accept button.
    Private Shared Function ElegirFichero(ruta As String) As Action(Of Form)
        Return Sub(f)
                   ' The path goes into the first combo box of DropDown style, and the dialog's
                   ' accept button confirms it. The cast fails if the accept button is not a
                   ' Button.
                   Controles(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = ruta
                   DirectCast(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ' An input box: the text typed in, then OK.
    Private Shared Function Escribir(texto As String) As Action(Of Form)
        Return Sub(f)
                   ' The first TextBox found takes the text. Without an accept button, the window
                   ' is closed with OK directly.
                   Controles(f).OfType(Of TextBox)().First().Text = texto
                   If f.AcceptButton IsNot Nothing Then DirectCast(f.AcceptButton, Button).PerformClick() Else f.DialogResult = DialogResult.OK
               End Sub
    End Function

    Private Shared Function Boton(r As DialogResult) As Action(Of Form)
        ' Setting DialogResult on a modal window ends its loop with that result; the tests use
        ' this for message boxes that ask for confirmation.
        Return Sub(f) f.DialogResult = r
    End Function

    ' A SEPA return file (pain.002) with one returned receipt.
    Private Function FicheroDevoluciones(recibo As Long, importe As String, codigo As String) As String
        ' The file is named after the receipt key, in p.Salida, and the folder is created first in
        ' case it is missing.
        Dim ruta = IO.Path.Combine(p.Salida, "devoluciones_" & recibo & ".xml")
        IO.Directory.CreateDirectory(p.Salida)
        ' A status report with one transaction rejected (RJCT), carrying the reason code codigo.
        ' The receipt key is in MndtId, and importe appears both as the control sum and as the
        ' instructed amount, with a point as decimal separator (e.g. "121.00"). The message's
        ' creation timestamp is what J60 later expects as the stored return date.
        IO.File.WriteAllText(ruta, "<?xml version=""1.0"" encoding=""UTF-8""?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.002.001.03""><CstmrPmtStsRpt>" &
            "<GrpHdr><MsgId>DEV1</MsgId><CreDtTm>2026-12-10T09:00:00</CreDtTm><InitgPty><Nm>BANCO PRUEBA</Nm><Id><OrgId><Othr><Id>ES00000Q2800001A</Id></Othr></OrgId></Id></InitgPty></GrpHdr>" &
            "<OrgnlGrpInfAndSts><OrgnlMsgId>RMSA1</OrgnlMsgId><OrgnlMsgNmId>pain.008.001.02</OrgnlMsgNmId><OrgnlNbOfTxs>1</OrgnlNbOfTxs><OrgnlCtrlSum>" & importe & "</OrgnlCtrlSum></OrgnlGrpInfAndSts>" &
            "<OrgnlPmtInfAndSts><OrgnlPmtInfId>RMSA1-1</OrgnlPmtInfId><TxInfAndSts><StsId>1</StsId><TxSts>RJCT</TxSts><StsRsnInf><Rsn><Cd>" & codigo & "</Cd></Rsn></StsRsnInf>" &
            "<OrgnlTxRef><Amt><InstdAmt Ccy=""EUR"">" & importe & "</InstdAmt></Amt><MndtRltdInf><MndtId>" & recibo & "</MndtId></MndtRltdInf>" &
            "<RmtInf><Ustrd>Recibo devuelto</Ustrd></RmtInf><Dbtr><Nm>PRUEBA UNO, ANA</Nm></Dbtr></OrgnlTxRef></TxInfAndSts></OrgnlPmtInfAndSts></CstmrPmtStsRpt></Document>")
        Return ruta
    End Function

    <Fact>
    Public Sub J60_Procesar_un_fichero_SEPA_de_devoluciones()
        ' A receivable of 121 dated ten days back, returned in the file with reason AM04 under its
        ' key.
        Dim clave = Recibo("COAATIBB2026", "BB26/60/1", 121, Date.Today.AddDays(-10))
        Dim fichero = FicheroDevoluciones(clave, "121.00", "AM04")
        ' The next return-batch number, counting from 0 when none exists yet.
        Dim numero = CLng(p.Valor("SELECT ISNULL(MAX(rnumremesadevolucion), 0) FROM remesas")) + 1
        Dim leido As String = Nothing, resultado As String = Nothing
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem.PerformClick(),
                           Sub(g)
                               Dim d = DirectCast(g, Global.syveZo.fDevoluciones)
                               ' The search opens the file dialog, which the second answer fills
                               ' with the file's path; the grid then shows the file's rows.
                               Programa.Clic(d.cmd_buscar)
                               ' Each row's cells are joined with "|" and the rows with ";",
                               ' giving one string to compare.
                               leido = String.Join(";", d.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(fila) String.Join("|", fila.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value))))
                               d.btn_guardar.PerformClick()
                               resultado = d.Label10.Text
                           End Sub,
                           ElegirFichero(fichero))
        ' The file's "121.00" shows as "121,00", and the reason code is shown followed by its
        ' description.
        Assert.True(leido = clave & "|PRUEBA UNO, ANA|Recibo devuelto|AM04 Fondos insuficientes|121,00", leido & " | " & String.Join(" | ", avisos))
        Assert.Equal("Nº Remesa Devol: " & numero & " - Total de devoluciones procesadas correctamente: 1", resultado)
        Dim r = p.Tabla("SELECT rdevolucionpendiente, rdevolucion, rfechadevolucion, rnumremesadevolucion, rcontabilizardevolucion FROM remesas WHERE rclave=@p0", clave).Rows(0)
        Assert.True(CBool(r("rdevolucionpendiente")))
        Assert.Equal("AM04 Fondos insuficientes", CStr(r("rdevolucion")))
        ' The return date comes from the report's creation timestamp.
        Assert.Equal(New Date(2026, 12, 10), CDate(r("rfechadevolucion")))
        Assert.Equal(numero, CLng(r("rnumremesadevolucion")))
    End Sub

    ' Corregir Codificación de Fichero on a file: its copy with the suffix _Arreglado.
    Private Function Corregido(ruta As String) As String()
        ' The menu opens the returns window (first answer). Its correction item opens the file
        ' dialog, which the second answer fills, and the window is closed afterwards. The copy's
        ' name is the path without its last four characters plus "_Arreglado.xml", so "a.xml"
        ' becomes "a_Arreglado.xml"; this assumes a four-character extension.
        Modal(Sub() Fondo().cmdCobros.PerformClick(),
              Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).ProcesarDiscosSEPAXMLDeDevolucionesToolStripMenuItem.PerformClick(),
              Sub(g)
                  DirectCast(g, Global.syveZo.fDevoluciones).CorregirCodificaciónDeFicheroToolStripMenuItem.PerformClick()
                  g.Close()
              End Sub,
              ElegirFichero(ruta))
        Return IO.File.ReadAllLines(ruta.Substring(0, ruta.Length - 4) & "_Arreglado.xml")
    End Function

    <Fact>
    Public Sub J60_Corregir_un_fichero_sin_marca_de_orden_conserva_los_acentos()
        Dim ruta = IO.Path.Combine(p.Salida, "devoluciones_acentos.xml")
        IO.Directory.CreateDirectory(p.Salida)
        ' WriteAllText with no encoding writes UTF-8 without a byte order mark. The accented
        ' letters must come through the correction unchanged, and the trailing line break yields
        ' exactly two lines when read back.
        IO.File.WriteAllText(ruta, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<Dbtr><Nm>PEÑA IBÁÑEZ, JOSÉ</Nm></Dbtr>" & vbCrLf)
        Assert.Equal({"<?xml version=""1.0"" encoding=""UTF-8""?>", "<Dbtr><Nm>PEÑA IBÁÑEZ, JOSÉ</Nm></Dbtr>"}, Corregido(ruta))
    End Sub

    <Fact>
    Public Sub J60_Corregir_dos_veces_el_mismo_fichero_deja_una_sola_copia()
        Dim ruta = IO.Path.Combine(p.Salida, "devoluciones_dos_veces.xml")
        IO.Directory.CreateDirectory(p.Salida)
        IO.File.WriteAllText(ruta, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<Dbtr><Nm>PRUEBA UNO, ANA</Nm></Dbtr>" & vbCrLf)
        Corregido(ruta)
        ' The second correction writes over the existing copy: the copy still has the same two
        ' lines, not four.
        Assert.Equal({"<?xml version=""1.0"" encoding=""UTF-8""?>", "<Dbtr><Nm>PRUEBA UNO, ANA</Nm></Dbtr>"}, Corregido(ruta))
    End Sub

    <Fact>
    Public Sub J61_Remesa_de_devoluciones_manuales()
        ' A receivable of 60.5 dated twenty days back.
        Dim clave = Recibo("COAATIBB2026", "BB26/61/1", 60.5D, Date.Today.AddDays(-20))
        Dim numero = CLng(p.Valor("SELECT ISNULL(MAX(rnumremesadevolucion), 0) FROM remesas")) + 1
        Dim filas As Integer = 0
        ' Devoluciones > Remesa Devolución Manual: a receipt of the program by its number, then the batch.
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f)
                               ' The step goes on after this click and finds the manual-returns
                               ' window among the open forms, so it drives that window directly
                               ' rather than through an answer.
                               DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).AgregarNuevaRemesaToolStripMenuItem.PerformClick()
                               Dim m = Application.OpenForms.OfType(Of Global.syveZo.econ_DevolucionesManuales)().Single()
                               ' Checking rgalvator adds a receipt by its number; the added
                               ' receipt shows as one row.
                               m.rgalvator.Checked = True
                               m.txtrecibo.Text = CStr(clave)
                               m.cmd_agregar.PerformClick()
                               filas = m.tabla.Rows.Count
                               ' Each cmd_volcar stores one batch and shows a message with "1
                               ' recibos devueltos.". The two batches here give the two messages
                               ' counted below.
                               m.cmd_volcar.PerformClick()
                               ' A return the bank reported for a member, typed in by hand.
                               m.rgalvator.Checked = False
                               m.txtcolegiado.Text = "1002"
                               m.txtrecibo.Text = "DEVOLUCION BANCO 7"
                               m.txtimporte.Text = "30,50"
                               m.cbobancos.Text = "BANCO PRUEBA COLEGIO"
                               m.cmd_agregar.PerformClick()
                               m.cmd_volcar.PerformClick()
                               m.Close()
                           End Sub)
        Assert.Equal(1, filas)
        Assert.Equal(2, avisos.Where(Function(a) a.Contains("1 recibos devueltos.")).Count())
        Dim r = p.Tabla("SELECT rdevolucionpendiente, rnumremesadevolucion, rfechadevolucion FROM remesas WHERE rclave=@p0", clave).Rows(0)
        Assert.True(CBool(r("rdevolucionpendiente")))
        ' The first batch takes the predicted number, and the hand-typed return below takes the
        ' next one (numero + 1).
        Assert.Equal(numero, CLng(r("rnumremesadevolucion")))
        Assert.Equal(Date.Today, CDate(r("rfechadevolucion")).Date)
        Dim manual = p.Tabla("SELECT rorigen, rimporte, rnumremesadevolucion, rcuentasalida, rcuentacontablebanco, rtipoorigen FROM remesas WHERE rconcepto1='DEVOLUCION BANCO 7'").Rows.Cast(Of DataRow)().Single()
        ' Member "1002" is stored as origin 2, and the chosen bank sets both the outgoing account
        ' and the bank's ledger account.
        Assert.Equal(2L, CLng(manual("rorigen")))
        Assert.Equal(30.5D, CDec(manual("rimporte")))
        Assert.Equal(numero + 1, CLng(manual("rnumremesadevolucion")))
        Assert.Equal("COLEGIO1", CStr(manual("rcuentasalida")))
        Assert.Equal("57200001", CStr(manual("rcuentacontablebanco")))
    End Sub

    <Fact>
    Public Sub J61_Un_recibo_agregado_por_su_numero_se_devuelve_aunque_luego_cambie_el_modo()
        Dim clave = Recibo("COAATIBB2026", "BB26/61/2", 40.25D, Date.Today.AddDays(-20))
        ' The row count before the run: returning a receipt by number must add no row.
        Dim antes = CLng(p.Valor("SELECT COUNT(*) FROM remesas"))
        ' The receipt is added by its number; the mode box is cleared before the batch is saved.
        Modal(Sub() Fondo().cmdCobros.PerformClick(),
              Sub(f)
                  DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).AgregarNuevaRemesaToolStripMenuItem.PerformClick()
                  Dim m = Application.OpenForms.OfType(Of Global.syveZo.econ_DevolucionesManuales)().Single()
                  m.rgalvator.Checked = True
                  m.txtrecibo.Text = CStr(clave)
                  m.cmd_agregar.PerformClick()
                  ' The mode box is cleared after the receipt was added and before the batch is
                  ' stored.
                  m.rgalvator.Checked = False
                  m.cmd_volcar.PerformClick()
                  m.Close()
              End Sub)
        Assert.True(CBool(p.Valor("SELECT rdevolucionpendiente FROM remesas WHERE rclave=@p0", clave)))
        Assert.Equal(antes, CLng(p.Valor("SELECT COUNT(*) FROM remesas")))
    End Sub

    <Fact>
    Public Sub J53_Facturar_las_cuotas_SRC1_de_los_asegurados()
        ' Member 53 is insured (conmusat 1) with an SRC1 fee of 180.5 and a direct-debit account.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, noremesar, sociedad, conmusat, src1, src2, cccargos) VALUES (53, '1053', 'ASEGURADO SRC, PEPE', '00000053X', 'Alta', 0, 0, 1, 180.5, 0, 'ES9121000418450200051332')")
        ' The next invoice number, counting from 0 when the table is empty.
        Dim numero = CLng(p.Valor("SELECT ISNULL(MAX(numfact), 0) FROM FACTMUSAAT2026")) + 1
        Dim avisos = Modal(Sub() Fondo().cmdFactS.PerformClick(),
                           Sub(f)
                               Dim n = DirectCast(f, Global.syveZo.econ_NuevaFactura_v2)
                               n.TabControl1.SelectedTab = n.TabPage1
                               ' Button3 on TabPage1 starts the SRC1 billing: an input box takes
                               ' the concept (Escribir), and two confirmations take OK.
                               n.Button3.PerformClick()
                           End Sub,
                           Escribir("SRC1 Primer semestre"), Boton(DialogResult.OK), Boton(DialogResult.OK))
        ' Only member 53 may be billed here, which is why the other J53 case takes member 55 out
        ' of the billing afterwards.
        Assert.True(avisos.Any(Function(a) a.Contains("Se traspasaron 1 facturas.")), String.Join(" | ", avisos))
        Dim fila = p.Tabla("SELECT codcolegiado, concepto, importe, fvcformapago, numfactcompleto FROM FACTMUSAAT2026 WHERE numfact=@p0", numero).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(53L, CLng(fila("codcolegiado")))
        Assert.Equal("SRC1 Primer semestre", CStr(fila("concepto")))
        Assert.Equal(180.5D, CDec(fila("importe")))
        ' The payment text is "Cargo en cuenta: " followed by the member's cccargos account.
        Assert.Equal("Cargo en cuenta: ES9121000418450200051332", CStr(fila("fvcformapago")))
        ' The fee is charged to the member's account in the next remittance of the agency.
        Dim cobro = p.Tabla("SELECT rimporte, rorigenoficial, rnumremesa, rcuentasalida, rconcepto1 FROM remesas WHERE rlinea='FACTMUSAAT2026' AND rclavefactura=@p0", numero).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(180.5D, CDec(cobro("rimporte")))
        Assert.Equal("1053", CStr(cobro("rorigenoficial")))
        Assert.Equal(0L, CLng(cobro("rnumremesa")))
        Assert.Equal("COLEGIO2", CStr(cobro("rcuentasalida")))
        ' The collection's concept is "M(2026)-", then the invoice number, "/1 ", and the typed
        ' concept.
        Assert.Equal("M(2026)-" & numero & "/1 SRC1 Primer semestre", CStr(cobro("rconcepto1")))
    End Sub

    <Fact>
    Public Sub J53_Una_cuota_SRC1_cargada_en_cuenta_queda_pendiente_de_remesar()
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, noremesar, sociedad, conmusat, src1, src2, cccargos) VALUES (55, '1055', 'ASEGURADO SRC, LUIS', '00000055X', 'Alta', 0, 0, 1, 90, 0, 'ES9121000418450200051355')")
        Dim numero = CLng(p.Valor("SELECT ISNULL(MAX(numfact), 0) FROM FACTMUSAAT2026")) + 1
        Try
            Modal(Sub() Fondo().cmdFactS.PerformClick(),
                  Sub(f)
                      Dim n = DirectCast(f, Global.syveZo.econ_NuevaFactura_v2)
                      n.TabControl1.SelectedTab = n.TabPage1
                      n.Button3.PerformClick()
                  End Sub,
                  Escribir("SRC1 Segundo semestre"), Boton(DialogResult.OK), Boton(DialogResult.OK))
        Finally
            ' The member leaves the SRC1 billing, which the other J53 case counts.
            p.Valor("UPDATE colegiados SET conmusat=0 WHERE ccolegiado=55")
        End Try
        ' The invoice charged to the member's account waits for the next remittance.
        Dim fila = p.Tabla("SELECT remesaelectronica FROM FACTMUSAAT2026 WHERE numfact>=@p0 AND codcolegiado=55", numero).Rows.Cast(Of DataRow)().Single()
        Assert.True(CBool(fila("remesaelectronica")))
    End Sub

    <Fact>
    Public Sub J62_Remesas_Todo_abre_syveZo_v2()
        ' zalvovel > Remesas Todo: the companion program manages the return remittances from the working date.
        Dim arranque = p.Iniciados("syveZoV2", 1, Sub() DirectCast(p.Principal, Global.syveZo.fPrincipal).RemesasTodoToolStripMenuItem.PerformClick())
        Assert.Equal("REMESAS_TODO " & Global.syveZo.variables.G_FechaServidor_S.ToString("d", New Globalization.CultureInfo("es-ES")), arranque.Single())
    End Sub

    <Fact>
    Public Sub J63_Generar_el_fichero_SEPA_de_una_remesa_y_su_listado()
        ' The debtor's account, used both in the member row and in the XML check.
        Const Iban As String = "ES9100000418450200051332"
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, noremesar, sociedad, cccargos) VALUES (63, '1063', 'DOMICILIADO J63, JOSÉ', '00000063Z', 'Alta', 0, 0, @p0)", Iban)
        ' The new remittance that the two receipts are placed into.
        Dim numero = CLng(p.Valor("SELECT MAX(rnumremesa) FROM remesas")) + 1
        Dim claves As New List(Of Long)
        For Each importe In {90D, 45.5D}
            ' The concepts number the receipts from the list's count before each add: "CC26/63/1",
            ' then "CC26/63/2".
            claves.Add(Recibo("COAATICC2026", "CC26/63/" & claves.Count + 1, importe, Date.Today))
            ' Each receipt is moved to member 63 and made pending in the new remittance.
            p.Valor("UPDATE remesas SET rorigen=63, rorigenoficial='1063', rnumremesa=@p1, rpendiente=1 WHERE rclave=@p0", claves.Last(), numero)
        Next
        ' After them, a receipt of a member no longer on file: left out of the file and not marked paid.
        Dim huerfano = Recibo("COAATICC2026", "CC26/63/3", 10D, Date.Today)
        ' Member 9063 is never inserted, so this receipt has no member on file.
        p.Valor("UPDATE remesas SET rorigen=9063, rorigenoficial='9063', rnumremesa=@p1, rpendiente=1 WHERE rclave=@p0", huerfano, numero)
        Dim carpeta = Global.syveZo.variables.G_HistoricosDiscos & "Remesas"
        Dim excel = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        Dim listados = p.Ficheros(excel, "*.xlsx")
        Dim banco As String = Nothing, resumen As String = Nothing
        ' fondo "remesas": remittance number, remesar, then siguiente > with the preferred bank.
        Dim avisos = Modal(Sub() Fondo().btnRemesas.PerformClick(),
                           Sub(f)
                               Dim r = DirectCast(f, Global.syveZo.fRemesas)
                               ' The remittance number is typed in; the bank is read after Button4
                               ' and the summary labels after Button10.
                               r.Nremesa.Text = CStr(numero)
                               r.Button4.PerformClick()
                               banco = r.ComboBoxBanco.Text
                               r.Button10.PerformClick()
                               resumen = r.Label1.Text & " " & r.Label2.Text
                               r.Button5.PerformClick()
                           End Sub)
        Assert.True(banco = "BANCO PRUEBA COLEGIO", banco & " | " & String.Join(" | ", avisos))
        ' Two receipts totalling 90 + 45.5 = 135.50; the orphan's 10 is not counted.
        Assert.Equal("Recibos: 2 Importe total: 135,50", resumen)
        ' Remesas > Histórico de Remesas opens the remittances' folder in Explorer.
        p.AbreEnExplorador(carpeta, Sub() DirectCast(p.Principal, Global.syveZo.fPrincipal).HistóricoDeRemesasToolStripMenuItem.PerformClick())
        Dim doc = Xml.Linq.XDocument.Load(carpeta & "\Rmsa_COL_" & numero & ".xml")
        Dim ns As Xml.Linq.XNamespace = "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02"
        ' The file holds one payment block. Its control sum uses a point: "135.50".
        Dim pago = doc.Descendants(ns + "PmtInf").Single()
        Assert.Equal("135.50", pago.Element(ns + "CtrlSum").Value)
        Assert.Equal("CORE", pago.Descendants(ns + "LclInstrm").Single().Value)
        Assert.Equal("ES0000000000000000000001", pago.Element(ns + "CdtrAcct").Descendants(ns + "IBAN").Single().Value)
        Dim cargos = pago.Elements(ns + "DrctDbtTxInf").ToList()
        ' The debits appear in the order the receipts were inserted, with two decimals.
        Assert.Equal({"90.00", "45.50"}, cargos.Select(Function(c) c.Element(ns + "InstdAmt").Value))
        Assert.All(cargos, Sub(c)
                               Assert.Equal("DOMICILIADO J63, JOSÉ", c.Element(ns + "Dbtr").Value)
                               Assert.Equal(Iban, c.Element(ns + "DbtrAcct").Value)
                               Assert.Equal("BPRUESMMXXX", c.Element(ns + "DbtrAgt").Value)
                           End Sub)
        ' The receipts are marked collected through that bank.
        For Each clave In claves
            Dim fila = p.Tabla("SELECT rpagado, rpendiente, rbanco, rcuentacontablebanco FROM remesas WHERE rclave=@p0", clave).Rows(0)
            Assert.True(CBool(fila("rpagado")))
            Assert.False(CBool(fila("rpendiente")))
            Assert.Equal("BANCO PRUEBA COLEGIO", CStr(fila("rbanco")))
            Assert.Equal("57200001", CStr(fila("rcuentacontablebanco")))
        Next
        ' The orphan receipt is not marked paid.
        Assert.False(CBool(p.Valor("SELECT rpagado FROM remesas WHERE rclave=@p0", huerfano)))
        ' The remittance listing on the Excel template.
        Using libro As New ClosedXML.Excel.XLWorkbook(p.Nuevo(excel, "*.xlsx", listados))
            Dim hoja = libro.Worksheets.First()
            ' The listing's title is in row 2; the first receipt sits on row 5 and the second on
            ' row 7, with amounts in column 6.
            Assert.StartsWith("LISTADO REMESA BANCARIA", hoja.Cell(2, 1).GetString())
            Assert.Equal("DOMICILIADO J63, JOSÉ", hoja.Cell(5, 2).GetString())
            Assert.Equal(90.0, hoja.Cell(5, 6).GetDouble())
            Assert.Equal(45.5, hoja.Cell(7, 6).GetDouble())
        End Using
    End Sub

    <Fact>
    Public Sub J52_Importar_facturas_desde_un_CSV()
        Dim csv = IO.Path.Combine(p.Salida, "facturas_j52.csv")
        IO.Directory.CreateDirectory(p.Salida)
        IO.File.WriteAllLines(csv, {
            "Factura;Cod.Colegiado;Cod.Cliente;Cod.Concepto;BASE;IVA;IRPF;Linea;Fact.Rectificada;ConceptoGeneral;FormaPago;ImporteCobro;Pagado;FechaCobro;Contrato",
            "1;1002;;2;15;21;0;RECIBOS_COLEGIO2026;;;1;18,15;N;;",
            "2;;1;3;120;21;0;RECIBOS_COLEGIO2026;;Curso de marzo;3;145,2;S;10/12/2026;"}, Text.Encoding.Default)
        ' Each CSV invoice gets the next free number, so the two invoices should take primera and
        ' primera + 1.
        Dim primera = CLng(p.Valor("SELECT ISNULL(MAX(numfact), 0) FROM RECIBOS_COLEGIO2026")) + 1
        Dim validado As String = Nothing, importado As String = Nothing
        Modal(Sub() Fondo().cmdFactS.PerformClick(),
              Sub(f)
                  Dim n = DirectCast(f, Global.syveZo.econ_NuevaFactura_v2)
                  n.TabControl1.SelectedTab = n.tabFacturadoListas
                  n.txt_Pathexcel.Text = csv
                  n.cmdValidarExcel.PerformClick()
                  validado = n.TXTMENSAJES.Text
                  n.cmdImportarExcel.PerformClick()
                  importado = n.TXTMENSAJES.Text
              End Sub)
        ' Validation reports the two data lines, skipping the header.
        Assert.Contains("PROCESADAS 2 LINEAS", validado)
        Assert.Contains("Ultima factura insertada: " & primera + 1, importado)
        ' Ordered by number, then amount descending: row 0 is the first invoice, and rows 1 and 2
        ' are the second invoice's concept line and its general-concept line.
        Dim lineas = p.Tabla("SELECT numfact, codcolegiado, fvccliente, concepto, importe, iva, fvcformapago FROM RECIBOS_COLEGIO2026 WHERE numfact>=@p0 ORDER BY numfact, importe DESC", primera)
        Assert.Equal(3, lineas.Rows.Count)
        ' Member "1002" is stored as code 2 with client 0.
        Assert.Equal({primera, 2L, 0L}, {CLng(lineas.Rows(0)("numfact")), CLng(lineas.Rows(0)("codcolegiado")), CLng(lineas.Rows(0)("fvccliente"))})
        Assert.Equal("Certificado colegial", CStr(lineas.Rows(0)("concepto")))
        Assert.Equal({primera + 1, 1L}, {CLng(lineas.Rows(1)("numfact")), CLng(lineas.Rows(1)("fvccliente"))})
        Assert.Equal("Curso de formación", CStr(lineas.Rows(1)("concepto")))
        Assert.Equal("Curso de marzo", CStr(lineas.Rows(2)("concepto")))
        ' One collection per invoice: a direct debit for the member, a paid cash one for the client.
        Dim cobros = p.Tabla("SELECT rclavefactura, rtipoorigen, rorigenoficial, rcliente, rimporte, rpagado, rformapago, rnumremesa, rconcepto1 FROM remesas WHERE rlinea='RECIBOS_COLEGIO2026' AND rclavefactura>=@p0 ORDER BY rclavefactura", primera)
        ' One collection per invoice: the member's is left out of any remittance (rnumremesa 0),
        ' and the client's is paid in Caja.
        Assert.Equal(2, cobros.Rows.Count)
        Assert.Equal("COBRO", CStr(cobros.Rows(0)("rtipoorigen")))
        Assert.Equal("1002", CStr(cobros.Rows(0)("rorigenoficial")))
        Assert.Equal(18.15D, CDec(cobros.Rows(0)("rimporte")))
        Assert.Equal(0L, CLng(cobros.Rows(0)("rnumremesa")))
        Assert.Equal(1L, CLng(cobros.Rows(1)("rcliente")))
        Assert.Equal(145.2D, CDec(cobros.Rows(1)("rimporte")))
        Assert.True(CBool(cobros.Rows(1)("rpagado")))
        Assert.Equal("Caja", CStr(cobros.Rows(1)("rformapago")))
        ' The concept is "RC26/", then the invoice number, "/1-", and the general concept.
        Assert.Equal("RC26/" & primera + 1 & "/1-Curso de marzo", CStr(cobros.Rows(1)("rconcepto1")))
    End Sub

    ' An invoice of two lines whose second line leaves the payment method to the first: both lines
    ' and the one collection are stored, and the import ends.
    <Fact>
    Public Sub J52_Una_factura_con_la_forma_de_pago_solo_en_su_primera_linea_se_importa_entera()
        Dim csv = IO.Path.Combine(p.Salida, "facturas_j52_dos_lineas.csv")
        IO.Directory.CreateDirectory(p.Salida)
        ' Both lines belong to invoice 1. Only the first carries the payment; 163,35 is (15 + 120)
        ' plus 21 %.
        IO.File.WriteAllLines(csv, {
            "Factura;Cod.Colegiado;Cod.Cliente;Cod.Concepto;BASE;IVA;IRPF;Linea;Fact.Rectificada;ConceptoGeneral;FormaPago;ImporteCobro;Pagado;FechaCobro;Contrato",
            "1;1002;;2;15;21;0;RECIBOS_COLEGIO2026;;;1;163,35;N;;",
            "1;1002;;3;120;21;0;RECIBOS_COLEGIO2026;;;;;;;"}, Text.Encoding.Default)
        Dim primera = CLng(p.Valor("SELECT ISNULL(MAX(numfact), 0) FROM RECIBOS_COLEGIO2026")) + 1
        Dim importado As String = Nothing
        Modal(Sub() Fondo().cmdFactS.PerformClick(),
              Sub(f)
                  Dim n = DirectCast(f, Global.syveZo.econ_NuevaFactura_v2)
                  n.TabControl1.SelectedTab = n.tabFacturadoListas
                  n.txt_Pathexcel.Text = csv
                  n.cmdValidarExcel.PerformClick()
                  n.cmdImportarExcel.PerformClick()
                  importado = n.TXTMENSAJES.Text
              End Sub)
        ' The last invoice inserted is primera, so the two lines made a single invoice.
        Assert.Contains("Ultima factura insertada: " & primera, importado)
        ' Both lines are stored, and under them a single collection for the whole 163.35.
        Assert.Equal(2L, CLng(p.Valor("SELECT COUNT(*) FROM RECIBOS_COLEGIO2026 WHERE numfact>=@p0", primera)))
        Dim cobro = p.Tabla("SELECT rclavefactura, rimporte FROM remesas WHERE rlinea='RECIBOS_COLEGIO2026' AND rclavefactura>=@p0", primera).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(163.35D, CDec(cobro("rimporte")))
    End Sub

    <Fact>
    Public Sub J53_Una_factura_con_cuota_SRC_se_comunica_a_MUSAAT()
        ' Only members insured with MUSAAT (its basic or plus policy) are reported.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, noremesar, sociedad, conmusat, musaatplus) VALUES (54, '1054', 'ASEGURADO PLUS, JUAN', '00000054B', 'Alta', 0, 0, 1, 'PLUS')")
        ' Contract 2 of member 54 has a total of 907.5, which is 750 plus 21 %.
        p.Valor("INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage, cantidad, total) VALUES (2, 54, 50, 750, 907.5)")
        Dim mensaje As String = Nothing, comunicacion As Boolean
        Modal(Sub() Fondo().cmdFactS.PerformClick(),
              Sub(f)
                  Dim n = DirectCast(f, Global.syveZo.econ_NuevaFactura_v2)
                  Elegir(n.cboLineaFacturacion, "Facturas Varias 2026")
                  ' The member picker opened here is answered by ElegirColegiado with the name
                  ' fragment "ASEGURADO PLUS".
                  n.cmdNuevoColegiado.PerformClick()
                  ' The invoice belongs to the member's work (contract 2).
                  n.TabControl1.SelectedTab = n.tabContrato
                  n.tncontrato.Text = "2"
                  n.cmdBuscarContrato.PerformClick()
                  n.cmdMasConceptos.PerformClick()
                  Elegir(n.cmbConcepto, "Seguro RC profesional")
                  n.cmdAceptarConcepto.PerformClick()
                  n.TabControl1.SelectedTab = n.TabFormaPago
                  n.txttotalvenci.Text = "1"
                  n.cmdGuardarFactura.PerformClick()
                  mensaje = n.lblMensajes.Text
                  ' Saving opens the communication to MUSAAT with the insurance fee.
                  Dim m = Application.OpenForms.OfType(Of Global.syveZo.fComunicacionesMUSAAT)().SingleOrDefault()
                  comunicacion = m IsNot Nothing
                  If comunicacion Then m.Close()
              End Sub,
              ElegirColegiado("ASEGURADO PLUS"))
        Assert.Equal("Factura guardada correctamente", mensaje)
        Assert.True(comunicacion)
        ' Exactly one monthly history row is expected for member 54, tied to contract 2.
        Dim fila = p.Tabla("SELECT ccolegiadooficial, importe, musaat_fact, ncontrato FROM musaat_historico_mensual WHERE ccolegiado=54").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(2L, CLng(fila("ncontrato")))
        Assert.Equal("1054", CStr(fila("ccolegiadooficial")))
        Assert.Equal(60D, CDec(fila("importe")))
        Assert.True(CBool(fila("musaat_fact")))
    End Sub
End Class

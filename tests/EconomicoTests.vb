''' <summary>Economic and tax jobs: transfers, SEPA transfer file, accounting export, tax forms, cash desk, fee report, master data.</summary>
<Collection("Programa")>
Public Class EconomicoTests
    Implements IDisposable
    ''' <summary>
    ''' Shared harness from the xUnit collection fixture. The tests use it to run steps on the
    ''' program's thread (Ui), queue answers for modal windows (Responder), query the database
    ''' (Valor, Tabla) and find the files a step wrote (Ficheros, Nuevo).
    ''' </summary>
    Private ReadOnly p As Programa
    ''' <summary>
    ''' Every dialog that EnDialogo answered is collected here so that Dispose can release it after
    ''' the test.
    ''' </summary>
    Private ReadOnly dialogos As New List(Of Form)
    ''' <summary>
    ''' One account is used as the member's payout account and as the manual payee's account, so the
    ''' database rows, the remittance workbook and the SEPA XML can all be compared against this
    ''' single value.
    ''' </summary>
    Private Const IBAN As String = "ES9121000418450200051332"

    ''' <summary>
    ''' xUnit injects the fixture shared by the "Programa" collection, so every test class in that
    ''' collection drives the same running program.
    ''' </summary>
    Public Sub New(programa As Programa)
        p = programa
        ' A step run by Ui takes the culture of the thread that calls it (Mono flows it with the
        ' execution context): the program runs in Spanish (CargarVariables), so the tests do too.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        ' The es-ES culture is also why amounts typed into text boxes, such as "125,50", use a
        ' decimal comma.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("es-ES")
    End Sub

    ' The dialogs a test answered are disposed after it: a closed dialog left undisposed keeps the
    ' message boxes it owned, and Mono fails finalizing them when the test process ends.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The disposal goes through Ui so the forms are touched only from the thread that created
        ' them.
        p.Ui(Sub()
                 For Each d In dialogos
                     ' A form shown with ShowDialog is not disposed when it closes, which is why
                     ' these need an explicit Dispose. The check skips any form that was already
                     ' released.
                     If Not d.IsDisposed Then d.Dispose()
                 Next
             End Sub)
    End Sub

    ' The program's working date, where its forms take their default dates from.
    Private Shared ReadOnly Property Hoy As Date
        Get
            ' The time part is dropped, so rows inserted with Hoy fall on the same day the program
            ' filters on.
            Return Global.syveZo.variables.G_FechaServidor_S.Date
        End Get
    End Property

    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        ' First throws if the background MDI child is not open, so every test that starts from it
        ' fails immediately instead of clicking nothing.
        Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First()
    End Function

    Private Function Menu() As Global.syveZo.fPrincipal
        Return DirectCast(p.Principal, Global.syveZo.fPrincipal)
    End Function

    Private Shared Function Abierto(Of T As Form)() As T
        ' OpenForms keeps opening order, so Last returns the most recently opened window of that
        ' type, which is the one the preceding click opened.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ' The innermost modal window (a message box over a dialog).
    Private Shared Function Interior() As Form
        ' A message box raised by a dialog opens after it, so the last visible modal form is the
        ' one currently waiting for input.
        Return Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Modal AndAlso f.Visible)
    End Function

    ' A dialog's work runs from its own message loop (not inside the harness's timer), so the
    ' message boxes it opens get the answers queued after it with Contestar.
    ' Its error is thrown by the next call to Comprobar.
    Private Sub EnDialogo(accion As Action(Of Form))
        ' The field is cleared first, so an error left over from an earlier dialog cannot fail
        ' this test.
        errorDialogo = Nothing
        ' The handler runs when the next modal window appears. By then the dialog is the innermost
        ' modal form, so Interior returns it.
        p.Responder(Sub(f)
                        Dim d = Interior()
                        dialogos.Add(d)
                        ' BeginInvoke posts the action and lets the handler return at once. The
                        ' action then runs from the dialog's modal loop, so any message box it
                        ' opens can be answered by the Contestar calls queued after this one.
                        d.BeginInvoke(New MethodInvoker(
                            Sub()
                                Try
                                    Programa.Activar(d)
                                    accion(d)
                                Catch ex As Exception
                                    ' The exception is kept so Comprobar can rethrow it on the
                                    ' test thread.
                                    errorDialogo = ex
                                    ' Closing the dialog lets the ShowDialog call that opened it
                                    ' return, so the test moves on to Comprobar instead of waiting
                                    ' on a window nobody will answer.
                                    d.Close()
                                End Try
                            End Sub))
                    End Sub)
    End Sub
    ''' <summary>
    ''' This field is written from the dialog's message loop and read by Comprobar after the Ui call
    ''' that opened the dialog has returned.
    ''' </summary>
    Private errorDialogo As Exception

    Private Sub Comprobar()
        ' The original exception is kept as InnerException so its stack trace survives. Comprobar
        ' must be called after the Ui step that opened the dialog; called earlier, it sees
        ' nothing.
        If errorDialogo IsNot Nothing Then Throw New Exception("Error en el diálogo: " & errorDialogo.Message, errorDialogo)
    End Sub

    Private Sub Contestar(resultado As DialogResult)
        ' In WinForms, setting DialogResult on a modal form closes it and returns that value to
        ' the caller of ShowDialog.
        p.Responder(Sub(f) Interior().DialogResult = resultado)
    End Sub

    ' fondo "transfers" opens the transfers list.
    Private Function Transferencias() As Global.syveZo.fTransferencias
        ' The click and the search happen in one Ui call, so the list window already exists when
        ' Abierto looks for it.
        Return p.Ui(Function()
                        Fondo().btnTransferencias.PerformClick()
                        Return Abierto(Of Global.syveZo.fTransferencias)()
                    End Function)
    End Function

    <Fact>
    Public Sub J64_Nueva_transferencia_editar_e_imprimir()
        Dim t = Transferencias()
        p.Ui(Sub()
                 ' Button3 opens the new-transfer form, and Abierto picks it up in the same call.
                 t.Button3.PerformClick()
                 Dim n = Abierto(Of Global.syveZo.fNuevaTransferencia)()
                 n.TextBox3.Text = "T-J64" : n.TextBox7.Text = "12345678Z" : n.TextBox1.Text = "PROVEEDOR J64 SL"
                 n.TextBox5.Text = "CALLE PAGO 4" : n.TextBox4.Text = "28002" : n.TextBox6.Text = "MADRID" : n.TextBox2.Text = "MADRID"
                 ' Under es-ES, "125,50" is read as 125.5, which is the value the database check
                 ' below expects.
                 n.TextBox9.Text = "125,50" : n.tcolegiado47.Text = "PAGO J64" : n.TextBox10.Text = IBAN
                 n.btn_guardar.PerformClick()
             End Sub)
        ' Single fails if the name matches zero rows or more than one, so the manual transfer must
        ' be the only one saved under that name.
        Dim fila = p.Tabla("SELECT tclave, timporte, tcc, tempresa, tremesado FROM transferencias WHERE tnombre=@p0", "PROVEEDOR J64 SL").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(125.5, CDbl(fila("timporte")))
        Assert.Equal(IBAN, CStr(fila("tcc")))
        ' A transfer typed in by hand is stored with tempresa "MANUAL".
        Assert.Equal("MANUAL", CStr(fila("tempresa")))
        Dim clave = CInt(fila("tclave"))
        ' The list (unbatched transfers only) shows it; a double-click opens it to print and edit.
        Dim indice = p.Ui(Function() t.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("tclave").Value) = clave).Index)
        Dim carpeta = Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida
        ' The folder listing taken before printing lets p.Nuevo pick out the single document the
        ' print step adds.
        Dim antes = p.Ficheros(carpeta, "*")
        Dim cargado As String = Nothing
        ' The handler is queued before the double-click because the double-click opens the
        ' transfer modally, and the Ui call does not return until that window closes.
        EnDialogo(Sub(f)
                      Dim n = DirectCast(f, Global.syveZo.fNuevaTransferencia)
                      ' The loaded name, concept and check box state are captured so the test can
                      ' verify the form reopened this transfer's data.
                      cargado = n.TextBox1.Text & "|" & n.tcolegiado47.Text & "|" & n.CheckBox2.Checked
                      ' Printing happens before the edit, so the document must still show 125,50
                      ' while the database ends at 130.
                      n.ImprimirCOOATIToolStripMenuItem.PerformClick()
                      ' Editing is switched on first; the amount is changed only after that, and
                      ' then the transfer is saved again.
                      n.EditarToolStripMenuItem.PerformClick()
                      n.TextBox9.Text = "130"
                      n.btn_guardar.PerformClick()
                  End Sub)
        p.Ui(Sub() Programa.DobleClic(t.DataGridView1, indice))
        Comprobar()
        Assert.Equal("PROVEEDOR J64 SL|PAGO J64|True", cargado)
        ' p.Nuevo returns the .docx that appeared since the snapshot taken before the
        ' double-click.
        Dim texto = Programa.TextoWord(p.Nuevo(carpeta, "*.docx", antes))
        Assert.Contains("PROVEEDOR J64 SL", texto)
        Assert.Contains("125,50 €", texto)
        ' The printed concept combines the transfer's key with the concept typed into the form.
        Assert.Contains("Transf. Nº " & clave & " PAGO J64", texto)
        Assert.Contains(Global.syveZo.variables.G_NombreColegio, texto)
        Assert.Equal(130.0, CDbl(p.Valor("SELECT timporte FROM transferencias WHERE tclave=@p0", clave)))
    End Sub

    <Fact>
    Public Sub J65_Traspaso_de_liquidaciones_y_fichero_SEPA_de_transferencias()
        ' ccabonos holds the account the member is paid into. The traspaso copies it into the
        ' transfer's tcc column.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, direccion, cp, poblacion, provincia, situacion, ccabonos) VALUES (6501, '6501', 'LIQUIDADO J65, PEDRO', '65000001X', 'CALLE J65', '28003', 'MADRID', 'MADRID', 'Alta', @p0)", IBAN)
        ' The liquidation starts with fltransferenciaelectronica = 0, meaning it has not yet been
        ' turned into a transfer.
        p.Valor("INSERT INTO FACTLIQUIDACION2026 (flnumfact, flcodcolegiado, flfecha, flconcepto, flhonorarios, flcantidad1, fliva, flllevairpf, fltransferenciaelectronica) VALUES (6501, 6501, @p0, 'HONORARIOS OBRA J65', 200, 100, 21, 0, 0)", Date.Today)
        Dim t = Transferencias()
        ' Traspasos > de Liquidaciones: confirm, then the closing notice.
        p.Responder(DialogResult.OK)
        ' Both answers are queued before the click because the traspaso runs inside that Ui call
        ' and raises the confirmation and then the closing notice.
        p.Responder(DialogResult.OK)
        p.Ui(Sub() t.DeLiquidacionesToolStripMenuItem.PerformClick())
        Dim fila = p.Tabla("SELECT tclave, timporte, tconcepto, tempresa, tcc FROM transferencias WHERE tccolegiado=6501").Rows.Cast(Of DataRow)().Single()
        ' Fees 200 + 21% VAT = 242, less the invoice 100 + 21% = 121.
        Assert.Equal(121.0, CDbl(fila("timporte")))
        Assert.Equal("L-(2026/6501) HONORARIOS OBRA J65", CStr(fila("tconcepto")))
        ' The traspaso sets the flag on the liquidation, so it is not picked up again by a later
        ' run.
        Assert.True(CBool(p.Valor("SELECT fltransferenciaelectronica FROM FACTLIQUIDACION2026 WHERE flnumfact=6501")))
        Dim clave = CInt(fila("tclave"))
        ' The transfer goes to the batch grid; "crear disco" opens the SEPA file window.
        p.Ui(Sub()
                 ' Only the new transfer is selected, so Button4 moves just this row into the
                 ' batch.
                 t.DataGridView1.ClearSelection()
                 t.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("tclave").Value) = clave).Selected = True
                 t.Button4.PerformClick()
             End Sub)
        ' Generar Excel Transferencias: the batch on the remittance template.
        Dim excel = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        Dim previos = p.Ficheros(excel, "*")
        p.Ui(Sub() t.GenerarExcelTransferenciasToolStripMenuItem.PerformClick())
        ' Row 5 of the template holds the payee's name, account and amount; row 6 holds the
        ' concept.
        Using libro As New ClosedXML.Excel.XLWorkbook(p.Nuevo(excel, "*.xlsx", previos))
            Dim hoja = libro.Worksheets.First()
            Assert.Equal("LIQUIDADO J65, PEDRO", hoja.Cell(5, 3).GetString())
            Assert.Equal(IBAN, hoja.Cell(5, 5).GetString())
            Assert.Equal(121.0, hoja.Cell(5, 6).GetDouble())
            Assert.Equal("L-(2026/6501) HONORARIOS OBRA J65", hoja.Cell(6, 1).GetString())
        End Using
        Dim carpeta = Global.syveZo.variables.G_HistoricosDiscos & "Transferencias"
        ' The one-second margin absorbs any difference in timestamp precision between the clock
        ' and the file's last-write time.
        Dim inicio = Now.AddSeconds(-1)
        Dim empresa As String = Nothing
        EnDialogo(Sub(f)
                      Dim s = DirectCast(f, Global.syveZo.TransferenciasSepa)
                      empresa = s.ComboBoxEmpresa.Text
                      ' The bank chosen here must exist in the banks table; J75 checks that this
                      ' row is present.
                      s.ComboBoxBanco.SelectedItem = "BANCO PRUEBA COLEGIO"
                      s.cmdGenerar.PerformClick()
                  End Sub)
        ' This answers the message box that cmdGenerar raises inside the SEPA window.
        Contestar(DialogResult.OK)
        ' The Musaat button opens the SEPA window modally, and the handler queued by EnDialogo
        ' answers it.
        p.Ui(Sub() t.Musaat.PerformClick())
        Comprobar()
        Assert.Equal(Global.syveZo.variables.G_nickColegio, empresa)
        ' The transfers are marked sent with the file's remittance number, which names the file.
        Dim remesada = p.Tabla("SELECT tremesado, tnumremesa FROM transferencias WHERE tclave=@p0", clave).Rows(0)
        Assert.True(CBool(remesada("tremesado")))
        ' The file name is made from the company shown in the window and the remittance number
        ' written to the transfer row.
        Dim fichero = IO.Path.Combine(carpeta, "Trf_" & empresa & "_" & CInt(remesada("tnumremesa")) & ".xml")
        ' If the file is missing, the failure message lists the texts of the modal windows that
        ' were shown.
        Assert.True(IO.File.Exists(fichero) AndAlso IO.File.GetLastWriteTime(fichero) >= inicio, fichero & ": " & String.Join(" | ", p.Modales))
        ' The folder button shows the transfer files in Explorer.
        p.AbreEnExplorador(carpeta, Sub() t.Button5.PerformClick())
        Dim doc = Xml.Linq.XDocument.Load(fichero)
        ' The document uses the ISO 20022 pain.001.001.03 customer credit-transfer namespace.
        Dim ns As Xml.Linq.XNamespace = "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"
        Dim pago = doc.Descendants(ns + "PmtInf").Single()
        Assert.Equal(Global.syveZo.variables.G_NombreColegio, pago.Element(ns + "Dbtr").Element(ns + "Nm").Value)
        ' The debtor account is the one the SEPA window took from the selected bank.
        Assert.Equal("ES0000000000000000000001", pago.Element(ns + "DbtrAcct").Descendants(ns + "IBAN").Single().Value)
        Dim tx = pago.Elements(ns + "CdtTrfTxInf").Single()
        Assert.Equal("LIQUIDADO J65, PEDRO", tx.Element(ns + "Cdtr").Element(ns + "Nm").Value)
        Assert.Equal(IBAN, tx.Descendants(ns + "IBAN").Single().Value)
        ' The XML amount always uses a point and two decimals, whatever the culture: 121 becomes
        ' "121.00".
        Assert.Equal("121.00", tx.Descendants(ns + "InstdAmt").Single().Value)
        ' Traspasos > de Todas las lineas: a credit paid back by transfer to the member, then one with
        ' neither member nor client, which does not take the member's name and account.
        p.Valor("INSERT INTO remesas (rformapago, rpagado, abono, rfechacreacion, rimporte, rlinea, rclavefactura, rorigen, rconcepto1) VALUES ('Transferencia', 0, 1, @p0, 30, 'FACTVARIOSCUOTAABONOS2026', 6502, 6501, 'ABONO J65')", Hoy)
        ' With rorigen 0, no member or client is linked, so the transfer gets no account.
        p.Valor("INSERT INTO remesas (rformapago, rpagado, abono, rfechacreacion, rimporte, rlinea, rclavefactura, rorigen, rconcepto1) VALUES ('Transferencia', 0, 1, @p0, 20, 'FACTVARIOSCUOTAABONOS2026', 6503, 0, 'ABONO J65 SIN TITULAR')", Hoy)
        p.Ui(Sub() t.ToolStripMenuItem1.PerformClick())
        Assert.Equal(IBAN, CStr(p.Valor("SELECT tcc FROM transferencias WHERE tconcepto='ABONO J65'")))
        Assert.Equal("", CStr(p.Valor("SELECT tcc FROM transferencias WHERE tconcepto='ABONO J65 SIN TITULAR'")))
    End Sub

    ' The lines a step added to a text file (the accounting files are written in append mode).
    Private Function LineasNuevas(ruta As String, paso As Action) As String()
        ' Existing lines are counted first, and only the lines after them are returned. A file
        ' that does not exist counts as zero lines, and if it still does not exist afterwards, an
        ' empty array is returned.
        Dim antes = If(IO.File.Exists(ruta), IO.File.ReadAllLines(ruta).Length, 0)
        paso()
        Return If(IO.File.Exists(ruta), IO.File.ReadAllLines(ruta).Skip(antes).ToArray(), New String() {})
    End Function

    <Fact>
    Public Sub J66_Contabilidad_diario_de_remesas_y_subcuentas()
        ' rcontabilizar = 1 marks the remittance as pending export. 57200001 is the bank's ledger
        ' account, which appears in the bank's diary line.
        p.Valor("INSERT INTO remesas (rnumremesa, rcontabilizar, rcuentasalida, rfechapago, rimporte, rorigen, rconcepto1, rcuentacontablebanco, rpagado) VALUES (6601, 1, 'COLEGIO1', @p0, 55.5, 1, 'CUOTA J66', '57200001', 1)", Date.Today)
        Dim diario = Global.syveZo.variables.G_PathContabilidad
        Dim subcuentas = Global.syveZo.variables.G_PathContabilidad_Subcuentas
        Dim mensajes As String = Nothing
        Dim lineas As String() = Nothing
        EnDialogo(Sub(f)
                      Dim c = DirectCast(f, Global.syveZo.econ_Contabilidad_v2)
                      ' Company, year and billing line select which entries the diary export
                      ' takes. Remesas makes it read the remittances table.
                      c.cmbEmpresa.SelectedItem = "COAAT"
                      c.cmbEjercicio.Text = CStr(Date.Today.Year)
                      c.cboLineaFacturacion.SelectedItem = "Remesas"
                      lineas = LineasNuevas(diario, Sub() c.cmdDiario.PerformClick())
                      c.cmdSubcuentasColegiados.PerformClick()
                      mensajes = c.lblMensajesDiario.Text & "|" & c.lblMensajes.Text
                      ' Closing the window lets the modal call opened from cmdFactC return.
                      c.Close()
                  End Sub)
        p.Ui(Sub() Fondo().cmdFactC.PerformClick())
        Comprobar()
        ' Bank to the debit, the member's debtor account to the credit (campo29 debe, campo28 haber).
        Dim banco = lineas.Single(Function(l) l.Contains(";57200001;;0.00;REMESAS 6601;")).Split(";"c)
        Dim socio = lineas.Single(Function(l) l.Contains(";430000001;;0.00;CUOTA J66;")).Split(";"c)
        ' The bank gets the 55.50 as debit and the member's account gets the same amount as
        ' credit, so the entry balances.
        Assert.Equal({"55.50", "0.00"}, {banco(28), banco(27)})
        Assert.Equal({"0.00", "55.50"}, {socio(28), socio(27)})
        ' Field 1 carries the entry date in yyyyMMdd form.
        Assert.Equal(Format(Date.Today, "yyyyMMdd"), banco(1))
        ' The export clears rcontabilizar, so the same remittance is not exported again.
        Assert.False(CBool(p.Valor("SELECT rcontabilizar FROM remesas WHERE rnumremesa=6601")))
        ' Sub-accounts: a record per debtor and creditor account of every member and client.
        Dim cuentas = IO.File.ReadAllLines(subcuentas).Select(Function(l) l.Split(";"c)).ToList()
        ' The seed member's record lists account, name, DNI, address, town, province and postal
        ' code in that order.
        Assert.Equal({"430000001", "PRUEBA UNO, ANA", "00000001R", "CALLE MAYOR 1", "MADRID", "MADRID", "28001"}, cuentas.Single(Function(c) c(0) = "430000001").Take(7).ToArray())
        ' Clients appear with their own account alongside the members.
        Assert.Contains(cuentas, Function(c) c(0) = "410100001" AndAlso c(1) = "CLIENTE DE PRUEBA SL")
        Assert.Contains("Proceso finalizado", mensajes)
    End Sub

    <Fact>
    Public Sub J67_Migrar_un_diario_Excel_a_CSV_de_Contaplus()
        Dim libro = IO.Path.Combine(p.Salida, "diario_j67.xls")
        IO.Directory.CreateDirectory(p.Salida)
        Using xl As New ClosedXML.Excel.XLWorkbook()
            Dim h = xl.Worksheets.Add("Diario")
            h.Cell(1, 1).Value = "Cuenta" : h.Cell(1, 3).Value = "Concepto"
            ' Row 2 is the debit line (column 4) and row 3 is the credit line (column 5). Column 6
            ' is the entry number. The semicolon in the first concept checks that it is removed
            ' before the CSV is written.
            h.Cell(2, 1).Value = "57200001" : h.Cell(2, 2).Value = New Date(2026, 3, 2) : h.Cell(2, 3).Value = "COBRO;J67" : h.Cell(2, 4).Value = 80.25 : h.Cell(2, 6).Value = 7
            h.Cell(3, 1).Value = "430000001" : h.Cell(3, 2).Value = New Date(2026, 3, 2) : h.Cell(3, 3).Value = "COBRO J67" : h.Cell(3, 5).Value = 80.25 : h.Cell(3, 6).Value = 7
            ' The workbook is saved through a stream, so ClosedXML writes it whatever the file's
            ' extension.
            Using flujo = IO.File.Create(libro)
                xl.SaveAs(flujo)
            End Using
        End Using
        Dim csv = Global.syveZo.variables.G_PathContabilidad_ruta & "diario_sica.csv"
        ' The province is saved so it can be restored after the test changes it.
        Dim provincia = Global.syveZo.variables.G_ProvinciaColegio
        Dim lineas As String() = Nothing
        ' Archivo > Migración SICA (shown to the colleges of León, Alicante and Cáceres).
        EnDialogo(Sub(f)
                      DirectCast(f, Global.syveZo.econ_Contabilidad_v2).MigraciónSICAToolStripMenuItem.PerformClick()
                      ' The accounting window is closed only after the migration window has
                      ' returned.
                      f.Close()
                  End Sub)
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_migrar_conta)
                      m.cmdBuscarFichero1.PerformClick()
                      lineas = LineasNuevas(csv, Sub() m.cmdValidarExcel.PerformClick())
                      m.Close()
                  End Sub)
        ' These answers are used in the order the modals appear: first the file dialog opened by
        ' cmdBuscarFichero1, then the two message boxes.
        p.Responder(Sub(f) ElegirFichero(Interior(), libro))
        Contestar(DialogResult.OK)
        Contestar(DialogResult.OK)
        Try
            Global.syveZo.variables.G_ProvinciaColegio = "LEON"
            p.Ui(Sub() Fondo().cmdFactC.PerformClick())
        Finally
            ' The Finally block restores the province even if the step fails, so later tests see
            ' the original value.
            Global.syveZo.variables.G_ProvinciaColegio = provincia
        End Try
        Comprobar()
        Assert.Equal(2, lineas.Length)
        Dim banco = lineas(0).Split(";"c), socio = lineas(1).Split(";"c)
        ' Columns: account; date; debit; credit; concept (25 characters, no ';'); entry.
        Assert.Equal({"57200001", "80,25", "", "COBRO-J67", "7"}, {banco(0), banco(2), banco(3), banco(4), banco(5)})
        Assert.Equal({"430000001", "", "80,25", "COBRO J67", "7"}, {socio(0), socio(2), socio(3), socio(4), socio(5)})
    End Sub

    ' Answers Mono's file dialog: the file name in its box, then its Open button.
    Private Shared Sub ElegirFichero(dialogo As Form, ruta As String)
        ' A breadth-first walk over the dialog's nested controls. The name box and the button sit
        ' inside containers, not directly on the dialog.
        Dim controles As New List(Of Control)
        Dim pendientes As New Queue(Of Control)(dialogo.Controls.Cast(Of Control)())
        While pendientes.Count > 0
            Dim c = pendientes.Dequeue()
            controles.Add(c)
            For Each hijo As Control In c.Controls
                pendientes.Enqueue(hijo)
            Next
        End While
        ' The file-name box is the first editable combo box; drop-down-only lists are skipped.
        controles.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = ruta
        ' Access-key ampersands are removed and the text is upper-cased, so the button is found
        ' whether its label is in English or Spanish.
        controles.OfType(Of Button)().First(Function(b) {"OPEN", "ABRIR"}.Contains(b.Text.Replace("&", "").ToUpper())).PerformClick()
    End Sub

    Private Sub AceptarInterior()
        ' Queues an acceptance for the next modal window, whatever kind it is.
        p.Responder(Sub(f) Programa.Aceptar(Interior()))
    End Sub

    ' The one workbook a step showed.
    Private Function LibroNuevo(paso As Action) As String
        Dim carpeta = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        ' The folder listing taken before the step lets p.Nuevo return only the .xlsx the step
        ' adds.
        Dim antes = p.Ficheros(carpeta, "*")
        paso()
        Return p.Nuevo(carpeta, "*.xlsx", antes)
    End Function

    ' A sheet of a workbook (the first if none is named), as rows of cell texts.
    Private Shared Function Hoja(libro As String, Optional nombre As String = Nothing) As List(Of String())
        Using xl As New ClosedXML.Excel.XLWorkbook(libro)
            Dim h = If(nombre Is Nothing, xl.Worksheets.First(), xl.Worksheet(nombre))
            ' Every row is read up to the sheet's last used column, so all arrays have the same
            ' length and index i is always column i + 1.
            Dim ultima = h.LastCellUsed().Address.ColumnNumber
            ' Only rows in use are returned, so list positions are not sheet row numbers.
            ' GetFormattedString gives the shown text, which is why numbers are compared as
            ' strings such as "15.3".
            Return h.RowsUsed().Select(Function(r) Enumerable.Range(1, ultima).Select(Function(c) r.Cell(c).GetFormattedString()).ToArray()).ToList()
        End Using
    End Function

    Private Function HojaNueva(paso As Action, Optional nombre As String = Nothing) As List(Of String())
        Return Hoja(LibroNuevo(paso), nombre)
    End Function

    <Fact>
    Public Sub J68_Modelo_190_listado_y_fichero_AEAT()
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, cp, situacion) VALUES (6801, '6801', 'RETENIDO J68, LUIS', '68000001X', '28004', 'Alta')")
        ' The invoice has 15% withholding on 1000, which gives the 150 the listing shows.
        p.Valor("INSERT INTO FACTVISADOSPROPIETARIOS2025 (numfact, codcolegiado, concepto, importe, irpf_vi, fecha) VALUES (6801, 6801, 'VISADO J68', 1000, 15, '2025-06-10')")
        Dim fichero = Global.syveZo.variables.G_HistoricosDiscos & "modelo190.txt"
        ' The old file is deleted so ReadAllLines below reads only what this run writes.
        If IO.File.Exists(fichero) Then IO.File.Delete(fichero)
        Dim filas As List(Of String()) = Nothing
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_mod190)
                      ' The listing workbook is captured first. The text file is then written by
                      ' CmdListadoTXT.
                      filas = HojaNueva(Sub() m.cmdgenerar.PerformClick())
                      m.CmdListadoTXT.PerformClick()
                      m.Close()
                  End Sub)
        ' F. AEAT asks: support type, contact, complementary?, substitutive?, previous number; then
        ' the file is handed to a viewer (none here: its error is shown).
        AceptarInterior() : AceptarInterior() : Contestar(DialogResult.No) : Contestar(DialogResult.No) : AceptarInterior() : Contestar(DialogResult.OK)
        p.Ui(Sub() Menu().DeclaraciónIRPFMOD190ToolStripMenuItem.PerformClick())
        Comprobar()
        Assert.Contains(filas, Function(r) r(1) = "2025")
        Dim socio = filas.Single(Function(r) r(1) = "RETENIDO J68, LUIS")
        ' Code, DNI, base, postal code and withholding: 150 is 15% of 1000.
        Assert.Equal({"6801", "68000001X", "1000", "28004", "150"}, {socio(0), socio(2), socio(3), socio(4), socio(5)})
        Dim lineas = IO.File.ReadAllLines(fichero)
        Assert.StartsWith("1190" & "2025" & Global.syveZo.variables.G_CIFColegio, lineas(0))
        Assert.Contains("C" & Space(9) & "PEREZ GOMEZ LUCIA", lineas(0)) ' nine blanks for the phone outside Álava
        ' Either form of the DNI is accepted, padded with a leading zero or not.
        Dim detalle = lineas.Single(Function(l) l.Contains("068000001X") OrElse l.Contains("68000001X"))
        Assert.StartsWith("21902025" & Global.syveZo.variables.G_CIFColegio & "68000001X         RETENIDO J68 LUIS", detalle)
        ' Amounts are written in cents in fixed-width fields: 1000.00 appears as 100000 and 150.00
        ' as 15000.
        Assert.Contains("28G01 00000001000000000000015000 ", detalle)
    End Sub

    <Fact>
    Public Sub J69_Modelo_182_listado_y_fichero_AEAT()
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, cp, situacion, sociedad) VALUES (6901, '6901', 'DONANTE J69, ROSA', '69000001X', '28005', 'Alta', 0)")
        ' This invoice lies in the same year as the credit below and is the amount the declaration
        ' starts from.
        p.Valor("INSERT INTO COAATICC2025 (numfact, codcolegiado, concepto, importe, fecha) VALUES (6901, 6901, 'CUOTA J69', 300.5, '2025-04-01')")
        ' A rectifying invoice of the same year lowers the amount declared, cents included.
        p.Valor("INSERT INTO COAATICR2025 (numfact, codcolegiado, concepto, importe, fecha) VALUES (6901, 6901, 'ABONO J69', -50.25, '2025-05-01')")
        Dim fichero = Global.syveZo.variables.G_HistoricosDiscos & "modelo182.txt"
        If IO.File.Exists(fichero) Then IO.File.Delete(fichero)
        Dim filas As List(Of String()) = Nothing
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_mod182)
                      filas = HojaNueva(Sub() m.cmdgenerar.PerformClick())
                      m.CmdListadoTXT.PerformClick()
                      m.Close()
                  End Sub)
        Contestar(DialogResult.OK) ' no viewer for the text file here
        p.Ui(Sub() Menu().DeclaraciónInformativa182ToolStripMenuItem.PerformClick())
        Comprobar()
        Dim socio = filas.Single(Function(r) r(1) = "DONANTE J69, ROSA")
        ' 300.5 - 50.25 = 250.25 is the amount declared in the listing.
        Assert.Equal({"6901", "69000001X", "250.25", "28005"}, {socio(0), socio(2), socio(3), socio(4)})
        Dim lineas = IO.File.ReadAllLines(fichero)
        Assert.StartsWith("01822025" & Global.syveZo.variables.G_CIFColegio, lineas(0))
        Dim detalle = lineas.Single(Function(l) l.Contains("69000001X"))
        ' The name is padded to 40 characters, and the amount of 250.25 appears in cents, ending
        ' in 25025. The record closes with F for this member.
        Assert.StartsWith("21822025" & Global.syveZo.variables.G_CIFColegio & "69000001X" & Space(9) & "DONANTE J69, ROSA".PadRight(40) & "28I000000000000025025 0000000F", detalle)
    End Sub

    ' In the AEAT file the clients come after the members: a client after a company member is still type F.
    <Fact>
    Public Sub J69_Modelo_182_un_cliente_tras_una_sociedad_es_persona_fisica()
        ' sociedad = 1 marks a company member, which gets type J in the file.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, cp, situacion, sociedad) VALUES (6902, '6902', 'SOCIEDAD J69 SL', 'B69000002', '28006', 'Alta', 1)")
        p.Valor("INSERT INTO clientes (ccliente, nombre, dni, cp) VALUES (6903, 'CLIENTE J69, PEDRO', '69000003X', '28007')")
        p.Valor("INSERT INTO COAATICC2025 (numfact, codcolegiado, concepto, importe, fecha) VALUES (6902, 6902, 'CUOTA J69', 100, '2025-04-02')")
        ' This invoice belongs to a client through fvccliente, with no member code.
        p.Valor("INSERT INTO COAATICC2025 (numfact, fvccliente, concepto, importe, fecha) VALUES (6903, 6903, 'DONATIVO J69', 40, '2025-04-03')")
        Dim fichero = Global.syveZo.variables.G_HistoricosDiscos & "modelo182.txt"
        If IO.File.Exists(fichero) Then IO.File.Delete(fichero)
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_mod182)
                      m.CmdListadoTXT.PerformClick()
                      m.Close()
                  End Sub)
        Contestar(DialogResult.OK) ' no viewer for the text file here
        p.Ui(Sub() Menu().DeclaraciónInformativa182ToolStripMenuItem.PerformClick())
        Comprobar()
        Dim lineas = IO.File.ReadAllLines(fichero)
        ' The company member's 100 appears in cents as 10000 and is typed J.
        Assert.Contains("28I000000000000010000 0000000J", lineas.Single(Function(l) l.Contains("B69000002")))
        ' The client's 40 appears as 4000 and is typed F, even though a company was written just
        ' before it.
        Assert.Contains("CLIENTE J69, PEDRO".PadRight(40) & "28I000000000000004000 0000000F", lineas.Single(Function(l) l.Contains("69000003X")))
    End Sub

    Private Shared Function TextoPdf(ruta As String) As String
        ' Only page 1's raw content stream is read. Text appears there only where the PDF writes
        ' it as literal strings.
        Dim lector As New iTextSharp.text.pdf.PdfReader(ruta)
        Try
            ' The content bytes are decoded as Windows-1252, so accented characters in literals
            ' come out as written.
            Return Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
        Finally
            ' Close runs in Finally, so the reader releases the file even if decoding fails.
            lector.Close()
        End Try
    End Function

    <Fact>
    Public Sub J70_Modelo_347_cartas_PDF_desde_el_listado()
        ' The 347 listing as the form's Excel export lays it out: entity in B4, year in B5, one party per row.
        Dim libro = IO.Path.Combine(p.Salida, "listado_347.xlsx")
        IO.Directory.CreateDirectory(p.Salida)
        Using xl As New ClosedXML.Excel.XLWorkbook()
            Dim h = xl.Worksheets.Add("347_VENTAS")
            h.Cell("B4").Value = "COAAT" : h.Cell("B5").Value = "2023"
            h.Cell("A10").Value = "Nº COL"
            h.Cell("A11").Value = "1001" : h.Cell("B11").Value = "PRUEBA UNO, ANA" : h.Cell("C11").Value = "00000001R" : h.Cell("D11").Value = "28001"
            ' Columns E to J hold the party's amounts and its type; the letter must show the 3500
            ' from E11.
            h.Cell("E11").Value = 3500 : h.Cell("F11").Value = 1000 : h.Cell("G11").Value = 2500 : h.Cell("H11").Value = 0 : h.Cell("I11").Value = 0 : h.Cell("J11").Value = "B"
            Using flujo = IO.File.Create(libro)
                xl.SaveAs(flujo)
            End Using
        End Using
        Dim carta = Global.syveZo.variables.G_Carpeta_EMAIL_Masivo & "C00001001TCV.pdf"
        ' The letter is deleted first, so the text read afterwards comes from this run.
        If IO.File.Exists(carta) Then IO.File.Delete(carta)
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_mod347)
                      ' The path is typed straight into the box, so the file dialog is never
                      ' opened.
                      m.txtRuta.Text = libro
                      m.Button2.PerformClick()
                      m.Close()
                  End Sub)
        ' This answers the message shown when the warnings file cannot be opened in a viewer.
        Contestar(DialogResult.OK) ' the warnings file has no viewer here
        p.Ui(Sub() Menu().Declaración347ToolStripMenuItem.PerformClick())
        Comprobar()
        Dim texto = TextoPdf(carta)
        Assert.Contains("PRUEBA UNO, ANA", texto)
        Assert.Contains("CALLE MAYOR 1", texto)
        Assert.Contains("3.005,06", texto)
        Assert.Contains("3500", texto)
        Assert.Contains("ejercicio 2023", texto)
    End Sub

    <Fact>
    Public Sub J71_Fichero_fiscal_de_colegiados()
        ' The member is inserted with cconfiscal = 1.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, cconfiscal) VALUES (7101, '7101', 'FISCAL J71, ANA', '71000001X', 'Alta', 1)")
        p.Valor("INSERT INTO FACTVARIOSCUOTA2026 (numfact, codcolegiado, concepto, importe, iva, fecha, numfactcompleto) VALUES (7101, 7101, 'CUOTA J71', 100, 21, @p0, 'VC26/')", Hoy)
        Dim filas As List(Of String()) = Nothing
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_fiscal)
                      filas = HojaNueva(Sub() m.cmdgenerar.PerformClick())
                      m.Close()
                  End Sub)
        p.Ui(Sub() Menu().FicheroFiscalidadColegiadosToolStripMenuItem.PerformClick())
        Comprobar()
        ' Key, invoice number, declarant, base, VAT type (21% is 3), VAT, total and concepts.
        Dim fila = filas.Single(Function(r) r(1) = "7101")
        ' Base 100 at 21% gives VAT 21 and a total of 121. The VAT type column shows 3 for 21%.
        ' The concept column ends with a space.
        Assert.Equal({"VC26/7101", "Q0375006D", "100", "3", "21", "9", "121", "CUOTA J71 "}, {fila(4), fila(5), fila(7), fila(8), fila(9), fila(11), fila(12), fila(19)})
    End Sub

    <Fact>
    Public Sub J71_Fichero_fiscal_de_finales_de_un_ejercicio_al_siguiente()
        ' The series of 2025 that the base rows lack, as each year has them.
        For Each serie In {"COAATISS", "COAATISR", "MUSAATAS", "MUSAATASR", "MUSAATZZ", "MUSAATZR", "MUSAATEE", "MUSAATER", "MUSAATPP", "MUSAATPR", "MUSAATGG", "MUSAATGR"}
            ' The tables are created empty so the generator finds every series it reads for 2025.
            p.Valor("CREATE TABLE " & serie & "2025 (numfact int, codcolegiado int, concepto nvarchar(255), importe decimal(18,2), iva decimal(18,2), fecha datetime, numfactcompleto nvarchar(20))")
        Next
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, cconfiscal) VALUES (7102, '7102', 'FISCAL J71, LUIS', '71000002X', 'Alta', 1)")
        ' One invoice falls at the end of one year and the other at the start of the next. The
        ' range typed below covers both.
        p.Valor("INSERT INTO FACTVARIOSCUOTA2025 (numfact, codcolegiado, concepto, importe, iva, fecha, numfactcompleto) VALUES (7102, 7102, 'CUOTA DICIEMBRE', 100, 21, '2025-12-30', 'VC25/')")
        p.Valor("INSERT INTO FACTVARIOSCUOTA2026 (numfact, codcolegiado, concepto, importe, iva, fecha, numfactcompleto) VALUES (7103, 7102, 'CUOTA ENERO', 50, 21, '2026-01-02', 'VC26/')")
        Dim filas As List(Of String()) = Nothing
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_fiscal)
                      ' The dates are typed in dd/MM/yyyy form, as the es-ES culture reads them.
                      m.finicio.Text = "30/12/2025"
                      m.ffin.Text = "02/01/2026"
                      filas = HojaNueva(Sub() m.cmdgenerar.PerformClick())
                      m.Close()
                  End Sub)
        p.Ui(Sub() Menu().FicheroFiscalidadColegiadosToolStripMenuItem.PerformClick())
        Comprobar()
        ' Both invoices come out, the earlier year's first, each with its prefix and number
        ' joined.
        Assert.Equal({"VC25/7102", "VC26/7103"}, filas.Where(Function(r) r(1) = "7102").Select(Function(r) r(4)).ToArray())
    End Sub

    <Fact>
    Public Sub J72_Libro_de_facturas_emitidas()
        ' A client invoice (fvccliente 1, no member) with 21% VAT and 15% withholding on a base of
        ' 200.
        p.Valor("INSERT INTO COAATISS2026 (numfact, codcolegiado, fvccliente, concepto, importe, iva, irpf, fecha) VALUES (7201, 0, 1, 'SERVICIO J72', 200, 21, 15, @p0)", Hoy)
        Dim filas As List(Of String()) = Nothing
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_libro_facturas_emitidas)
                      filas = HojaNueva(Sub() m.cmdgenerar.PerformClick())
                      m.Close()
                  End Sub)
        p.Ui(Sub() Menu().LibroFacturasEmitidasToolStripMenuItem.PerformClick())
        Comprobar()
        Dim fila = filas.Single(Function(r) r(0) = "Servicios Colegiales 2026" AndAlso r(1) = "7201")
        ' Base 200, VAT 42 (21%), withholding 30 (15%), total 200 + 42 - 30 = 212.
        Assert.Equal({"CLIENTE DE PRUEBA SL", "B00000001", "200", "42", "30", "212"}, fila.Skip(3).Take(6).ToArray())
        Assert.Contains(filas, Function(r) r(4) = "TOTALES")
    End Sub

    ' One of the program's table windows (fGeneral_Grid) opened from a menu, with its rows.
    Private Function TablaGeneral(menu As ToolStripMenuItem) As Global.syveZo.fGeneral_Grid
        ' Abiertos returns the table windows the click opened. Single fails unless exactly one
        ' opened.
        Return p.Abiertos(Of Global.syveZo.fGeneral_Grid)(Sub() menu.PerformClick()).Single()
    End Function

    Private Shared Function FilasDe(g As Global.syveZo.fGeneral_Grid) As DataTable
        ' The grid is bound to a BindingSource over a DataTable, so rows added to the table are
        ' shown in the grid and saved by btn_guardar.
        Return DirectCast(DirectCast(g.midatagrid.DataSource, BindingSource).DataSource, DataTable)
    End Function

    <Fact>
    Public Sub J73_Salidas_de_caja_y_cuadre_de_caja()
        ' Económico > Salidas de Caja: a cash-out typed into the table and saved.
        Dim g = TablaGeneral(Menu().SalidasDeCajaToolStripMenuItem)
        Dim mensaje = p.Ui(Function()
                               ' The whole edit runs in one Ui call, because the DataTable and
                               ' grid belong to the program's thread.
                               Dim fila = FilasDe(g).NewRow()
                               fila("scconcepto") = "SELLOS J73" : fila("scentidad") = "COAAT" : fila("scfecha") = Hoy : fila("scimporte") = 15.3
                               FilasDe(g).Rows.Add(fila)
                               g.btn_guardar.PerformClick()
                               g.Close()
                               ' The label is read after Close because the form object can still
                               ' be read.
                               Return g.lblMensajes.Text
                           End Function)
        Assert.Equal("GUARDADO CORRECTAMENTE", mensaje)
        Assert.Equal(15.3, CDbl(p.Valor("SELECT scimporte FROM salidascaja WHERE scconcepto='SELLOS J73'")))
        ' A cash collection of an invoice today.
        p.Valor("INSERT INTO COAATISS2026 (numfact, codcolegiado, concepto, importe, iva, fecha, numfactcompleto) VALUES (7301, 1, 'SERVICIO J73', 40, 0, @p0, 'SS26/')", Hoy)
        ' A paid cash collection (rformapago 'Caja') of invoice 7301 for member 1001, dated today
        ' like the cash-out.
        p.Valor("INSERT INTO remesas (rpagado, rfechapago, rformapago, rcuentasalida, rtipoorigen, anulado, abono, rlinea, rclavefactura, rorigen, rorigenoficial, rimporte) VALUES (1, @p0, 'Caja', 'COLEGIO1', 'COBRO2', 0, 0, 'COAATISS2026', 7301, 1, '1001', 40)", Hoy)
        ' Económico > Listado Cuadre de Caja, for the college, today.
        Dim filas As List(Of String()) = Nothing
        EnDialogo(Sub(f)
                      Dim m = DirectCast(f, Global.syveZo.econ_cuadre_caja)
                      ' The workbook has several sheets; the rows are read from the one named
                      ' cuadre_caja.
                      filas = HojaNueva(Sub() m.cmdgenerar.PerformClick(), "cuadre_caja")
                      m.Close()
                  End Sub)
        p.Ui(Sub() Menu().ListadoDeCajaToolStripMenuItem.PerformClick())
        Comprobar()
        Dim cobro = filas.Single(Function(r) r(0) = "SS26/7301")
        ' Member number, name, amounts and the payment method Caja of the collection.
        Assert.Equal({"1001", "PRUEBA UNO, ANA", "40", "40", "Caja"}, {cobro(1), cobro(2), cobro(3), cobro(6), cobro(7)})
        Dim salida = filas.Single(Function(r) r(2) = "SELLOS J73")
        Assert.Equal("15.3", salida(6))
        Dim resumen = filas.FindIndex(Function(r) r(2) = "TOTAL SALDO CAJA")
        ' Balance: cash in less cash out.
        Dim saldo = filas(resumen + 1).Take(3).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()
        ' The balance is compared to two decimal places.
        Assert.Equal(saldo(0) - saldo(1), saldo(2), 2)
    End Sub

    <Fact>
    Public Sub J74_Informe_de_cuota_bimestral()
        ' An invoice of delegation 01, paid in Metálico, with its ledger account, dated today so
        ' the period typed below includes it.
        p.Valor("INSERT INTO COAATICC2026 (numfact, codcolegiado, concepto, importe, fecha, departamento, fvccuentacontable, fvcformapago) VALUES (7401, 1, 'CUOTA J74', 60, @p0, '01', '7200000001', 'Metálico')", Date.Today)
        ' The remittance that links invoice 7401 to remittance number 7401, which is typed into
        ' remesa_c.
        p.Valor("INSERT INTO remesas (rnumremesa, rclavefactura, rlinea, rconcepto1, rorigen, rorigenoficial, rimporte) VALUES (7401, 7401, 'COAATICC2026', 'CUOTA BIMESTRAL J74', 1, '1001', 60)")
        ' Listados > Informe Cuota Bimestral.
        Dim libro = LibroNuevo(Sub()
                                   ' The report form is not modal here: it is opened, filled,
                                   ' generated and closed inside one Ui call.
                                   p.Ui(Sub()
                                            Menu().InformeCuotaBimestralToolStripMenuItem.PerformClick()
                                            Dim f = Abierto(Of Global.syveZo.econ_informe_cuotas_TE)()
                                            f.bimestre.Text = "NOV-DIC 2026" : f.ano.Text = "2026" : f.remesa_c.Text = "7401"
                                            f.finicio.Text = Format(Date.Today, "dd/MM/yyyy") : f.ffin.Text = Format(Date.Today, "dd/MM/yyyy")
                                            f.cmdgenerar.PerformClick()
                                            f.Close()
                                        End Sub)
                               End Sub)
        ' Summary: fees of delegation 01 in the remittance; cash fees of the period.
        Dim resumen = Hoja(libro, "Resumen")
        Assert.Contains(resumen, Function(r) r(1) = "NOV-DIC 2026")
        Assert.Contains(resumen, Function(r) r(5) = "60" AndAlso r(6) = "7401")
        Dim remesa = Hoja(libro, "Remesa N. 7401")
        ' The remittance's own sheet gives the invoice, concept, member, amount, account and
        ' delegation.
        Assert.Equal({"7401", "CUOTA J74", "1001", "60", "7200000001", "1"}, remesa.Single(Function(r) r(0) = "7401").Take(6).ToArray())
        ' The Metálico sheet lists the cash fees of the period, which include this 60.
        Assert.Contains(Hoja(libro, "Metálico"), Function(r) r(5) = "60")
        ' Two remittances in the B field: the summary adds the fees of both.
        p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha) VALUES (7402, 1, 'CUOTA J74 B', 40, @p0)", Date.Today)
        p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha) VALUES (7403, 1, 'CUOTA J74 B', 50, @p0)", Date.Today)
        p.Valor("INSERT INTO remesas (rnumremesa, rclavefactura, rlinea, rconcepto1, rorigen, rorigenoficial, rimporte) VALUES (7402, 7402, 'COAATIBB2026', 'CUOTA B J74', 1, '1001', 40)")
        p.Valor("INSERT INTO remesas (rnumremesa, rclavefactura, rlinea, rconcepto1, rorigen, rorigenoficial, rimporte) VALUES (7403, 7403, 'COAATIBB2026', 'CUOTA B J74', 1, '1001', 50)")
        libro = LibroNuevo(Sub()
                               p.Ui(Sub()
                                        Menu().InformeCuotaBimestralToolStripMenuItem.PerformClick()
                                        Dim f = Abierto(Of Global.syveZo.econ_informe_cuotas_TE)()
                                        ' Several remittance numbers are typed into the B field as
                                        ' a comma-separated list.
                                        f.ano.Text = "2026" : f.remesa_b.Text = "7402,7403"
                                        f.cmdgenerar.PerformClick()
                                        f.Close()
                                    End Sub)
                           End Sub)
        ' 40 + 50 = 90, shown next to the list of remittances it came from.
        Assert.Contains(Hoja(libro, "Resumen"), Function(r) r(5) = "90" AndAlso r(6) = "7402,7403")
    End Sub

    <Fact>
    Public Sub J75_Datos_maestros_contables()
        ' Económico > Cuentas Contables: a concept with its ledger account, saved.
        Dim cuentas = TablaGeneral(Menu().CuentasContablesToolStripMenuItem)
        Dim mensaje = p.Ui(Function()
                               ' The seeded account 70500000 must already be listed before the new
                               ' concept is added.
                               Assert.Contains(FilasDe(cuentas).Rows.Cast(Of DataRow)(), Function(r) CStr(r("cuentacontable")) = "70500000")
                               Dim fila = FilasDe(cuentas).NewRow()
                               fila("concepto") = "Peritaje J75" : fila("descripcion") = "Peritaje J75" : fila("cuentacontable") = "70590000" : fila("iva") = 21
                               FilasDe(cuentas).Rows.Add(fila)
                               ' Saving and closing happen in the same call, and the message is
                               ' read afterwards.
                               cuentas.btn_guardar.PerformClick()
                               cuentas.Close()
                               Return cuentas.lblMensajes.Text
                           End Function)
        Assert.Equal("GUARDADO CORRECTAMENTE", mensaje)
        Assert.Equal("70590000", CStr(p.Valor("SELECT cuentacontable FROM conceptos WHERE descripcion='Peritaje J75'")))
        ' Formas de Pago: a new one, saved; Bancos and Administrador > Tablas Facturación list theirs.
        Dim formas = TablaGeneral(Menu().FormasDePagoToolStripMenuItem)
        p.Ui(Sub()
                 Dim fila = FilasDe(formas).NewRow()
                 fila("formapago") = "Pagaré J75"
                 FilasDe(formas).Rows.Add(fila)
                 formas.btn_guardar.PerformClick()
                 formas.Close()
             End Sub)
        ' CLng accepts whatever integer type COUNT returns.
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM _adm_formaspago WHERE formapago='Pagaré J75'")))
        Dim bancos = TablaGeneral(Menu().BancosToolStripMenuItem)
        Dim tablas = TablaGeneral(Menu().TablasFacturaciónToolStripMenuItem)
        p.Ui(Sub()
                 ' This is the bank and ledger account that J65 selects and J66 posts to.
                 Assert.Contains(FilasDe(bancos).Rows.Cast(Of DataRow)(), Function(r) CStr(r("gbbanco")) = "BANCO PRUEBA COLEGIO" AndAlso CStr(r("gbsubcuentacontable")) = "57200001")
                 ' The billing tables list includes this year's series that the tests insert
                 ' invoices into.
                 Assert.Contains(FilasDe(tablas).Rows.Cast(Of DataRow)(), Function(r) CStr(r("tablafacturasreal")) = "COAATICC2026")
                 bancos.Close()
                 tablas.Close()
             End Sub)
    End Sub
End Class

''' <summary>Members (colegiados): search, new record, save, delete, certificate, Excel list.</summary>
<Collection("Programa")>
Public Class ColegiadosTests
    ''' <summary>
    ''' The program fixture of the "Programa" collection. xUnit passes the same instance to every
    ''' test class in that collection and does not run those tests in parallel, so form globals, the
    ''' database and the output folders carry over from one test to the next.
    ''' </summary>
    Private ReadOnly p As Programa

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so Preparar runs before every test
    ''' here, not once for the class.
    ''' </summary>
    Public Sub New(programa As Programa)
        p = programa
        p.Preparar()
    End Sub

    ' fondo "colegiados" opens (or brings back) the search window.
    Private Function Busqueda() As Global.syveZo.fbusquedacol
        ' The click runs on the UI thread through p.Ui. The window is then taken from the global
        ' that the click fills, not from a return value. The add box and the three criteria boxes
        ' are emptied because the same window can come back still holding what an earlier test
        ' typed.
        Return p.Ui(Function()
                        p.Fondo().cmdColegiados.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasColegiados
                        b.txtAnadir.Text = "" : b.txt_busqueda0.Text = "" : b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = ""
                        Return b
                    End Function)
    End Function

    Private Shared Function Filas(b As Global.syveZo.fbusquedacol) As DataTable
        ' The grid's DataSource is cast with DirectCast, so a source that is not a DataTable
        ' throws InvalidCastException instead of giving Nothing.
        Return DirectCast(b.datagrid_busqueda.DataSource, DataTable)
    End Function

    ' Search by name (first criterion, "Nombre") with the "buscar" button.
    Private Function Buscar(b As Global.syveZo.fbusquedacol, nombre As String, Optional soloColegiados As Boolean = True) As DataTable
        ' The "solo colegiados" box is set on every call because the window keeps its last state.
        ' A caller that omits the flag gets the filtered search, which is why the Excel test below
        ' expects only the two members on Alta.
        Return p.Ui(Function()
                        b.BuscarSoloColegiados.Checked = soloColegiados
                        b.cbo_busqueda0.Text = "Nombre"
                        b.txt_busqueda0.Text = nombre
                        b.Button1.PerformClick()
                        Return Filas(b)
                    End Function)
    End Function

    ' INCLUIR with a tax ID: the blank member record it opens.
    Private Function Incluir(b As Global.syveZo.fbusquedacol, nif As String) As List(Of Global.syveZo.fcolegiados)
        ' p.Abiertos collects the member records that open while the step runs. When the NIF is
        ' refused nothing opens and the list is empty, which the erroneous-NIF test asserts.
        Return p.Abiertos(Of Global.syveZo.fcolegiados)(Sub()
                                                             b.txtAnadir.Text = nif
                                                             b.Button4.PerformClick()
                                                         End Sub)
    End Function

    ' The text of the one .docx a step wrote into a folder.
    Private Function TextoWord(carpeta As String, paso As Action) As String
        ' The .docx files already in the folder are listed first, so that p.Nuevo can tell the
        ' file this step writes from files left by earlier tests.
        Dim antes = p.Ficheros(carpeta, "*.docx")
        p.Ui(paso)
        Return Programa.TextoWord(p.Nuevo(carpeta, "*.docx", antes))
    End Function

    ' The streams of the one PDF a step wrote into a folder, where a filled form's fields are.
    Private Function TextoPdf(carpeta As String, paso As Action) As String
        Dim antes = p.Ficheros(carpeta, "*.pdf")
        p.Ui(paso)
        Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(carpeta, "*.pdf", antes)))
        ' Object numbers run from 1 to XrefSize - 1 because entry 0 of a PDF cross-reference table
        ' is the head of the free list. Each stream object is read with GetStreamBytes, which
        ' returns it decoded, and the streams are joined. Form-field appearance streams are
        ' therefore searched as well as page content. String.Concat enumerates the whole query
        ' before the reader is closed on the next line.
        Dim contenido = String.Concat(Enumerable.Range(1, lector.XrefSize - 1).Select(Function(i) lector.GetPdfObject(i)).OfType(Of iTextSharp.text.pdf.PRStream)().Select(Function(s) Text.Encoding.GetEncoding(1252).GetString(iTextSharp.text.pdf.PdfReader.GetStreamBytes(s))))
        lector.Close()
        Return contenido
    End Function

    <Fact>
    Public Sub J01_Buscar_colegiados_y_abrir_la_ficha()
        Dim b = Busqueda()
        Dim t = Buscar(b, "PRUEBA UNO")
        ' Single fails unless exactly one row matches. The name is stored surname first; the Word
        ' certificate test later expects it in the reverse order.
        Assert.Equal("PRUEBA UNO, ANA", CStr(t.Rows.Cast(Of DataRow)().Single()("NOMBRE_COL")))
        ' The double-click on row 0 opens the record of the only row found.
        Dim fichas = p.Abiertos(Of Global.syveZo.fcolegiados)(Sub() Programa.DobleClic(b.datagrid_busqueda, 0))
        Dim f = fichas.Single()
        p.Ui(Sub()
                 ' Field 0 holds the internal code 1 and field 1 the official number 1001. The
                 ' partners test links member 1 by code and types 1001 to find the same member.
                 Assert.Equal("1", f.tcolegiado0.Text)
                 Assert.Equal("1001", f.tcolegiado1.Text)
                 Assert.Equal("PRUEBA UNO, ANA", f.tcolegiado2.Text)
                 Assert.Equal("00000001R", f.MDngalvaTordo.Text)
                 ' The whole record, down to its last fields (date of membership, SRC insurance).
                 Assert.Equal("10/05/2010", f.tcolegiado53.Text)
                 Assert.True(f.CMusaat.Checked)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub La_busqueda_filtra_por_situacion_y_acepta_listas_separadas_por_comas()
        Dim b = Busqueda()
        ' "solo colegiados" leaves out members on Baja (PRUEBA TRES).
        Assert.Equal(2, Buscar(b, "PRUEBA ").Rows.Count)
        Assert.Equal(3, Buscar(b, "PRUEBA ", False).Rows.Count)
        ' A text criterion with commas searches each value.
        Dim t = p.Ui(Function()
                         b.BuscarSoloColegiados.Checked = False
                         b.cbo_busqueda0.Text = "NIF"
                         b.txt_busqueda0.Text = "00000001R,00000003A"
                         b.Button1.PerformClick()
                         Return Filas(b)
                     End Function)
        ' Both lists are sorted before comparing, because the grid's row order is not what is
        ' tested.
        Assert.Equal({"00000001R", "00000003A"}, t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("CIF"))).OrderBy(Function(s) s).ToArray())
    End Sub

    ' What the record's save writes (SqlDataAdapter + SqlCommandBuilder) the search reads back.
    <Fact>
    Public Sub Un_colegiado_guardado_lo_encuentra_la_busqueda()
        ' p.NuevoColegiado creates and saves a member through the record form. The row is then
        ' read straight from the colegiados table by its dni.
        p.NuevoColegiado("11111111H", "9001", "GUARDADO PRUEBA, MARIA")
        Dim fila = p.Tabla("SELECT ccolegiadooficial, nombre, situacion FROM colegiados WHERE dni=@p0", "11111111H").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("9001", CStr(fila("ccolegiadooficial")))
        ' No situation is chosen on the new record, so the saved row is expected on Alta. That is
        ' also why the filtered search below finds it.
        Assert.Equal("Alta", CStr(fila("situacion")))
        Dim t = Buscar(Busqueda(), "GUARDADO PRUEBA")
        Assert.Equal("11111111H", CStr(t.Rows.Cast(Of DataRow)().Single()("CIF")))
    End Sub

    <Fact>
    Public Sub J02_Incluir_comprueba_el_NIF_y_abre_una_ficha_en_blanco()
        Dim b = Busqueda()
        ' The NIF is typed with a lower-case letter. The record must show it upper-cased, as the
        ' next assertion checks.
        Dim f = Incluir(b, "22222222j").Single()
        p.Ui(Sub()
                 Assert.Equal("22222222J", f.MDngalvaTordo.Text)
                 Assert.True(f.EsNUEVO)
                 ' The membership date of a blank record is parsed back from the text box and
                 ' compared with the server date held in G_FechaServidor_S.
                 Assert.Equal(Global.syveZo.variables.G_FechaServidor_S, CDate(f.tcolegiado53.Text))
                 ' The search window is hidden once the blank record opens.
                 Assert.False(b.Visible)
             End Sub)
        ' Colegiado > Nuevo on a record asks for the NIF and does the same.
        p.Responder(Programa.Escribir("55555555k"))
        ' Nuevo opens a second record window instead of reusing f, so both windows are closed at
        ' the end.
        Dim otra = p.Abiertos(Of Global.syveZo.fcolegiados)(Sub() f.NuevoToolStripMenuItem.PerformClick()).Single()
        p.Ui(Sub()
                 Assert.Equal("55555555K", otra.MDngalvaTordo.Text)
                 Assert.True(otra.EsNUEVO)
                 otra.Close()
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub J02_Un_NIF_erroneo_o_ya_existente_no_abre_ficha()
        Dim b = Busqueda()
        ' 22222222A is refused as an invalid NIF. The reason goes to txtcifnifcorrecto instead of
        ' lbl_Resultados.
        Assert.Empty(Incluir(b, "22222222A"))
        Assert.Contains("NIF INCORRECTO", p.Ui(Function() b.txtcifnifcorrecto.Text))
        ' 00000002W already belongs to a fixture member, so no record opens. The window shows that
        ' member in its grid instead.
        Assert.Empty(Incluir(b, "00000002W"))
        p.Ui(Sub()
                 Assert.Equal("YA EXISTE UN COLEGIADO/A CON ESTE MISMO NIF/CIF", b.lbl_Resultados.Text)
                 ' Single checks that the duplicate NIF leaves exactly one member in the grid.
                 Assert.Equal("PRUEBA DOS, LUIS", CStr(Filas(b).Rows.Cast(Of DataRow)().Single()("NOMBRE")))
             End Sub)
    End Sub

    <Fact>
    Public Sub J03_Guardar_un_cambio_de_situacion_y_eliminar_el_colegiado()
        Dim f = p.NuevoColegiado("33333333P", "9003", "CAMBIO PRUEBA, JUAN")
        ' The internal code is read once, so every later query follows the same row whatever its
        ' situation becomes.
        Dim codigo = CLng(p.Valor("SELECT ccolegiado FROM colegiados WHERE dni=@p0", "33333333P"))
        p.Ui(Sub()
                 ' OSituacion1 is the option that the save stores as "Baja" in the situacion
                 ' column, as the query after the save checks.
                 f.OSituacion1.Checked = True
                 f.GuardarToolStripMenuItem.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
             End Sub)
        Assert.Equal("Baja", CStr(p.Valor("SELECT situacion FROM colegiados WHERE ccolegiado=@p0", codigo)))
        ' Movements are ordered by clave: the Alta written when the member was created comes
        ' before the Baja just saved.
        Dim estados = p.Tabla("SELECT estado FROM colegiado_movcolegiado WHERE ccolegiado=@p0 ORDER BY clave", codigo).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("estado"))).ToArray()
        Assert.Equal({"Alta", "Baja"}, estados)

        ' Yes answers the delete confirmation that the next click shows.
        p.Responder(DialogResult.Yes)
        p.Ui(Sub() f.EliminarToolStripMenuItem.PerformClick())
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM colegiados WHERE ccolegiado=@p0", codigo)))
        ' Either outcome is accepted, since after deleting the record form may be disposed or only
        ' hidden.
        Assert.True(p.Ui(Function() f.IsDisposed OrElse Not f.Visible))
    End Sub

    ' Closing a record with unsaved changes asks whether to save them; OK saves before closing.
    <Fact>
    Public Sub J03_Cerrar_la_ficha_con_cambios_pregunta_y_guarda()
        Dim f = p.NuevoColegiado("66666666Q", "9006", "CIERRE PRUEBA, ANA")
        ' Counting the modal texts first lets the assertion below look only at the messages shown
        ' after this point.
        Dim avisos = p.Modales.Count
        p.Responder(DialogResult.OK)
        p.Ui(Sub()
                 ' Ticking one box is enough to leave the record with unsaved changes.
                 f.chkBonoVisado.Checked = True
                 f.Close()
             End Sub)
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("¿Desea guardar cambios antes de salir?"))
        ' The stored bonovisado is true only if OK made the form save before it closed.
        Assert.True(CBool(p.Valor("SELECT bonovisado FROM colegiados WHERE dni=@p0", "66666666Q")))
        Assert.True(p.Ui(Function() f.IsDisposed))
    End Sub

    ' Colegiado > Duplicar keeps the data on screen as a new member without number and NIF; Guardar adds a row.
    <Fact>
    Public Sub J03_Duplicar_el_colegiado_y_guardarlo_como_uno_nuevo()
        Dim f = p.NuevoColegiado("77777777B", "9007", "DUPLICADO PRUEBA, PEDRO")
        ' OK is queued for the confirmation that Duplicar shows.
        p.Responder(DialogResult.OK)
        p.Ui(Sub()
                 f.DuplicarToolStripMenuItem.PerformClick()
                 ' Joining the two boxes checks in one assertion that both the official number and
                 ' the NIF were cleared.
                 Assert.Equal("", f.tcolegiado1.Text & f.MDngalvaTordo.Text)
                 f.tcolegiado1.Text = "9008"
                 f.MDngalvaTordo.Text = "88888888Y"
                 ' On the duplicate, Guardar inserts a new row and leaves the original as it was.
                 f.GuardarToolStripMenuItem.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
                 f.Close()
             End Sub)
        Dim filas = p.Tabla("SELECT ccolegiadooficial, dni, acreditado FROM colegiados WHERE nombre=@p0 ORDER BY ccolegiado", "DUPLICADO PRUEBA, PEDRO")
        ' Rows come in ccolegiado order, the original first. Each row's three columns are joined
        ' with spaces, so "Residente" in both rows shows that the acreditado value was carried
        ' over to the copy.
        Assert.Equal({"9007 77777777B Residente", "9008 88888888Y Residente"}, filas.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)).ToArray())
    End Sub

    ' A company's partners: "+" before the company is saved asks to save it first; "x" takes the
    ' partner out of this company only, not out of the other companies it belongs to.
    <Fact>
    Public Sub J03_Socios_de_una_sociedad()
        ' The setup step runs before the company's first save. It ticks the company option and
        ' presses "+" with member 1001, which raises the save-first question.
        Dim f = p.NuevoColegiado("B76543214", "9020", "SOCIOS J03 SL", Sub(n)
                                                                           n.CSocio.Checked = True
                                                                           n.txtcodcolegiado.Text = "1001"
                                                                           n.cmdAgregarColegiadoaSociedad.PerformClick()
                                                                       End Sub)
        Dim codigo = CLng(p.Valor("SELECT ccolegiado FROM colegiados WHERE dni=@p0", "B76543214"))
        ' Member 1, official number 1001, is linked at 50 % to company 2 as well. The removal
        ' below can then be checked against a second company.
        p.Valor("INSERT INTO sociedadcolegiados (codsociedad, codcolegiado, participacion) VALUES (2, 1, 50)")
        ' OK answers the question raised by the second "+".
        p.Responder(DialogResult.OK)
        p.Ui(Sub()
                 f.cmdAgregarColegiadoaSociedad.PerformClick()
                 ' The first partner row is made current so that "x" removes that partner.
                 f.msfcolegiados2.CurrentCell = f.msfcolegiados2.Rows(0).Cells(0)
                 f.cmdBorrarColegiadoSociedad.PerformClick()
                 f.Close()
             End Sub)
        ' The new company has no partners left after "x".
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM sociedadcolegiados WHERE codsociedad=@p0", codigo)))
        ' The same member's link to company 2 is still there.
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM sociedadcolegiados WHERE codsociedad=2 AND codcolegiado=1")))
    End Sub

    <Fact>
    Public Sub J03_Guardar_sin_datos_obligatorios_o_con_cuenta_erronea_no_graba()
        ' The record comes from INCLUIR, so it is new and unsaved. Only the official number is
        ' typed before the first save.
        Dim f = Incluir(Busqueda(), "44444444A").Single()
        Dim avisos = p.Ui(Function()
                              Dim r As New List(Of String)
                              f.tcolegiado1.Text = "9004"
                              f.GuardarToolStripMenuItem.PerformClick()
                              ' The label is read after each save because the second save
                              ' overwrites it.
                              r.Add(f.label.Text)
                              f.tcolegiado2.Text = "CUENTA PRUEBA, ROSA"
                              ' With the name now filled in, only the account number typed here is
                              ' left to make the second save fail.
                              f.tcolegiado18.Text = "ES0000000000000000000000"
                              f.GuardarToolStripMenuItem.PerformClick()
                              r.Add(f.label.Text)
                              Return r
                          End Function)
        Assert.Equal("Falta: Nombre", avisos(0))
        Assert.StartsWith("¡¡¡CCC!!!", avisos(1))
        ' Neither failed save may write a row for this NIF.
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM colegiados WHERE dni=@p0", "44444444A")))
    End Sub

    <Fact>
    Public Sub J04_Certificado_de_colegiacion_en_Word_y_acreditacion_en_PDF()
        Dim b = Busqueda()
        Buscar(b, "PRUEBA UNO")
        Dim f = p.Abiertos(Of Global.syveZo.fcolegiados)(Sub() Programa.DobleClic(b.datagrid_busqueda, 0)).Single()
        ' The certificate is written to the Word application's output folder. The files already
        ' there are listed first with the pattern "*".
        Dim carpeta = Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida
        Dim antes = p.Ficheros(carpeta, "*")
        p.Ui(Sub() f.CertificadoDeColegiaciónToolStripMenuItem.PerformClick())
        ' The certificate puts the given name first, the reverse of the stored "PRUEBA UNO, ANA".
        Dim texto = Programa.TextoWord(p.Nuevo(carpeta, "*.docx", antes))
        Assert.Contains("ANA PRUEBA UNO", texto)
        Assert.Contains("con el número 1001", texto)
        ' The certificate carries the issue date in the long form held in G_FechaServidor_S_larga.
        Assert.Contains(Global.syveZo.variables.G_FechaServidor_S_larga, texto)

        ' Certificado Básico WORD, from the date of first membership typed on the record.
        texto = TextoWord(carpeta, Sub()
                                       ' The date is typed on screen just before the menu is
                                       ' pressed. The letter must show it written out in words.
                                       f.cFechaPrimeraColegiacion.Text = "10/05/2010"
                                       f.HojaDeEncargoToolStripMenuItem.PerformClick()
                                   End Sub)
        Assert.Contains("ANA PRUEBA UNO", texto)
        Assert.Contains("10 de mayo de 2010", texto)
        ' Certificado SRC Catalana Word, for a member insured with it.
        texto = TextoWord(carpeta, Sub()
                                       ' The insurer is chosen on the form just before the menu,
                                       ' so the certificate is produced for a member insured with
                                       ' it.
                                       f.cmbMUSAATPLUS.Text = "CATALANA OCCIDENTE"
                                       f.CertificadoSRCDortenoWordToolStripMenuItem.PerformClick()
                                   End Sub)
        Assert.Contains("Colegiado Nº 1001", texto)
        ' Certificado PREMAAT Word, for a mutualist: the certification with the mutualist's number.
        texto = TextoWord(carpeta, Sub()
                                       ' The mutualist box is ticked and the number typed on
                                       ' screen, and the certificate must quote that number.
                                       f.conPREMAAT.Checked = True : f.tcolegiado33.Text = "55667"
                                       f.CertificadoPREMAATToolStripMenuItem.PerformClick()
                                   End Sub)
        Assert.Contains("número de mutualista 55667", texto)
        ' Certificado SRC Word and Traslado Expediente Word fill their templates in the temporary folder
        ' (Mono then has no viewer to show them).
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        ' These two documents are looked for in temporales, not in the Word output folder.
        texto = TextoWord(temporales, Sub() f.CertificadoSRCWordToolStripMenuItem.PerformClick())
        Assert.Contains("CATALANA OCCIDENTE", texto)
        ' Two answers are queued in order, the destination college and then the remarks, and the
        ' letter must contain both.
        p.Responder(Programa.Escribir("COLEGIO DE VALENCIA"))
        p.Responder(Programa.Escribir("SIN DEUDAS"))
        texto = TextoWord(temporales, Sub() f.CertificadoTrasladoExpedienteWordToolStripMenuItem.PerformClick())
        Assert.Contains("COLEGIO DE VALENCIA", texto)
        Assert.Contains("SIN DEUDAS", texto)
        ' Traslado Expediente PDF: the college and the remarks asked for, then the letter's protected copy.
        Dim pdfs = p.Ficheros(temporales, "*.pdf")
        p.Responder(Programa.Escribir("GRANADA"))
        p.Responder(Programa.Escribir("TRASLADO A PETICION PROPIA"))
        p.Ui(Sub() f.CertificadoTrasladoExpedienteToolStripMenuItem.PerformClick())
        ' Only encrypted PDFs among the new ones are kept. The assertion's message joins every
        ' modal text so that a failure shows what the program reported.
        Dim protegidos = p.Ficheros(temporales, "*.pdf").Except(pdfs).Select(Function(r) New iTextSharp.text.pdf.PdfReader(Programa.Leer(r))).Where(Function(l) l.IsEncrypted()).ToList()
        Assert.True(protegidos.Count = 1, String.Join(" | ", p.Modales))
        ' The first page's content stream is decoded as Windows-1252 and searched as text.
        Dim pagina = Text.Encoding.GetEncoding(1252).GetString(protegidos(0).GetPageContent(1))
        Assert.Contains("Técnicos de GRANADA como", pagina)
        p.Ui(Sub() f.Close())
        ' Acreditación PDF: the form filled with a new insured member saved with its amount boxes left
        ' empty (the record shows them as 0,00); only showing the PDF fails under Mono.
        Dim nueva = p.NuevoColegiado("12121212M", "9010", "ACREDITADA PRUEBA, EVA", Sub(n)
                                                                                      n.Osexo1.Checked = True
                                                                                      n.cFechaPrimeraColegiacion.Text = "15/09/2012"
                                                                                      n.CMusaat.Checked = True
                                                                                      ' The four amount boxes are emptied before the save
                                                                                      ' that p.NuevoColegiado performs.
                                                                                      n.cboPrimaComplementaria.Text = "" : n.tcolegiado29.Text = "" : n.tcolegiado41.Text = "" : n.tcolegiado42.Text = ""
                                                                                  End Sub)
        ' TextoPdf is used here because the text is in the filled form's fields, not in the page
        ' content.
        Assert.Contains("ACREDITADA PRUEBA, EVA", TextoPdf(temporales, Sub() nueva.FichaDatosToolStripMenuItem.PerformClick()))
        p.Ui(Sub() nueva.Close())
        ' A company's Acreditación PDF, with its date of first membership.
        Dim sociedad = p.NuevoColegiado("B12345674", "9013", "SOCIEDAD PRUEBA SL", Sub(n)
                                                                                   n.CSocio.Checked = True
                                                                                   n.cFechaPrimeraColegiacion.Text = "01/02/2015"
                                                                               End Sub)
        Assert.Contains("01/02/2015", TextoPdf(temporales, Sub() sociedad.FichaDatosToolStripMenuItem.PerformClick()))
        p.Ui(Sub() sociedad.Close())
        ' The record opened anew in Alicante: Alta de Colegiado PDF with the date of first membership;
        ' in Granada: Certificado Básico PDF, the letter for the purpose asked for, and its protected copy.
        Dim abrir = Function()
                        Buscar(Busqueda(), "ACREDITADA PRUEBA")
                        Return p.Abiertos(Of Global.syveZo.fcolegiados)(Sub() Programa.DobleClic(b.datagrid_busqueda, 0)).Single()
                    End Function
        ' The college province is a program-wide global. It is saved here and put back in Finally
        ' so that later tests see the original value.
        Dim provincia = Global.syveZo.variables.G_ProvinciaColegio
        Try
            Global.syveZo.variables.G_ProvinciaColegio = "ALICANTE"
            nueva = abrir()
            ' In Alicante the Alta de Colegiado PDF carries the first-membership date typed when
            ' the member was created.
            Assert.Contains("15/09/2012", TextoPdf(temporales, Sub() nueva.AltaDeColegiadoToolStripMenuItem.PerformClick()))
            p.Ui(Sub() nueva.Close())
            Global.syveZo.variables.G_ProvinciaColegio = "GRANADA"
            nueva = abrir()
            pdfs = p.Ficheros(temporales, "*.pdf")
            ' The purpose given at the prompt must appear on the first page of the protected copy.
            p.Responder(Programa.Escribir("PRESENTAR EN EL AYUNTAMIENTO"))
            p.Ui(Sub() nueva.CertificadoEnPdfConFirmaToolStripMenuItem.PerformClick())
            protegidos = p.Ficheros(temporales, "*.pdf").Except(pdfs).Select(Function(r) New iTextSharp.text.pdf.PdfReader(Programa.Leer(r))).Where(Function(l) l.IsEncrypted()).ToList()
            Assert.True(protegidos.Count = 1, String.Join(" | ", p.Modales))
            Assert.Contains("PRESENTAR EN EL AYUNTAMIENTO", Text.Encoding.GetEncoding(1252).GetString(protegidos(0).GetPageContent(1)))
            p.Ui(Sub() nueva.Close())
            ' In León: the Traslado Expediente PDF names its secretary on the certifying line.
            Global.syveZo.variables.G_ProvinciaColegio = "LEON"
            nueva = abrir()
            pdfs = p.Ficheros(temporales, "*.pdf")
            p.Responder(Programa.Escribir("GRANADA"))
            ' "-" answers the remarks prompt, so only the college answer matters for this letter.
            p.Responder(Programa.Escribir("-"))
            p.Ui(Sub() nueva.CertificadoTrasladoExpedienteToolStripMenuItem.PerformClick())
            protegidos = p.Ficheros(temporales, "*.pdf").Except(pdfs).Select(Function(r) New iTextSharp.text.pdf.PdfReader(Programa.Leer(r))).Where(Function(l) l.IsEncrypted()).ToList()
            Assert.True(protegidos.Count = 1, String.Join(" | ", p.Modales))
            ' The certifying line of the León letter must carry the name of the college's
            ' secretary.
            Assert.Contains("CARMEN SANZ", Text.Encoding.GetEncoding(1252).GetString(protegidos(0).GetPageContent(1)))
            p.Ui(Sub() nueva.Close())
        Finally
            ' The province is restored even when an assertion inside the Try fails.
            Global.syveZo.variables.G_ProvinciaColegio = provincia
        End Try
    End Sub

    ' Certificates of an insurance the member does not have: a warning and no certificate.
    <Fact>
    Public Sub J04_Sin_Catalana_ni_PREMAAT_no_hay_certificado()
        Dim b = Busqueda()
        Buscar(b, "PRUEBA UNO")
        Dim f = p.Abiertos(Of Global.syveZo.fcolegiados)(Sub() Programa.DobleClic(b.datagrid_busqueda, 0)).Single()
        Dim carpeta = Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida
        ' All files in the folder are listed with "*", so that a new file of any type would be
        ' noticed.
        Dim antes = p.Ficheros(carpeta, "*")
        Dim avisos = p.Modales.Count
        p.Ui(Sub()
                 f.CertificadoSRCDortenoWordToolStripMenuItem.PerformClick()
                 f.CertificadoPREMAATToolStripMenuItem.PerformClick()
                 ' Both menus are pressed on a member who has neither insurance. The record is
                 ' then closed in the same UI call.
                 f.Close()
             End Sub)
        ' No new file of any type may appear in the output folder.
        Assert.Empty(p.Ficheros(carpeta, "*").Except(antes))
        ' Each refused certificate leaves its own warning among the modal texts shown since the
        ' count was taken.
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("no pertenece a CATALANA OCCIDENTE"))
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("no tiene activo PREMAAT"))
    End Sub

    <Fact>
    Public Sub J16_Volcar_la_busqueda_a_Excel()
        Dim b = Busqueda()
        ' Buscar's default filter returns only the two members on Alta.
        Buscar(b, "PRUEBA ")
        Dim carpeta = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        Dim antes = p.Ficheros(carpeta, "*")
        p.Ui(Sub()
                 ' Every item in the column list is set, ticked only for Nombre and NIF, so no
                 ' column left ticked by an earlier test is exported.
                 For i = 0 To b.CheckedListBusqueda.Items.Count - 1
                     b.CheckedListBusqueda.SetItemChecked(i, {"Nombre", "NIF"}.Contains(b.CheckedListBusqueda.Items(i).ToString()))
                 Next
                 b.Button3.PerformClick()
             End Sub)
        ' The new workbook is the .xlsx file that was not in the folder before the export.
        Dim nuevo = p.Nuevo(carpeta, "*.xlsx", antes)
        Using libro As New ClosedXML.Excel.XLWorkbook(nuevo)
            Dim hoja = libro.Worksheets.First()
            ' Each used row becomes an array of cell strings. Row 0 is the header.
            Dim filas = hoja.RangeUsed().RowsUsed().Select(Function(r) r.Cells().Select(Function(c) c.GetString()).ToArray()).ToList()
            ' The header cells are sorted because the column order is not fixed. The list item
            ' "Nombre" is exported with the header "NOMBRE".
            Assert.Equal({"NIF", "NOMBRE"}, filas(0).OrderBy(Function(s) s).ToArray())
            ' The NIF column is found by its header and then read on each data row.
            Dim nif = Array.IndexOf(filas(0), "NIF")
            Assert.Equal({"00000001R", "00000002W"}, filas.Skip(1).Select(Function(r) r(nif)).OrderBy(Function(s) s).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub J16_Etiquetas_de_la_busqueda_en_PDF()
        Dim b = Busqueda()
        Buscar(b, "PRUEBA UNO")
        Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim antes = p.Ficheros(carpeta, "*.pdf")
        ' Programa.Aceptar answers the dialog that the labels button shows.
        p.Responder(AddressOf Programa.Aceptar)
        p.Ui(Sub() b.cmdLibroConEtiqueta.PerformClick())
        Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(carpeta, "*.pdf", antes)))
        Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
        lector.Close()
        Assert.Contains("PRUEBA UNO", pagina)
        ' The other fixture member must not appear, so labels are printed only for the rows the
        ' search found.
        Assert.DoesNotContain("PRUEBA DOS", pagina)
    End Sub
End Class

''' <summary>Members (colegiados): the jobs reached from a member's record and from the search screen's menus (J05–J15, J17–J21).</summary>
<Collection("Programa")>
Public Class ColegiadosJobsTests
    ''' <summary>
    ''' Shared program of the "Programa" collection, passed in by xUnit, so the database rows each
    ''' test adds or changes are seen by the tests that run after it.
    ''' </summary>
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
    End Sub

    ' fondo "colegiados" opens (or brings back) the search window.
    Private Function Busqueda() As Global.syveZo.fbusquedacol
        ' Always clicks the first background window's button and then takes the search form from
        ' the global variable. The four text boxes are emptied so that text left by an earlier
        ' test does not filter or pre-fill this search.
        Return p.Ui(Function()
                        p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First().cmdColegiados.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasColegiados
                        b.txtAnadir.Text = "" : b.txt_busqueda0.Text = "" : b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = ""
                        Return b
                    End Function)
    End Function

    ' Searches a member by name and opens the record with a double-click on the grid.
    Private Function Ficha(nombre As String) As Global.syveZo.fcolegiados
        Dim b = Busqueda()
        p.Ui(Sub()
                 ' Left unchecked for every search this helper runs.
                 b.BuscarSoloColegiados.Checked = False
                 b.cbo_busqueda0.Text = "Nombre"
                 b.txt_busqueda0.Text = nombre
                 b.Button1.PerformClick()
             End Sub)
        ' Abiertos returns the record windows that the double-click on grid row 0 opened, and
        ' Single demands exactly one, so the name must match and its record must come first in the
        ' grid.
        Return p.Abiertos(Of Global.syveZo.fcolegiados)(Sub() Programa.DobleClic(b.datagrid_busqueda, 0)).Single()
    End Function

    ''' <summary>
    ''' Reads the first worksheet as rows of strings. Each row runs from column 1 to its own last
    ''' used cell, so rows can have different lengths and blank cells in between come back as empty
    ''' strings, which is why callers check Length before indexing.
    ''' </summary>
    Private Shared Function Filas(ruta As String) As List(Of String())
        Using libro As New ClosedXML.Excel.XLWorkbook(ruta)
            ' ToList runs the query while the workbook is still open, before Using disposes it.
            Return libro.Worksheets.First().RangeUsed().RowsUsed().Select(Function(r) r.Cells(1, r.LastCellUsed().Address.ColumnNumber).Select(Function(c) c.GetString()).ToArray()).ToList()
        End Using
    End Function

    <Fact>
    Public Sub J05_Certificado_de_expedientes_en_Excel_y_PDF()
        Dim f = Ficha("PRUEBA UNO")
        ' Excel output is taken from the folder the interop Application type exposes, and the file
        ' list made before the click lets Nuevo find the one file the job adds.
        Dim carpeta = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        Dim antes = p.Ficheros(carpeta, "*")
        ' The answer is registered before the click that opens the certificate dialog: it chooses
        ' every digital state, runs Button3 and closes the dialog with Cancel.
        p.Responder(Sub(v)
                        Dim c = DirectCast(v, Global.syveZo.Certificados_Contratos)
                        c.cmbcEstadoDigital.Text = "TODOS"
                        c.Button3.PerformClick()
                        c.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.CertificadoDeExpedientesToolStripMenuItem.PerformClick())
        Dim hoja = Filas(p.Nuevo(carpeta, "*.xlsx", antes))
        Assert.Contains(hoja, Function(r) r.Length > 0 AndAlso r(0).Contains("1001 - PRUEBA UNO, ANA"))
        ' The test work must appear on exactly one row with more than four cells; its cells 5 and
        ' 9 are then read by position.
        Dim obra = hoja.Single(Function(r) r.Length > 4 AndAlso r(3) = "C-2026/00001")
        Assert.Equal("2026/0001", obra(5))
        Assert.Contains("PROMOTORA DE PRUEBA SA", obra(9))

        ' The left "imprimir": the same works as a PDF certificate.
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim previos = p.Ficheros(temporales, "*.pdf")
        ' BeginInvoke puts the body off until the modal dialog is running its message loop.
        ' DialogResult is set before Button1, so the dialog still closes when the click throws
        ' from Process.Start and the exception is swallowed.
        p.Responder(Sub(v) v.BeginInvoke(New MethodInvoker(
                        Sub()
                            Dim c = DirectCast(v, Global.syveZo.Certificados_Contratos)
                            c.cmbcEstadoDigital.Text = "TODOS"
                            c.DialogResult = DialogResult.Cancel
                            Try
                                c.Button1.PerformClick()
                            Catch ex As ComponentModel.Win32Exception
                                ' No desktop program shows the PDF under Mono (Process.Start).
                            End Try
                        End Sub)))
        p.Ui(Sub() f.CertificadoDeExpedientesToolStripMenuItem.PerformClick())
        ' The new PDF in the temporary folder is found against the list of PDFs taken before the
        ' click.
        Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(temporales, "*.pdf", previos)))
        ' The raw content stream of page 1 is turned into text byte for byte with code page 1252,
        ' so plain strings in it can be searched.
        Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
        ' Releases the reader once the page has been read.
        lector.Close()
        Assert.Contains("CERTIFICADO DE OBRAS", pagina)
        Assert.Contains("C-2026/00001", pagina)
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J06_Informe_MUSAAT_para_el_seguro_de_cese()
        Dim f = Ficha("PRUEBA DOS")
        Dim carpeta = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        Dim antes = p.Ficheros(carpeta, "*")
        p.Ui(Sub() f.MochilaToolStripMenuItem.PerformClick())
        Dim hoja = Filas(p.Nuevo(carpeta, "*.xlsx", antes))
        ' The header's first five cells are checked by position, and two rows means one data row
        ' for this member.
        Assert.Equal({"ID", "Num_Aseg", "Dni_Aseg", "Gestor", "Visado"}, hoja(0).Take(5).ToArray())
        Assert.Equal(2, hoja.Count)
        Assert.Equal("00000002W", hoja(1)(2))
        Assert.Equal("C-2025/00901", hoja(1)(4))
        ' Cell 6 is compared as the string the sheet holds, not as a number.
        Assert.Equal("12", hoja(1)(6))
        p.Ui(Sub() f.Close())
    End Sub

    ' On a new record not yet saved the report has no member to read: a message, not a crash.
    <Fact>
    Public Sub J06_Informe_MUSAAT_de_una_ficha_sin_guardar()
        ' A new record is opened from the search form's add box and Button4, and it is never
        ' saved.
        Dim b = Busqueda()
        Dim f = p.Abiertos(Of Global.syveZo.fcolegiados)(Sub()
                                                              b.txtAnadir.Text = "13131313S"
                                                              b.Button4.PerformClick()
                                                          End Sub).Single()
        p.Ui(Sub()
                 ' The test passes if neither the report click nor Close lets an exception escape
                 ' p.Ui.
                 f.MochilaToolStripMenuItem.PerformClick()
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub J07_Carta_con_marcadores_personalizables()
        Dim f = Ficha("PRUEBA UNO")
        ' The letter is the template's copy among the temporary files, filled and saved there.
        Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim antes = p.Ficheros(carpeta, "*")
        ' In the markers dialog, cmdNotasHistorico stores the typed file and description. The
        ' stored row is then found by its description and double-clicked, which fills the letter;
        ' First throws if no row was stored.
        p.Responder(Sub(v)
                        Dim m = DirectCast(v, Global.syveZo.Marcadores)
                        m.txtArchivo.Text = "carta.docx"
                        m.txtdescripcion.Text = "Carta de prueba J07"
                        m.cmdNotasHistorico.PerformClick()
                        ' Row lookup by the "descripcion" cell, so the grid's order does not
                        ' matter.
                        Dim fila = m.GridMarcadores.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("descripcion").Value) = "Carta de prueba J07").Index
                        Programa.DobleClic(m.GridMarcadores, fila)
                        m.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.MarcadoresPersonalizablesToolStripMenuItem.PerformClick())
        ' Exactly one stored row with this description, so the markers dialog saved it once.
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM Aux_Busqueda_Colegiados_Marcadores WHERE descripcion=@p0", "Carta de prueba J07")))
        ' The filled letter is the one .docx new in the temporary folder, and its text must carry
        ' the record's name, ID and street.
        Dim texto = Programa.TextoWord(p.Nuevo(carpeta, "*.docx", antes))
        Assert.Contains("PRUEBA UNO, ANA", texto)
        Assert.Contains("00000001R", texto)
        Assert.Contains("CALLE MAYOR 1", texto)
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J08_Registrar_un_periodo_de_incompatibilidad()
        ' Creates and opens a fresh member record, so no data from the seeded members takes part.
        Dim f = p.NuevoColegiado("13131313S", "9011", "INCOMPATIBLE PRUEBA, RAUL")
        Dim mensaje As String = Nothing
        ' The answers are registered in the order the windows are expected: OK for the window that
        ' comes before the incompatibility dialog, then the dialog itself.
        p.Responder(DialogResult.OK)
        p.Responder(Sub(v)
                        Dim d = DirectCast(v, Global.syveZo.Inhab_Incom)
                        d.txtInc_fecha_inicio.Text = "01/03/2026"
                        d.txtInc_fecha_fin.Text = "31/12/2026"
                        d.txtInc_organismo.Text = "AYUNTAMIENTO DE PRUEBA"
                        d.btn_guardar.PerformClick()
                        ' Taken inside the handler, while the dialog still exists, since it closes
                        ' once its DialogResult is set.
                        mensaje = d.lblMensajes.Text
                        d.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub()
                 ' The box is checked before its button is clicked.
                 f.Incom_Activo.Checked = True
                 Programa.Clic(f.cmd_Incom_Activo)
             End Sub)
        Assert.Equal("Guardado", mensaje)
        ' Rows(0) reads the one row for this DNI. The dates typed day-first in the dialog must
        ' come back as the same stored days.
        Dim fila = p.Tabla("SELECT incom_activo, incom_f_inicio, incom_f_fin, incom_organismo FROM colegiados WHERE dni=@p0", "13131313S").Rows(0)
        Assert.True(CBool(fila("incom_activo")))
        Assert.Equal(New Date(2026, 3, 1), CDate(fila("incom_f_inicio")))
        Assert.Equal(New Date(2026, 12, 31), CDate(fila("incom_f_fin")))
        Assert.Equal("AYUNTAMIENTO DE PRUEBA", CStr(fila("incom_organismo")))
        p.Ui(Sub() f.Close())
        ' Opened again for another new member, the window shows that member's data, not the last one's,
        ' and not the last one's "Guardado".
        Dim otra = p.NuevoColegiado("14141414W", "9012", "COMPATIBLE PRUEBA, SARA")
        Dim organismo As String = Nothing
        p.Responder(DialogResult.OK)
        p.Responder(Sub(v)
                        Dim d = DirectCast(v, Global.syveZo.Inhab_Incom)
                        organismo = d.txtInc_organismo.Text
                        ' A hidden label counts as an empty message, so only a visible leftover
                        ' "Guardado" fails the test.
                        mensaje = If(d.lblMensajes.Visible, d.lblMensajes.Text, "")
                        v.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub()
                 otra.Incom_Activo.Checked = True
                 Programa.Clic(otra.cmd_Incom_Activo)
             End Sub)
        ' An empty body field shows that the dialog loaded this member and kept nothing from the
        ' last member.
        Assert.Equal("", organismo)
        Assert.Equal("", mensaje)
        p.Ui(Sub() otra.Close())
    End Sub

    <Fact>
    Public Sub J09_Ver_la_firma_del_colegiado()
        ' The signature is a scan the college drops into the photo folder (S + member number).
        Dim firma = Global.syveZo.variables.G_FotosColegiados & "S1002.jpg"
        ' Copies the placeholder photo as the signature file of member 1002, and overwrite is on
        ' so a second run does not throw.
        IO.File.Copy(Global.syveZo.variables.G_FotosColegiados & "0000.jpg", firma, True)
        ' The record is opened only after the file exists, so the signature box already holds the
        ' image when it loads.
        Dim f = Ficha("PRUEBA DOS")
        Dim ventana = p.Ui(Function()
                               Assert.NotNull(f.PicFotoFirma.Image)
                               Programa.Clic(f.PicFotoFirma)
                               ' The photo window is looked up among all open forms, not among the
                               ' MDI children, and Single requires exactly one.
                               Return Application.OpenForms.OfType(Of Global.syveZo.Fotos)().Single()
                           End Function)
        p.Ui(Sub()
                 Assert.Equal("FotoFirma", ventana.Text)
                 Assert.NotNull(ventana.PictureBox1.Image)
                 ventana.Close()
                 f.Close()
             End Sub)
    End Sub
    <Fact>
    Public Sub J10_Historico_de_altas_y_bajas_y_notas_del_colegiado()
        Dim f = Ficha("PRUEBA TRES")
        Dim mensaje As String = Nothing
        p.Responder(Sub(v)
                        Dim h = DirectCast(v, Global.syveZo.Colg_Historico)
                        h.fecha.Text = "01/04/2026"
                        h.cmb2.Text = "Jubilado"
                        h.txtObservaciones.Text = "CAMBIO DE SITUACION J10"
                        ' Saving in the history dialog must change the member's situation and add
                        ' one movement row that carries the typed observation.
                        h.btn_guardar.PerformClick()
                        mensaje = h.lblMensajes.Text
                        h.DialogResult = DialogResult.Cancel
                    End Sub)
        ' The member's internal code is 3 here, which the queries below use.
        p.Ui(Sub() f.cmdColegiados_movColegiados.PerformClick())
        Assert.Equal("Se guardó correctamente", mensaje)
        Assert.Equal("Jubilado", CStr(p.Valor("SELECT csituacion FROM colegiados WHERE ccolegiado=3")))
        ' Single fails if more than one movement carries this observation.
        Dim mov = p.Tabla("SELECT situacion, fechacambio FROM colegiado_movcolegiado WHERE ccolegiado=3 AND observaciones=@p0", "CAMBIO DE SITUACION J10").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("Jubilado", CStr(mov("situacion")))
        Assert.Equal(New Date(2026, 4, 1), CDate(mov("fechacambio")))

        ' Notes: the other "Histórico" button lists them and adds one.
        Dim total As String = Nothing
        p.Responder(Sub(v)
                        Dim o = DirectCast(v, Global.syveZo.Colg_Observaciones)
                        o.txtNota.Text = "Nota de prueba J10"
                        o.cmdAgregar.PerformClick()
                        total = o.lblResultados.Text
                        o.DialogResult = DialogResult.Cancel
                    End Sub)
        ' The notes dialog adds the typed note, and "Total: 1" means that note is the only one
        ' this member has.
        p.Ui(Sub() f.cmdNotasHistorico.PerformClick())
        Assert.Equal("Total: 1", total)
        Assert.Equal("Nota de prueba J10", CStr(p.Valor("SELECT nota FROM colegiados_notas WHERE ccolegiado=3")))
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J10_Cambio_de_situacion_de_un_colegiado_sin_acreditacion()
        Dim f = p.NuevoColegiado("15151515N", "9014", "SIN ACREDITACION PRUEBA, LUCIA")
        ' The internal code is read through the official number so that the row can be changed
        ' directly.
        Dim codigo = CLng(p.Valor("SELECT ccolegiado FROM colegiados WHERE ccolegiadooficial='9014'"))
        ' Setting acreditado to NULL is the case under test: the situation change must still save.
        p.Valor("UPDATE colegiados SET acreditado=NULL WHERE ccolegiado=@p0", codigo)
        Dim mensaje As String = Nothing
        p.Responder(Sub(v)
                        Dim h = DirectCast(v, Global.syveZo.Colg_Historico)
                        h.fecha.Text = "01/04/2026"
                        h.cmb2.Text = "Jubilado"
                        h.btn_guardar.PerformClick()
                        mensaje = h.lblMensajes.Text
                        h.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.cmdColegiados_movColegiados.PerformClick())
        Assert.Equal("Se guardó correctamente", mensaje)
        Assert.Equal("Jubilado", CStr(p.Valor("SELECT csituacion FROM colegiados WHERE ccolegiado=@p0", codigo)))
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J11_Ventanilla_Unica_importa_los_datos_de_la_ficha_y_los_guarda()
        Dim f = Ficha("PRUEBA UNO")
        Dim mensaje As String = Nothing
        p.Responder(Sub(v)
                        Dim vu = DirectCast(v, Global.syveZo.Colg_VentanillaUnica)
                        ' The confirmation opens over this window; the harness answers it too.
                        p.Responder(DialogResult.OK)
                        ' Import copies the record's name, address and postcode into the
                        ' one-stop-shop fields, and save then stores them together with the
                        ' checked box.
                        vu.cmdImportar.PerformClick()
                        vu.OvuArquitectoTecnico.Checked = True
                        vu.cmdGuardar.PerformClick()
                        mensaje = vu.label.Text
                        vu.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.cmdVentanillaUnica.PerformClick())
        Assert.Equal("Guardado Correctamente", mensaje)
        Dim fila = p.Tabla("SELECT vunombre, vuapellidos, vudomicilio, vucp, vuarquitectotecnico FROM colegiados WHERE ccolegiado=1").Rows(0)
        Assert.Equal("ANA", CStr(fila("vunombre")))
        Assert.Equal("PRUEBA UNO", CStr(fila("vuapellidos")))
        Assert.Equal("CALLE MAYOR 1", CStr(fila("vudomicilio")))
        Assert.Equal("28001", CStr(fila("vucp")))
        Assert.True(CBool(fila("vuarquitectotecnico")))
        p.Ui(Sub() f.Close())
    End Sub

    ' The extranet database, read on a connection of the test's own.
    Private Function Extranet(sql As String, ParamArray valores() As Object) As DataTable
        ' Opens its own connection by renaming the catalog in the program's connection string,
        ' which depends on the string holding "Initial Catalog=main" exactly as written; the Using
        ' block closes the connection.
        Using conexion As New SqlClient.SqlConnection(Global.syveZo.variables.netccsyveZo.Replace("Initial Catalog=main", "Initial Catalog=extranet"))
            conexion.Open()
            Dim cmd As New SqlClient.SqlCommand(sql, conexion)
            For i = 0 To valores.Length - 1
                ' Values are bound as @p0, @p1… in order, so the placeholders in sql must follow
                ' the order of valores.
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Dim t As New DataTable
            ' Load reads every row before the connection closes, so the table stays usable after
            ' the method returns.
            t.Load(cmd.ExecuteReader())
            Return t
        End Using
    End Function

    <Fact>
    Public Sub J12_Crear_el_usuario_de_extranet_del_colegiado()
        Dim f = Ficha("PRUEBA DOS")
        Dim mensaje As String = Nothing
        p.Responder(Sub(v)
                        Dim g = DirectCast(v, Global.syveZo.Colg_OtrosGalvator)
                        g.usuario.Text = "luis1002"
                        g.clave.Text = "clave1002"
                        ' The export writes the typed user and password to the extranet, and the
                        ' label reports the outcome.
                        g.Button1.PerformClick()
                        mensaje = g.LABEL.Text
                        g.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.cmdotros.PerformClick())
        Assert.Equal("Exportación Completada", mensaje)
        ' Single demands exactly one extranet row for official number 1002.
        Dim fila = Extranet("SELECT nombre, dni, usuario, clave FROM colegiados WHERE ccolegiadooficial=@p0", "1002").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("00000002W", CStr(fila("dni")))
        Assert.Equal("luis1002", CStr(fila("usuario")))
        Assert.Equal("clave1002", CStr(fila("clave")))
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J13_Carpetas_de_documentos_privados_y_publicos()
        Dim f = Ficha("PRUEBA UNO")
        ' Each button creates the member's folder (named by the member number) and shows it in Explorer.
        p.AbreEnExplorador(Global.syveZo.variables.G_PathColegiados & "1001", Sub() f.Button3.PerformClick())
        p.AbreEnExplorador(Global.syveZo.variables.G_PathColegiadosWEB & "1001", Sub() f.cmdCarpetaWeb.PerformClick())
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J14_SMS_y_correo_al_colegiado()
        Dim f = Ficha("PRUEBA UNO")
        ' The SMS goes to the provider SMS_PROVEEDOR names (descomsms) at SMS_URL: the web services stand-in of
        ' tests/run.sh, which keeps each message in $SYVEZO_WEB_OUT. Its reply is stored with the message.
        Dim web = If(Environment.GetEnvironmentVariable("SYVEZO_WEB_OUT"), "/tmp/syveZo-web")
        Dim enviados = p.Ficheros(web, "sms-*.txt")
        p.Ui(Sub()
                 Programa.Clic(f.lblSMS1)
                 ' The SMS window is the default instance from My.Forms, and clicking the label
                 ' must have filled it with the record's mobile number.
                 Dim sms = Global.syveZo.My.MyProject.Forms.EnvioSMS
                 Assert.Equal("600000001", sms.txtMovil.Text)
                 sms.txtContenido.Text = "Texto del SMS J14"
                 sms.cmdSMS.PerformClick()
             End Sub)
        Dim textoSms = IO.File.ReadAllText(p.Nuevo(web, "sms-*.txt", enviados))
        ' The recipient is written with the 0034 prefix in front of the record's mobile number.
        Assert.Contains("Destinatario: 0034600000001", textoSms)
        Assert.Contains("Texto: Texto del SMS J14", textoSms)
        ' The program stores the service's reply with the message, and that same reply must also
        ' appear in the modal confirmation.
        Dim estado = CStr(p.Valor("SELECT estado FROM historicosms WHERE mensaje='Texto del SMS J14' AND cod='1001'"))
        Assert.StartsWith("OK ID:", estado)
        Assert.Contains(p.Modales, Function(m) m.Contains("SMS enviado: " & estado))
        ' "@" writes to the address beside it, through the college's mail server (the mail stand-in
        ' of tests/run.sh keeps each message as an .eml in $SYVEZO_MAIL_OUT).
        Dim buzon = If(Environment.GetEnvironmentVariable("SYVEZO_MAIL_OUT"), "/tmp/syveZo-mail")
        ' The folder is created first so that GetFiles cannot fail when it is missing.
        IO.Directory.CreateDirectory(buzon)
        Dim antes = IO.Directory.GetFiles(buzon, "*.eml")
        Dim correo = p.Ui(Function()
                              f.tweb.Text = "ana.web@localhost"
                              ' Clicking the label beside the web address opens the mail window as
                              ' an MDI child, already addressed to that field.
                              Programa.Clic(f.labelEmail2)
                              Return p.Principal.MdiChildren.OfType(Of Global.syveZo.email)().Single()
                          End Function)
        p.Ui(Sub()
                 Assert.Equal("ana.web@localhost", correo.txtPara.Text)
                 correo.txtAsunto.Text = "Asunto J14"
                 correo.txtContenido.Text = "Texto del correo J14"
                 correo.cmdEnviar.PerformClick()
             End Sub)
        Assert.Contains(p.Modales, Function(m) m.Contains("Correo enviado"))
        ' Except leaves only messages written during this test, and Single requires exactly one.
        Dim mensaje = IO.File.ReadAllText(IO.Directory.GetFiles(buzon, "*.eml").Except(antes).Single())
        ' (?m) makes ^ and $ match at each line, and \r? accepts CRLF line ends in the .eml.
        Assert.Matches("(?m)^To: ana.web@localhost\r?$", mensaje)
        Assert.Matches("(?m)^Subject: Asunto J14\r?$", mensaje)
        Assert.Contains("Texto del correo J14", mensaje)
        p.Ui(Sub()
                 ' tweb was edited, so the changed flag is cleared before Close.
                 f.Modificacion = False
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub J15_Datos_del_seguro_SRC_de_Catalana_Occidente()
        ' The Catalana Occidente button shows on the record of a member insured (SRC) with DORTENO.
        Dim f = Ficha("PRUEBA TRES")
        p.Ui(Sub()
                 ' The value is saved and the record closed and opened again, so the button is
                 ' judged on stored data.
                 f.cmbMUSAATPLUS.Text = "DORTENO"
                 f.GuardarToolStripMenuItem.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
                 f.Close()
             End Sub)
        f = Ficha("PRUEBA TRES")
        Dim mensaje As String = Nothing
        p.Responder(Sub(v)
                        Dim d = DirectCast(v, Global.syveZo.Colg_Dorteno)
                        d.cmbZUR_ALTA.Text = "S - Alta"
                        d.ZUR_DATA_ALTA.Text = "01/02/2026"
                        d.txtZUR_Num_Sin.Text = "0"
                        ' The colleges to choose the member's resident college from: code and province.
                        d.cmbColegioResidencia.SelectedItem = "MA   MADRID"
                        d.btn_guardar.PerformClick()
                        mensaje = d.label.Text
                        d.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.Button4.PerformClick())
        ' Single: member 3 must have exactly one row in this table, with its official number
        ' copied in.
        Dim fila = p.Tabla("SELECT ccolegiadooficial, zur_alta, zur_data_alta, cole_col FROM colegiados_dorteno WHERE ccolegiado=3").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("1003", CStr(fila("ccolegiadooficial")))
        Assert.Equal("MA", CStr(fila("cole_col")))
        Assert.Equal("S", CStr(fila("zur_alta")))
        Assert.Equal(New Date(2026, 2, 1), CDate(fila("zur_data_alta")))
        ' Otros Datos > Dorteno opens the same window with what was saved.
        Dim alta As String = Nothing
        p.Responder(Sub(v)
                        ' Reopening shows the stored code "S", not the "S - Alta" text picked when
                        ' saving.
                        alta = DirectCast(v, Global.syveZo.Colg_Dorteno).cmbZUR_ALTA.Text
                        v.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.DortenoToolStripMenuItem.PerformClick())
        Assert.Equal("S", alta)
        ' The record shows the new date of the SRC insurance and asks to be saved.
        p.Ui(Sub()
                 ' The dialog writes its date back into the record, which therefore counts as
                 ' changed; the flag is cleared before closing.
                 Assert.Equal("01/02/2026", f.txtfechabajasrc.Text)
                 Assert.True(f.Modificacion)
                 f.Modificacion = False
                 f.Close()
             End Sub)
    End Sub
    ' Shows a file or folder with the desktop's program: Mono has none here (Process.Start of a
    ' document or folder throws Win32Exception). The work before it is what the tests check.
    Private Sub SinVisor(paso As Action)
        Try
            p.Ui(paso)
        Catch ex As Exception When TypeOf ex.InnerException Is ComponentModel.Win32Exception AndAlso ex.InnerException.StackTrace.Contains("System.Diagnostics.Process.Start")
        End Try
    End Sub

    <Fact>
    Public Sub J17_Contactos_para_Outlook_y_Cede_Datos_de_residentes()
        ' Consent to pass on the address, given on the member's record.
        Dim f = Ficha("PRUEBA UNO")
        p.Ui(Sub()
                 ' The consent box is saved on member 1001's record before the search form builds
                 ' the list.
                 f.ProteccionDatos0.Checked = True
                 f.GuardarToolStripMenuItem.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
                 f.Close()
             End Sub)
        Dim b = Busqueda()
        p.Ui(Sub() b.ColegiadosGenerarCSVOutlookToolStripMenuItem.PerformClick())
        ' The list is written to a fixed file name in the history folder, with a header line and
        ' then one line of "number - surnames name,mail" per member.
        Dim lineas = IO.File.ReadAllLines(Global.syveZo.variables.G_PathBDDhistorico & "contactos.txt")
        Assert.Equal("Nombre,E-mail", lineas(0))
        Assert.Contains("1001 - PRUEBA UNO ANA,ana@localhost", lineas)
        Assert.Contains("1002 - PRUEBA DOS LUIS,luis@localhost", lineas)
        ' No line may carry the third test member.
        Assert.DoesNotContain(lineas, Function(l) l.Contains("PRUEBA TRES"))

        Dim carpeta = Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida
        Dim antes = p.Ficheros(carpeta, "*")
        p.Ui(Sub() b.ResidentesDeAltaToolStripMenuItem.PerformClick())
        Dim hoja = Filas(p.Nuevo(carpeta, "*.xlsx", antes))
        ' Exact header row: the sheet has these five columns and no others.
        Assert.Equal({"Nº", "Apellidos,Nombre", "Dirección", "Telf/Email", "Titulación"}, hoja(0))
        ' The resident's row is found by number, and Single demands exactly one.
        Dim ana = hoja.Single(Function(r) r(0) = "1001")
        Assert.Equal("PRUEBA UNO, ANA", ana(1))
        Assert.Equal("CALLE MAYOR 1", ana(2))
        ' Only residents: PRUEBA DOS is not one.
        Assert.DoesNotContain(hoja, Function(r) r(0) = "1002")
    End Sub

    <Fact>
    Public Sub J18_Bajas_para_Activatie_y_altas_para_la_plataforma_compartida()
        ' PRUEBA TRES (on Baja since 31/12/2020) marked for Activatie in Ventanilla Única.
        Dim f = Ficha("PRUEBA TRES")
        p.Responder(Sub(v)
                        Dim vu = DirectCast(v, Global.syveZo.Colg_VentanillaUnica)
                        ' Member 1003 is marked in its one-stop-shop window before the bajas list
                        ' is built.
                        vu.conActivatie.Checked = True
                        vu.cmdGuardar.PerformClick()
                        vu.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(Sub() f.cmdVentanillaUnica.PerformClick())
        p.Ui(Sub() f.Close())
        Dim b = Busqueda()
        ' Programa.Escribir answers the input box with the cut-off date, which is earlier than
        ' member 1003's baja.
        p.Responder(Programa.Escribir("01/01/2020"))
        p.Ui(Sub() b.BajasDesdeFechaToolStripMenuItem.PerformClick())
        ' The file must hold exactly one line, member 1003's DNI.
        Assert.Equal({"00000003A"}, IO.File.ReadAllLines(Global.syveZo.variables.G_HistoricosDiscos & "Importacion_Activatie_Bajas.csv"))

        p.Responder(DialogResult.OK)
        ' SinVisor is needed because the CSV is opened with the desktop program after it is
        ' written.
        SinVisor(Sub() b.ImportaciónMasivaTodosLosColegiadosToolStripMenuItem.PerformClick())
        Dim csv = IO.File.ReadAllLines(Global.syveZo.variables.G_HistoricosDiscos & "Plataforma_Compartida_Altas.csv")
        Assert.StartsWith("Nombre;Apellidos;DNI;", csv(0))
        ' The semicolon fields are read by position: 6 mail, 11 member number, 14 the value
        ' checked for member 1001.
        Dim ana = csv.Single(Function(l) l.Contains(";00000001R;")).Split(";"c)
        Assert.Equal("1001", ana(11))
        Assert.Equal("ana@localhost", ana(6))
        Assert.Equal("c1001", ana(14))
        ' The member on baja must not appear in the altas file.
        Assert.DoesNotContain(csv, Function(l) l.Contains("00000003A"))
    End Sub

    <Fact>
    Public Sub J19_Ventanilla_Unica_genera_el_XML_de_colegiados()
        ' The program's build makes this folder beside it (datos\historicos\VentanillaWS); the tests' build does not.
        IO.Directory.CreateDirectory(Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS")
        Dim b = Busqueda()
        ' Only modal messages shown after this count are checked for "Incidencia".
        Dim avisos = p.Modales.Count
        p.Responder(DialogResult.OK)
        ' Iniciados runs the click and expects two launches of explorer, returning the argument of
        ' each.
        Dim abiertos = p.Iniciados("explorer", 2, Sub() b.GenerarXMLVentanillaÚnicaToolStripMenuItem.PerformClick())
        ' The summary and its folder are opened in Explorer.
        Assert.DoesNotContain(p.Modales.Skip(avisos), Function(m) m.Contains("Incidencia"))
        Dim carpeta = Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS"
        Dim fichero = IO.Path.Combine(carpeta, "Resumen_VentanillaUnica.txt")
        ' Sorted by length, the folder comes before the summary file inside it.
        Assert.Equal({carpeta, fichero}, abiertos.OrderBy(Function(a) a.Length))
        Assert.True(IO.Directory.Exists(carpeta) AndAlso IO.File.Exists(fichero))
        ' The XML is read as ISO-8859-1, and Parse throws unless it is well-formed.
        Dim contenido = IO.File.ReadAllText(Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS\VentanillaUnica.xml", Text.Encoding.GetEncoding("ISO-8859-1"))
        Dim doc = System.Xml.Linq.XDocument.Parse(contenido)
        Assert.Equal("fichero_intercambio", doc.Root.Name.LocalName)
        Assert.Contains("00000001R", doc.Root.Element("lista_colegiados").ToString())
        ' Member 1002 must not appear anywhere in the file.
        Assert.DoesNotContain("00000002W", contenido)
        Dim resumen = IO.File.ReadAllText(Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS\Resumen_VentanillaUnica.txt", Text.Encoding.Default)
        Assert.Contains("Colegiados Residentes de Alta", resumen)
        ' What the one-stop shop will refuse is listed for the college to complete.
        Assert.Contains("Colegiado 1003 no tiene asignado el DOMICILIO", resumen)
        ' 2) Comunicar datos ONLINE sends the residents marked for it (wsactualizar) to the one-stop shop's web service
        ' at VU_URL, the stand-in of tests/run.sh (each request kept in $SYVEZO_WEB_OUT): one complete, one without surnames.
        For Each c In {"9191, '9191', 'VENTANILLA, UNO', '91910000A', 'UNO', 'VENTANILLA'", "9192, '9192', 'VENTANILLA, DOS', '91920000B', 'DOS', NULL"}
            ' The fixed tail sets situacion and acreditado, marks the row for sending with
            ' wsactualizar 1 and sets the four profession flags to 0, 0, 1, 0.
            p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, vunombre, vuapellidos, situacion, acreditado, wsactualizar, cfuncionario, casalariado, cliberal, cotros) VALUES (" & c & ", 'Alta', 'Residente', 1, 0, 0, 1, 0)")
        Next
        p.Responder(DialogResult.OK)
        p.Ui(Sub() b.ComunicarDatosVentanillaÚnicaToolStripMenuItem.PerformClick())
        ' One request file per member, named by its official number.
        Dim envio = IO.File.ReadAllText(IO.Path.Combine(If(Environment.GetEnvironmentVariable("SYVEZO_WEB_OUT"), "/tmp/syveZo-web"), "vu-AltaModificacionColegiado-9191.xml"))
        Assert.Contains("<usuario>colegio</usuario>", envio)
        Assert.Contains("<nif>91910000A</nif>", envio)
        ' A member sent without error has wsactualizar reset to 0, while the refused member keeps
        ' 1 so it is sent again next run.
        Assert.Equal(0, CInt(p.Valor("SELECT wsactualizar FROM colegiados WHERE ccolegiado=9191")))
        Assert.Equal(1, CInt(p.Valor("SELECT wsactualizar FROM colegiados WHERE ccolegiado=9192")))
        ' The online run writes the summary anew, and it holds one line for each member sent.
        resumen = IO.File.ReadAllText(Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS\Resumen_VentanillaUnica.txt", Text.Encoding.Default)
        Assert.Contains("-Colegiado 9191- VENTANILLA, UNO subido correctamente.", resumen)
        Assert.Contains("-Colegiado 9192- VENTANILLA, DOS ha generado el siguiente", resumen)
        Assert.Contains("ERROR en el sevidor: -3, Faltan los datos: apellidos", resumen)
    End Sub

    ' 2) Comunicar datos ONLINE: a resident whose professional-situation flags were never set and whose
    ' street holds an ampersand is sent, and one who left last month is counted as a baja.
    <Fact>
    Public Sub J19_Ventanilla_Unica_online_envia_fichas_sin_situacion_profesional_y_cuenta_las_bajas()
        ' This row leaves the four profession flags out of the insert, and its street holds an
        ' ampersand.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, vunombre, vuapellidos, vudomicilio, situacion, acreditado, wsactualizar) VALUES (9891, '9891', 'VENTANILLA, TRES', '98910000C', 'TRES', 'VENTANILLA', 'CALLE MAYOR 1 & 3', 'Alta', 'Residente', 1)")
        ' The leave date is one month before the server date, written as yyyy-MM-dd.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, vunombre, vuapellidos, situacion, fechabaja, acreditado, wsactualizar) VALUES (9892, '9892', 'VENTANILLA, CUATRO', '98920000D', 'CUATRO', 'VENTANILLA', 'Baja', '" & Global.syveZo.variables.G_FechaServidor_S.AddMonths(-1).ToString("yyyy-MM-dd") & "', 'Residente', 1)")
        Dim b = Busqueda()
        p.Responder(DialogResult.OK)
        p.Ui(Sub() b.ComunicarDatosVentanillaÚnicaToolStripMenuItem.PerformClick())
        Dim envio = IO.File.ReadAllText(IO.Path.Combine(If(Environment.GetEnvironmentVariable("SYVEZO_WEB_OUT"), "/tmp/syveZo-web"), "vu-AltaModificacionColegiado-9891.xml"))
        ' The ampersand must reach the request escaped as &amp;.
        Assert.Contains("<nom_via>CALLE MAYOR 1 &amp; 3</nom_via>", envio)
        Dim resumen = IO.File.ReadAllText(Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS\Resumen_VentanillaUnica.txt", Text.Encoding.Default)
        ' "- 1" counts only the member inserted above as a resident on baja in the summary.
        Assert.Contains("- 1 Colegiados Residentes de Baja", resumen)
        ' Removes both rows so that later counts are not affected; this step runs only if every
        ' assert above passed.
        p.Valor("DELETE FROM colegiados WHERE ccolegiado IN (9891, 9892)")
    End Sub

    ' 0) Generar XML with a company whose name holds an ampersand: the file stays well-formed.
    <Fact>
    Public Sub J19_Ventanilla_Unica_XML_con_una_sociedad_con_ampersand()
        ' The company row carries the flag vusociedadvolcardatos, and its name holds an ampersand.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, dni, situacion, vusociedadvolcardatos) VALUES (9893, '9893', 'GARCIA & ASOCIADOS SL', 'B98930000', 'Alta', 1)")
        IO.Directory.CreateDirectory(Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS")
        Dim b = Busqueda()
        p.Responder(DialogResult.OK)
        p.Iniciados("explorer", 2, Sub() b.GenerarXMLVentanillaÚnicaToolStripMenuItem.PerformClick())
        Dim doc = System.Xml.Linq.XDocument.Parse(IO.File.ReadAllText(Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS\VentanillaUnica.xml", Text.Encoding.GetEncoding("ISO-8859-1")))
        ' Parse succeeding is the well-formedness check, and Value turns &amp; back into the plain
        ' name.
        Assert.Equal("GARCIA & ASOCIADOS SL", doc.Root.Element("lista_sociedades").Element("Sociedad").Element("razon_social").Value)
        p.Valor("DELETE FROM colegiados WHERE ccolegiado=9893")
    End Sub

    ' Cancelling the confirmation leaves the XML of the run before as it was.
    <Fact>
    Public Sub J19_Ventanilla_Unica_cancelar_conserva_el_XML_anterior()
        Dim carpeta = Global.syveZo.variables.G_HistoricosDiscos & "VentanillaWS"
        IO.Directory.CreateDirectory(carpeta)
        Dim xml = IO.Path.Combine(carpeta, "VentanillaUnica.xml")
        ' A known marker file is written first, so any rewrite by the job would show.
        IO.File.WriteAllText(xml, "<fichero_intercambio></fichero_intercambio>")
        Dim b = Busqueda()
        ' Cancel answers the confirmation, so the job must stop before writing anything.
        p.Responder(DialogResult.Cancel)
        p.Ui(Sub() b.GenerarXMLVentanillaÚnicaToolStripMenuItem.PerformClick())
        Assert.True(IO.File.Exists(xml))
        Assert.Equal("<fichero_intercambio></fichero_intercambio>", IO.File.ReadAllText(xml))
    End Sub

    <Fact>
    Public Sub J20_Importar_la_sabana_PREMAAT_abre_syveZo_v2()
        ' fbusquedacol PREMAAT > Importar Sábana PREMAAT, and the same item of the main menu (Agencia).
        Dim b = Busqueda()
        ' Both menu items must start syveZoV2 once each, and the argument of each launch is
        ' returned.
        Dim arranques = p.Iniciados("syveZoV2", 2, Sub()
                                                       b.ImportarSábanaPREMAATToolStripMenuItem.PerformClick()
                                                       DirectCast(p.Principal, Global.syveZo.fPrincipal).ImportarSábanaPREMAATToolStripMenuItem.PerformClick()
                                                   End Sub)
        ' The working date as the program (Spanish) writes it.
        Dim esperado = "PREMAAT " & Global.syveZo.variables.G_FechaServidor_S.ToString("d", New Globalization.CultureInfo("es-ES"))
        Assert.Equal({esperado, esperado}, arranques)
    End Sub

    <Fact>
    Public Sub J21_Facturas_de_cuota_colegial_con_su_cargo_en_cuenta()
        ' The member's fee and direct-debit account, kept on the record.
        Dim f = Ficha("PRUEBA DOS")
        p.Ui(Sub()
                 ' The fee is typed with a decimal comma, "25,50", and must be stored as 25.5.
                 f.Tcolegiado20.Text = "25,50"
                 f.tcolegiado19.Text = "ES9121000418450200051332"
                 f.GuardarToolStripMenuItem.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
                 f.Close()
             End Sub)
        Dim b = Busqueda()
        Dim avisos = p.Modales.Count
        ' Two answers for the two windows the job opens before the report, in that order.
        p.Responder(AddressOf Programa.Aceptar)
        p.Responder(AddressOf Programa.Aceptar)
        ' The run's report is opened in Explorer once all is saved.
        p.AbreEnExplorador(Global.syveZo.variables.G_HistoricosDiscos & "Facturas_Cuotas_Colegiales.txt", Sub() b.CrearFacturasDeCuotaColegialToolStripMenuItem.PerformClick())
        Assert.DoesNotContain(p.Modales.Skip(avisos), Function(m) m.Contains("Incidencia"))
        ' Single: exactly one invoice in this table for member 2, the internal code of member
        ' 1002.
        Dim factura = p.Tabla("SELECT numfact, concepto, importe, fvcformapago, remesaelectronica FROM RENSARO2026 WHERE codcolegiado=2").Rows.Cast(Of DataRow)().Single()
        Assert.StartsWith("CUOTA COLEGIAL MES DE ", CStr(factura("concepto")))
        Assert.Equal(25.5D, CDec(factura("importe")))
        Assert.Equal("Cargo en cuenta: ES9121000418450200051332", CStr(factura("fvcformapago")))
        ' The collection row points to its invoice through the table name in rlinea and
        ' rclavefactura equal to numfact.
        Dim cobro = p.Tabla("SELECT rimporte, rtipoorigen, rorigenoficial, rclavefactura FROM remesas WHERE rlinea='RENSARO2026' AND rorigen=2").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(25.5D, CDec(cobro("rimporte")))
        Assert.Equal("1002", CStr(cobro("rorigenoficial")))
        Assert.Equal(CLng(factura("numfact")), CLng(cobro("rclavefactura")))
        ' The run is remembered: this month is done.
        Assert.Equal(Month(Global.syveZo.variables.G_FechaServidor_S), CDate(p.Valor("SELECT vvalorf FROM Variables WHERE vnombre='FechaUltimaCuotaColegial'")).Month)
    End Sub
End Class

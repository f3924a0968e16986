''' <summary>Contract screen, second part (J38–J50): incidences, C.F.O., statistics, expenses, settlements,
''' claim letters, tariffs, history, archive, search listings, locks, internal contracts.</summary>
<Collection("Programa")>
Public Class Contratos2Tests
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
    End Sub

    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First()
    End Function

    ' Raises a grid's cell event (OnCellClick, OnCellDoubleClick...) on a row, as a click does.
    Private Shared Sub Celda(grid As DataGridView, evento As String, fila As Integer, Optional columna As Integer = 0)
        GetType(DataGridView).GetMethod(evento, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, New Object() {New DataGridViewCellEventArgs(columna, fila)})
    End Sub

    ' fondo "contratos" opens the contract search.
    Private Function Busqueda() As Global.syveZo.fbusquedacon
        Return p.Ui(Function()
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
        Return p.Abiertos(Of Global.syveZo.fCONTRATOS)(Sub()
                                                            b.cbo_busqueda0.Text = "Expediente"
                                                            b.txt_busqueda0.Text = expediente
                                                            Programa.Clic(b.cmd_buscar)
                                                            Programa.DobleClic(b.fxg_busqueda, 0)
                                                        End Sub).Single()
    End Function

    ' Opens the contract, runs the test's steps and closes it again (an open contract is locked).
    Private Sub ConContrato(expediente As String, pasos As Action(Of Global.syveZo.fCONTRATOS))
        Dim desde = CLng(p.Valor("SELECT ISNULL(MAX(id), 0) FROM logs"))
        Dim f = AbrirContrato(expediente)
        Try
            pasos(f)
        Catch ex As Exception
            Throw New Exception(ex.Message & " | errores: " & String.Join(" | ", p.Tabla("SELECT origen, mensaje FROM logs WHERE id>@p0", desde).Rows.Cast(Of DataRow)().Select(Function(r) r(0) & ": " & r(1))) & " | avisos: " & String.Join(" | ", p.Modales), ex)
        Finally
            p.Ui(Sub() If Not f.IsDisposed Then f.Close())
        End Try
    End Sub

    ' Runs steps inside the modal window the step "abrir" shows, then closes it.
    Private Sub EnModal(Of T As Form)(abrir As Action, pasos As Action(Of T))
        Dim fallo As Exception = Nothing
        Dim visto As String = Nothing
        p.Responder(Sub(m)
                        visto = m.GetType().Name
                        Try
                            pasos(DirectCast(m, T))
                        Catch ex As Exception
                            fallo = ex
                        End Try
                        If Not m.IsDisposed Then m.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(abrir)
        ' Not shown: a blank window takes the answer, so that no later window gets it.
        If visto Is Nothing Then p.Ui(Sub() Call New Form().ShowDialog())
        Assert.Equal(GetType(T).Name, visto)
        If fallo IsNot Nothing Then Throw New Exception("En " & visto & ": " & fallo.Message, fallo)
    End Sub

    Private ReadOnly Property Word As String
        Get
            Return IO.Path.Combine(p.Salida, "word")
        End Get
    End Property

    Private ReadOnly Property Excel As String
        Get
            Return IO.Path.Combine(p.Salida, "excel")
        End Get
    End Property

    ' The text of a .docx the Word stand-in saved.
    Private Shared Function TextoDocx(ruta As String) As String
        Using z = IO.Compression.ZipFile.OpenRead(ruta)
            Using r As New IO.StreamReader(z.GetEntry("word/document.xml").Open())
                Return Text.RegularExpressions.Regex.Replace(r.ReadToEnd(), "<[^>]+>", "")
            End Using
        End Using
    End Function

    <Fact>
    Public Sub J38_Anotar_una_incidencia_al_contrato_e_imprimirla()
        ConContrato("2026/0001", Sub(f)
        Dim antes = p.Ficheros(Word, "*.docx")
        EnModal(Of Global.syveZo.fincidencias)(Sub() f.IncidenciasToolStripMenuItem.PerformClick(),
                                                Sub(m)
                                                    Dim fila = m.GridIncidencias.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "FALTA LA HOJA DE ENCARGO")
                                                    Celda(m.GridIncidencias, "OnCellDoubleClick", fila.Index, 1)
                                                    m.CmdImprimir.PerformClick()
                                                End Sub)
        Dim t = p.Tabla("SELECT ciincidencia, ciestado, ciresponsable FROM contratosincidencias2 WHERE cicontrato=1")
        Dim r0 = t.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("ciincidencia")) = "FALTA LA HOJA DE ENCARGO")
        Assert.Equal("PENDIENTE", CStr(r0("ciestado")))
        Assert.Equal("Administrador", CStr(r0("ciresponsable")))
        Dim doc = p.Nuevo(Word, "*.docx", antes)
        Assert.Contains("FALTA LA HOJA DE ENCARGO", TextoDocx(doc))
                                 End Sub)
    End Sub
    <Fact>
    Public Sub J39_Certificado_final_de_obra_guarda_fechas_y_movimiento()
        ConContrato("2026/0001", Sub(f)
        Dim texto As String = Nothing
        EnModal(Of Global.syveZo.C_CFO)(Sub() f.CmdFinObra.PerformClick(),
                                        Sub(m)
                                            m.TxtFechaFin.Text = "15/03/2026"
                                            m.TxtFechaCertificado.Text = "20/03/2026"
                                            m.txtEjecucion.Text = "2"
                                            m.CmdFinObra.PerformClick()
                                            texto = m.LblMensajes.Text
                                        End Sub)
        Assert.Equal("GUARDADO CORRECTAMENTE", texto)
        Dim cfo = p.Tabla("SELECT cfodenominacion, cfofechaparcial, cfofechavisado FROM contratos_cfo WHERE cfoncontrato=1").Rows.Cast(Of DataRow)().Single(Function(r) CDate(r("cfofechavisado")) = #3/20/2026#)
        Assert.Equal("FIN DE OBRA", CStr(cfo("cfodenominacion")))
        Assert.Equal(#3/15/2026#, CDate(cfo("cfofechaparcial")))
        Assert.Equal(#3/15/2026#, CDate(p.Valor("SELECT fechafin FROM contratos WHERE ncontrato=1")))
        Assert.Equal(2, CInt(p.Valor("SELECT ejecucion FROM estadistica WHERE encontrato=1")))
        Assert.Contains("Fecha Fin de Obra: 15/03/2026", CStr(p.Valor("SELECT mov_descripcion FROM contrato_movimientos WHERE mov_ncontrato=1 AND mov_denominacion='C.F.O.'")))
        p.Ui(Sub() Assert.Equal("15/03/2026", f.FechaFin.Text))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub J40_Hoja_de_estadistica_guarda_en_estadistica_y_en_el_contrato()
        ConContrato("2026/0001", Sub(f)
        Dim texto As String = Nothing
        EnModal(Of Global.syveZo.festadistica)(Sub() f.cmdEstadistica.PerformClick(),
                                               Sub(m)
                                                   Assert.Equal(300.0, CDbl(m.TColegiado49.Text))
                                                   m.TColegiado37.Text = "21"
                                                   m.TColegiado50.Text = "250" : m.TColegiado51.Text = "50" : m.TColegiado52.Text = "0"
                                                   m.TColegiado55.Text = "300" : m.TColegiado57.Text = "0"
                                                   m.TColegiado54.Text = "3" : m.TColegiado47.Text = "1" : m.TColegiado46.Text = "A"
                                                   m.TColegiado60.Text = "1234567VK4713S0001AB"
                                                   m.Volumen.Text = "950"
                                                   m.CmdGuardar.PerformClick()
                                                   texto = m.LblMensaje.Text
                                               End Sub)
        Assert.Equal("Guardado Correctamente", texto)
        Dim e = p.Tabla("SELECT ref_catastral, edifsobrenplantas, edifsobresuperficie, tipointervencionprofesional FROM estadistica WHERE encontrato=1").Rows(0)
        Assert.Equal("1234567VK4713S0001AB", CStr(e("ref_catastral")))
        Assert.Equal(3, CInt(e("edifsobrenplantas")))
        Assert.Equal(300.0, CDbl(e("edifsobresuperficie")))
        Assert.Equal(950.0, CDbl(p.Valor("SELECT volumen FROM contratos WHERE ncontrato=1")))
        p.Ui(Sub() Assert.Equal("950", f.VOLUMEN.Text))
                                 End Sub)
    End Sub
    <Fact>
    Public Sub J41_Aviso_de_gastos_del_contrato_se_guarda_y_se_imprime()
        ConContrato("2026/0001", Sub(f)
            Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
            Dim antes = p.Ficheros(carpeta, "*.pdf")
            Dim texto As String = Nothing
            EnModal(Of Global.syveZo.C_Avisos_Facturas)(Sub() f.cmdCalcular.PerformClick(),
                Sub(m)
                    m.cmdNuevoAvisoFactura.PerformClick()
                    Celda(m.GridColegiados, "OnCellClick", 0)
                    m.cmdMasConceptos.PerformClick()
                    m.cmbConcepto.SelectedIndex = m.cmbConcepto.Items.IndexOf("Certificado colegial")
                    m.cmdAceptarConcepto.PerformClick()
                    m.cmdGuardarFactura.PerformClick()
                    texto = m.lblMensajes.Text
                    m.gridAvisos.Rows(0).Cells(0).Selected = True
                    m.cmdImprimirAviso.PerformClick()
                End Sub)
            Dim fila = p.Tabla("SELECT numfact, codcolegiado, importe, iva FROM AVISOS2015 WHERE numcontrato=1 AND concepto='Certificado colegial'").Rows.Cast(Of DataRow)().Last()
            Assert.Equal("Aviso " & CStr(fila("numfact")) & " guardado", texto)
            Assert.Equal(1, CInt(fila("codcolegiado")))
            Assert.Equal(15D, CDec(fila("importe")))
            Assert.Equal(21D, CDec(fila("iva")))
            Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(carpeta, "*.pdf", antes)))
            Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
            lector.Close()
            Assert.Contains("Certificado colegial", pagina)
        End Sub)
    End Sub
End Class

''' <summary>
''' Registers, agenda, help and web pages, statistics, listings, job-pool lists, disks and mass
''' mail (jobs J76 to J95), each from the start screen or the main menu.
''' </summary>
<Collection("Programa")>
Public Class ListadosTests
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
    End Sub

    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First()
    End Function

    Private Function Menu() As Global.syveZo.fPrincipal
        Return DirectCast(p.Principal, Global.syveZo.fPrincipal)
    End Function

    ' Windows of a type (MDI or not) that a step opened.
    Private Function Nuevas(Of T As Form)(paso As Action) As List(Of T)
        Return p.Ui(Function()
                        Dim antes = Application.OpenForms.OfType(Of T)().ToList()
                        paso()
                        Return Application.OpenForms.OfType(Of T)().Where(Function(f) Not antes.Contains(f)).ToList()
                    End Function)
    End Function

    ' Mono here has no program to open a web address with: Process.Start of a URL fails with
    ' Win32Exception ("Cannot find the specified file"). A step that opens a page either succeeds or
    ' fails there, from the handler named.
    Private Sub AbrePagina(manejador As String, paso As Action)
        Try
            p.Ui(paso)
        Catch ex As Exception
            Dim causa = If(ex.InnerException, ex)
            Assert.IsType(Of System.ComponentModel.Win32Exception)(causa)
            Assert.Contains("Process.Start", causa.StackTrace)
            Assert.Contains(manejador, causa.StackTrace)
        End Try
    End Sub

    ' What a step wrote on the console (the Internet Explorer stand-in notes each address there).
    Private Function Consola(paso As Action) As String
        Dim anterior = Console.Out
        Dim escrito As New IO.StringWriter
        Console.SetOut(escrito)
        Try
            p.Ui(paso)
        Finally
            Console.SetOut(anterior)
        End Try
        Return escrito.ToString()
    End Function

    ' The files a step wrote into the program's temporary folder (templates copied and filled) or
    ' that the Excel and Word stand-ins saved when shown; newest last.
    Private Function Escritos(paso As Action, Optional patron As String = "*") As List(Of String)
        Dim carpetas = {Global.syveZo.variables.G_PathReportsNET_temporales, Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida, Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida}
        Dim antes = carpetas.SelectMany(Function(c) p.Ficheros(c, patron)).ToList()
        If p.Principal.InvokeRequired Then p.Ui(paso) Else paso() ' inside a modal window's answer
        Return carpetas.SelectMany(Function(c) p.Ficheros(c, patron)).Except(antes).OrderBy(Function(f) IO.File.GetLastWriteTimeUtc(f)).ToList()
    End Function

    ' A workbook the program saved (under .xls too: the stand-in writes .xlsx content).
    Private Shared Function Hojas(fichero As String) As ClosedXML.Excel.XLWorkbook
        Return New ClosedXML.Excel.XLWorkbook(New IO.MemoryStream(IO.File.ReadAllBytes(fichero)))
    End Function

    <Fact>
    Public Sub J76_Registro_de_entradas_guarda_numera_y_busca()
        Dim f = Nuevas(Of Global.syveZo.frm_registros_generales)(Sub() Fondo().cmdCOAATRegEntrada.PerformClick()).Single()
        Dim anio = CDate(Global.syveZo.variables.G_FechaServidor_S).Year
        Dim numeros As New List(Of String)
        For Each asunto In {"SOLICITUD DE VISADO", "ALEGACIONES"}
            p.Ui(Sub()
                     numeros.Add(f.TB_Numero.Text)
                     f.cbo_datos.Text = "Instancia"
                     f.txtDatos3.Text = "AYUNTAMIENTO DE PRUEBA"
                     f.txt_datos2.Text = asunto
                     f.btn_guardar.PerformClick()
                 End Sub)
        Next
        Assert.Equal("RE/" & anio & "-00001", numeros(0))
        Assert.Equal("RE/" & anio & "-00002", numeros(1))
        Dim t = p.Tabla("SELECT renumeroentrada, reorigen, reconceptoasunto FROM registro_entradas ORDER BY renumeroentrada")
        Assert.Equal("ALEGACIONES", CStr(t.Select("renumeroentrada='" & numeros(1) & "'").Single()("reconceptoasunto")))
        ' After saving, the grid lists this month's entries, newest first, and the next number is proposed.
        p.Ui(Sub()
                 Assert.Equal(numeros(1), CStr(f.G_Busqueda.Rows(0).Cells(0).Value))
                 Assert.Equal("RE/" & anio & "-00003", f.TB_Numero.Text)
                 f.Close()
             End Sub)
    End Sub
    <Fact>
    Public Sub J77_Agenda_nuevo_aviso_se_lista_y_se_elimina()
        Dim g = Nuevas(Of Global.syveZo.fAgenda_grid)(Sub() Fondo().cmdUsuarios.PerformClick()).Single()
        Dim a = Nuevas(Of Global.syveZo.AvisoAgenda)(Sub() g.btn_nuevo.PerformClick()).Single()
        p.Ui(Sub()
                 Assert.Equal(Global.syveZo.variables.G_Login_S, a.cmbPara.Text)
                 a.txtTitulo.Text = "LLAMAR A PRUEBA"
                 a.txtObserv.Text = "Recordatorio de la agenda"
                 a.btn_guardar.PerformClick()
             End Sub)
        Dim fila = p.Tabla("SELECT id, para, pendiente FROM agenda_avisos WHERE tituloaviso=@p0", "LLAMAR A PRUEBA").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(Global.syveZo.variables.G_Login_S, CStr(fila("para")))
        Assert.True(CBool(fila("pendiente")))
        ' The grid lists it (pending, for this user, up to today); its double-click opens it to edit and delete.
        Dim filaGrid = p.Ui(Function() g.midatagrid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("Titulo").Value) = "LLAMAR A PRUEBA").Index)
        Dim m = Nuevas(Of Global.syveZo.AvisoAgenda)(Sub() Programa.DobleClic(g.midatagrid, filaGrid)).Single()
        p.Responder(DialogResult.OK)
        p.Ui(Sub()
                 Assert.Equal("Modificar Aviso", m.Text)
                 Assert.Equal("Recordatorio de la agenda", m.txtObserv.Text)
                 m.btnEliminar.PerformClick()
             End Sub)
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM agenda_avisos WHERE id=@p0", fila("id"))))
        p.Ui(Sub() g.Close())
    End Sub

    <Fact>
    Public Sub J78_Auzalan_abre_la_pagina_de_acceso()
        Assert.Contains("Internet Explorer: https://auzalan.net/views/login/login.aspx", Consola(Sub() Fondo().btnAuzalan.PerformClick()))
    End Sub

    <Fact>
    Public Sub J79_Formacion_abre_el_sitio_de_formacion()
        Assert.Contains("Internet Explorer: https://formacion.auzalan.net/project/login/login.aspx", Consola(Sub() Fondo().cmdformacion.PerformClick()))
    End Sub

    <Fact>
    Public Sub J80_La_ayuda_de_un_formulario_abre_su_pagina()
        Dim f = Nuevas(Of Global.syveZo.frm_registros_generales)(Sub() Fondo().cmdCOAATRegSalida.PerformClick()).Single()
        AbrePagina("frm_registros_generales.Button1_Click", Sub() f.Button1.PerformClick())
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J81_Gestor_de_contenido_abre_la_web()
        AbrePagina("fPrincipal.GestorDeContenidoToolStripMenuItem_Click", Sub() Menu().GestorDeContenidoToolStripMenuItem.PerformClick())
    End Sub
    ' The statistics window opens modally from Listados > Informes Estadísticos; its buttons are
    ' clicked while it is open.
    <Fact>
    Public Sub J82_Estadistica_por_municipios_y_memoria_anual()
        Dim municipios As List(Of String) = Nothing, anual As List(Of String) = Nothing
        p.Responder(Sub(f)
                        Dim est = DirectCast(f, Global.syveZo.ESTADISTICA)
                        est.tFecha1.Text = "01/01/2026"
                        est.CheckBox1.Checked = True
                        est.rdLocalidad.Checked = True
                        municipios = Escritos(Sub() est.Button1.PerformClick(), "*.xls*")
                        est.txtAnio1.Text = "2026"
                        anual = Escritos(Sub() est.Button3.PerformClick(), "*.xls*")
                        f.Close()
                    End Sub)
        p.Ui(Sub() Menu().InformesEstadísticosToolStripMenuItem.PerformClick())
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
        Assert.Equal("Estadística de trabajos profesionales 2026", memoria.Cell(2, 2).GetString())
    End Sub
End Class

''' <summary>Contracts (expedientes): search, create, edit, save, registry corrections, visa, prints, books.</summary>
<Collection("Programa")>
Public Class ContratosTests
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
        p.Preparar()
    End Sub

    ' fondo "contratos" opens (or brings back) the contracts' search.
    Private Function Busqueda() As Global.syveZo.fbusquedacon
        Return p.Ui(Function()
                        p.Fondo().cmdContratos.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasContratos
                        b.txt_busqueda0.Text = "" : b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = ""
                        b.txt_busqueda3.Text = "" : b.txt_busqueda4.Text = "" : b.txt_busqueda5.Text = ""
                        Return b
                    End Function)
    End Function

    ' Searches by expediente and double-clicks the first row: the contract's file.
    Private Function Abrir(expediente As String) As Global.syveZo.fCONTRATOS
        Dim b = Busqueda()
        Return p.Abiertos(Of Global.syveZo.fCONTRATOS)(Sub()
                                                            b.cbo_busqueda0.Text = "Expediente"
                                                            b.txt_busqueda0.Text = expediente
                                                            Programa.Clic(b.cmd_buscar)
                                                            ' The search finds codes containing the text; the row with this very code is opened.
                                                            Dim fila = b.fxg_busqueda.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = expediente)
                                                            Programa.DobleClic(b.fxg_busqueda, fila.Index)
                                                        End Sub).Single()
    End Function

    ' "nuevo" on the search: a blank contract saved at once with the next file code.
    Private Function Nuevo() As Global.syveZo.fCONTRATOS
        Dim b = Busqueda()
        Return p.Abiertos(Of Global.syveZo.fCONTRATOS)(Sub() Programa.Clic(b.cmdNuevo)).Single()
    End Function

    Private Function Contrato(f As Global.syveZo.fCONTRATOS) As DataRow
        Dim cod = p.Ui(Function() f.CodExpediente.Text)
        Return p.Tabla("SELECT * FROM contratos WHERE codexpediente=@p0", cod).Rows.Cast(Of DataRow)().Single()
    End Function

    ' "+" member on a contract: the members' search, a double-click on the member, 100 % in the InputBox.
    Private Sub AnadirColegiado(f As Global.syveZo.fCONTRATOS, nombre As String)
        p.Responder(Sub(b As Form)
                        Dim s = DirectCast(b, Global.syveZo.fbusquedacol)
                        s.BuscarSoloColegiados.Checked = True
                        s.cbo_busqueda0.Text = "Nombre"
                        s.txt_busqueda0.Text = nombre
                        s.Button1.PerformClick()
                        ' The InputBox above the search is answered from the same queue.
                        p.Responder(AddressOf Programa.Aceptar)
                        Programa.DobleClic(s.datagrid_busqueda, 0)
                    End Sub)
        p.Ui(Sub() f.cmdAnadirColegiado.PerformClick())
    End Sub

    ' "+" owner on a contract: the owners' search and a double-click on the owner.
    Private Sub AnadirPropietario(f As Global.syveZo.fCONTRATOS, nombre As String)
        p.Responder(Sub(b As Form)
                        Dim s = DirectCast(b, Global.syveZo.fbusquedapro)
                        s.cbo_busqueda0.Text = "Nombre"
                        s.txt_busqueda0.Text = nombre
                        s.Button1.PerformClick()
                        Programa.DobleClic(s.datagrid_busqueda, 0)
                    End Sub)
        p.Ui(Sub() f.cmdAnadirPropietario.PerformClick())
    End Sub

    ' Estadística: intervention type 1, private promoter, 100 m2 of dwellings above grade, Guardar; returns the statistics window's message.
    Private Function Estadistica(f As Global.syveZo.fCONTRATOS) As String
        Dim mensaje = ""
        p.Responder(Sub(b As Form)
                        Dim s = DirectCast(b, Global.syveZo.festadistica)
                        s.TColegiado37.Text = "1"
                        s.TColegiado46.Text = "A"
                        s.TColegiado49.Text = "100" : s.TColegiado50.Text = "100" : s.TColegiado55.Text = "100"
                        s.TColegiado53.Text = "90000"
                        s.CmdGuardar.PerformClick()
                        mensaje = s.LblMensaje.Text
                        s.Close()
                    End Sub)
        p.Ui(Sub() f.cmdEstadistica.PerformClick())
        Return mensaje
    End Function

    ' A new contract with a member, its statistics and the data a save requires, saved with Guardar.
    Private Function Completo() As Global.syveZo.fCONTRATOS
        Dim f = Nuevo()
        AnadirColegiado(f, "PRUEBA UNO")
        Assert.Equal("Guardado Correctamente", Estadistica(f))
        p.Ui(Sub()
                 f.ClaseTrabajo.Text = "DIRECCION DE OBRA"
                 f.CodPos.Text = "28001"
                 f.Provincia.Text = "MADRID"
                 f.Municipio.Text = "MADRID"
                 f.CnewDireccion.Text = "MAYOR"
                 f.CnewNumero.Text = "5"
                 f.cmdGuardar.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.lblmensajes.Text)
             End Sub)
        Return f
    End Function

    <Fact>
    Public Sub J26_Nuevo_contrato_se_guarda_con_su_expediente_estadistica_y_entrada()
        Dim f = Nuevo()
        Dim fila = Contrato(f)
        p.Ui(Sub()
                 Assert.Equal("Guardado Correctamente", f.lblmensajes.Text)
                 Assert.Equal(Global.syveZo.variables.G_FechaServidor_S.Date, CDate(f.FechaContrato.Text).Date)
                 f.Close()
             End Sub)
        Dim n = CLng(fila("ncontrato"))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM estadistica WHERE encontrato=@p0", n)))
        Assert.Equal("ENTRADA PAPEL", CStr(p.Valor("SELECT mov_denominacion FROM contrato_movimientos WHERE mov_ncontrato=@p0 AND mov_denominacion='ENTRADA PAPEL'", n)))
    End Sub

    <Fact>
    Public Sub J27_Anadir_colegiado_y_propietario_completar_estadistica_editar_y_guardar()
        Dim f = Nuevo()
        Dim n = CLng(Contrato(f)("ncontrato"))
        AnadirColegiado(f, "PRUEBA UNO")
        ' "+" owner: the owners' search and a double-click.
        AnadirPropietario(f, "PROMOTORA DE PRUEBA")
        ' Without the intervention type (Estadística) the contract is not saved.
        p.Ui(Sub()
                 f.ClaseTrabajo.Text = "DIRECCION DE OBRA"
                 f.CodPos.Text = "28001"
                 f.CnewDireccion.Text = "MAYOR"
                 f.CnewNumero.Text = "5"
                 f.Observaciones.Text = "OBRA EDITADA"
                 f.cmdGuardar.PerformClick()
                 Assert.Equal("Obligatorio: Estadisticas) Tipo de Intervención", f.lblmensajes.Text)
             End Sub)
        Assert.Equal("Guardado Correctamente", Estadistica(f))
        p.Ui(Sub()
                 Assert.True(f.cmdGuardar.Enabled)
                 f.cmdGuardar.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.lblmensajes.Text)
             End Sub)
        Dim fila = Contrato(f)
        Assert.Equal(n, CLng(fila("ncontrato")))
        Assert.Equal("DIRECCION DE OBRA", CStr(fila("clasetrabajo")))
        Assert.Equal(" MAYOR Nº 5", CStr(fila("emplazamiento")))
        Assert.Equal("OBRA EDITADA", CStr(fila("observaciones")))
        Assert.Equal("1", CStr(p.Valor("SELECT tipointervencionprofesional FROM estadistica WHERE encontrato=@p0", n)))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contratoscolegiados WHERE cncontrato=@p0 AND cccolegiado=1 AND porcentage=100", n)))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contratadopor WHERE cporcontrato=@p0 AND cporpropietario=1", n)))
        p.Ui(Sub() f.Close())
        ' The base contract, with the intervention type of its statistics, is edited and saved.
        f = Abrir("C-2025/00901")
        p.Ui(Sub()
                 f.Observaciones.Text = "OBRA BASE EDITADA"
                 f.cmdGuardar.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.lblmensajes.Text)
                 f.Close()
             End Sub)
    End Sub

    ' Runs a statement on the program's web (extranet) database, through its own connection.
    Private Function Extranet(sql As String, ParamArray valores() As Object) As Object
        Return p.Ui(Function()
                        Dim cmd As New SqlClient.SqlCommand(sql, Global.syveZo.variables.cnExtranet)
                        For i = 0 To valores.Length - 1
                            cmd.Parameters.AddWithValue("@p" & i, valores(i))
                        Next
                        Return cmd.ExecuteScalar()
                    End Function)
    End Function

    <Fact>
    Public Sub J25_Buscar_contratos_importa_los_de_la_web_y_abre_el_expediente()
        ' A contract registered on the web by member 1001, not yet imported.
        Extranet("INSERT INTO contratos (ncontrato, ccolegiado, c_gestioncobro, codexpediente, clasetrabajo, provincia, tipo, norma, estado, cestadoexportacion, fechaaltadig, fechacontrato) VALUES (525, 1, 0, 'W-2026/0525', 'VIVIENDA PAREADA', 'MADRID', 'DO', 'LOE', '1', 0, '2026-11-20', '2026-11-19')")
        Extranet("INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage) VALUES (525, 1, 100)")
        p.Valor("UPDATE variables SET vvalorf='2026-12-01 08:00:00' WHERE vnombre='FechaUltimaMigraciongalvaTorCloud'")
        Dim avisos = p.Modales.Count
        Dim f = Abrir("C-2026/00001")
        Assert.DoesNotContain(p.Modales.Skip(avisos), Function(m) m.Contains("no funciona") OrElse m.Contains("rechazado"))
        p.Ui(Sub()
                 Assert.Equal("C-2026/00001", f.CodExpediente.Text)
                 Assert.Equal("DIRECCION DE OBRA", f.ClaseTrabajo.Text)
                 f.Close()
             End Sub)
        ' The search first brought in the web contract, with its member, and marked it exported.
        Dim n = CLng(p.Valor("SELECT ncontrato FROM contratos WHERE observaciones LIKE 'galvaTor: W-2026/0525%'"))
        Assert.Equal("VIVIENDA PAREADA", CStr(p.Valor("SELECT clasetrabajo FROM contratos WHERE ncontrato=@p0", n)))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contratoscolegiados WHERE cncontrato=@p0 AND cccolegiado=1", n)))
        Assert.Equal(1L, CLng(Extranet("SELECT cestadoexportacion FROM contratos WHERE ncontrato=525")))
    End Sub

    <Fact>
    Public Sub J25_Un_contrato_de_la_web_sin_gestion_de_cobro_se_importa()
        ' A contract registered on the web whose c_gestioncobro was never set (NULL).
        Extranet("INSERT INTO contratos (ncontrato, ccolegiado, codexpediente, clasetrabajo, provincia, tipo, norma, estado, cestadoexportacion, fechaaltadig, fechacontrato) VALUES (526, 1, 'W-2026/0526', 'NAVE INDUSTRIAL', 'MADRID', 'DO', 'LOE', '1', 0, '2026-11-21', '2026-11-20')")
        Extranet("INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage) VALUES (526, 1, 100)")
        p.Valor("UPDATE variables SET vvalorf='2026-12-01 08:00:00' WHERE vnombre='FechaUltimaMigraciongalvaTorCloud'")
        Dim b = Busqueda()
        p.Ui(Sub() Programa.Clic(b.cmd_buscar))
        Assert.Equal(1L, CLng(Extranet("SELECT cestadoexportacion FROM contratos WHERE ncontrato=526")))
        Assert.Equal("NAVE INDUSTRIAL", CStr(p.Valor("SELECT clasetrabajo FROM contratos WHERE observaciones LIKE 'galvaTor: W-2026/0526%'")))
    End Sub

    ' A contract of two members and two owners: the search lists each of them once.
    <Fact>
    Public Sub J25_Un_contrato_de_dos_colegiados_y_dos_propietarios_los_lista_una_vez()
        p.Valor("INSERT INTO contratos (ncontrato, codexpediente, fechacontrato, clasetrabajo) VALUES (9701, 'C-2026/09701', '2026-03-01', 'REFORMA')")
        p.Valor("INSERT INTO propietarios (codpropietario, nombre) VALUES (9701, 'SEGUNDA PROMOTORA SL')")
        For Each c In {1, 2}
            p.Valor("INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage) VALUES (9701, @p0, 50)", c)
        Next
        For Each o In {1, 9701}
            p.Valor("INSERT INTO contratadopor (cporcontrato, cporpropietario, porcentaje) VALUES (9701, @p0, 50)", o)
        Next
        Dim b = Busqueda()
        p.Ui(Sub()
                 b.cbo_busqueda0.Text = "Expediente"
                 b.txt_busqueda0.Text = "C-2026/09701"
                 Programa.Clic(b.cmd_buscar)
                 Dim fila = b.fxg_busqueda.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(1).Value) = "C-2026/09701")
                 Assert.Equal("(1001) PRUEBA UNO, ANA, (1002) PRUEBA DOS, LUIS", CStr(fila.Cells("Colegiados").Value))
                 Assert.Equal("PROMOTORA DE PRUEBA SA, SEGUNDA PROMOTORA SL", CStr(fila.Cells("Propietarios").Value))
             End Sub)
    End Sub

    <Fact>
    Public Sub J28_Cambiar_fecha_de_entrada_y_eliminar_el_expediente()
        Dim f = Completo()
        Dim n = CLng(Contrato(f)("ncontrato"))
        ' Archivo > Cambiar Fecha Entrada: confirm, type the new date.
        p.Responder(DialogResult.OK)
        p.Responder(Sub(b As Form)
                        b.Controls.OfType(Of TextBox)().First().Text = "03/03/2026"
                        Programa.Aceptar(b)
                    End Sub)
        p.Ui(Sub() f.CambiarFechaEntradaToolStripMenuItem.PerformClick())
        Assert.Equal(New Date(2026, 3, 3), CDate(p.Valor("SELECT fechacontrato FROM contratos WHERE ncontrato=@p0", n)))
        ' Archivo > Eliminar el Expediente Actual: the contract and its rows go, the deletion is recorded.
        p.Responder(DialogResult.OK)
        p.Ui(Sub() f.DESVisarExpedienteToolStripMenuItem.PerformClick())
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM contratos WHERE ncontrato=@p0", n)))
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM estadistica WHERE encontrato=@p0", n)))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contrato_movimientos WHERE mov_ncontrato=@p0 AND mov_denominacion='Expediente Eliminado Voluntariamente'", n)))
        Assert.True(p.Ui(Function() f.IsDisposed OrElse Not f.Visible))
    End Sub

    ' The one file of a pattern written by a step anywhere under the program's folder (expediente
    ' folders are built from the contract's code, which repeats on a fresh database).
    Private Shared Function Escrito(patron As String, desde As Date) As String
        Dim escritos = IO.Directory.GetFiles(Application.StartupPath, patron, IO.SearchOption.AllDirectories).Where(Function(x) IO.File.GetLastWriteTime(x) >= desde).ToArray()
        Assert.True(escritos.Length = 1, escritos.Length & " ficheros escritos " & patron)
        Return escritos(0)
    End Function

    ' The text the pages show of a filled and flattened PDF: the streams of the form XObjects their
    ' resources name (each flattened field is one), nested ones too; an earlier value of a field
    ' that was written again is in the file but not among these.
    Private Shared Function TextoPaginas(fichero As String) As String
        Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(fichero))
        Dim texto As New System.Text.StringBuilder
        Dim pendientes As New Stack(Of iTextSharp.text.pdf.PdfDictionary)
        For i = 1 To lector.NumberOfPages
            pendientes.Push(lector.GetPageN(i).GetAsDict(iTextSharp.text.pdf.PdfName.Resources))
        Next
        While pendientes.Count > 0
            Dim xobjetos = pendientes.Pop()?.GetAsDict(iTextSharp.text.pdf.PdfName.Xobject)
            If xobjetos Is Nothing Then Continue While
            For Each nombre In xobjetos.Keys
                Dim flujo = TryCast(iTextSharp.text.pdf.PdfReader.GetPdfObject(xobjetos.Get(nombre)), iTextSharp.text.pdf.PrStream)
                If flujo Is Nothing Then Continue For
                texto.Append(System.Text.Encoding.GetEncoding(28591).GetString(iTextSharp.text.pdf.PdfReader.GetStreamBytes(flujo)))
                pendientes.Push(flujo.GetAsDict(iTextSharp.text.pdf.PdfName.Resources))
            Next
        End While
        lector.Close()
        Return texto.ToString()
    End Function

    ' The PDF's text: its streams, inflated where compressed (iTextSharp writes FlateDecode).
    Private Shared Function TextoPdf(fichero As String) As String
        Dim latin = System.Text.Encoding.GetEncoding(28591)
        Dim bytes = Programa.Leer(fichero)
        Dim todo = latin.GetString(bytes)
        Dim texto As New System.Text.StringBuilder(todo)
        Dim i = todo.IndexOf("stream" & vbLf)
        While i >= 0
            Dim inicio = i + 7
            Dim fin = todo.IndexOf("endstream", inicio)
            If fin < 0 Then Exit While
            Try
                Using z As New IO.Compression.DeflateStream(New IO.MemoryStream(bytes, inicio + 2, fin - inicio - 2), IO.Compression.CompressionMode.Decompress), r As New IO.StreamReader(z, latin)
                    texto.Append(r.ReadToEnd())
                End Using
            Catch
            End Try
            i = todo.IndexOf("stream" & vbLf, fin + 9)
        End While
        Return texto.ToString()
    End Function

    <Fact>
    Public Sub J33_Datos_del_contrato_en_PDF()
        Dim f = Completo()
        Dim cod = p.Ui(Function() f.CodExpediente.Text)
        Dim antes = Now.AddSeconds(-1)
        Dim avisos = p.Modales.Count
        p.Ui(Sub() f.DatosContratoToolStripMenuItem.PerformClick())
        ' Only the last step, showing the PDF (Process.Start), fails here: Mono has no viewer.
        Assert.Equal({"MessageBoxForm Incidencia al crear archivo"}, p.Modales.Skip(avisos).ToArray())
        Dim pdf = Escrito("*_DatosContrato.pdf", antes)
        Assert.Contains("(" & cod & ")", TextoPdf(pdf))
        p.Ui(Sub() f.Close())
        ' A paper contract with no folder of its own: the PDF is a temporary file.
        p.Valor("UPDATE contratos SET crutacarpeta='' WHERE codexpediente=@p0", cod)
        f = Abrir(cod)
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim previos = p.Ficheros(temporales, "*.pdf")
        p.Ui(Sub() f.DatosContratoToolStripMenuItem.PerformClick())
        ' The PDF and the copy of its first page that is shown.
        Dim nuevos = p.Ficheros(temporales, "*.pdf").Except(previos).ToArray()
        Assert.Equal(2, nuevos.Length)
        Assert.All(nuevos, Sub(n) Assert.Contains("(" & cod & ")", TextoPdf(n)))
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J33_Datos_del_contrato_con_mas_movimientos_de_los_que_caben_en_dos_paginas()
        Dim f = Completo()
        Dim n = Contrato(f)("ncontrato")
        ' 120 movements: more lines than the template's two pages hold.
        p.Valor("INSERT INTO contrato_movimientos (mov_denominacion, mov_descripcion, mov_fecha, mov_ncontrato) VALUES " & String.Join(", ", Enumerable.Range(1, 120).Select(Function(i) "('MOV " & i & "', 'NOTA', '2026-03-01', @p0)")), n)
        Dim antes = Now.AddSeconds(-1)
        p.Ui(Sub() f.DatosContratoToolStripMenuItem.PerformClick())
        Dim texto = TextoPdf(Escrito("*_DatosContrato.pdf", antes))
        Assert.All(Enumerable.Range(1, 120), Sub(i) Assert.Contains("(MOV " & i & ")", texto))
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J33_Hoja_de_encargo_de_Badajoz_con_representante_sin_CIF()
        Dim f = Completo()
        ' A representative kept without a tax ID, as a contract imported from the web keeps it.
        p.Valor("UPDATE contratos SET representante='REPRESENTANTE SIN CIF', representante_cif=NULL WHERE codexpediente=@p0", p.Ui(Function() f.CodExpediente.Text))
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim antes = p.Ficheros(temporales, "*.pdf")
        CambiarColegio("BADAJOZ")
        Try
            p.Ui(Sub() f.HojaDeEncargoToolStripMenuItem.PerformClick())
        Finally
            CambiarColegio("MADRID")
        End Try
        ' The note goes on past the representative: the kind of work is filled too.
        Dim texto = TextoPdf(p.Nuevo(temporales, "*.pdf", antes))
        Assert.Contains("REPRESENTANTE SIN CIF", texto)
        Assert.Contains("DIRECCION DE OBRA", texto)
        p.Ui(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub J33_Hoja_de_encargo_de_Navarra_con_destino_principal_y_clase_de_promotor()
        Dim f = Completo()
        ' Main use 21 and promoter class Q: each goes to its own box of the note.
        p.Valor("UPDATE estadistica SET destinoprincipal=21, clasepromotor='Q' WHERE encontrato=@p0", CLng(Contrato(f)("ncontrato")))
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim antes = p.Ficheros(temporales, "*.pdf")
        CambiarColegio("NAVARRA")
        Try
            p.Ui(Sub() f.HojaDeEncargoToolStripMenuItem.PerformClick())
        Finally
            CambiarColegio("MADRID")
        End Try
        Dim texto = TextoPaginas(p.Nuevo(temporales, "*.pdf", antes))
        Assert.Contains("(21)", texto)
        Assert.Contains("(Q)", texto)
        p.Ui(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub J37_Libros_de_ordenes_y_de_incidencias_crear_imprimir_y_eliminar()
        Dim f = Completo()
        Dim n = CLng(Contrato(f)("ncontrato"))
        Dim mensaje = ""
        ' Two books; the older one (second row, newest first) is chosen and deleted (Eliminar asks OK).
        p.Responder(Sub(b As Form)
                        Dim l = DirectCast(b, Global.syveZo.C_LibroOrdenes)
                        Programa.Clic(l.cmdNuevo)
                        mensaje = l.LblMensajes.Text
                        Programa.Clic(l.cmdNuevo)
                        l.GridLibroOrdenes.CurrentCell = l.GridLibroOrdenes.Rows(1).Cells("lonumero")
                        Programa.Clic(l.CmdEliminar)
                        l.Close()
                    End Sub)
        p.Responder(DialogResult.OK)
        p.Ui(Sub() f.LibroDeÓrdenesToolStripMenuItem.PerformClick())
        Assert.Equal("LIBRO CREADO CORRECTAMENTE", mensaje)
        Dim fila = p.Tabla("SELECT lonumero, lodireccion FROM libroordenes WHERE locontrato=@p0", n).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(CLng(p.Valor("SELECT MAX(lonumero) FROM libroordenes")), CLng(fila("lonumero")))
        ' The incidence book: two books, the PDF of the chosen one names the contract's technician, then it is deleted.
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim antes = p.Ficheros(temporales, "*.pdf")
        p.Responder(Sub(b As Form)
                        Dim l = DirectCast(b, Global.syveZo.C_LibroIncidencias)
                        Programa.Clic(l.cmdGuardar)
                        Programa.Clic(l.cmdGuardar)
                        l.GridLibroIncidencias.CurrentCell = l.GridLibroIncidencias.Rows(1).Cells("linumero")
                        Programa.Clic(l.cmdImprimir)
                        Programa.Clic(l.CmdEliminar)
                        l.Close()
                    End Sub)
        p.Responder(DialogResult.OK)
        p.Ui(Sub() f.LibroDeIncidenciasToolStripMenuItem.PerformClick())
        Dim pdf = TextoPdf(p.Nuevo(temporales, "*.pdf", antes))
        Assert.Contains("PRUEBA UNO", pdf)
        Dim libros = p.Tabla("SELECT linumero FROM libroincidencias WHERE licontrato=@p0", CStr(n))
        Assert.Equal(CLng(p.Valor("SELECT MAX(linumero) FROM libroincidencias")), CLng(libros.Rows.Cast(Of DataRow)().Single()("linumero")))
        ' Granada's Libro de Órdenes PDF states the contract's end date.
        p.Ui(Sub() f.FechaFin.Text = "30/06/2027")
        Dim desde = Now.AddSeconds(-1)
        CambiarColegio("GRANADA")
        Try
            p.Ui(Sub() f.LibroDeÓrdenesPDFToolStripMenuItem.PerformClick())
        Finally
            CambiarColegio("MADRID")
        End Try
        Assert.Contains("30/06/2027", TextoPdf(Escrito("LibroOrdenes.pdf", desde)))
        p.Ui(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub J35_Panel_MUSAAT_agrega_un_alta()
        ' A member insured with MUSAAT (modality BASICA), added to a new contract.
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, apellidos, dni, poblacion, provincia, situacion, csituacion, acreditado, delegacion, sociedad, conmusat, musaatplus) VALUES (9351, '9351', 'ASEGURADO CONTRATO, BEA', 'ASEGURADO CONTRATO', '93510000A', 'MADRID', 'MADRID', 'Alta', 'Ejerciente', 'Residente', '1', 0, 1, 'BASICA')")
        Dim f = Completo()
        AnadirColegiado(f, "ASEGURADO CONTRATO")
        Dim n = CLng(Contrato(f)("ncontrato"))
        Dim m = p.Ui(Function()
                         f.Button1.PerformClick()
                         Return Application.OpenForms.OfType(Of Global.syveZo.fComunicacionesMUSAAT)().Last()
                     End Function)
        p.Ui(Sub()
                 Assert.Equal({"ASEGURADO CONTRATO BEA"}, m.ComboBox2.Items.Cast(Of String)().ToArray())
                 m.ComboBox1.Text = "1 - Alta"
                 m.ComboBox2.Text = "ASEGURADO CONTRATO BEA"
                 m.Button1.PerformClick()
             End Sub)
        Dim fila = p.Tabla("SELECT t_visado_reg, ccolegiado, porcetage, generada FROM musaat_historico_mensual WHERE ncontrato=@p0", n).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(1L, CLng(fila("t_visado_reg")))
        Assert.Equal(9351L, CLng(fila("ccolegiado")))
        Assert.Equal(100.0, CDbl(fila("porcetage")))
        p.Ui(Sub()
                 Assert.Equal(1, m.datagrid_busqueda.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                 m.Close()
                 f.Close()
             End Sub)
    End Sub
    <Fact>
    Public Sub J32_Oficio_al_ayuntamiento_en_Word()
        Dim f = Completo()
        Dim antes = Now.AddSeconds(-1)
        p.Ui(Sub() f.OficioAyuntamientoToolStripMenuItem.PerformClick())
        Dim texto = Programa.TextoDocx(Escrito("OficioAyto.doc", antes))
        Assert.Contains("DIRECCION DE OBRA", texto)
        Assert.Contains("MAYOR", texto)
        Assert.Contains("(1001) PRUEBA UNO, ANA", texto)
        ' Granada's Oficio Ayuntamiento PDF of a contract ticked for registration only says REGISTRADO.
        p.Ui(Sub()
                 f.Cctp.Checked = False
                 f.cchkRedap.Checked = True
             End Sub)
        antes = Now.AddSeconds(-1)
        CambiarColegio("GRANADA")
        Try
            p.Ui(Sub() f.OficioAyuntamientoPDFToolStripMenuItem.PerformClick())
        Finally
            CambiarColegio("MADRID")
        End Try
        Assert.Contains("REGISTRADO", TextoPdf(Escrito("OficioAyto.pdf", antes)))
        ' Oficio Ayuntamiento PDF in Tenerife, for a contract of two owners: the letter names both.
        p.Valor("INSERT INTO propietarios (codpropietario, nombre, cif, direccion, cp, municipio, provincia) VALUES (9321, 'SEGUNDA PROPIETARIA SL', 'B00009321', 'CALLE DOS 2', '28002', 'MADRID', 'MADRID')")
        AnadirPropietario(f, "PROMOTORA DE PRUEBA")
        AnadirPropietario(f, "SEGUNDA PROPIETARIA")
        antes = Now.AddSeconds(-1)
        CambiarColegio("TENERIFE")
        Try
            p.Ui(Sub() f.OficioAyuntamientoPDFToolStripMenuItem.PerformClick())
        Finally
            CambiarColegio("MADRID")
        End Try
        Dim pdf = TextoPdf(Escrito("oficioayto*.pdf", antes))
        Assert.Contains("PROMOTORA DE PRUEBA SA", pdf)
        Assert.Contains("SEGUNDA PROPIETARIA SL", pdf)
        p.Ui(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub J34_Renuncia_del_colegiado_con_fecha_y_porcentaje()
        ' Imprimir > Renuncias, then Reanudación de obras (both dates as offered), two members without a
        ' title and an owner: each letter joins the members with " y "; in Asturias (prefix AS) the
        ' owner's site line parts the staircase from the town.
        Dim g = Completo()
        AnadirColegiado(g, "PRUEBA DOS")
        AnadirPropietario(g, "PROMOTORA DE PRUEBA")
        p.Ui(Sub() g.CnewEscalera.Text = "B")
        Dim antes = Now.AddSeconds(-1)
        p.Ui(Sub() g.RenunciasToolStripMenuItem.PerformClick())
        For Each carta In {"*RenunciaPromotor1.docx", "RenunciaAyto.docx"}
            Assert.Contains("PRUEBA UNO y ", Programa.TextoDocx(Escrito(carta, antes)))
        Next
        Dim prefijo = Global.syveZo.variables.G_ProvinciaColegio_Prefijo
        Try
            Global.syveZo.variables.G_ProvinciaColegio_Prefijo = "AS"
            p.Ui(Sub() g.RenunciasToolStripMenuItem.PerformClick())
        Finally
            Global.syveZo.variables.G_ProvinciaColegio_Prefijo = prefijo
        End Try
        Assert.Contains("B, MADRID", Programa.TextoDocx(Escrito("*RenunciaCliente1.docx", antes)))
        antes = Now.AddSeconds(-1)
        p.Responder(AddressOf Programa.Aceptar)
        p.Responder(AddressOf Programa.Aceptar)
        p.Ui(Sub() g.ReanudaciónDeObrasToolStripMenuItem.PerformClick())
        For Each carta In {"ReanudacionobraAyto.docx", "ReanudacionobraInspeccionTrabajo1.docx", "ReanudacionobraAparejadores1.docx"}
            Assert.Contains("PRUEBA UNO y ", Programa.TextoDocx(Escrito(carta, antes)))
        Next
        p.Ui(Sub() g.Close())
        Dim f = Completo()
        Dim n = CLng(Contrato(f)("ncontrato"))
        Dim notas As String = Nothing
        p.Responder(Sub(b As Form)
                        Dim r = DirectCast(b, Global.syveZo.fRenuncias)
                        r.avisoFecha.Text = "10/12/2026"
                        r.txtPorcentaje.Text = "40"
                        r.txtObserv.Text = "DEJA LA OBRA"
                        r.btn_guardar.PerformClick()
                        notas = r.txtObservaciones.Text
                        r.Button2.PerformClick()
                    End Sub)
        p.Ui(Sub()
                 f.GridColegiados.CurrentCell = f.GridColegiados.Rows(0).Cells("CColegiadoOficial")
                 f.Button2.PerformClick()
             End Sub)
        Dim fila = p.Tabla("SELECT ccfecharenuncia0, porcentage FROM contratoscolegiados WHERE cncontrato=@p0 AND cccolegiado=1", n).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(New Date(2026, 12, 10), CDate(fila("ccfecharenuncia0")))
        Assert.Equal(40.0, CDbl(fila("porcentage")))
        Assert.Equal("Fecha de Renuncia 10/12/2026: DEJA LA OBRA - porcentaje de renuncia: 40%", CStr(p.Valor("SELECT mov_descripcion FROM contrato_movimientos WHERE mov_ncontrato=@p0 AND mov_denominacion='RENUNCIA'", n)))
        ' The note is listed in the window's observations.
        Assert.Contains("DEJA LA OBRA", notas)
        p.Ui(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub J29_Visar_un_contrato()
        Dim f = Completo()
        Dim n = CLng(Contrato(f)("ncontrato"))
        p.Ui(Sub()
                 f.Cctp.Checked = True
                 f.cmdVisado.PerformClick()
                 Assert.True(f.lblVisado.Visible)
                 Assert.NotEqual("", f.CodVisado.Text)
             End Sub)
        Dim fila = Contrato(f)
        Assert.True(CBool(fila("visar")))
        Assert.Equal(p.Ui(Function() f.CodVisado.Text), CStr(fila("codvisado")))
        Assert.Equal(Global.syveZo.variables.G_FechaServidor_S.Date, CDate(fila("fechavisado")).Date)
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contrato_movimientos WHERE mov_ncontrato=@p0 AND mov_denominacion='VISADO'", n)))
        Assert.Equal(0L, CLng(p.Valor("SELECT vvalori FROM variables WHERE vnombre='CalculandoCodigoVisado'")))
        p.Ui(Sub() f.Close())
        ' Burgos registers a contract under its file code.
        f = Completo()
        p.Ui(Sub()
                 f.Cctp.Checked = False
                 f.cchkRedap.Checked = True
             End Sub)
        CambiarColegio("BURGOS")
        Try
            p.Ui(Sub() f.cmdVisado.PerformClick())
        Finally
            CambiarColegio("MADRID")
        End Try
        fila = Contrato(f)
        Assert.True(CBool(fila("visar")))
        Assert.Equal(CStr(fila("codexpediente")), CStr(fila("codvisado")))
        p.Ui(Sub() f.Close())
    End Sub
    <Fact>
    Public Sub J36_Visar_un_contrato_de_un_asegurado_en_Catalana_lo_registra_y_Exportar_lo_envia_a_la_web()
        p.Valor("INSERT INTO colegiados (ccolegiado, ccolegiadooficial, nombre, apellidos, dni, poblacion, provincia, situacion, csituacion, acreditado, delegacion, sociedad, conmusat, musaatplus) VALUES (9361, '9361', 'ASEGURADO CATALANA, IVO', 'ASEGURADO CATALANA', '93610000B', 'MADRID', 'MADRID', 'Alta', 'Ejerciente', 'Residente', '1', 0, 0, 'DORTENO')")
        p.Valor("INSERT INTO colegiados_dorteno (ccolegiado, ccolegiadooficial, zur_pol, zur_codcolegiado) VALUES (9361, '9361', 'POL-9361', 'Z9361')")
        Dim f = Completo()
        AnadirColegiado(f, "ASEGURADO CATALANA")
        AnadirPropietario(f, "PROMOTORA DE PRUEBA")
        Dim n = CLng(Contrato(f)("ncontrato"))
        ' Visar opens the Catalana Occidente (Dorteno) window; "nuevo" registers the contract.
        Dim filas = -1
        p.Responder(Sub(b As Form)
                        Dim d = DirectCast(b, Global.syveZo.Dorteno)
                        ' The window that "nuevo" opens above is answered from the same queue.
                        p.Responder(AddressOf Programa.Aceptar)
                        Programa.Clic(d.cmdNuevo)
                        filas = d.GridDorteno.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow)
                        d.Close()
                    End Sub)
        p.Ui(Sub()
                 f.Cctp.Checked = True
                 f.cmdVisado.PerformClick()
             End Sub)
        Dim reg = p.Tabla("SELECT * FROM dorteno_registros WHERE zur_ncontrato=@p0", n)
        Assert.Equal(1, reg.Rows.Count)
        Assert.Equal(p.Ui(Function() f.CodExpediente.Text), CStr(reg.Rows(0)("codexpediente")))
        Assert.Equal(9361L, CLng(reg.Rows(0)("zur_codcolegiado")))
        Assert.Equal(1, filas)
        p.Ui(Sub() f.Close())
        ' Exportar, on a contract the search brought in from the web with its statistics, sends them back to galvaTorCloud.
        Extranet("INSERT INTO contratos (ncontrato, ccolegiado, c_gestioncobro, codexpediente, clasetrabajo, provincia, tipo, norma, estado, cestadoexportacion, fechaaltadig, fechacontrato) VALUES (536, 1, 0, 'W-2026/0536', 'VIVIENDA ADOSADA', 'MADRID', 'DO', 'LOE', '1', 0, '2026-11-20', '2026-11-19')")
        Extranet("INSERT INTO contratoscolegiados (cncontrato, cccolegiado, porcentage) VALUES (536, 1, 100)")
        Extranet("INSERT INTO estadistica (encontrato, tipoobra, tipointervencionprofesional) VALUES (536, '1', '12')")
        p.Valor("UPDATE variables SET vvalorf='2026-12-01 08:00:00' WHERE vnombre='FechaUltimaMigraciongalvaTorCloud'")
        Dim buscador = Busqueda()
        p.Ui(Sub() Programa.Clic(buscador.cmd_buscar))
        Dim web = Abrir(CStr(p.Valor("SELECT codexpediente FROM contratos WHERE cncontratoexportacion=536")))
        Dim avisos = p.Modales.Count
        p.Ui(Sub() web.cmdExportar.PerformClick())
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("Proceso COMPLETADO correctamente"))
        p.Ui(Sub() web.Close())
    End Sub

    ' zalvovel > Cambiar Colegio: the province typed in the first box, the prefix kept unless one is given.
    Private Sub CambiarColegio(provincia As String, Optional prefijo As String = Nothing)
        p.Responder(Sub(b As Form)
                        b.Controls.OfType(Of TextBox)().First().Text = provincia
                        Programa.Aceptar(b)
                    End Sub)
        p.Responder(If(prefijo Is Nothing, New Action(Of Form)(AddressOf Programa.Aceptar), Programa.Escribir(prefijo)))
        p.Ui(Sub() DirectCast(p.Principal, Global.syveZo.fPrincipal).CambiarColegioToolStripMenuItem.PerformClick())
    End Sub

    ' A one-page PDF made with the program's PDF library.
    Private Shared Function PdfNuevo() As Byte()
        Using salida As New IO.MemoryStream()
            Dim documento As New iTextSharp.text.Document()
            iTextSharp.text.pdf.PdfWriter.GetInstance(documento, salida)
            documento.Open()
            documento.Add(New iTextSharp.text.Paragraph("Memoria del proyecto"))
            documento.Close()
            Return salida.ToArray()
        End Using
    End Function

    ' FICHEROS opens the signing screen on the contract's folder; a new PDF put there ("Actual." lists
    ' it) is selected before each click of the step. The closed screen is disposed afterwards: left
    ' undisposed it keeps the message boxes it owned, and Mono fails finalizing them at the end.
    ' Returns the Explorer starts of the step, once the number expected have come.
    Private Function Firmar(f As Global.syveZo.fCONTRATOS, pdf As Byte(), paso As Action(Of Global.syveZo.fFirmaDigital, Action), Optional exploradores As Integer = 0) As String()
        Dim ventana As Form = Nothing
        p.Responder(Sub(b As Form)
                        Dim d = DirectCast(b, Global.syveZo.fFirmaDigital)
                        ventana = d
                        Dim nombre = Guid.NewGuid().ToString("N") & ".pdf"
                        IO.File.WriteAllBytes(IO.Path.Combine(d.txtRuta.Text, nombre), pdf)
                        Dim seleccionar = Sub()
                                              d.cmdLimpiar.PerformClick()
                                              d.DGridFicheros.ClearSelection()
                                              d.DGridFicheros.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("Fichero").Value) = nombre).Selected = True
                                          End Sub
                        paso(d, seleccionar)
                        d.Close()
                    End Sub)
        Return p.Iniciados("explorer", exploradores, Sub()
                                                         f.cmdFirmaDigital.PerformClick()
                                                         ventana.Dispose()
                                                     End Sub)
    End Function

    ' The signings that reached FirmarDocumento and stopped at the certificate (each logs Incidencia-97).
    Private Function Firmas() As Long
        Return CLng(p.Valor("SELECT COUNT(*) FROM logs WHERE incidencia='Incidencia-97'"))
    End Function

    ' A step run with another college (zalvovel > Cambiar Colegio). Signing ends at the licence check
    ' (dey), which ends the program: with a wrong certificate password, as a user may type it, each
    ' signing stops at the certificate, just before that check.
    Private Sub EnColegioConClaveErronea(provincia As String, paso As Action, Optional prefijo As String = Nothing)
        Dim clave = Global.syveZo.variables.G_pass_Certificado_COAATIE
        Dim prefijoAntes = Global.syveZo.variables.G_ProvinciaColegio_Prefijo
        CambiarColegio(provincia, prefijo)
        Try
            Global.syveZo.variables.G_pass_Certificado_COAATIE = "clave errónea"
            paso()
        Finally
            Global.syveZo.variables.G_pass_Certificado_COAATIE = clave
            CambiarColegio("MADRID", prefijoAntes)
        End Try
    End Sub

    <Fact>
    Public Sub J29_Carpeta_muestra_en_el_explorador_la_carpeta_del_expediente()
        ' A new contract, saved, and the base contract after a save: each folder stored as yyyy\C_yyyy_nnnnn\.
        Dim f = Completo()
        Carpeta(f, p.Ui(Function() f.CodExpediente.Text))
        p.Ui(Sub() f.Close())
        f = Abrir("C-2025/00901")
        p.Ui(Sub() f.cmdGuardar.PerformClick())
        Carpeta(f, "C-2025/00901")
        p.Ui(Sub() f.Close())
    End Sub

    ' FICHEROS, then Carpeta on the signing screen: Explorer gets the whole path of the contract's
    ' folder, the one whose files the screen lists.
    Private Sub Carpeta(f As Global.syveZo.fCONTRATOS, expediente As String)
        Dim listado As String = Nothing
        Dim ruta = Firmar(f, PdfNuevo(), Sub(d, seleccionar)
                                             seleccionar()
                                             listado = CStr(d.DGridFicheros.SelectedRows(0).Cells("Ruta").Value)
                                             d.CmdCarpeta.PerformClick()
                                         End Sub, 1).Single()
        Dim carpeta = IO.Path.Combine(Global.syveZo.variables.G_PathExpedientesAntiguosWeb, Mid(expediente, 3, 4), "C_" & Mid(expediente, 3, 4) & "_" & Mid(expediente, 8, 5))
        Assert.Equal(carpeta, ruta.TrimEnd(IO.Path.DirectorySeparatorChar))
        Assert.True(IO.Directory.Exists(ruta), ruta)
        Assert.Equal(carpeta, IO.Path.GetDirectoryName(listado))
    End Sub

    <Fact>
    Public Sub J29_Granada_visa_registra_y_certifica_el_fin_de_obra_de_los_ficheros_seleccionados()
        Dim f = Completo()
        Dim antes = Firmas()
        EnColegioConClaveErronea("GRANADA", Sub() Firmar(f, PdfNuevo(), Sub(d, seleccionar)
                                                                           For Each boton In {d.cmdSellar, d.CmdRegistar, d.cmdCFO}
                                                                               seleccionar()
                                                                               boton.PerformClick()
                                                                           Next
                                                                       End Sub))
        ' Each button stamped the file and went on to sign it.
        Assert.Equal(antes + 3, Firmas())
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J29_CFO_de_Caceres_y_de_Cordoba_con_la_firma_de_su_provincia()
        Dim f = Completo()
        Dim antes = Firmas()
        Dim avisos = p.Modales.Count
        Dim sinMetodo As Long
        EnColegioConClaveErronea("CACERES", Sub() Firmar(f, PdfNuevo(), Sub(d, seleccionar)
                                                                           seleccionar()
                                                                           d.cmdVisadoBadajoz.PerformClick()
                                                                           sinMetodo = Firmas()
                                                                           f.Cctp.Checked = True
                                                                           seleccionar()
                                                                           d.cmdVisadoBadajoz.PerformClick()
                                                                       End Sub))
        ' Cáceres's CFO asks first for the contract's method (Badajoz's visa signed without it).
        Assert.Contains(p.Modales.Skip(avisos), Function(m) m.Contains("No se ha elegido en el contrato el método 4)"))
        Assert.Equal(antes, sinMetodo)
        Assert.Equal(antes + 1, Firmas())
        ' Córdoba's CFO makes its stamp image (its shield with the expedient) and signs with it.
        Dim temporales = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim sellos = p.Ficheros(temporales, "*.png")
        EnColegioConClaveErronea("CORDOBA", Sub() Firmar(f, PdfNuevo(), Sub(d, seleccionar)
                                                                           seleccionar()
                                                                           d.cmdVisadoBadajoz.PerformClick()
                                                                       End Sub))
        p.Nuevo(temporales, "*.png", sellos)
        Assert.Equal(antes + 2, Firmas())
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J29_Verificar_la_firma_de_un_fichero_con_los_certificados_publicos()
        ' PDFs signed with the college's certificate (the one the build makes, its public part among the
        ' certificates the signing screen lists) and with another key, one altered after signing, one unsigned.
        Dim pfx = IO.Path.Combine(Application.StartupPath, "..", "..", "..", "..", "src", "bin", "Debug", "net48", "datos", "certificados", "colegio.pfx")
        Dim certificado As New Security.Cryptography.X509Certificates.X509Certificate2(pfx, CStr(p.Valor("SELECT vvalors FROM variables WHERE vnombre='pass_Certificado_COAATIE'")), Security.Cryptography.X509Certificates.X509KeyStorageFlags.Exportable)
        Dim firmado = Function(clave As Org.BouncyCastle.Crypto.AsymmetricKeyParameter, cer As Org.BouncyCastle.X509.X509Certificate)
                         Dim salida As New IO.MemoryStream()
                         Dim stamper = iTextSharp.text.pdf.PdfStamper.CreateSignature(New iTextSharp.text.pdf.PdfReader(PdfNuevo()), salida, "\"c, Nothing, True)
                         iTextSharp.text.pdf.security.MakeSignature.SignDetached(stamper.SignatureAppearance, New iTextSharp.text.pdf.security.PrivateKeySignature(clave, "SHA-256"), {cer}, Nothing, Nothing, Nothing, 0, iTextSharp.text.pdf.security.CryptoStandard.CMS)
                         Return salida.ToArray()
                     End Function
        Dim colegio = firmado(Org.BouncyCastle.Security.DotNetUtilities.GetKeyPair(certificado.PrivateKey).Private, New Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(certificado.RawData))
        Dim generador As New Org.BouncyCastle.Crypto.Generators.RsaKeyPairGenerator()
        generador.Init(New Org.BouncyCastle.Crypto.KeyGenerationParameters(New Org.BouncyCastle.Security.SecureRandom(), 2048))
        Dim otra = generador.GenerateKeyPair()
        Dim otroCer As New Org.BouncyCastle.X509.X509V3CertificateGenerator()
        otroCer.SetSerialNumber(Org.BouncyCastle.Math.BigInteger.One)
        otroCer.SetIssuerDN(New Org.BouncyCastle.Asn1.X509.X509Name("CN=Otra firma"))
        otroCer.SetSubjectDN(New Org.BouncyCastle.Asn1.X509.X509Name("CN=Otra firma"))
        otroCer.SetNotBefore(Date.Today.AddDays(-1)) : otroCer.SetNotAfter(Date.Today.AddYears(1))
        otroCer.SetPublicKey(otra.Public)
        Dim otraFirma = firmado(otra.Private, otroCer.Generate(New Org.BouncyCastle.Crypto.Operators.Asn1SignatureFactory("SHA256WITHRSA", otra.Private)))
        ' The altered one: its header's version changed, within the signed bytes.
        Dim alterado = CType(colegio.Clone(), Byte())
        alterado(7) = If(alterado(7) = AscW("4"c), AscW("5"c), AscW("4"c))
        Dim f = Completo()
        Dim estados As New List(Of String)
        For Each pdf In {colegio, otraFirma, alterado, PdfNuevo()}
            Firmar(f, pdf, Sub(d, seleccionar)
                               seleccionar()
                               d.TabControl1.SelectedTab = d.tabVerificar
                               d.cmdVerificar_v1.PerformClick()
                               estados.Add(d.lblMensaje.Text.Split(":"c).Last().Trim())
                           End Sub)
        Next
        Assert.Equal({"FIRMA VÁLIDA", "FIRMA NO VÁLIDA", "FIRMA NO VÁLIDA", "SIN FIRMA"}, estados)
        p.Ui(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub J30_Automatizar_visa_y_factura_por_cargo_en_cuenta_y_no_carga_a_quien_no_eligio_forma_de_pago()
        ' Alicante's Automat on the signing screen (FICHEROS) of a contract whose members chose their payment
        ' method on the web and pay by reference: checks, visa, a bank-charge invoice and remittance per
        ' member, then the signing, stopped here at the certificate. Returns the messages shown.
        Dim automatizar = Function(c As Global.syveZo.fCONTRATOS) As String
                              Dim antes = p.Modales.Count
                              p.Ui(Sub() c.Cctp.Checked = True)
                              EnColegioConClaveErronea("ALICANTE", Sub() Firmar(c, PdfNuevo(), Sub(d, seleccionar)
                                                                                                  seleccionar()
                                                                                                  d.cmdAutomatizado.PerformClick()
                                                                                              End Sub), "AL")
                              Return String.Join(" | ", p.Modales.Skip(antes))
                          End Function
        p.Valor("UPDATE colegiados SET cporreferencia=1 WHERE ccolegiado IN (1, 2)")
        Dim tabla = "FactVariosCuota" & Year(Global.syveZo.variables.G_FechaServidor_S)
        Dim f = Completo()
        Dim n = CLng(Contrato(f)("ncontrato"))
        p.Valor("UPDATE contratoscolegiados SET cformapagodigital='CARGO CUENTA BANCARIA' WHERE cncontrato=@p0", n)
        Dim avisos = automatizar(f)
        Dim fila = Contrato(f)
        Assert.True(CBool(fila("visar")), avisos)
        Assert.Equal(p.Ui(Function() f.CodVisado.Text), CStr(fila("codvisado")))
        Assert.Equal(1L, CLng(p.Valor("SELECT COUNT(*) FROM contrato_movimientos WHERE mov_ncontrato=@p0 AND mov_denominacion='VISADO'", n)))
        ' One invoice for the member: the Alicante visa fee (the minimum, plus the non-digital supplement), charged to the bank.
        Dim fac = p.Tabla("SELECT * FROM " & tabla & " WHERE numcontrato=@p0", n)
        Assert.Equal(1, fac.Rows.Count)
        Assert.Equal(1L, CLng(fac.Rows(0)("codcolegiado")))
        Assert.Equal("DERECHO INTERVENCIÓN DE VISADO", CStr(fac.Rows(0)("concepto")))
        Assert.Equal(33D, CDec(fac.Rows(0)("importe")))
        Assert.Equal("Cargo Cuenta Bancaria", CStr(fac.Rows(0)("fvcformapago")))
        Dim remesa = p.Tabla("SELECT * FROM remesas WHERE rlinea=@p0 AND rclavefactura=@p1", tabla.ToUpper(), fac.Rows(0)("numfact"))
        Assert.Equal(1, remesa.Rows.Count)
        Assert.Equal(1L, CLng(remesa.Rows(0)("rorigen")))
        Assert.Contains("Generada la factura número: " & CStr(fac.Rows(0)("numfact")), avisos)
        p.Ui(Sub() f.Close())
        ' A second member who chose no payment method stops the automation: nothing visaed nor invoiced.
        f = Completo()
        AnadirColegiado(f, "PRUEBA DOS")
        n = CLng(Contrato(f)("ncontrato"))
        p.Valor("UPDATE contratoscolegiados SET cformapagodigital='CARGO CUENTA BANCARIA' WHERE cncontrato=@p0 AND cccolegiado=1", n)
        avisos = automatizar(f)
        Assert.Contains("P21) La forma de pago elegida desde la web galvaTorCloud: NO SELECCIONADA", avisos)
        Assert.False(CBool(Contrato(f)("visar")))
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM " & tabla & " WHERE numcontrato=@p0", n)))
        p.Ui(Sub() f.Close())
    End Sub
End Class

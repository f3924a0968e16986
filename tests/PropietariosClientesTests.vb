''' <summary>Owners (propietarios) and clients: search, add, save, open.</summary>
<Collection("Programa")>
Public Class PropietariosClientesTests
    ''' <summary>
    ''' Shared fixture handed in by the xUnit "Programa" collection; every form action, SQL query
    ''' and dialog answer in these tests goes through it.
    ''' </summary>
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
        ' xUnit builds a new instance of this class for each Fact, so Preparar runs before every
        ' test. The tests then insert fixed codes (900 to 904) and CIFs and read them back with
        ' Single(), so none of these may already exist in the prepared data.
        p.Preparar()
    End Sub

    ' fondo "propietarios" opens (or brings back) the owners' search.
    Private Function BusquedaPropietarios() As Global.syveZo.fbusquedapro
        ' Button3 on the background form brings up the owners' search. The form is then taken from
        ' the global variable rather than from a return value. Its add box and three filter boxes
        ' are blanked because the same instance can come back, and an earlier test's CIF or filter
        ' would otherwise still be there.
        Return p.Ui(Function()
                        p.Fondo().Button3.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasPropietarios
                        b.txtAnadir.Text = "" : b.txt_busqueda0.Text = "" : b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = ""
                        Return b
                    End Function)
    End Function

    ''' <summary>
    ''' Same as the owners' helper, but Button4 brings up the clients' search, which is read from
    ''' its own global variable and cleared in the same way.
    ''' </summary>
    Private Function BusquedaClientes() As Global.syveZo.fbusquedacli
        Return p.Ui(Function()
                        p.Fondo().Button4.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasClientes
                        b.txtAnadir.Text = "" : b.txt_busqueda0.Text = "" : b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = ""
                        Return b
                    End Function)
    End Function

    <Fact>
    Public Sub J22_Incluir_guardar_buscar_y_editar_un_propietario()
        Dim b = BusquedaPropietarios()
        ' A CIF typed in txtAnadir followed by Button4 adds an owner. Single() requires the action
        ' to yield exactly one fpropietarios form, so the CIF must be new; the next test shows
        ' that an existing CIF yields none.
        Dim f = p.Abiertos(Of Global.syveZo.fpropietarios)(Sub()
                                                                b.txtAnadir.Text = "B12345674"
                                                                b.Button4.PerformClick()
                                                            End Sub).Single()
        ' The new owner form arrives with the typed CIF already filled in. Only the label text is
        ' checked as the sign that the save worked.
        p.Ui(Sub()
                 Assert.Equal("B12345674", f.Mcifpropietario.Text)
                 f.tcolegiado1.Text = "PROMOTORA GUARDADA SL"
                 f.tcolegiado2.Text = "CALLE NUEVA 7"
                 f.CboProvincia.Text = "MADRID"
                 f.btn_guardar.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
             End Sub)
        ' The owner's code is read back by CIF so the test can later check that the form opened
        ' from the search shows this same row.
        Dim codigo = CLng(p.Valor("SELECT codpropietario FROM propietarios WHERE cif=@p0", "B12345674"))

        ' The search finds it and its double-click opens it; a change there is saved on the same row.
        b = BusquedaPropietarios()
        Dim g = p.Abiertos(Of Global.syveZo.fpropietarios)(Sub()
                                                                b.cbo_busqueda0.Text = "Nombre"
                                                                b.txt_busqueda0.Text = "PROMOTORA GUARDADA"
                                                                b.Button1.PerformClick()
                                                                ' A name search with a prefix of the saved name must
                                                                ' return exactly one row. That way the double-click
                                                                ' on row 0 cannot open a different owner.
                                                                Assert.Equal(1, DirectCast(b.datagrid_busqueda.DataSource, DataTable).Rows.Count)
                                                                Programa.DobleClic(b.datagrid_busqueda, 0)
                                                            End Sub).Single()
        p.Ui(Sub()
                 ' TColegiado0 shows the owner's code; matching it to the stored code proves the
                 ' double-click reopened the saved row.
                 Assert.Equal(CStr(codigo), g.TColegiado0.Text)
                 Assert.Equal("CALLE NUEVA 7", g.tcolegiado2.Text)
                 g.tcolegiado3.Text = "910000077"
                 g.btn_guardar.PerformClick()
             End Sub)
        ' Single() also proves that the second save updated the existing row instead of adding a
        ' second owner with the same CIF.
        Dim fila = p.Tabla("SELECT nombre, telefono FROM propietarios WHERE cif=@p0", "B12345674").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("PROMOTORA GUARDADA SL", CStr(fila("nombre")))
        Assert.Equal("910000077", CStr(fila("telefono")))
    End Sub

    <Fact>
    Public Sub J22_Incluir_un_CIF_existente_muestra_el_propietario_sin_abrir_ficha()
        ' Owner 900 is inserted directly with this CIF, so the add path below meets a CIF that
        ' already exists.
        p.Valor("INSERT INTO propietarios (codpropietario, nombre, cif) VALUES (@p0, @p1, @p2)", 900, "PROMOTORA EXISTENTE SA", "B99887762")
        Dim b = BusquedaPropietarios()
        Dim nuevas = p.Abiertos(Of Global.syveZo.fpropietarios)(Sub()
                                                                     b.txtAnadir.Text = "B99887762"
                                                                     b.Button4.PerformClick()
                                                                 End Sub)
        ' For an existing CIF, no owner form may open. The search instead shows the "Existente"
        ' message and lists the matching owner in its grid.
        Assert.Empty(nuevas)
        p.Ui(Sub()
                 Assert.StartsWith("CIF/DNI Existente", b.txtcifnifcorrecto.Text)
                 Assert.Equal("PROMOTORA EXISTENTE SA", CStr(DirectCast(b.datagrid_busqueda.DataSource, DataTable).Rows(0)("Nombre")))
             End Sub)
    End Sub

    ' Opens an owner by name the way the search does (grid double-click).
    Private Function AbrirPropietario(nombre As String) As Global.syveZo.fpropietarios
        ' Row 0 is double-clicked without checking how many rows the search returned. The name
        ' passed in must therefore be unique among owners for the intended record to open.
        Dim b = BusquedaPropietarios()
        Return p.Abiertos(Of Global.syveZo.fpropietarios)(Sub()
                                                               b.cbo_busqueda0.Text = "Nombre"
                                                               b.txt_busqueda0.Text = nombre
                                                               b.Button1.PerformClick()
                                                               Programa.DobleClic(b.datagrid_busqueda, 0)
                                                           End Sub).Single()
    End Function

    <Fact>
    Public Sub J22_Borrar_un_propietario()
        p.Valor("INSERT INTO propietarios (codpropietario, nombre) VALUES (@p0, @p1)", 902, "PROPIETARIO BORRADO SL")
        Dim f = AbrirPropietario("PROPIETARIO BORRADO")
        ' The Yes answer is set up before Button1 is clicked, because the deletion asks for
        ' confirmation during that click.
        p.Responder(DialogResult.Yes)
        p.Ui(Sub() f.Button1.PerformClick())
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM propietarios WHERE codpropietario=@p0", 902)))
        ' After the deletion the owner form may be either disposed or just hidden; both count as
        ' closed.
        Assert.True(p.Ui(Function() f.IsDisposed OrElse Not f.Visible))
    End Sub

    <Fact>
    Public Sub J23_Etiquetas_de_propietarios_en_PDF()
        Dim b = BusquedaPropietarios()
        ' The new PDF is found by comparing the report temp folder's PDF list before and after the
        ' click, so files left by earlier runs are not picked up.
        Dim carpeta = Global.syveZo.variables.G_PathReportsNET_temporales
        Dim antes = p.Ficheros(carpeta, "*.pdf")
        ' Dialogs raised while the labels are produced are answered with Programa.Aceptar.
        p.Responder(AddressOf Programa.Aceptar)
        p.Ui(Sub()
                 b.cbo_busqueda0.Text = "Nombre"
                 b.txt_busqueda0.Text = "PROMOTORA DE PRUEBA"
                 ' Button5 produces labels for the owners matching the current filter. No owner is
                 ' inserted here, so the test depends on "PROMOTORA DE PRUEBA SA" at "CALLE OBRA
                 ' 5" being present in the prepared data.
                 b.Button5.PerformClick()
             End Sub)
        ' p.Nuevo gives the PDF that was not in the earlier list, and its bytes are opened with
        ' iTextSharp.
        Dim lector As New iTextSharp.text.pdf.PdfReader(Programa.Leer(p.Nuevo(carpeta, "*.pdf", antes)))
        ' The raw content stream of page 1 is decoded as Windows-1252 and searched as text. The
        ' assertions therefore depend on the names appearing as literal strings in that stream.
        Dim pagina = Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
        lector.Close()
        Assert.Contains("PROMOTORA DE PRUEBA SA", pagina)
        Assert.Contains("CALLE OBRA 5", pagina)
    End Sub

    <Fact>
    Public Sub J24_Incluir_guardar_y_buscar_un_cliente()
        Dim b = BusquedaClientes()
        ' As with owners, a new DNI in txtAnadir plus Button4 must open exactly one client form.
        Dim f = p.Abiertos(Of Global.syveZo.fclientes)(Sub()
                                                            b.txtAnadir.Text = "B76543214"
                                                            b.Button4.PerformClick()
                                                        End Sub).Single()
        ' Province, municipality, postal code and both accounting accounts are all filled in. A
        ' later test shows that leaving out only the province blocks the save with "Falta:
        ' Provincia".
        p.Ui(Sub()
                 f.txtdatos2.Text = "CLIENTE GUARDADO SL"
                 f.txtdatos4.Text = "CALLE CLIENTE 9"
                 f.CboProvincia.Text = "MADRID"
                 f.cbomunicipio.Text = "MADRID"
                 f.cbocp.Text = "28001"
                 f.txtdatos8.Text = "430100099"
                 f.CuentaContableAcreedor.Text = "410100099"
                 f.btn_guardar.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
             End Sub)
        ' The client is found by the dni column, which holds the value typed in txtAnadir.
        Dim fila = p.Tabla("SELECT ccliente, nombre, localidad FROM clientes WHERE dni=@p0", "B76543214").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("CLIENTE GUARDADO SL", CStr(fila("nombre")))

        b = BusquedaClientes()
        Dim g = p.Abiertos(Of Global.syveZo.fclientes)(Sub()
                                                            b.cbo_busqueda0.Text = "Nombre"
                                                            ' "GUARDADO" sits in the middle of "CLIENTE GUARDADO
                                                            ' SL", so this step relies on the name search
                                                            ' matching text inside the name, not only at its
                                                            ' start.
                                                            b.txt_busqueda0.Text = "GUARDADO"
                                                            b.Button1.PerformClick()
                                                            Programa.DobleClic(b.datagrid_busqueda, 0)
                                                        End Sub).Single()
        p.Ui(Sub()
                 ' txtdatos1 on the reopened form must show the ccliente of the saved row. This
                 ' proves the double-click opened that client.
                 Assert.Equal(CStr(fila("ccliente")), g.txtdatos1.Text)
                 Assert.Equal("B76543214", g.mcifcliente.Text)
             End Sub)
    End Sub

    ' fpropietarios "guardar en clientes": a new client record filled from the owner, saved by its own save.
    <Fact>
    Public Sub J24_Un_propietario_se_guarda_como_cliente()
        ' Owner 901 is inserted with its address fields filled, so the copy into clients can be
        ' checked value by value.
        p.Valor("INSERT INTO propietarios (codpropietario, nombre, cif, direccion, cp, municipio, provincia) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                901, "PROPIETARIO CLIENTE SL", "A24681355", "CALLE COPIA 3", "28001", "MADRID", "MADRID")
        Dim propietario = AbrirPropietario("PROPIETARIO CLIENTE")
        ' Button5 on the owner form must open exactly one new client form. Nothing is written to
        ' clients until that form's own save runs.
        Dim cliente = p.Abiertos(Of Global.syveZo.fclientes)(Sub() propietario.Button5.PerformClick()).Single()
        p.Ui(Sub()
                 cliente.btn_guardar.PerformClick()
                 Assert.Equal("Guardado Correctamente", cliente.label.Text)
             End Sub)
        Dim fila = p.Tabla("SELECT nombre, direccion, localidad, cp FROM clientes WHERE dni=@p0", "A24681355").Rows.Cast(Of DataRow)().Single()
        ' The owner's municipio arrives in the client's localidad column. The values are compared
        ' in the column order of the SELECT above.
        Assert.Equal({"PROPIETARIO CLIENTE SL", "CALLE COPIA 3", "MADRID", "28001"}, fila.ItemArray.Select(Function(v) CStr(v)).ToArray())
    End Sub

    <Fact>
    Public Sub J24_Un_cliente_sin_provincia_no_se_guarda()
        Dim b = BusquedaClientes()
        Dim f = p.Abiertos(Of Global.syveZo.fclientes)(Sub()
                                                            b.txtAnadir.Text = "B13579248"
                                                            b.Button4.PerformClick()
                                                        End Sub).Single()
        ' Every required field except the province is filled in, so the save must stop with
        ' "Falta: Provincia".
        p.Ui(Sub()
                 f.txtdatos2.Text = "CLIENTE INCOMPLETO SL"
                 f.txtdatos4.Text = "CALLE CLIENTE 10"
                 f.cbomunicipio.Text = "MADRID"
                 f.cbocp.Text = "28001"
                 f.txtdatos8.Text = "430100098"
                 f.CuentaContableAcreedor.Text = "410100098"
                 f.btn_guardar.PerformClick()
                 Assert.Equal("Falta: Provincia", f.label.Text)
             End Sub)
        ' A failed validation must leave no client row with this DNI.
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM clientes WHERE dni=@p0", "B13579248")))
    End Sub

    ' An existing client: a change is saved on its row, its Registro lists its entries, and Eliminar deletes it.
    <Fact>
    Public Sub J24_Un_cliente_existente_se_guarda_lista_sus_entradas_y_se_borra()
        ' Client 903 is inserted with one registro_entradas row linked to it through reccliente.
        ' esprofesor and esalumno are written as literal 0s rather than as parameters.
        p.Valor("INSERT INTO clientes (ccliente, nombre, dni, direccion, cp, localidad, provincia, cuentacontabledeudor, cuentacontableacreedor, esprofesor, esalumno) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, 0, 0)",
                903, "CLIENTE EXISTENTE SL", "B24681357", "CALLE CLIENTE 11", "28001", "MADRID", "MADRID", "430100097", "410100097")
        p.Valor("INSERT INTO registro_entradas (renumeroentrada, refechaentrada, reccliente, reconceptoasunto) VALUES (@p0, @p1, @p2, @p3)", "RE/CLIENTE-1", Date.Today, 903, "ENTRADA DEL CLIENTE")
        Dim b = BusquedaClientes()
        Dim f = p.Abiertos(Of Global.syveZo.fclientes)(Sub()
                                                            b.cbo_busqueda0.Text = "Nombre"
                                                            b.txt_busqueda0.Text = "CLIENTE EXISTENTE"
                                                            b.Button1.PerformClick()
                                                            Programa.DobleClic(b.datagrid_busqueda, 0)
                                                        End Sub).Single()
        p.Ui(Sub()
                 f.txtdatos9.Text = "910000097"
                 f.btn_guardar.PerformClick()
                 Assert.Equal("Guardado Correctamente", f.label.Text)
             End Sub)
        ' The number typed in txtdatos9 is stored in the movil column.
        Assert.Equal("910000097", CStr(p.Valor("SELECT movil FROM clientes WHERE ccliente=@p0", 903)))
        ' Nuevas is used here rather than Abiertos, and the menu item must produce exactly one
        ' general records form.
        Dim r = p.Nuevas(Of Global.syveZo.frm_registros_generales)(Sub() f.RegistroEntradasCOAATToolStripMenuItem.PerformClick()).Single()
        p.Ui(Sub()
                 ' Column 4 of the grid holds the entry's concept. The grid's uncommitted new row
                 ' is skipped, so the list must contain only the one inserted entry.
                 Assert.Equal({"ENTRADA DEL CLIENTE"}, r.G_Busqueda.Rows.Cast(Of DataGridViewRow)().Where(Function(x) Not x.IsNewRow).Select(Function(x) CStr(x.Cells(4).Value)).ToArray())
                 ' The records form is closed before the client is deleted.
                 r.Close()
             End Sub)
        ' Yes is set up first, as in the owner deletion, because Button1 asks for confirmation
        ' before deleting.
        p.Responder(DialogResult.Yes)
        p.Ui(Sub() f.Button1.PerformClick())
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM clientes WHERE ccliente=@p0", 903)))
    End Sub

    ' An existing client opened from the search by its name.
    Private Function AbrirCliente(codigo As Integer, nombre As String, dni As String) As Global.syveZo.fclientes
        ' Each caller must pass an unused code, a unique name and a DNI. Address, postal code,
        ' locality, province and both accounts are the same fixed values for every client this
        ' helper creates. Row 0 of the search is then opened without checking the count.
        p.Valor("INSERT INTO clientes (ccliente, nombre, dni, direccion, cp, localidad, provincia, cuentacontabledeudor, cuentacontableacreedor, esprofesor, esalumno) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, 0, 0)",
                codigo, nombre, dni, "CALLE CLIENTE 12", "28001", "MADRID", "MADRID", "430100096", "410100096")
        Dim b = BusquedaClientes()
        Return p.Abiertos(Of Global.syveZo.fclientes)(Sub()
                                                          b.cbo_busqueda0.Text = "Nombre"
                                                          b.txt_busqueda0.Text = nombre
                                                          b.Button1.PerformClick()
                                                          Programa.DobleClic(b.datagrid_busqueda, 0)
                                                      End Sub).Single()
    End Function

    ' Cliente > Eliminar asks once and deletes the client once.
    <Fact>
    Public Sub J24_Eliminar_del_menu_pregunta_una_sola_vez()
        Dim f = AbrirCliente(904, "CLIENTE MENU BORRAR SL", "B24681358")
        ' The number of modal messages is recorded first, so only messages raised by this deletion
        ' are counted afterwards.
        Dim antes = p.Modales.Count
        p.Responder(DialogResult.Yes)
        p.Ui(Sub() f.EliminarToolStripMenuItem.PerformClick())
        ' Exactly one of the new messages may contain "borrar realmente". A second confirmation
        ' would fail the test even if the row were deleted.
        Assert.Equal(1, p.Modales.Skip(antes).Count(Function(m) m.Contains("borrar realmente")))
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM clientes WHERE ccliente=@p0", 904)))
    End Sub
End Class

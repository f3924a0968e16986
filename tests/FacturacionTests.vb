''' <summary>Invoicing, collections, returns and remittances (jobs J51-J63).</summary>
<Collection("Programa")>
Public Class FacturacionTests
    Private ReadOnly p As Programa

    Public Sub New(programa As Programa)
        p = programa
    End Sub

    Private Function Fondo() As Global.syveZo.fprincipal_fondo
        Return p.Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First()
    End Function

    ' A message box keeps its text in a private field; other windows show it in labels.
    Private Shared Function Texto(f As Form) As String
        Dim partes As New List(Of String) From {f.Text}
        For Each campo In f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If campo.FieldType Is GetType(String) AndAlso campo.Name.ToLower().Contains("text") Then partes.Add(CStr(campo.GetValue(f)))
        Next
        Return String.Join(" ", partes.Where(Function(s) Not String.IsNullOrEmpty(s)))
    End Function

    ''' <summary>
    ''' A click that opens a modal window; the step runs inside it, then the window is closed. The
    ''' windows opened over it, at any depth (message boxes, pickers), get the answers in order, the
    ''' rest Cancel (the harness's timer does not tick again inside its own answer). Returns their texts.
    ''' </summary>
    Private Function Modal(clic As Action, paso As Action(Of Form), ParamArray respuestas() As Action(Of Form)) As List(Of String)
        Dim textos As New List(Of String)
        Dim cola As New Queue(Of Action(Of Form))(respuestas)
        p.Responder(Sub(f)
                        Dentro(f, paso, cola, textos)
                        If Not f.IsDisposed Then f.DialogResult = DialogResult.Cancel
                    End Sub)
        p.Ui(clic)
        Return textos
    End Function

    ' Runs a step on a modal window while a timer of its own answers the windows opened over it.
    Private Shared Sub Dentro(f As Form, paso As Action(Of Form), cola As Queue(Of Action(Of Form)), textos As List(Of String))
        Dim reloj As New Timer With {.Interval = 150}
        AddHandler reloj.Tick, Sub()
                                   Dim arriba = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                   If arriba Is Nothing OrElse arriba Is f Then Return
                                   textos.Add(Texto(arriba))
                                   If cola.Count > 0 Then Dentro(arriba, cola.Dequeue(), cola, textos)
                                   If Not arriba.IsDisposed AndAlso arriba.DialogResult = DialogResult.None Then arriba.DialogResult = DialogResult.Cancel
                               End Sub
        reloj.Start()
        Try
            paso(f)
        Finally
            reloj.Dispose()
        End Try
    End Sub

    ' The page contents of a PDF, where its texts stand in plain (standard fonts).
    Private Shared Function TextoPdf(fichero As String) As String
        Dim lector As New iTextSharp.text.pdf.PdfReader(fichero)
        Dim texto As New Text.StringBuilder
        For i = 1 To lector.NumberOfPages
            texto.AppendLine(Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(i)))
        Next
        lector.Close()
        Return texto.ToString()
    End Function

    ' A click on a control that is no button (a label the user clicks).
    Private Shared Sub Clic(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub Elegir(c As ComboBox, texto As String)
        c.SelectedIndex = c.FindStringExact(texto)
    End Sub

    <Fact>
    Public Sub J51_Nueva_factura_a_un_cliente_elegido_en_la_busqueda()
        Dim antes = CLng(p.Valor("SELECT COUNT(*) FROM FACTVARIOSCUOTA2026"))
        Dim numero = CLng(p.Valor("SELECT MAX(numfact) FROM FACTVARIOSCUOTA2026")) + 1
        Dim mensaje As String = Nothing
        Dim pdfs = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf")
        Dim avisos = Modal(Sub() Fondo().cmdFactS.PerformClick(),
                           Sub(f)
                               Dim n = DirectCast(f, Global.syveZo.econ_NuevaFactura_v2)
                               Elegir(n.cboLineaFacturacion, "Facturas Varias 2026")
                               n.cmdNuevoCliente.PerformClick()
                               n.cmdMasConceptos.PerformClick()
                               Elegir(n.cmbConcepto, "Certificado colegial")
                               n.cmdAceptarConcepto.PerformClick()
                               n.TabControl1.SelectedTab = n.TabFormaPago
                               n.txttotalvenci.Text = "1"
                               n.cmdGuardarFactura.PerformClick()
                               mensaje = n.lblMensajes.Text
                               n.cmdImprimir.PerformClick()
                           End Sub,
                           Sub(b)
                               Dim c = DirectCast(b, Global.syveZo.fbusquedacli)
                               c.cbo_busqueda0.Text = "Nombre"
                               c.txt_busqueda0.Text = "CLIENTE DE PRUEBA"
                               c.Button1.PerformClick()
                               Programa.DobleClic(c.datagrid_busqueda, 0)
                           End Sub)
        Assert.True(mensaje = "Factura guardada correctamente", mensaje & " | " & String.Join(" | ", avisos))
        Dim fila = p.Tabla("SELECT fvccliente, codcolegiado, concepto, importe, iva FROM FACTVARIOSCUOTA2026 WHERE numfact=@p0", numero).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(1L, CLng(fila("fvccliente")))
        Assert.Equal("Certificado colegial", CStr(fila("concepto")))
        Assert.Equal(15D, CDec(fila("importe")))
        Dim cobro = p.Tabla("SELECT rcliente, rimporte, rformapago, rcuentasalida FROM remesas WHERE rlinea=@p0 AND rclavefactura=@p1", "FACTVARIOSCUOTA2026", numero).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(1L, CLng(cobro("rcliente")))
        Assert.Equal(18.15D, CDec(cobro("rimporte")))
        Assert.Equal("Cargo Cuenta Bancaria", CStr(cobro("rformapago")))
        Assert.Equal("COLEGIO1", CStr(cobro("rcuentasalida")))
        ' Imprimir writes the invoice as it was stored.
        Dim texto = TextoPdf(p.Nuevo(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf", pdfs))
        Assert.Contains("CLIENTE DE PRUEBA SL", texto)
        Assert.Contains("Certificado colegial", texto)
        Assert.Contains("FACTURA Nº " & numero, texto)
    End Sub

    ' fondo "Listado Fact" (COAAT): the invoice list, searched on one series with no criterion.
    Private Function ListadoFacturas(serie As String) As Global.syveZo.fbusquedafactura_v2
        Return p.Ui(Function()
                        Fondo().cmdFactF.PerformClick()
                        Dim b = Global.syveZo.variables.Public_form_fBusquedasFacturas_V2
                        b.txt_busqueda1.Text = "" : b.txt_busqueda2.Text = "" : b.txt_busqueda3.Text = ""
                        Elegir(b.cbo_busqueda0, serie)
                        Clic(b.cmd_buscar)
                        Return b
                    End Function)
    End Function

    Private Shared Function FilaDe(b As Global.syveZo.fbusquedafactura_v2, numero As Long) As DataGridViewRow
        Return b.datagrid_busqueda.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CLng(r.Cells("NumIntger1").Value) = numero)
    End Function

    <Fact>
    Public Sub J54_Buscar_reimprimir_y_borrar_facturas()
        Dim b = ListadoFacturas("Facturas Varias 2026")
        Dim pdfs = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf")
        p.Ui(Sub()
                 Dim fila = FilaDe(b, 1)
                 Assert.Equal("PRUEBA UNO, ANA", CStr(fila.Cells("Texto3").Value))
                 Assert.Equal(18.15, CDbl(fila.Cells("Numerico1").Value))
                 b.datagrid_busqueda.CurrentCell = fila.Cells("Texto3")
                 b.cmdImprimirPDF.PerformClick()
             End Sub)
        ' imprimir writes each selected invoice and joins them in one more PDF.
        Dim nuevos = p.Ficheros(Global.syveZo.variables.G_PathReportsNET_temporales, "*.pdf").Except(pdfs).ToList()
        Assert.Equal(2, nuevos.Count)
        Assert.All(nuevos, Sub(f) Assert.Contains("PRUEBA UNO, ANA", TextoPdf(f)))

        ' borrar removes the last invoice of the series with its collections, after an OK.
        p.Valor("INSERT INTO COAATISS2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada) VALUES (@p0, 2, 'Servicio a borrar', 40, @p1, 21, 0, 0, 0, 0, 0, 0)", 7, Date.Today)
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rorigen, rimporte, rpagado) VALUES (7, 'COAATISS2026', 2, 48.4, 0)")
        b = ListadoFacturas("Servicios Colegiales 2026")
        p.Responder(DialogResult.OK)
        p.Ui(Sub()
                 b.datagrid_busqueda.CurrentCell = FilaDe(b, 7).Cells("Texto3")
                 b.Button2.PerformClick()
                 Assert.Equal(0, b.datagrid_busqueda.Rows.Count)
             End Sub)
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM COAATISS2026 WHERE numfact=7")))
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM remesas WHERE rlinea='COAATISS2026' AND rclavefactura=7")))
    End Sub

    <Fact>
    Public Sub J55_Modificar_importe_y_delegacion_de_una_factura()
        p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada, fvcformapago) VALUES (@p0, 1, 'Anuncio bolsa', 50, @p1, 21, 0, 0, 0, 0, 0, 0, 'Transferencia')", 3, Date.Today)
        Dim b = ListadoFacturas("Bolsa de Trabajo 2026")
        Dim mensaje As String = Nothing, total As String = Nothing
        Modal(Sub()
                  b.datagrid_busqueda.CurrentCell = FilaDe(b, 3).Cells("Texto3")
                  b.Button1.PerformClick()
              End Sub,
              Sub(f)
                  Dim m = DirectCast(f, Global.syveZo.econ_ModificarFactura)
                  Assert.Equal("Anuncio bolsa", m.tc1_1.Text)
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
        Assert.Equal("2", CStr(fila("departamento")))
    End Sub

    ' A double-click on a grid cell of the given column, the way the grid raises it.
    Private Shared Sub DobleClic(grid As DataGridView, fila As Integer, columna As Integer)
        Dim metodo = GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        metodo.Invoke(grid, New Object() {New DataGridViewCellEventArgs(columna, fila)})
    End Sub

    ' fondo "cobros" opens the receivables search (modal); a search by one criterion.
    Private Shared Sub BuscarCobros(c As Global.syveZo.econ_BusquedaCobros_v2, campo As String, valor As String)
        c.cbo_busqueda0.Text = campo
        c.txt_busqueda0.Text = valor
        Clic(c.cmd_buscar)
    End Sub

    <Fact>
    Public Sub J56_Buscar_un_cobro_pendiente_y_registrarlo_pagado()
        p.Valor("INSERT INTO COAATIBB2026 (numfact, codcolegiado, concepto, importe, fecha, iva, irpf, pagado, numcontrato, fvccliente, fvcabono, fvccontabilizada, fvcformapago, remesaelectronica, fvccuentacontable) VALUES (5, 2, 'Anuncio cobro', 100, @p0, 21, 0, 0, 0, 0, 0, 0, 'Caja', 0, '70540000')", Date.Today)
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rtipoorigen, rorigen, rorigenoficial, rcliente, rfechacreacion, rimporte, rconcepto1, rformapago, rnum_vencimiento, rpagado, rpendiente, rremesaelectronica, rcobrocontabilizado, anulado, abono, rcuentasalida) VALUES (5, 'COAATIBB2026', 'COBRO2', 2, '1002', 0, @p0, 121, 'BB26/5/1', 'Caja', 1, 0, 0, 0, 0, 0, 0, 'COLEGIO1')", Date.Today)
        Dim filas As Integer = -1, mensaje As String = Nothing
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f)
                               Dim c = DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2)
                               BuscarCobros(c, "Concepto", "BB26/5/")
                               filas = c.DGridRemesas.Rows.Count
                               DobleClic(c.DGridRemesas, 0, 1)
                           End Sub,
                           Sub(g)
                               Dim cobro = DirectCast(g, Global.syveZo.econ_Cobros_v2)
                               Dim fila = cobro.gridcobros.Rows(0)
                               fila.Cells(7).Value = True
                               fila.Cells(8).Value = Date.Today
                               cobro.btn_guardar.PerformClick()
                               mensaje = cobro.lblMensajes.Text
                               g.DialogResult = DialogResult.OK
                           End Sub)
        Assert.Equal(1, filas)
        Assert.True(mensaje = "Cobro/s guardado/s correctamente", mensaje & " | " & String.Join(" | ", avisos))
        Dim r = p.Tabla("SELECT rpagado, rfechapago, rimporte FROM remesas WHERE rlinea='COAATIBB2026' AND rclavefactura=5").Rows.Cast(Of DataRow)().Single()
        Assert.True(CBool(r("rpagado")))
        Assert.Equal(Date.Today, CDate(r("rfechapago")).Date)
        Assert.Equal(121D, CDec(r("rimporte")))
    End Sub

    ' The text of a .docx (its main part without the markup).
    Private Shared Function TextoDocx(fichero As String) As String
        Using zip = IO.Compression.ZipFile.OpenRead(fichero)
            Using lector As New IO.StreamReader(zip.GetEntry("word/document.xml").Open())
                Return Text.RegularExpressions.Regex.Replace(lector.ReadToEnd(), "<[^>]+>", "")
            End Using
        End Using
    End Function

    ' What the window manager does when a window comes back to the front (Xvfb has none).
    Private Shared Sub Activar(f As Form)
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, New Object() {EventArgs.Empty})
    End Sub

    ' The member picker (fbusquedacol) opened over a window: search by name, double-click the first row.
    Private Shared Function ElegirColegiado(nombre As String) As Action(Of Form)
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
        Dim carpeta = Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida
        Dim antes = p.Ficheros(carpeta, "*.docx")
        Dim mensaje As String = Nothing
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).cmdCobros.PerformClick(),
                           Sub(g)
                               Dim c = DirectCast(g, Global.syveZo.econ_CobroSinFactura_v2)
                               c.cmdNuevoColegiado.PerformClick()
                               Activar(c) ' back from the picker the window is activated again and takes the member
                               c.txtConceptoGeneral.Text = "Fotocopias"
                               c.TabControl1.SelectedTab = c.TabFormaPago
                               c.txttotalvenci.Text = "1"
                               c.gridvencimientos.Rows(0).Cells(2).Value = "25,00"
                               c.gridvencimientos.Rows(0).Cells(3).Value = "Caja"
                               c.cmdGuardarFactura.PerformClick()
                               mensaje = c.lblMensajes.Text
                               c.btnprint.PerformClick()
                           End Sub,
                           ElegirColegiado("PRUEBA DOS"))
        Assert.True(mensaje = "Cobro guardado correctamente", mensaje & " | " & String.Join(" | ", avisos))
        Dim r = p.Tabla("SELECT rtipoorigen, rorigen, rorigenoficial, rimporte, rformapago, rpagado, rcuentasalida FROM remesas WHERE rconcepto1=@p0", "Cobro Fotocopias-1").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("COBRO3", CStr(r("rtipoorigen")))
        Assert.Equal(2L, CLng(r("rorigen")))
        Assert.Equal("1002", CStr(r("rorigenoficial")))
        Assert.Equal(25D, CDec(r("rimporte")))
        Assert.Equal("Caja", CStr(r("rformapago")))
        Assert.True(CBool(r("rpagado")))
        Assert.Equal("COLEGIO1", CStr(r("rcuentasalida")))
        ' Imprimir Cobro fills the receipt template in Word.
        Dim recibo = TextoDocx(p.Nuevo(carpeta, "*.docx", antes))
        Assert.Contains("PRUEBA DOS, LUIS", recibo)
        Assert.Contains("Fotocopias", recibo)
        Assert.Contains("25,00", recibo)
    End Sub

    ' A receivable of a series, to be collected by direct debit and not yet in a remittance.
    Private Function Recibo(linea As String, concepto As String, importe As Decimal, fecha As Date, Optional cuenta As String = "COLEGIO1") As Long
        p.Valor("INSERT INTO remesas (rclavefactura, rlinea, rtipoorigen, rorigen, rorigenoficial, rcliente, rfechacreacion, rimporte, rconcepto1, rformapago, rnumremesa, rnum_vencimiento, rpagado, rpendiente, rremesaelectronica, rcobrocontabilizado, rdevolucion, rdevolucionpendiente, anulado, abono, rcuentasalida) VALUES (0, @p0, 'COBRO', 1, '1001', 0, @p1, @p2, @p3, 'Cargo Cuenta Bancaria', 0, 1, 0, 0, 1, 0, 0, 0, 0, 0, @p4)", linea, fecha, importe, concepto, cuenta)
        Return CLng(p.Valor("SELECT MAX(rclave) FROM remesas"))
    End Function

    <Fact>
    Public Sub J58_Traspasar_los_cobros_de_una_serie_a_una_remesa()
        Dim hoy = CDate(p.Valor("SELECT GETDATE()")).Date
        Dim vencido = Recibo("COAATICC2026", "CC26/40/1", 90, hoy.AddDays(-3))
        Dim futuro = Recibo("COAATICC2026", "CC26/41/1", 90, hoy.AddMonths(1))
        Dim numero = CLng(p.Valor("SELECT MAX(rnumremesa) FROM remesas")) + 1
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).FacturasNORRAVIASerieCCuotasToolStripMenuItem.PerformClick())
        Assert.Contains("Remesa Generada correctamente, Nº  (" & numero & ")", String.Join(" | ", avisos))
        Dim r = p.Tabla("SELECT rnumremesa, rpendiente FROM remesas WHERE rclave=@p0", vencido).Rows(0)
        Assert.Equal(numero, CLng(r("rnumremesa")))
        Assert.True(CBool(r("rpendiente")))
        ' A receivable not yet due stays out.
        Assert.Equal(0L, CLng(p.Valor("SELECT rnumremesa FROM remesas WHERE rclave=@p0", futuro)))
    End Sub

    ' A direct-debit receivable that the bank returned; marked (rpendiente) or not.
    Private Function Devuelto(linea As String, concepto As String, marcado As Boolean) As Long
        Dim clave = Recibo(linea, concepto, 48.4D, Date.Today.AddMonths(-1))
        p.Valor("UPDATE remesas SET rnumremesa=7, rdevolucion=1, rdevolucionpendiente=1, rpendiente=@p1 WHERE rclave=@p0", clave, marcado)
        Return clave
    End Function

    <Fact>
    Public Sub J59_Remesar_recibos_devueltos_marcados_y_todos()
        Dim marcado = Devuelto("COAATISS2026", "SS26/50/1", True)
        Dim otro = Devuelto("COAATISS2026", "SS26/51/1", False)
        Dim avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                           Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).CargarRecibosDevueltosMARCADOSDeNORRAVIASerieSSinIvaToolStripMenuItem.PerformClick())
        Assert.Contains("Se pasarón 1 recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
        ' The marked receipt is voided and issued again, pending of the next remittance.
        Assert.True(CBool(p.Valor("SELECT anulado FROM remesas WHERE rclave=@p0", marcado)))
        Dim nuevo = p.Tabla("SELECT rnumremesa, rimporte, rpagado, rtipoorigen FROM remesas WHERE rconcepto1='SS26/50/1-bis'").Rows.Cast(Of DataRow)().Single()
        Assert.Equal(0L, CLng(nuevo("rnumremesa")))
        Assert.Equal(48.4D, CDec(nuevo("rimporte")))
        Assert.False(CBool(nuevo("rpagado")))
        Assert.Equal(0L, CLng(p.Valor("SELECT COUNT(*) FROM remesas WHERE rconcepto1='SS26/51/1-bis'")))
        ' "All" takes the other one.
        avisos = Modal(Sub() Fondo().cmdCobros.PerformClick(),
                       Sub(f) DirectCast(f, Global.syveZo.econ_BusquedaCobros_v2).ToolStripMenuItem3.PerformClick())
        Assert.Contains("Se pasarón 1 recibos devueltos a pendientes de remesar.", String.Join(" | ", avisos))
        Assert.True(CBool(p.Valor("SELECT anulado FROM remesas WHERE rclave=@p0", otro)))
        Assert.Equal(48.4D, CDec(p.Valor("SELECT rimporte FROM remesas WHERE rconcepto1='SS26/51/1-bis'")))
    End Sub
End Class

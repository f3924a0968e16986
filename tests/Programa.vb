''' <summary>
''' The program started once for all tests, the way it starts itself: on its own UI thread,
''' My.MyApplication.OnCreateMainForm (CargarVariables, fPrincipal as main form) and fPrincipal's
''' message loop, whose Load puts fprincipal_fondo inside it. Tests run their steps on that thread
''' (Ui) and read the database on a connection of their own.
''' </summary>
Public Class Programa
    Implements IDisposable

    Public ReadOnly Principal As Form
    ''' <summary>Where the Word and Excel stand-ins save what the program shows.</summary>
    Public ReadOnly Salida As String = IO.Path.Combine(IO.Path.GetTempPath(), "syveZo-tests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>Texts of the modal windows closed by CerrarModales, oldest first.</summary>
    Public ReadOnly Modales As New List(Of String)
    ''' <summary>Errors raised inside the message loop (not in a step run by Ui).</summary>
    Public ReadOnly ErroresBucle As New List(Of Exception)

    Private ReadOnly respuestas As New Queue(Of Action(Of Form))
    Private ReadOnly hilo As Threading.Thread
    Private fallo As Exception

    ' The program's application object; OnCreateMainForm is protected.
    Private Class Arranque
        Inherits Global.syveZo.My.MyApplication
        Public Function CrearPrincipal() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    Public Sub New()
        Global.Microsoft.Office.Interop.Word.Application.CarpetaSalida = IO.Path.Combine(Salida, "word")
        Global.Microsoft.Office.Interop.Excel.Application.CarpetaSalida = IO.Path.Combine(Salida, "excel")
        Dim listo As New Threading.ManualResetEvent(False)
        Dim formulario As Form = Nothing
        hilo = New Threading.Thread(
            Sub()
                Try
                    AddHandler Application.ThreadException, Sub(s, e)
                                                                SyncLock ErroresBucle
                                                                    ErroresBucle.Add(e.Exception)
                                                                End SyncLock
                                                            End Sub
                    ' Started first: a message box of the start itself is closed too (and its text printed).
                    Dim reloj As New Timer With {.Interval = 250}
                    AddHandler reloj.Tick, Sub() CerrarModales()
                    reloj.Start()
                    formulario = New Arranque().CrearPrincipal()
                    AddHandler formulario.Shown, Sub() listo.Set()
                    Application.Run(formulario)
                Catch ex As Exception
                    fallo = ex
                    listo.Set()
                End Try
            End Sub)
        hilo.SetApartmentState(Threading.ApartmentState.STA)
        hilo.IsBackground = True
        hilo.Start()
        If Not listo.WaitOne(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("fPrincipal no se mostró")
        If fallo IsNot Nothing Then Throw New Exception("El arranque falló: " & fallo.Message, fallo)
        Principal = formulario
    End Sub

    ''' <summary>Runs a step on the program's UI thread; its exception is thrown here.</summary>
    Public Sub Ui(paso As Action)
        Dim err As Exception = Nothing
        Dim errores = ErroresBucle.Count
        ' Without SuppressFlow the step would run under the test thread's context (its culture too),
        ' not the program's own (es-ES, set by the start).
        Dim r As IAsyncResult
        Using Threading.ExecutionContext.SuppressFlow()
            r = Principal.BeginInvoke(New MethodInvoker(
                Sub()
                    Try
                        paso()
                        ComprobarHabilitado()
                    Catch ex As Exception
                        err = ex
                    End Try
                End Sub))
        End Using
        If Not r.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("El paso no terminó; ventanas modales: " & String.Join(" | ", Modales))
        Principal.EndInvoke(r)
        If err IsNot Nothing Then Throw New Exception("Error en la interfaz: " & err.Message, err)
        ' An event handler's error (e.g. in a form's Load) is not thrown to the caller: the loop reports it.
        ' One that already came up before this step (a window left behind by an earlier test) is not this step's.
        Dim nuevo As Exception
        SyncLock ErroresBucle
            Dim previos = ErroresBucle.Take(errores).Select(Function(e) e.GetType().Name & e.Message).ToList()
            nuevo = ErroresBucle.Skip(errores).FirstOrDefault(Function(e) Not previos.Contains(e.GetType().Name & e.Message))
        End SyncLock
        If nuevo IsNot Nothing Then Throw New Exception("Error en un evento: " & nuevo.Message, nuevo)
    End Sub

    Public Function Ui(Of T)(paso As Func(Of T)) As T
        Dim valor As T
        Ui(Sub() valor = paso())
        Return valor
    End Function

    ' A modal window closed with Dispose() leaves, under Mono, every other window disabled: the program
    ' no longer answers. The step that did it fails; the windows are enabled again for the next tests.
    Private Sub ComprobarHabilitado()
        If Principal.Enabled OrElse Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal AndAlso f.Visible) Then Return
        For Each f As Form In Application.OpenForms
            f.Enabled = True
        Next
        Throw New Exception("Tras el paso, fPrincipal quedó deshabilitada sin ninguna ventana modal abierta: el programa no responde")
    End Sub

    ''' <summary>
    ''' The next modal window that opens gets this answer (e.g. click Yes, fill a box). Windows
    ''' nobody answers are closed with Cancel; every closed window's text goes to Modales.
    ''' </summary>
    Public Sub Responder(respuesta As Action(Of Form))
        SyncLock respuestas
            respuestas.Enqueue(respuesta)
        End SyncLock
    End Sub

    Public Sub Responder(resultado As DialogResult)
        Responder(Sub(f) f.DialogResult = resultado)
    End Sub

    ''' <summary>An answer that clicks the window's OK button (an InputBox keeps its default text).</summary>
    Public Shared Sub Aceptar(f As Form)
        Dim botones As New List(Of Button)
        Dim pendientes As New Queue(Of Control)(f.Controls.Cast(Of Control)())
        While pendientes.Count > 0
            Dim c = pendientes.Dequeue()
            If TypeOf c Is Button Then botones.Add(DirectCast(c, Button))
            For Each hijo As Control In c.Controls
                pendientes.Enqueue(hijo)
            Next
        End While
        Dim ok = If(TryCast(f.AcceptButton, Button), botones.FirstOrDefault(Function(b) b.DialogResult = DialogResult.OK OrElse {"OK", "ACEPTAR"}.Contains(b.Text.Replace("&", "").ToUpper())))
        If ok IsNot Nothing Then ok.PerformClick() Else f.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>An answer for an InputBox: writes the text and clicks OK.</summary>
    Public Shared Function Escribir(texto As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of TextBox)().First().Text = texto
                   Aceptar(f)
               End Sub
    End Function

    ' Ticks on the UI thread, also inside a modal loop. The answer runs as a message of its own, not
    ' inside the tick: a window it opens in turn (a message box, another dialog) is then closed by a
    ' later tick instead of blocking the timer.
    Private ReadOnly atendiendo As New HashSet(Of Form)
    Private Sub CerrarModales()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse atendiendo.Contains(f) Then Continue For
            Dim texto = TextoDe(f)
            SyncLock Modales
                Modales.Add(texto)
            End SyncLock
            Console.WriteLine("Ventana modal: " & texto)
            Dim respuesta As Action(Of Form) = Nothing
            SyncLock respuestas
                If respuestas.Count > 0 Then respuesta = respuestas.Dequeue()
            End SyncLock
            Dim ventana = f
            atendiendo.Add(ventana)
            Dim destino As Control = If(Principal, ventana)
            destino.BeginInvoke(New MethodInvoker(
                Sub()
                    Try
                        If ventana.IsDisposed Then Return
                        If respuesta IsNot Nothing Then respuesta(ventana) Else ventana.DialogResult = DialogResult.Cancel
                    Finally
                        atendiendo.Remove(ventana)
                    End Try
                End Sub))
            Exit For
        Next
    End Sub

    ' A message box draws its text itself (Mono keeps it in a private field); other windows show labels.
    Private Shared Function TextoDe(f As Form) As String
        Dim partes As New List(Of String) From {f.GetType().Name, f.Text}
        For Each campo In f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If campo.FieldType Is GetType(String) AndAlso campo.Name.ToLower().Contains("text") Then partes.Add(CStr(campo.GetValue(f)))
        Next
        For Each c As Control In f.Controls
            If TypeOf c Is Label Then partes.Add(c.Text)
        Next
        Return String.Join(" ", partes.Where(Function(p) Not String.IsNullOrEmpty(p)))
    End Function

    ''' <summary>Called by each test's constructor: no answers left over from an earlier test.</summary>
    Public Sub Preparar()
        SyncLock respuestas
            respuestas.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' The background menu, shown again the way a user does (Ventanas > Activar Menú) in case an
    ''' earlier test hid or closed it. Works from a test or inside a step.
    ''' </summary>
    Public Function Fondo() As Global.syveZo.fprincipal_fondo
        If Principal.InvokeRequired Then Return Ui(Function() Fondo())
        DirectCast(Principal, Global.syveZo.fPrincipal).ActivarMenúToolStripMenuItem.PerformClick()
        Return Principal.MdiChildren.OfType(Of Global.syveZo.fprincipal_fondo)().First()
    End Function

    ''' <summary>Reads the main database on a connection of the tests' own.</summary>
    Public Function Tabla(sql As String, ParamArray valores() As Object) As DataTable
        Using conexion As New SqlClient.SqlConnection(Global.syveZo.variables.netccsyveZo)
            conexion.Open()
            Dim cmd As New SqlClient.SqlCommand(sql, conexion)
            For i = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Dim t As New DataTable
            t.Load(cmd.ExecuteReader())
            Return t
        End Using
    End Function

    Public Function Valor(sql As String, ParamArray valores() As Object) As Object
        Dim t = Tabla(sql, valores)
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0))
    End Function

    ''' <summary>
    ''' A new member saved the way a user does: the member search's INCLUIR with a tax ID, number, name
    ''' and whatever rellenar types on the blank record, then Colegiado > Guardar. The record stays open.
    ''' </summary>
    Public Function NuevoColegiado(nif As String, numero As String, nombre As String, Optional rellenar As Action(Of Global.syveZo.fcolegiados) = Nothing) As Global.syveZo.fcolegiados
        Dim b As Global.syveZo.fbusquedacol = Nothing
        Dim fichas = Abiertos(Of Global.syveZo.fcolegiados)(Sub()
                                                                Fondo().cmdColegiados.PerformClick()
                                                                b = Global.syveZo.variables.Public_form_fBusquedasColegiados
                                                                b.txtAnadir.Text = nif
                                                                b.Button4.PerformClick()
                                                            End Sub)
        Assert.True(fichas.Count = 1, "INCLUIR " & nif & " no abrió la ficha: " & Ui(Function() b.lbl_Resultados.Text & " / " & b.txtcifnifcorrecto.Text))
        Dim f = fichas(0)
        Dim ok = Ui(Function()
                        f.tcolegiado1.Text = numero
                        f.tcolegiado2.Text = nombre
                        f.cboAcreditado.Text = "Residente"
                        If rellenar IsNot Nothing Then rellenar(f)
                        f.GuardarToolStripMenuItem.PerformClick()
                        Return f.label.Text
                    End Function)
        Assert.Equal("Guardado Correctamente", ok)
        Return f
    End Function

    ''' <summary>The MDI windows of a type opened by a step.</summary>
    Public Function Abiertos(Of T As Form)(paso As Action) As List(Of T)
        Return Ui(Function()
                      Dim antes = Principal.MdiChildren.ToList()
                      paso()
                      Return Principal.MdiChildren.OfType(Of T)().Where(Function(f) Not antes.Contains(f)).ToList()
                  End Function)
    End Function

    ''' <summary>The windows of a type, MDI or not, opened by a step.</summary>
    Public Function Nuevas(Of T As Form)(paso As Action) As List(Of T)
        Return Ui(Function()
                      Dim antes = Application.OpenForms.OfType(Of T)().ToList()
                      paso()
                      Return Application.OpenForms.OfType(Of T)().Where(Function(f) Not antes.Contains(f)).ToList()
                  End Function)
    End Function

    ''' <summary>A window manager activates a window when it opens or comes back to the front; under Xvfb
    ''' there is none, so Mono never raises Activated, where several forms load their data. This does what it would.</summary>
    Public Shared Sub Activar(f As Form)
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The text of a Word document the Word stand-in saved (OpenXml, whatever its extension), its main part without the markup.</summary>
    Public Shared Function TextoDocx(fichero As String) As String
        Using z = IO.Compression.ZipFile.OpenRead(fichero)
            Using r As New IO.StreamReader(z.GetEntry("word/document.xml").Open())
                Return Text.RegularExpressions.Regex.Replace(r.ReadToEnd(), "<[^>]+>", "")
            End Using
        End Using
    End Function

    Public Function Ficheros(carpeta As String, patron As String) As String()
        Return If(IO.Directory.Exists(carpeta), IO.Directory.GetFiles(carpeta, patron), New String() {})
    End Function

    ''' <summary>The one file a step wrote into a folder; if none, what the program told the user.</summary>
    Public Function Nuevo(carpeta As String, patron As String, antes As String()) As String
        Dim nuevos = Ficheros(carpeta, patron).Except(antes).ToArray()
        Assert.True(nuevos.Length = 1, nuevos.Length & " ficheros nuevos en " & carpeta & "; avisos: " & String.Join(" | ", Modales))
        Return nuevos(0)
    End Function

    ''' <summary>
    ''' Runs a step and returns what the outside programs' stand-in (stubs/Programas) noted of the starts of
    ''' one program (explorer, syveZoV2) it made: the arguments of each. The stand-in runs apart from the
    ''' program, so the starts expected are waited for.
    ''' </summary>
    Public Function Iniciados(programa As String, cuantos As Integer, paso As Action) As String()
        Dim fichero = IO.Path.Combine(Environment.GetEnvironmentVariable("SYVEZO_PROGRAMAS_OUT"), programa & ".txt")
        Dim lineas = Function() If(IO.File.Exists(fichero), IO.File.ReadAllLines(fichero), New String() {})
        Dim antes = lineas().Length
        Ui(paso)
        Dim limite = Date.Now.AddSeconds(20)
        While lineas().Length < antes + cuantos AndAlso Date.Now < limite
            Threading.Thread.Sleep(100)
        End While
        Return lineas().Skip(antes).ToArray()
    End Function

    ''' <summary>Runs a step that opens one folder or file in Explorer: the stand-in got that whole path, and it exists.</summary>
    Public Sub AbreEnExplorador(ruta As String, paso As Action)
        Assert.Equal({ruta}, Iniciados("explorer", 1, paso))
        Assert.True(IO.Directory.Exists(ruta) OrElse IO.File.Exists(ruta), ruta)
    End Sub

    ''' <summary>
    ''' A file's bytes. The PDF library flushes but does not close the program's FileStream (opened
    ''' with FileShare.None), so Mono refuses a second open until that stream is finalized.
    ''' </summary>
    Public Shared Function Leer(ruta As String) As Byte()
        Try
            Return IO.File.ReadAllBytes(ruta)
        Catch ex As IO.IOException
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Return IO.File.ReadAllBytes(ruta)
        End Try
    End Function

    ''' <summary>The text of a .docx the program wrote.</summary>
    Public Shared Function TextoWord(ruta As String) As String
        Using doc = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(ruta, False)
            Return doc.MainDocumentPart.Document.Body.InnerText
        End Using
    End Function

    ''' <summary>Clicks a control that has no PerformClick (a label used as a button).</summary>
    Public Shared Sub Clic(control As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Double-clicks a grid row (in the given column, the first by default) the way the grid raises it.</summary>
    Public Shared Sub DobleClic(grid As DataGridView, fila As Integer, Optional columna As Integer = 0)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, New Object() {New DataGridViewCellEventArgs(columna, fila)})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Principal IsNot Nothing AndAlso Not Principal.IsDisposed Then Principal.BeginInvoke(New MethodInvoker(Sub() Application.ExitThread()))
            hilo.Join(TimeSpan.FromSeconds(10))
        Catch
        End Try
    End Sub
End Class

<CollectionDefinition("Programa")>
Public Class ProgramaColeccion
    Implements ICollectionFixture(Of Programa)
End Class

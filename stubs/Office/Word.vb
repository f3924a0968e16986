' Stand-in for Microsoft Word automation: the COM server behind CreateObject("Word.Application") and
' CreateObject("Word.Document") and the types of Microsoft.Office.Interop.Word. There is no Word here.
' CreateObject finds these classes by their ProgId. Documents are .docx files worked on through
' DocumentFormat.OpenXml, so what the program writes into bookmarks is in the saved file.
' Showing Word (Visible = True) saves every open document that has changes where a person can open it:
' the folder CarpetaSalida.
Namespace Global.Microsoft.Office.Interop.Word

    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly _documentos As Documents
        Private _visible As Boolean

        ' Where documents shown to the user are saved (Visible = True).
        Public Shared Property CarpetaSalida As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "syveZo")

        Public Sub New()
            _documentos = New Documents(Me)
        End Sub

        Public ReadOnly Property Documents As Documents
            Get
                Return _documentos
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Document
            Get
                If _documentos.Count = 0 Then Throw New System.Runtime.InteropServices.COMException("No hay ningún documento abierto.")
                Return _documentos.Item(_documentos.Count)
            End Get
        End Property

        ''' <summary>
        ''' Stored but never read here, since nothing in this stub shows alerts, whereas in Word it
        ''' controls whether prompts and messages appear.
        ''' </summary>
        Public Property DisplayAlerts As Object = 0

        ' Word showing the documents: each open document with changes is saved where a person can open it.
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each d As Document In _documentos.Lista
                        d.Mostrar()
                    Next
                End If
            End Set
        End Property

        Public Sub Quit(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
            For Each d As Document In _documentos.Lista.ToArray()
                d.Close(SaveChanges)
            Next
        End Sub

        Friend Shared Function RutaLocal(ruta As Object) As String
            Dim s As String = System.Convert.ToString(ruta)
            If System.IO.Path.DirectorySeparatorChar = "/"c Then s = s.Replace("\"c, "/"c)
            Return s
        End Function
    End Class

    Public Class Documents
        Implements System.Collections.IEnumerable

        Private ReadOnly _app As Application
        Friend ReadOnly Lista As New System.Collections.Generic.List(Of Document)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Document
            Get
                If TypeOf Index Is String Then
                    Return Lista.First(Function(d) String.Equals(d.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(d.FullName, CStr(Index), StringComparison.OrdinalIgnoreCase))
                End If
                Return Lista(CInt(Index) - 1)
            End Get
        End Property

        ' Opens the file itself: SaveAs with no name and Save write back into it.
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional AddToRecentFiles As Object = Nothing, Optional PasswordDocument As Object = Nothing, Optional PasswordTemplate As Object = Nothing, Optional Revert As Object = Nothing, Optional WritePasswordDocument As Object = Nothing, Optional WritePasswordTemplate As Object = Nothing, Optional Format As Object = Nothing, Optional Encoding As Object = Nothing, Optional Visible As Object = Nothing) As Document
            Dim ruta = Application.RutaLocal(FileName)
            Dim d As New Document(_app, System.IO.File.ReadAllBytes(ruta), ruta)
            Lista.Add(d)
            Return d
        End Function

        ' A new document based on the template; the template file is left as it is.
        Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing, Optional DocumentType As Object = Nothing, Optional Visible As Object = Nothing) As Document
            Dim d As Document
            If Template Is Nothing OrElse System.Convert.ToString(Template) = "" Then
                d = New Document(_app, Nothing, Nothing)
            Else
                d = New Document(_app, System.IO.File.ReadAllBytes(Application.RutaLocal(Template)), Nothing)
                d.NombrePlantilla = System.IO.Path.GetFileNameWithoutExtension(Application.RutaLocal(Template))
            End If
            d.Name = "Documento" & (Lista.Count + 1)
            Lista.Add(d)
            Return d
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Lista.ToArray().GetEnumerator()
        End Function
    End Class

    <System.Runtime.InteropServices.ProgId("Word.Document")>
    Public Class Document
        Private _app As Application
        Private _bytes As Byte()
        Private _paquete As DocumentFormat.OpenXml.Packaging.WordprocessingDocument
        Private _flujo As System.IO.MemoryStream
        Private _ruta As String
        Private _cambiado As Boolean
        Friend NombrePlantilla As String = "documento"

        ' What CreateObject("Word.Document") makes: a new blank document of its own Word.
        Public Sub New()
            Me.New(New Application(), Nothing, Nothing)
            _app.Documents.Lista.Add(Me)
            Name = "Documento1"
        End Sub

        Friend Sub New(app As Application, contenido As Byte(), ruta As String)
            _app = app
            _bytes = contenido
            _ruta = ruta
            If ruta IsNot Nothing Then Name = System.IO.Path.GetFileName(ruta)
        End Sub

        Public Property Name As String

        Public ReadOnly Property FullName As String
            Get
                Return If(_ruta, Name)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return If(_ruta Is Nothing, "", System.IO.Path.GetDirectoryName(_ruta))
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        ''' <summary>
        ''' Read-only in this stub, whereas in Word Saved can also be set, for example to True so
        ''' that closing does not treat the document as changed.
        ''' </summary>
        Public ReadOnly Property Saved As Boolean
            Get
                Return Not _cambiado
            End Get
        End Property

        ' Bookmarks, Bookmarks("name") and Bookmarks.Item("name").
        Public ReadOnly Property Bookmarks(Optional Index As Object = Nothing) As Object
            Get
                Dim b As New Bookmarks(Me)
                If Index Is Nothing Then Return b
                Return b.Item(Index)
            End Get
        End Property

        Friend ReadOnly Property Paquete As DocumentFormat.OpenXml.Packaging.WordprocessingDocument
            Get
                If _paquete Is Nothing Then
                    _flujo = New System.IO.MemoryStream()
                    If _bytes Is Nothing Then
                        Using nuevo = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Create(_flujo, DocumentFormat.OpenXml.WordprocessingDocumentType.Document, True)
                            nuevo.AddMainDocumentPart().Document = New DocumentFormat.OpenXml.Wordprocessing.Document(New DocumentFormat.OpenXml.Wordprocessing.Body(New DocumentFormat.OpenXml.Wordprocessing.Paragraph()))
                        End Using
                    Else
                        _flujo.Write(_bytes, 0, _bytes.Length)
                    End If
                    _flujo.Position = 0
                    _paquete = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(_flujo, True)
                    ' A template (.dotx) saved as a document.
                    If _paquete.DocumentType <> DocumentFormat.OpenXml.WordprocessingDocumentType.Document Then _paquete.ChangeDocumentType(DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
                End If
                Return _paquete
            End Get
        End Property

        ' The parts whose text bookmarks can hold: the body, then headers and footers.
        Friend Function Raices() As System.Collections.Generic.List(Of DocumentFormat.OpenXml.OpenXmlElement)
            Dim l As New System.Collections.Generic.List(Of DocumentFormat.OpenXml.OpenXmlElement)
            Dim principal = Paquete.MainDocumentPart
            l.Add(principal.Document)
            For Each h In principal.HeaderParts
                l.Add(h.Header)
            Next
            For Each f In principal.FooterParts
                l.Add(f.Footer)
            Next
            Return l
        End Function

        Friend Sub Cambiado()
            _cambiado = True
        End Sub

        Private Function Contenido() As Byte()
            If _paquete Is Nothing Then
                If _bytes IsNot Nothing Then Return _bytes
                Dim p = Paquete
            End If
            Dim principal = _paquete.MainDocumentPart
            principal.Document.Save()
            For Each h In principal.HeaderParts
                h.Header.Save()
            Next
            For Each f In principal.FooterParts
                f.Footer.Save()
            Next
            ' Closing the package writes it whole into the stream; it is opened again on the saved bytes.
            _paquete.Dispose()
            _bytes = _flujo.ToArray()
            _paquete = Nothing
            _flujo = Nothing
            Return _bytes
        End Function

        Private Sub Escribir(ruta As String)
            Dim carpeta = System.IO.Path.GetDirectoryName(ruta)
            If carpeta <> "" AndAlso Not System.IO.Directory.Exists(carpeta) Then System.IO.Directory.CreateDirectory(carpeta)
            System.IO.File.WriteAllBytes(ruta, Contenido())
            _ruta = ruta
            Name = System.IO.Path.GetFileName(ruta)
            _cambiado = False
        End Sub

        ' With no name: the file it was opened from, or, for a new document, a new file in CarpetaSalida.
        Public Sub SaveAs(Optional FileName As Object = Nothing, Optional FileFormat As Object = Nothing, Optional LockComments As Object = Nothing, Optional Password As Object = Nothing, Optional AddToRecentFiles As Object = Nothing, Optional WritePassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing, Optional EmbedTrueTypeFonts As Object = Nothing, Optional SaveNativePictureFormat As Object = Nothing, Optional SaveFormsData As Object = Nothing, Optional SaveAsAOCELetter As Object = Nothing)
            ' FileFormat, Password and the other options are ignored and the file is always
            ' written as a .docx package, whereas Word converts to the requested format, such as
            ' PDF or the older .doc.
            If FileName Is Nothing OrElse System.Convert.ToString(FileName) = "" Then
                Escribir(If(_ruta, NuevaRuta()))
            Else
                Escribir(Application.RutaLocal(FileName))
            End If
        End Sub

        Public Sub Save()
            SaveAs()
        End Sub

        ''' <summary>
        ''' If SaveChanges is omitted, changes are dropped without asking, and wdPromptToSaveChanges
        ''' (-2) converts to True and saves at once, whereas Word asks the user in both cases; Quit
        ''' passes its argument straight through here, so the same holds there.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
            ' wdSaveChanges (-1) or True saves; wdDoNotSaveChanges (0) or False does not.
            If SaveChanges IsNot Nothing AndAlso System.Convert.ToBoolean(SaveChanges) AndAlso _cambiado Then SaveAs()
            If _paquete IsNot Nothing Then _paquete.Dispose()
            _paquete = Nothing
            _app.Documents.Lista.Remove(Me)
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, whereas Word makes this the active document; ActiveDocument
        ''' here stays the last document opened or added.
        ''' </summary>
        Public Sub Activate()
        End Sub

        ' Printing: the document is saved where a person can open and print it.
        Public Sub PrintOut(Optional Background As Object = Nothing, Optional Append As Object = Nothing, Optional Range As Object = Nothing, Optional OutputFileName As Object = Nothing, Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Item As Object = Nothing, Optional Copies As Object = Nothing)
            Mostrar(True)
        End Sub

        Friend Sub Mostrar(Optional siempre As Boolean = False)
            If Not _cambiado AndAlso Not siempre AndAlso _ruta IsNot Nothing Then Return
            Dim ruta = NuevaRuta()
            System.IO.Directory.CreateDirectory(Application.CarpetaSalida)
            System.IO.File.WriteAllBytes(ruta, Contenido())
            _cambiado = False
            System.Console.WriteLine("Word: documento guardado en " & ruta)
        End Sub

        Private Function NuevaRuta() As String
            Dim baseNombre = If(_ruta Is Nothing, NombrePlantilla, System.IO.Path.GetFileNameWithoutExtension(_ruta))
            Dim ruta As String
            Dim n = 0
            Do
                ruta = System.IO.Path.Combine(Application.CarpetaSalida, baseNombre & "_" & Date.Now.ToString("yyyyMMdd_HHmmss") & If(n = 0, "", "_" & n) & ".docx")
                n += 1
            Loop While System.IO.File.Exists(ruta)
            Return ruta
        End Function
    End Class

    Public Class Bookmarks
        Implements System.Collections.IEnumerable

        Private ReadOnly _doc As Document

        Friend Sub New(doc As Document)
            _doc = doc
        End Sub

        Private Function Inicios() As System.Collections.Generic.List(Of DocumentFormat.OpenXml.Wordprocessing.BookmarkStart)
            Dim l As New System.Collections.Generic.List(Of DocumentFormat.OpenXml.Wordprocessing.BookmarkStart)
            For Each raiz In _doc.Raices()
                l.AddRange(raiz.Descendants(Of DocumentFormat.OpenXml.Wordprocessing.BookmarkStart)().Where(Function(b) b.Name IsNot Nothing AndAlso b.Name.Value <> "_GoBack"))
            Next
            Return l
        End Function

        Public Function Exists(Name As String) As Boolean
            Return Inicios().Any(Function(b) String.Equals(b.Name.Value, Name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Inicios().Count
            End Get
        End Property

        ' As in Word, a bookmark that does not exist is an error.
        Default Public ReadOnly Property Item(Index As Object) As Bookmark
            Get
                Dim l = Inicios()
                Dim b As DocumentFormat.OpenXml.Wordprocessing.BookmarkStart
                If TypeOf Index Is String Then
                    b = l.FirstOrDefault(Function(x) String.Equals(x.Name.Value, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Else
                    Dim i = CInt(Index)
                    b = If(i >= 1 AndAlso i <= l.Count, l(i - 1), Nothing)
                End If
                If b Is Nothing Then Throw New System.Runtime.InteropServices.COMException("El marcador solicitado no existe: " & System.Convert.ToString(Index))
                Return New Bookmark(_doc, b.Name.Value)
            End Get
        End Property

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Inicios().Select(Function(b) New Bookmark(_doc, b.Name.Value)).ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Bookmark
        Private ReadOnly _doc As Document

        Friend Sub New(doc As Document, nombre As String)
            _doc = doc
            Name = nombre
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property Range As Range
            Get
                Return New Range(_doc, Name)
            End Get
        End Property

        Public Sub Delete()
            Range.Quitar()
        End Sub
    End Class

    ' The text of a bookmark. Setting Text replaces what the bookmark holds and, as in Word, the
    ' bookmark goes away with it.
    Public Class Range
        Private ReadOnly _doc As Document
        Private ReadOnly _nombre As String
        Private _texto As String

        Friend Sub New(doc As Document, nombre As String)
            _doc = doc
            _nombre = nombre
        End Sub

        Private Function Buscar(ByRef inicio As DocumentFormat.OpenXml.Wordprocessing.BookmarkStart, ByRef fin As DocumentFormat.OpenXml.Wordprocessing.BookmarkEnd) As DocumentFormat.OpenXml.OpenXmlElement
            For Each raiz In _doc.Raices()
                inicio = raiz.Descendants(Of DocumentFormat.OpenXml.Wordprocessing.BookmarkStart)().FirstOrDefault(Function(b) b.Name IsNot Nothing AndAlso String.Equals(b.Name.Value, _nombre, StringComparison.OrdinalIgnoreCase))
                If inicio IsNot Nothing Then
                    Dim id = inicio.Id.Value
                    fin = raiz.Descendants(Of DocumentFormat.OpenXml.Wordprocessing.BookmarkEnd)().FirstOrDefault(Function(e) e.Id.Value = id)
                    Return raiz
                End If
            Next
            Return Nothing
        End Function

        ' The runs that lie between the start and the end of the bookmark, in document order.
        Private Function Tramos(raiz As DocumentFormat.OpenXml.OpenXmlElement, inicio As DocumentFormat.OpenXml.OpenXmlElement, fin As DocumentFormat.OpenXml.OpenXmlElement) As System.Collections.Generic.List(Of DocumentFormat.OpenXml.Wordprocessing.Run)
            Dim l As New System.Collections.Generic.List(Of DocumentFormat.OpenXml.Wordprocessing.Run)
            If fin Is Nothing Then Return l
            Dim dentro = False
            For Each e In raiz.Descendants()
                If e Is inicio Then
                    dentro = True
                ElseIf e Is fin Then
                    Exit For
                ElseIf dentro AndAlso TypeOf e Is DocumentFormat.OpenXml.Wordprocessing.Run Then
                    l.Add(DirectCast(e, DocumentFormat.OpenXml.Wordprocessing.Run))
                End If
            Next
            Return l
        End Function

        Public Property Text As String
            Get
                If _texto IsNot Nothing Then Return _texto
                Dim inicio As DocumentFormat.OpenXml.Wordprocessing.BookmarkStart = Nothing
                Dim fin As DocumentFormat.OpenXml.Wordprocessing.BookmarkEnd = Nothing
                Dim raiz = Buscar(inicio, fin)
                If raiz Is Nothing Then Return ""
                ' Only the text of the runs is joined, so tabs, manual line breaks and paragraph
                ' marks inside the bookmark are left out, whereas Word's Range.Text returns them
                ' as vbTab, Chr(11) and vbCr.
                Return String.Concat(Tramos(raiz, inicio, fin).Select(Function(r) r.InnerText))
            End Get
            Set(value As String)
                Dim inicio As DocumentFormat.OpenXml.Wordprocessing.BookmarkStart = Nothing
                Dim fin As DocumentFormat.OpenXml.Wordprocessing.BookmarkEnd = Nothing
                Dim raiz = Buscar(inicio, fin)
                If raiz Is Nothing Then Throw New System.Runtime.InteropServices.COMException("El marcador ya no existe: " & _nombre)
                Dim viejos = Tramos(raiz, inicio, fin)
                ' The new text keeps the look of the text it replaces, or of the text just before it.
                Dim formato As DocumentFormat.OpenXml.Wordprocessing.RunProperties = Nothing
                Dim modelo = If(viejos.FirstOrDefault(), inicio.ElementsBefore().OfType(Of DocumentFormat.OpenXml.Wordprocessing.Run)().LastOrDefault())
                If modelo IsNot Nothing AndAlso modelo.RunProperties IsNot Nothing Then formato = DirectCast(modelo.RunProperties.CloneNode(True), DocumentFormat.OpenXml.Wordprocessing.RunProperties)
                Dim nuevo As New DocumentFormat.OpenXml.Wordprocessing.Run()
                If formato IsNot Nothing Then nuevo.Append(formato)
                ' A vbCr here becomes a line break inside the same paragraph, whereas in Word
                ' assigning a vbCr starts a new paragraph.
                Dim lineas = If(value, "").Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Replace(Chr(11), vbCr).Split(CChar(vbCr))
                For i = 0 To lineas.Length - 1
                    If i > 0 Then nuevo.Append(New DocumentFormat.OpenXml.Wordprocessing.Break())
                    Dim partes = lineas(i).Split(CChar(vbTab))
                    For j = 0 To partes.Length - 1
                        If j > 0 Then nuevo.Append(New DocumentFormat.OpenXml.Wordprocessing.TabChar())
                        If partes(j) <> "" Then nuevo.Append(New DocumentFormat.OpenXml.Wordprocessing.Text(partes(j)) With {.Space = DocumentFormat.OpenXml.SpaceProcessingModeValues.Preserve})
                    Next
                Next
                If TypeOf inicio.Parent Is DocumentFormat.OpenXml.Wordprocessing.Paragraph OrElse TypeOf inicio.Parent Is DocumentFormat.OpenXml.Wordprocessing.Hyperlink OrElse TypeOf inicio.Parent Is DocumentFormat.OpenXml.Wordprocessing.SimpleField Then
                    inicio.InsertAfterSelf(nuevo)
                Else
                    ' A bookmark between paragraphs: the text goes at the start of the next paragraph.
                    Dim parrafo As DocumentFormat.OpenXml.Wordprocessing.Paragraph = inicio.ElementsAfter().Select(Function(e) If(TryCast(e, DocumentFormat.OpenXml.Wordprocessing.Paragraph), e.Descendants(Of DocumentFormat.OpenXml.Wordprocessing.Paragraph)().FirstOrDefault())).FirstOrDefault(Function(x) x IsNot Nothing)
                    If parrafo Is Nothing Then
                        parrafo = New DocumentFormat.OpenXml.Wordprocessing.Paragraph()
                        inicio.InsertAfterSelf(parrafo)
                    End If
                    If parrafo.ParagraphProperties IsNot Nothing Then parrafo.ParagraphProperties.InsertAfterSelf(nuevo) Else parrafo.PrependChild(nuevo)
                End If
                For Each r In viejos
                    r.Remove()
                Next
                inicio.Remove()
                If fin IsNot Nothing Then fin.Remove()
                _texto = value
                _doc.Cambiado()
            End Set
        End Property

        Friend Sub Quitar()
            Dim inicio As DocumentFormat.OpenXml.Wordprocessing.BookmarkStart = Nothing
            Dim fin As DocumentFormat.OpenXml.Wordprocessing.BookmarkEnd = Nothing
            If Buscar(inicio, fin) Is Nothing Then Return
            inicio.Remove()
            If fin IsNot Nothing Then fin.Remove()
            _doc.Cambiado()
        End Sub
    End Class

End Namespace

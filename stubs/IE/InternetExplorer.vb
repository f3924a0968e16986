' Stand-in for Internet Explorer automation: SHDocVw.InternetExplorer and the mshtml document types
' that fprincipal_fondo uses to open a web page and fill in its login form. There is no Internet
' Explorer and no network here: Navigate notes the address (LocationURL) and the page it "loads" holds
' only the login form's inputs, which keep the values set and note on the console what is set and clicked.
Namespace Global.SHDocVw

    Public Enum tagREADYSTATE
        READYSTATE_UNINITIALIZED = 0
        READYSTATE_LOADING = 1
        READYSTATE_LOADED = 2
        READYSTATE_INTERACTIVE = 3
        READYSTATE_COMPLETE = 4
    End Enum

    <System.Runtime.InteropServices.ProgId("InternetExplorer.Application")>
    Public Class InternetExplorer
        Private _documento As New Global.mshtml.HTMLDocument()

        Public Property Visible As Boolean

        Public ReadOnly Property LocationURL As String = ""

        Public ReadOnly Property Busy As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property ReadyState As tagREADYSTATE
            Get
                Return tagREADYSTATE.READYSTATE_COMPLETE
            End Get
        End Property

        Public ReadOnly Property Document As Object
            Get
                Return _documento
            End Get
        End Property

        Public Sub Navigate(URL As String, Optional Flags As Object = Nothing, Optional TargetFrameName As Object = Nothing, Optional PostData As Object = Nothing, Optional Headers As Object = Nothing)
            _LocationURL = URL
            _documento = New Global.mshtml.HTMLDocument()
            System.Console.WriteLine("Internet Explorer: " & URL)
        End Sub

        Public Sub Quit()
        End Sub
    End Class

End Namespace

Namespace Global.mshtml

    Public Interface IHTMLElement
        Function getAttribute(strAttributeName As String, Optional lFlags As Integer = 0) As Object
        Sub setAttribute(strAttributeName As String, AttributeValue As Object, Optional lFlags As Integer = 1)
        Sub click()
    End Interface

    Public Interface IHTMLElementCollection
        Inherits System.Collections.IEnumerable
        ReadOnly Property length As Integer
    End Interface

    ' An element of the page: its attributes are kept; a value set and a click are noted on the console.
    Public Class HTMLElement
        Implements IHTMLElement

        Private ReadOnly _atributos As New System.Collections.Generic.Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(nombre As String)
            _atributos("name") = nombre
        End Sub

        Public Function getAttribute(strAttributeName As String, Optional lFlags As Integer = 0) As Object Implements IHTMLElement.getAttribute
            Dim v As Object = Nothing
            _atributos.TryGetValue(strAttributeName, v)
            Return v
        End Function

        Public Sub setAttribute(strAttributeName As String, AttributeValue As Object, Optional lFlags As Integer = 1) Implements IHTMLElement.setAttribute
            _atributos(strAttributeName) = AttributeValue
            System.Console.WriteLine("Internet Explorer: " & CStr(_atributos("name")) & "." & strAttributeName & " = " & CStr(AttributeValue))
        End Sub

        Public Sub click() Implements IHTMLElement.click
            System.Console.WriteLine("Internet Explorer: clic en " & CStr(_atributos("name")))
        End Sub
    End Class

    Public Class HTMLElementCollection
        Implements IHTMLElementCollection

        Friend ReadOnly Elementos As New System.Collections.Generic.List(Of IHTMLElement)

        Public ReadOnly Property length As Integer Implements IHTMLElementCollection.length
            Get
                Return Elementos.Count
            End Get
        End Property

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Elementos.GetEnumerator()
        End Function
    End Class

    ' The page: no page can be loaded here, so it holds the inputs of the Auzalan login forms alone, by the
    ' names the two sites give them (auzalan.net: txtUsuario, txtPassword, btnLoguear; its training site:
    ' txtusuario, txtpassword).
    Public Class HTMLDocument
        Private ReadOnly _entradas As New HTMLElementCollection()

        Public Sub New()
            For Each nombre In {"txtUsuario", "txtPassword", "btnLoguear", "txtusuario", "txtpassword"}
                _entradas.Elementos.Add(New HTMLElement(nombre))
            Next
        End Sub

        Public Function getElementsByTagName(v As String) As IHTMLElementCollection
            Return If(v = "input", _entradas, New HTMLElementCollection())
        End Function
    End Class

End Namespace

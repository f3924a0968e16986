' Builds PDF output with iTextSharp and formats payment-method text for documents. pruebapdf
' creates a temporary letter-size PDF holding a header image, positioned labels and a wrapped
' paragraph, then opens it. CalcularFormaPago turns a payment-method string into display text,
' looking up the account of a named transfer bank in the bancos table. It relies on FormatoBanco
' to split a 24-character account into dash-separated groups of four.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Imports System.IO

Partial Module listadosgenerales
#Region "Modulo Facturas"


    ''' <summary>
    ''' These italic Arial fonts are built when the module is first used, from the font file under
    ''' G_PathReportsNET, and are embedded in any PDF that uses them.
    ''' </summary>
    Dim fuente_arial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
    Dim ColorNegro As BaseColor = BaseColor.BLACK
    Dim Arial_8 As New Font(fuente_arial, 8, Font.ITALIC, ColorNegro)
    Dim Arial_10 As New Font(fuente_arial, 10, Font.ITALIC, ColorNegro)
    Dim Arial_12 As New Font(fuente_arial, 12, Font.ITALIC, ColorNegro)

#Region "prueba PDF"
    Public Sub pruebapdf()
        Dim fichero = funcionesGenerales.NuevoFicheroTemporal("pdf")
        ' creamos el documento
        Dim mDoc As New Document(PageSize.LETTER, 72, 72, 72, 72)

        ' The writer must be bound to the document before Open; the file is created or overwritten
        ' and held exclusively until closed.
        Dim writer As PdfWriter = PdfWriter.GetInstance(mDoc, New FileStream(fichero, FileMode.Create, FileAccess.Write, FileShare.None))

        ' Este es el texto de la carta
        Dim frase As String = "asdfkl askdf askldfj askljf kasdf askldjf asj dfklj asdklfj askljfklasdjfkasjdfkkaskf asfkaksfkaskdfkasdkfjaksdjfjaskdfja sdkf"

        mDoc.Open()

        ' AGREGAMOS EL MEMBRETE
        Dim membrete_Ascendente As Image = Image.GetInstance(G_PathReportsNET & "Factura_NORRAVIA_v1.png")
        ' Coordinates are in points from the bottom-left corner, so the header image sits at the
        ' page foot, scaled to 24.8 percent.
        membrete_Ascendente.SetAbsolutePosition(40, 0)
        'MEMBRETE HORIZONTAL
        membrete_Ascendente.ScalePercent(24.8)

        mDoc.Add(membrete_Ascendente)

        ' creamos el objeto Columntext
        Dim columna As PdfContentByte = writer.DirectContent
        Dim ct As ColumnText = New ColumnText(columna)

        ' Creamos diferentes fonts



        Dim fuente_Helvetica As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_Helvetica_bold As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        ' SetFontAndSize and ShowText are only valid between BeginText and EndText, and each
        ' SetTextMatrix moves the start point of the next ShowText.
        columna.BeginText()

        columna.SetFontAndSize(fuente_Helvetica_bold, 12)

        ' creamos un margen superior para que aparezca el nombre vertical
        columna.SetTextMatrix(60, 683)


        columna.ShowText("PRUEBA")
        columna.SetTextMatrix(330, 683)
        columna.ShowText("PRUEBA2")
        columna.SetFontAndSize(fuente_Helvetica_bold, 8)


        columna.SetTextMatrix(60, 653)
        columna.ShowText("Nombre:")
        columna.SetTextMatrix(60, 633)
        columna.ShowText("DNI/CIF:")


        columna.EndText()

        ' The column is a 20-point-high band between y 525 and 545 with 10-point leading, so Go
        ' lays out only the lines that fit.
        ct.SetSimpleColumn(New Phrase(New Chunk(frase, FontFactory.GetFont("Helvetica", 8, 0))), 125, 545, 430, 525, 10, Element.ALIGN_LEFT)
        ct.Go()

        mDoc.Add(ct)
        writer.Flush()

        ' cerramos documento

        mDoc.Close()

        writer.Close()

        writer = Nothing
        mDoc = Nothing
        columna = Nothing
        ' Started after the writer is closed, so the default PDF viewer opens a complete file.
        Process.Start(fichero)
    End Sub
#End Region
#Region "Formatos"
    ''' <summary>
    ''' Only a 24-character value is regrouped, e.g. "AAAABBBBCCCCDDDDEEEEFFFF" becomes
    ''' "AAAA-BBBB-CCCC-DDDD-EEEE-FFFF"; any other length comes back unchanged.
    ''' </summary>
    Function FormatoBanco(CCC) As String
        Dim sCCC As String = CCC
        If Len(CCC) = 24 Then
            sCCC = Mid(CCC, 1, 4) & "-" & Mid(CCC, 5, 4) & "-" & Mid(CCC, 9, 4) & "-" & Mid(CCC, 13, 4) & "-" & Mid(CCC, 17, 4) & "-" & Mid(CCC, 21, 4)
        End If
        Return sCCC
    End Function
    Public Function CalcularFormaPago(FormaPago As String) As String
        Dim PartesFP() As String
        Dim CuentaBanco As String = ""
        Dim FormaPagoTexto As String = ""
        Dim FP As String

        FP = FormaPago

        If Left(FormaPago, 13) = "Transferencia" And InStr(FormaPago, ":") > 0 Then
            PartesFP = FormaPago.Split(":".ToCharArray())
            ' Only "Transferencia: <bank>" names a bank; a transfer text with no colon is returned
            ' as given. The text after the first colon, trimmed and with quotes doubled, is
            ' matched against gbbanco.
            CuentaBanco = funcionesGenerales.LanzarSQL_String("Select gbcuenta from bancos where gbbanco='" & Replace(Trim(PartesFP(1)), "'", "''") & "'", "cn")
            ' A lookup result equal to the text "NULL" leaves the transfer text as given.
            If CuentaBanco <> "NULL" Then
                FormaPago = FormaPago & " (" & FormatoBanco(CuentaBanco) & ")"
                FP = FormaPago
            End If
        End If

        If Left(FormaPago, 15) = "Cargo en cuenta" Then
            PartesFP = FormaPago.Split(":".ToCharArray())
            ' Exactly two parts means exactly one colon; otherwise the user is warned and
            ' CuentaBanco stays empty, giving "Cargo en cuenta: ()".
            If PartesFP.Count = 2 Then
                CuentaBanco = FormatoBanco(Trim(PartesFP(1)))
            Else
                MsgBox("¡Atención! se eligió forma de pago Cargo en Cuenta, pero no se ha especificado esta")
            End If
            ' The result is rebuilt from scratch, so any text after the colon appears only as the
            ' formatted account.
            FP = "Cargo en cuenta: (" & CuentaBanco & ")"

        End If
        Return FP

    End Function

#End Region
#End Region
End Module

' Page event handler that decorates each report page: on start it adds a header image and pushes
' body content below it; on end it may add a signature image, then draws the page number footer.
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Public Class itsEvents
    Inherits PdfPageEventHelper

    Public Overrides Sub OnStartPage(writer As PdfWriter, document As Document)
        Dim _image As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
        ' The absolute position puts the image's lower-left corner 710 points above the page
        ' bottom, regardless of margins.
        _image.SetAbsolutePosition(0, 710)
        _image.ScalePercent(24.8)
        document.Add(_image)

        Dim par As New Paragraph(15, "")
        par.Alignment = Element.ALIGN_JUSTIFIED
        document.Add(par)

        ' Ten newlines push flowing content below the header, because the absolutely positioned
        ' image does not advance the text position.
        For x = 0 To 9
            document.Add(Chunk.NEWLINE)
        Next x

    End Sub


    Public Overrides Sub OnEndPage(writer As PdfWriter, document As Document)
        Dim footerFont As BaseFont
        Dim cb As PdfContentByte

        'agrego al footer la firma del secretario
        Select Case G_ProvinciaColegio_Prefijo
            ' Only the "GR" prefix gets a signature; other prefixes add nothing.
            Case "GR"
                Dim _image_secretaria As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "firmasecretario.png")
                _image_secretaria.SetAbsolutePosition(480, 50)
                _image_secretaria.ScalePercent(24.8)
                document.Add(_image_secretaria)
        End Select

        'Footer pagination
        footerFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb = writer.DirectContent
        cb.BeginText()
        cb.SetFontAndSize(footerFont, 10)
        ' The footer baseline sits 30 points above the page bottom, below the signature placed at
        ' y=50.
        cb.SetTextMatrix(280, 30)
        cb.ShowText("Pág. " & writer.PageNumber)
        cb.EndText()

    End Sub
End Class

' An iTextSharp page event handler that stamps each page of a PDF with a header image, an optional
' seal image and a page-number footer. Attach an instance to the PdfWriter as its page event
' before content is added. Set MarcaSello before a page starts for the seal to appear on that
' page. Both images load from the folder in variables.G_PathReportsNET.
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html


Public Class Encabezado_Pie
    Inherits PdfPageEventHelper
    Public MarcaSello As Boolean = False

    Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)

        Dim Encabezado As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
        Encabezado.SetAbsolutePosition(0, 710)
        Encabezado.ScalePercent(24.8)
        document.Add(Encabezado)

        If MarcaSello Then
            Encabezado = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET & "sellocartas.jpg")
            Encabezado.SetAbsolutePosition(420, 50)
            Encabezado.ScalePercent(60)
            document.Add(Encabezado)

        End If

        Dim chunk3 As New Paragraph(15, "")
        chunk3.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
        document.Add(chunk3)

        ' The empty paragraph and five newlines move the first body lines down so they start below
        ' the header image placed at y=710.
        For i = 0 To 4
            document.Add(Chunk.NEWLINE)
        Next


    End Sub

    Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)

        Dim objBaseFont As BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
        Dim objPDFContent As PdfContentByte = writer.DirectContent
        objPDFContent.BeginText()
        objPDFContent.SetFontAndSize(objBaseFont, 10)
        objPDFContent.SetTextMatrix(280, 30)
        objPDFContent.ShowText("Pág. " & writer.PageNumber)
        objPDFContent.EndText()


    End Sub
End Class

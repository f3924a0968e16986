' Defines module-wide iTextSharp fonts built from one embedded Arial file, all in black.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports ClosedXML.Excel

Module funcionesAgentes
    'Fuentes
    Dim fuente_arial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)

    Dim ColorNegro As BaseColor = BaseColor.BLACK

    ''' <summary>
    ''' Style 2 is italic in iTextSharp, so this font and Arial_12 render italic.
    ''' </summary>
    Dim Arial_10 As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_arial, 10, 2, ColorNegro)
    Dim Arial_12 As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_arial, 12, 2, ColorNegro)
    Dim Arial_12b As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_arial, 12, 1, ColorNegro)
    ''' <summary>
    ''' Style 5 combines bold (1) and underline (4).
    ''' </summary>
    Dim Arial_12ub As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_arial, 12, 5, ColorNegro)

End Module

' Each stamping function uses iTextSharp to read a PDF with a PdfReader and copy it through a
' PdfStamper into a new file. It then draws a logo and text over every page, placed from the
' page's size and rotation and from the form's advanced-coordinate controls. CR_agregarMarcaAgua
' draws a coloured side band, CR_sellocuadrado draws a red framed box with the server date and a
' member number looked up for the contract, and the last function draws a blue band for visa or
' registry. TENERIFE_CERTIFICADOS walks the selected rows of the file grid. For each row it stamps
' the source into the destination path with that blue band, signs the stamped copy into the signed
' path with FirmarDocumento, and deletes the stamped copy. The stamping functions read form-level
' values (codes, dates, paths) and return True on success, or show and log the exception and
' return False.
Imports system.Math
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json

Imports iTextSharp.text.pdf
Imports iTextSharp
Imports iTextSharp.text
Imports ClosedXML
Imports ClosedXML.Excel


Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

#Region "Sellos"


#End Region

#Region "Sellos Cada Pagina"
    ''' <summary>
    ''' Puts a rotated band on every page of strRutaFicheroOriginal and writes the result to
    ''' strRutaFicheroSellado. The logo and colour come from reg_vis, followed by four lines: the
    ''' body name, the type with the page count, the caption with visa code and date, and the
    ''' verification footer. Returns True only when the stamper and reader close without an
    ''' exception.
    ''' </summary>
    Public Function CR_agregarMarcaAgua(strRutaFicheroOriginal As String, _
                                 strRutaFicheroSellado As String, _
                                 reg_vis As String, _
                                 Optional ByVal clasetrabajo As String = "") As Boolean
        Dim colorSello, log_col, mensaje_col As String
        Dim rutalogo, textosello As String
        Dim fechaHoyLocal As String
        Dim basefont As BaseFont
        Dim fontbase As Font
        Dim NumCertificado As String
        Dim paginas, ll As Integer
        Dim lineaextra As Boolean
        Dim pfirma As PdfReader = Nothing
        Dim pFirmaS As PdfStamper = Nothing
        Dim imagen As iTextSharp.text.Image = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim paginaTam As iTextSharp.text.Rectangle = Nothing

        ' Iniciamos el proceso de exportación
        basefont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        '                                          fuente ,tamaño       ,negrita          ,color
        fontbase = New Font(basefont, 6, Font.Bold, BaseColor.YELLOW)

        Dim Cuerpo As String = ""
        paginas = 0

        ' CAMBIO DE COORDENADAS DEFINITIVO x = ALTO, y = ANCHO
        Dim alto_destino_bajo As Single = 0
        Dim ancho_destino_bajo As Single = 0
        Dim salto_linea_texto_pie As Single = 0
        Dim salto_linea_texto_pie_bajo_izda As Single = 0

        Cuerpo = ""
        log_col = ""
        mensaje_col = ""
        NumCertificado = L_codExpediente
        lineaextra = False
        Dim strFicheroS As IO.FileStream = Nothing

        Try

            ' Only these three exact captions set the logo path, caption and colour; any other
            ' reg_vis leaves rutalogo, textosello and colorSello unset.
            Select Case reg_vis
                Case "CERTIFICADO DE IDONEIDAD TÉCNICA"
                    rutalogo = G_PathReportsNET & "certificado/escudoa.png"
                    textosello = reg_vis
                    colorSello = "azul"
                Case "VISADO TELEMÁTICO"
                    colorSello = "verde"
                    rutalogo = G_PathReportsNET & "certificado/escudov.png"
                    textosello = reg_vis
                Case "REGISTRO"
                    colorSello = "rojo"
                    rutalogo = G_PathReportsNET & "certificado/escudor.png"
                    textosello = reg_vis
            End Select

            ' The date comes from the server-date value rather than the local clock and is
            ' formatted day/month/year, so it matches across client machines.
            fechaHoyLocal = Format(G_FechaServidor_S, "dd/MM/yyyy")

            Dim textocolegiotrabajo As String = G_NombreColegio
            Dim tipo As String = clasetrabajo
            'Textos
            Dim cadtexto As String = textosello & " - " & L_codVisado & " - " & fechaHoyLocal & " - R.D.1000/2010"
            ' The footer carries the verification code L_ccodigoCEV and is the same on every page.
            Dim cadtextopie As String = "Autenticidad verificable CSV (Código Seguro Verificación): " & L_ccodigoCEV & " en http://www.pritelix.es/verificacion"

            pfirma = New PdfReader(strRutaFicheroOriginal)
            paginaTam = pfirma.GetPageSizeWithRotation(1)

            ' FileMode.Create makes a new destination file or truncates an existing one, so
            ' re-stamping to the same path overwrites it.
            strFicheroS = New IO.FileStream(strRutaFicheroSellado, FileMode.Create)
            pFirmaS = New PdfStamper(pfirma, strFicheroS)


            Dim sizefont_lineas_pie_coord As Integer = 8

            ' Pages are numbered from 1 in iTextSharp, so the loop runs from 1 to NumberOfPages;
            ' for a three-page file PageInfo is " de 3", later read as "Página 2 de 3".
            paginas = pfirma.NumberOfPages
            Dim PageInfo As String = " de " & CStr(paginas)
            '
            ' write on every page
            '
            Dim botonconsignar As Boolean
            For i = 1 To paginas
                '
                ' get the content from one page
                '

                lineaextra = False

                Dim altodest As Single = 0
                Dim anchodest As Single = 0

                Dim HpaginaA As Single
                Dim WpaginaA As Single

                Dim auxiliar_ancho As Single


                Dim coord_alto_llamada_texto As Single
                Dim coord_ancho_llamada_texto As Single
                botonconsignar = False 'Colocar el sello en renglón
                sizefont_lineas_pie_coord = 8 ' sie de la letra si escribimos en renglón

                'Rotacion original
                Dim rotacion_orig As Integer
                Dim l_lista_cadenas_chk As List(Of String)
                Dim l_concat_cadenas_chk As String
                Dim l_Lista_paginas_nofirmar As String()

                'horizontal
                HpaginaA = pfirma.GetPageSize(i).Height
                ' GetPageSize gives the unrotated page box, and GetPageRotation gives the page's
                ' rotation in degrees (0, 90, 180 or 270). The string from ToString is converted
                ' back to Integer implicitly, and any value other than 0 takes the rotated branch
                ' below.
                rotacion_orig = pfirma.GetPageRotation(i).ToString()      ' Nos indica horizontal o vertica el pdf
                WpaginaA = pfirma.GetPageSize(i).Width
                '
                ' CORRECCION COORDENADAS AVANZDA
                If chkALCambiarCoordenadas.Checked Then
                    If IsNumeric(ALCorreccionAncho.Text) Then
                        WpaginaA = WpaginaA - CDbl(ALCorreccionAncho.Text)
                    End If
                    If IsNumeric(ALCorreccionAlto.Text) Then
                        HpaginaA = HpaginaA - CDbl(ALCorreccionAlto.Text)
                    End If
                    If IsNumeric(ALHorientacion.Text) Then
                        ' Orientation "0" forces the unrotated branch with the sizes unchanged,
                        ' while "1" swaps width and height and then also forces that branch; other
                        ' numbers change nothing.
                        If ALHorientacion.Text = "0" Then
                            rotacion_orig = 0
                        End If
                        If ALHorientacion.Text = "1" Then
                            auxiliar_ancho = WpaginaA
                            WpaginaA = HpaginaA
                            HpaginaA = auxiliar_ancho
                            rotacion_orig = 0
                        End If
                    End If
                    If chkALEsquina00.Checked Then
                        ' Text that is not a number counts as 0 here. With a correction of 0 the
                        ' anchor becomes 60 - 10 = 50 points from the left edge, because the
                        ' right-edge rule below still subtracts 10.
                        WpaginaA = 60 - If(IsNumeric(ALCorreccionAncho.Text), CDbl(ALCorreccionAncho.Text), 0)
                    End If
                End If
                'Asignacion de coordenadas
                If rotacion_orig = 0 Then
                    'horizontal
                    coord_ancho_llamada_texto = WpaginaA - 10  'ancho
                    ' Worked example for an unrotated A4 portrait page of 595 by 842: x is 585 and
                    ' the height is over 750, so y is 300. A 842 by 595 landscape page gets x 832
                    ' and y 100, with the extra-line flag set. Pages 500 points tall or less get y
                    ' 50 and a font size of 6.
                    If HpaginaA > 750 Then  ' Una folio Normal lo Dejamos solo menos de 20
                        coord_alto_llamada_texto = 300
                    Else
                        If HpaginaA > 500 Then
                            coord_alto_llamada_texto = 100   'alto
                            lineaextra = True
                            botonconsignar = True
                        Else

                            coord_alto_llamada_texto = 50   'alto
                            sizefont_lineas_pie_coord = 6
                        End If
                    End If

                Else
                    'vertical
                    coord_ancho_llamada_texto = HpaginaA - 30
                    ' For a rotated page the anchor x comes from the unrotated height; for
                    ' example, an A4 page stored as 595 by 842 with rotation 90 gets x 812, and
                    ' since the width 595 is not over 750, y is 100.
                    If WpaginaA > 750 Then  ' Una folio Normal lo Dejamos solo menos de 20
                        coord_alto_llamada_texto = 300
                    Else

                        coord_alto_llamada_texto = 100  'vertical

                    End If
                End If

                'Ponemos el sello en horizontal

                Dim l_mirot As Integer
                l_mirot = 90
                ' With the image-rotation box checked, the stamp is drawn unrotated at the fixed
                ' point (100, 40), or (50, 40) with font 6 when the page took the extra-line
                ' branch. This replaces the anchor worked out from the page size.
                If chkRotarlaImagen.Checked Then
                    l_mirot = 0
                    coord_ancho_llamada_texto = 100
                    coord_alto_llamada_texto = 40
                    'controlar si el texto se pone al revez
                    If lineaextra Then
                        coord_ancho_llamada_texto = 50  'alto
                        sizefont_lineas_pie_coord = 6
                    End If
                End If

                ' GetOverContent draws above the page's existing content, so the stamp is never
                ' covered by the original page graphics.
                cb = pFirmaS.GetOverContent(i)

                ' The logo is loaded on each page and scaled to 17% of its natural size. Its
                ' lower-left corner sits 30 left of and 35 below the anchor, so an A4 portrait
                ' anchor of (585, 300) puts it at (555, 265).
                imagen = iTextSharp.text.Image.GetInstance(rutalogo)

                imagen.ScalePercent(17)
                imagen.RotationDegrees = l_mirot
                imagen.SetAbsolutePosition(coord_ancho_llamada_texto - 30, coord_alto_llamada_texto - 35)
                cb.AddImage(imagen)


                cb.BeginText()

                cb.SetFontAndSize(basefont, sizefont_lineas_pie_coord)

                ' Only the text fill is coloured here; the logo keeps its own colours, and an
                ' unmatched colorSello leaves the default fill.
                Select Case colorSello
                    Case "rojo"
                        cb.SetRGBColorFill(240, 10, 10)
                    Case "verde"
                        cb.SetRGBColorFill(0, 209, 51)
                    Case "azul"
                        cb.SetRGBColorFill(0, 51, 209)

                End Select

                Dim textopaginas As String
                ' With an empty type on page 2 of 3 this yields " - Página 2 de 3".
                textopaginas = tipo & " - Página " & CStr(i) & PageInfo

                ' At 90 degrees each line runs upward from the same y, and the lines are spaced 8
                ' points apart at x-24, x-16, x-8 and x, which leaves the footer nearest the right
                ' edge. For an anchor at 585 the lines sit at x 561, 569, 577 and 585, starting at
                ' y 300.
                If l_mirot = 90 Then
                    'horizontal
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, textocolegiotrabajo, coord_ancho_llamada_texto - 24, coord_alto_llamada_texto, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, textopaginas, coord_ancho_llamada_texto - 16, coord_alto_llamada_texto, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtexto, coord_ancho_llamada_texto - 8, coord_alto_llamada_texto, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtextopie, coord_ancho_llamada_texto - 0, coord_alto_llamada_texto, l_mirot)
                Else
                    'vertical
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, textocolegiotrabajo, coord_ancho_llamada_texto + 5, coord_alto_llamada_texto - 18, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, textopaginas, coord_ancho_llamada_texto + 5, coord_alto_llamada_texto - 25, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtexto, coord_ancho_llamada_texto + 5, coord_alto_llamada_texto - 32, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtextopie, coord_ancho_llamada_texto + 5, coord_alto_llamada_texto - 39, l_mirot)


                End If

                ' EndText closes the text block opened by BeginText on this page; each page's
                ' overlay needs its own matched pair.
                cb.EndText()

            Next
            '
            pFirmaS.Close()

            pfirma.Close()
            CR_agregarMarcaAgua = True

        Catch dex As Exception
            CR_agregarMarcaAgua = False
            ' This matches iTextSharp's message for a document opened without its owner password
            ' and shows it as a write-protection warning; any other message is shown as it is.
            ' Every failure is logged with the incident code.
            Select Case dex.Message
                Case "PdfReader not opened with owner password"
                    MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
                Case Else
                    MsgBox(dex.Message)
            End Select
            AlmacenarERROR("Incidencia-303", dex.Message, "Firmador-Sellador", False)
        Finally
            ' CerrarSello gets the reader and the output stream on both success and failure;
            ' Nothing is passed in the stamper position.
            CerrarSello(pfirma, Nothing, strFicheroS)
        End Try
        pFirmaS = Nothing
        pfirma = Nothing


    End Function
#End Region
#Region "Sello Estatico Cuadrado Central"
    ''' <summary>
    ''' Draws on every page a red framed box holding the logo, a fixed entity caption, the server
    ''' date and, when found, two certification lines with the member number for contract
    ''' L_ncontrato. Return value and error handling follow the band stamp above.
    ''' </summary>
    Public Function CR_sellocuadrado(strRutaFicheroOriginal As String, _
                                 strRutaFicheroSellado As String, _
                                 reg_vis As String, _
                                 Optional ByVal clasetrabajo As String = "") As Boolean
        Dim colorSello, log_col, mensaje_col As String
        Dim basefont As BaseFont
        Dim fontbase As Font
        Dim NumCertificado As String
        Dim paginas, ll As Integer
        Dim lineaextra As Boolean
        Dim rutalogo As String = variables.G_PathReportsNET & "certificado_escudo2.png"
        Dim pfirma As PdfReader = Nothing
        Dim pFirmaS As PdfStamper = Nothing
        Dim imagen As iTextSharp.text.Image = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim paginaTam As iTextSharp.text.Rectangle = Nothing

        ' Iniciamos el proceso de exportación
        basefont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        '                                          fuente ,tamaño       ,negrita          ,color
        fontbase = New Font(basefont, 6, Font.Bold, BaseColor.YELLOW)

        Dim Cuerpo As String = ""
        paginas = 0

        ' CAMBIO DE COORDENADAS DEFINITIVO x = ALTO, y = ANCHO
        Dim alto_destino_bajo As Single = 0
        Dim ancho_destino_bajo As Single = 0
        Dim salto_linea_texto_pie As Single = 0
        Dim salto_linea_texto_pie_bajo_izda As Single = 0

        Cuerpo = ""
        log_col = ""
        mensaje_col = ""
        NumCertificado = ""
        lineaextra = False
        Dim strFicheroS As IO.FileStream = Nothing

        Try

            pfirma = New PdfReader(strRutaFicheroOriginal)
            paginaTam = pfirma.GetPageSizeWithRotation(1)

            strFicheroS = New IO.FileStream(strRutaFicheroSellado, FileMode.Create)
            pFirmaS = New PdfStamper(pfirma, strFicheroS)


            Dim sizefont_lineas_pie_coord As Integer = 13

            paginas = pfirma.NumberOfPages
            Dim PageInfo As String = " de " & CStr(paginas)


            Dim nombre As String = ""
            Dim entidad As String = ""
            Dim titulo As String = ""


            nombre = "rojo"
            ' The red shield path replaces the initial path given at the declaration, and the date
            ' line also comes from the server date.
            rutalogo = G_PathReportsNET & "certificado/escudor.png"
            entidad = "ZENVONIX"
            titulo = Format(G_FechaServidor_S, "dd/MM/yyyy")
            Dim colegiado As String = ""
            Dim linea11 As String = ""
            Dim linea12 As String = ""

            ' Mostrara el texto y el num de colegiado ....
            Dim colegiadoSQL As String = funcionesGenerales.LanzarSQL_Resultados_concatenados("Select ccolegiadooficial from colegiados,contratoscolegiados where cccolegiado=ccolegiado and cncontrato=" & L_ncontrato, " y ")
            ' When the query helper returns non-empty text, the two certification lines and that
            ' text are shown. Otherwise all three stay empty strings, and the box shows only the
            ' entity and the date.
            If colegiadoSQL <> "" Then
                linea11 = "Se certifica que el técnico que suscribe este"
                linea12 = "documento está colegiado como el número: "
                colegiado = colegiadoSQL

            End If


            '
            ' write on every page
            '
            Dim botonconsignar As Boolean
            For i = 1 To paginas
                '
                ' get the content from one page
                '

                Dim altodest As Single = 0
                Dim anchodest As Single = 0

                Dim HpaginaA As Single
                Dim WpaginaA As Single

                Dim auxiliar_ancho As Single


                Dim coord_alto_llamada_texto As Single
                Dim coord_ancho_llamada_texto As Single

                'Rotacion original
                Dim rotacion_orig As Integer
                Dim l_lista_cadenas_chk As List(Of String)
                Dim l_concat_cadenas_chk As String
                Dim l_Lista_paginas_nofirmar As String()

                'horizontal
                HpaginaA = pfirma.GetPageSize(i).Height
                rotacion_orig = pfirma.GetPageRotation(i).ToString()      ' Nos indica horizontal o vertica el pdf
                WpaginaA = pfirma.GetPageSize(i).Width
                '
                ' CORRECCION COORDENADAS AVANZDA
                If chkALCambiarCoordenadas.Checked Then
                    If IsNumeric(ALCorreccionAncho.Text) Then
                        ancho_destino_bajo = CSng(ALCorreccionAncho.Text)
                    End If
                    If IsNumeric(ALCorreccionAlto.Text) Then
                        alto_destino_bajo = CSng(ALCorreccionAlto.Text)
                    End If


                End If


                lineaextra = False

                botonconsignar = False 'Colocar el sello en renglón
                sizefont_lineas_pie_coord = 8 ' sie de la letra si escribimos en renglón

                'horizontal
                HpaginaA = pfirma.GetPageSize(i).Height
                rotacion_orig = pfirma.GetPageRotation(i).ToString()      ' Nos indica horizontal o vertica el pdf
                WpaginaA = pfirma.GetPageSize(i).Width
                '
                ' CORRECCION COORDENADAS AVANZDA
                If chkALCambiarCoordenadas.Checked Then
                    If IsNumeric(ALCorreccionAncho.Text) Then
                        WpaginaA = WpaginaA - CDbl(ALCorreccionAncho.Text)
                    End If
                    If IsNumeric(ALCorreccionAlto.Text) Then
                        HpaginaA = HpaginaA - CDbl(ALCorreccionAlto.Text)
                    End If
                    If IsNumeric(ALHorientacion.Text) Then
                        If ALHorientacion.Text = "0" Then
                            rotacion_orig = 0
                        End If
                        If ALHorientacion.Text = "1" Then
                            auxiliar_ancho = WpaginaA
                            WpaginaA = HpaginaA
                            HpaginaA = auxiliar_ancho
                            rotacion_orig = 0
                        End If
                    End If
                    If chkALEsquina00.Checked Then
                        WpaginaA = 60 - If(IsNumeric(ALCorreccionAncho.Text), CDbl(ALCorreccionAncho.Text), 0)
                    End If
                End If
                'Asignacion de coordenadas
                If rotacion_orig = 0 Then
                    'horizontal
                    coord_ancho_llamada_texto = WpaginaA - 10  'ancho
                    ' In this box stamp, only unrotated pages 500 points tall or less raise the
                    ' anchor, to y 50; every other branch keeps y at 0, so the box offsets below
                    ' are measured from the bottom edge.
                    If HpaginaA > 750 Then  ' Una folio Normal lo Dejamos solo menos de 20
                        coord_alto_llamada_texto = 0
                    Else
                        If HpaginaA > 500 Then
                            coord_alto_llamada_texto = 0   'alto
                            lineaextra = True
                            botonconsignar = True
                        Else

                            coord_alto_llamada_texto = 50   'alto
                            sizefont_lineas_pie_coord = 6
                        End If
                    End If

                Else
                    'vertical
                    coord_ancho_llamada_texto = HpaginaA - 30
                    If WpaginaA > 750 Then  ' Una folio Normal lo Dejamos solo menos de 20
                        coord_alto_llamada_texto = 0
                    Else

                        coord_alto_llamada_texto = 0  'vertical

                    End If
                End If

                'Ponemos el sello en horizontal

                Dim l_mirot As Integer
                l_mirot = 90
                ' Same checkbox override as the band stamp: a fixed unrotated anchor at (100, 40),
                ' or (50, 40) on extra-line pages.
                If chkRotarlaImagen.Checked Then
                    l_mirot = 0
                    coord_ancho_llamada_texto = 100
                    coord_alto_llamada_texto = 40
                    'controlar si el texto se pone al revez
                    If lineaextra Then
                        coord_ancho_llamada_texto = 50  'alto
                        sizefont_lineas_pie_coord = 6
                    End If
                End If

                cb = pFirmaS.GetOverContent(i)
                ' The logo is drawn only when a path is set, unrotated. Its lower-left corner sits
                ' at x-290 and y+90.
                If rutalogo <> "" Then
                    imagen = iTextSharp.text.Image.GetInstance(rutalogo)
                    imagen.ScalePercent(17)

                    imagen.SetAbsolutePosition(coord_ancho_llamada_texto - 290, coord_alto_llamada_texto + 90)
                    cb.AddImage(imagen)
                End If

                'caja cuadrado rojo cb.Rectangle(lowerLeftX, lowerLeftY, width, height)
                cb.Rectangle(coord_ancho_llamada_texto - 295, coord_alto_llamada_texto + 55, 180, 80)
                cb.SetColorStroke(New BaseColor(250, 10, 10))
                cb.SetLineWidth(0.5)
                ' Stroke paints only the outline (0.5-point red lines), so the page content inside
                ' the box stays visible.
                cb.Stroke()

                cb.BeginText()
                cb.SetRGBColorFill(240, 10, 10)
                cb.SetFontAndSize(basefont, 13)
                ' Text positions are offsets from the anchor. The 13-point entity goes at x-235,
                ' y+110; the date goes at x-210, y+95; the two 8-point lines start at x-290 with
                ' baselines at y+85 and y+75. For the A4 anchor the entity lands at (350, 110).
                cb.SetTextMatrix(coord_ancho_llamada_texto - 235, coord_alto_llamada_texto + 110)
                cb.ShowText(entidad)
                cb.SetTextMatrix(coord_ancho_llamada_texto - 210, coord_alto_llamada_texto + 95)
                cb.ShowText(titulo)
                cb.SetFontAndSize(basefont, 8)
                cb.SetTextMatrix(coord_ancho_llamada_texto - 290, coord_alto_llamada_texto + 85)
                cb.ShowText(linea11)
                cb.SetFontAndSize(basefont, 8)
                cb.SetTextMatrix(coord_ancho_llamada_texto - 290, coord_alto_llamada_texto + 75)
                cb.ShowText(linea12)
                cb.SetFontAndSize(basefont, 13)
                cb.SetTextMatrix(coord_ancho_llamada_texto - 235, coord_alto_llamada_texto + 63)
                ' Alignment 1 is centre alignment, so the member number is centred on x-205 (380
                ' for the A4 anchor) with baseline y+63. This call's own coordinates set its
                ' position, replacing the text matrix set just above.
                cb.ShowTextAligned(1, colegiado, coord_ancho_llamada_texto - 205, coord_alto_llamada_texto + 63, 0)

                cb.EndText()


            Next
            '
            pFirmaS.Close()

            pfirma.Close()
            CR_sellocuadrado = True

        Catch dex As Exception
            CR_sellocuadrado = False
            Select Case dex.Message
                Case "PdfReader not opened with owner password"
                    MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
                Case Else
                    MsgBox(dex.Message)
            End Select
            AlmacenarERROR("Incidencia-304", dex.Message, "Firmador-Sellador", False)
        Finally
            CerrarSello(pfirma, Nothing, strFicheroS)
        End Try
        pFirmaS = Nothing
        pfirma = Nothing


    End Function
#End Region

#Region "Sellar"
    ''' <summary>
    ''' Processes each selected grid row: it reads the row's source, destination and signed paths,
    ''' then stamps and signs when the contract form picks visa or registry. It calls rutasellado at
    ''' the end unless it stops early.
    ''' </summary>
    Private Sub TENERIFE_CERTIFICADOS(ByVal RegistroVisado As String)
        Dim ws As String = ""
        Dim existeruta, isFirmado As Boolean
        existeruta = False

        Dim rutaorigen, firmadoorigen, rutadestino As String
        Dim file_firmado As Boolean

        Dim comentarioRECHAZO As String = ""

        Dim row, j, i_ult As Integer

        Dim cFR As fFicheros
        Dim DgFR As DataGridView 'datagridview pasado
        Dim planos As Boolean
        Dim copiaocultar As String
        Dim CodigoPDF As String = ""

        Dim log_col, mensaje_col As String
        log_col = ""
        mensaje_col = ""


        row = 0
        j = 0
        i_ult = -1
        Try


            ' SelectedCells lists every selected cell; i_ult holds the previous cell's row, so
            ' consecutive cells of one row process its file only once.
            For i = 0 To Me.DGridFicheros.SelectedCells.Count - 1
                row = Me.DGridFicheros.SelectedCells(i).RowIndex
                If i_ult <> row Then

                    rutaorigen = CStr(Me.DGridFicheros.Rows(row).Cells("Ruta").Value)      'fichero original
                    rutadestino = CStr(Me.DGridFicheros.Rows(row).Cells("Destino").Value)
                    firmadoorigen = CStr(Me.DGridFicheros.Rows(row).Cells("Firmado").Value)

                    ' Visa (the Cctp box, or a RegistroVisado of "CFO") takes priority; the
                    ' registry box is checked only when visa is not chosen.
                    If FormContrato.Cctp.Checked Or RegistroVisado = "CFO" Then
                        ws = "VISADO"
                        ' The stamped copy goes to the destination path and is then signed into
                        ' the signed path; signing is skipped when stamping returned False.
                        file_firmado = EVLATIA_agregarMarcaAgua(rutaorigen, rutadestino, ws)
                        If file_firmado Then
                            'Firmado, pasamos a firmarlo ahora para el registro, si se firma el visado para que funcione el visado telematico. en registro ojo
                            file_firmado = FirmarDocumento(rutadestino, firmadoorigen, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        ' The destination file is only an intermediate and is deleted in both
                        ' outcomes; a failed run also removes the signed path, so no partial
                        ' signed file stays behind.
                        If File.Exists(rutadestino) Then File.Delete(rutadestino)
                        If (file_firmado = False) Then
                            If File.Exists(firmadoorigen) Then File.Delete(firmadoorigen)
                        End If
                    Else

                        If FormContrato.cchkRedap.Checked Then
                            ws = "REGISTRO"

                            file_firmado = EVLATIA_agregarMarcaAgua(rutaorigen, rutadestino, ws)
                            If file_firmado Then
                                'Firmado, pasamos a firmarlo ahora para el registro, si se firma el visado para que funcione el visado telematico. en registro ojo
                                file_firmado = FirmarDocumento(rutadestino, firmadoorigen, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                            End If
                            If File.Exists(rutadestino) Then File.Delete(rutadestino)
                            If (file_firmado = False) Then
                                If File.Exists(firmadoorigen) Then File.Delete(firmadoorigen)
                            End If
                        End If
                    End If


                    ' ws keeps its value across rows once set. If the first row finds neither
                    ' option, the warning is shown and Exit Sub leaves before rutasellado runs.
                    If ws = "" Then
                        MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                End If
                i_ult = row
            Next

        Catch Ex As Exception
            ' An exception stops the loop and is only logged, with no message box; rutasellado
            ' still runs afterwards.
            AlmacenarERROR("Incidencia-173", Ex.Message, "Firmador-Sellador", False)
        Finally

        End Try
        rutasellado()
    End Sub
    ''' <summary>
    ''' Draws a blue band on every page with the logo at 24% and three lines: a header with the
    ''' expedient code, the current time, the caption and the page count; the verification footer;
    ''' and a storage notice. Returns True or False like the stamps above.
    ''' </summary>
    Public Function EVLATIA_agregarMarcaAgua(strRutaFicheroOriginal As String, _
                                       strRutaFicheroSellado As String, _
                                       reg_vis As String) As Boolean
        Dim colorSello, log_col, mensaje_col As String
        Dim basefont As BaseFont
        Dim fontbase As Font
        Dim NumCertificado As String
        Dim paginas, ll As Integer
        Dim lineaextra As Boolean
        Dim rutalogo As String = variables.G_PathReportsNET & "certificado_escudo.png"
        Dim pfirma As PdfReader = Nothing
        Dim pFirmaS As PdfStamper = Nothing
        Dim imagen As iTextSharp.text.Image = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim paginaTam As iTextSharp.text.Rectangle = Nothing

        ' Iniciamos el proceso de exportación
        basefont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        '                                          fuente ,tamaño       ,negrita          ,color
        fontbase = New Font(basefont, 6, Font.Bold, BaseColor.YELLOW)

        Dim Cuerpo As String = ""
        paginas = 0

        ' CAMBIO DE COORDENADAS DEFINITIVO x = ALTO, y = ANCHO
        Dim alto_destino_bajo As Single = 0
        Dim ancho_destino_bajo As Single = 0
        Dim salto_linea_texto_pie As Single = 0
        Dim salto_linea_texto_pie_bajo_izda As Single = 0

        Cuerpo = ""
        log_col = ""
        mensaje_col = ""
        NumCertificado = L_codExpediente
        lineaextra = False

        Dim rotulo As String

        Dim cadtextopie As String
        Dim cadtextocoanop As String

        ' Only the exact value "VISADO" selects the visa caption and notice; any other value,
        ' "REGISTRO" included, gets the registry text.
        If reg_vis = "VISADO" Then
            rotulo = " - VISADO TELEMÁTICO - R.D. 1000/2010"
            ' The notice uses the local PC date in L_FechaHoy_PC_Local, whereas the page header
            ' below uses Now.
            cadtextocoanop = "El presente documento fue visado el " & L_FechaHoy_PC_Local & " y queda almacenada copia electrónica en el NORRAVIA."
        Else
            rotulo = " - REGISTRO"
            cadtextocoanop = "El presente documento fue sellado el " & L_FechaHoy_PC_Local & " y queda almacenada copia electrónica en el NORRAVIA."
        End If

        ' The verification address here comes from G_PaginaWeb rather than from fixed text.
        cadtextopie = "Autenticidad verificable mediante Código Seguro Verificación: " & L_ccodigoCEV & " en " & G_PaginaWeb
        Dim strFicheroS As IO.FileStream = Nothing

        Try

            pfirma = New PdfReader(strRutaFicheroOriginal)
            paginaTam = pfirma.GetPageSizeWithRotation(1)

            strFicheroS = New IO.FileStream(strRutaFicheroSellado, FileMode.Create)
            pFirmaS = New PdfStamper(pfirma, strFicheroS)


            Dim sizefont_lineas_pie_coord As Integer = 8

            paginas = pfirma.NumberOfPages
            Dim PageInfo As String = " de " & CStr(paginas)
            '
            ' write on every page
            '
            Dim botonconsignar As Boolean
            For i = 1 To paginas
                '
                ' get the content from one page
                '

                lineaextra = False

                Dim altodest As Single = 0
                Dim anchodest As Single = 0

                Dim HpaginaA As Single
                Dim WpaginaA As Single

                Dim auxiliar_ancho As Single


                Dim coord_alto_llamada_texto As Single
                Dim coord_ancho_llamada_texto As Single
                botonconsignar = False 'Colocar el sello en renglón
                sizefont_lineas_pie_coord = 8 ' sie de la letra si escribimos en renglón

                'Rotacion original
                Dim rotacion_orig As Integer
                Dim l_lista_cadenas_chk As List(Of String)
                Dim l_concat_cadenas_chk As String
                Dim l_Lista_paginas_nofirmar As String()

                'horizontal
                HpaginaA = pfirma.GetPageSize(i).Height
                rotacion_orig = pfirma.GetPageRotation(i).ToString()      ' Nos indica horizontal o vertica el pdf
                WpaginaA = pfirma.GetPageSize(i).Width
                '
                ' CORRECCION COORDENADAS AVANZDA
                If chkALCambiarCoordenadas.Checked Then
                    If IsNumeric(ALCorreccionAncho.Text) Then
                        WpaginaA = WpaginaA - CDbl(ALCorreccionAncho.Text)
                    End If
                    If IsNumeric(ALCorreccionAlto.Text) Then
                        HpaginaA = HpaginaA - CDbl(ALCorreccionAlto.Text)
                    End If
                    If IsNumeric(ALHorientacion.Text) Then
                        If ALHorientacion.Text = "0" Then
                            rotacion_orig = 0
                        End If
                        If ALHorientacion.Text = "1" Then
                            auxiliar_ancho = WpaginaA
                            WpaginaA = HpaginaA
                            HpaginaA = auxiliar_ancho
                            rotacion_orig = 0
                        End If
                    End If
                    If chkALEsquina00.Checked Then
                        WpaginaA = 60 - If(IsNumeric(ALCorreccionAncho.Text), CDbl(ALCorreccionAncho.Text), 0)
                    End If
                End If
                'Asignacion de coordenadas
                If rotacion_orig = 0 Then
                    'horizontal
                    coord_ancho_llamada_texto = WpaginaA - 10  'ancho
                    If HpaginaA > 750 Then  ' Una folio Normal lo Dejamos solo menos de 20
                        coord_alto_llamada_texto = 300
                    Else
                        If HpaginaA > 500 Then
                            coord_alto_llamada_texto = 100   'alto
                            lineaextra = True
                            botonconsignar = True
                        Else

                            coord_alto_llamada_texto = 50   'alto
                            sizefont_lineas_pie_coord = 6
                        End If
                    End If

                Else
                    'vertical
                    coord_ancho_llamada_texto = HpaginaA - 30
                    If WpaginaA > 750 Then  ' Una folio Normal lo Dejamos solo menos de 20
                        coord_alto_llamada_texto = 300
                    Else

                        coord_alto_llamada_texto = 100  'vertical

                    End If
                End If

                'Ponemos el sello en horizontal

                Dim l_mirot As Integer
                l_mirot = 90
                If chkRotarlaImagen.Checked Then
                    l_mirot = 0
                    coord_ancho_llamada_texto = 100
                    coord_alto_llamada_texto = 40
                    'controlar si el texto se pone al revez
                    If lineaextra Then
                        coord_ancho_llamada_texto = 50  'alto
                        sizefont_lineas_pie_coord = 6
                    End If
                End If

                cb = pFirmaS.GetOverContent(i)

                imagen = iTextSharp.text.Image.GetInstance(rutalogo)

                ' The logo turns with the text and is placed 20 left of and 30 below the anchor;
                ' an A4 portrait anchor of (585, 300) puts it at (565, 270).
                imagen.ScalePercent(24)
                imagen.RotationDegrees = l_mirot
                imagen.SetAbsolutePosition(coord_ancho_llamada_texto - 20, coord_alto_llamada_texto - 30)
                cb.AddImage(imagen)


                cb.BeginText()

                cb.SetFontAndSize(basefont, sizefont_lineas_pie_coord)

                ' The fill is always blue, whatever reg_vis is.
                cb.SetRGBColorFill(0, 51, 209)

                Dim textopaginas As String
                ' Now is evaluated for each page and converted with the current culture's
                ' date-time format, so pages of one document can show different seconds.
                textopaginas = "NORRAVIA S/C DE EVLATIA - " & NumCertificado & " - " & Now & rotulo & " - Página " & CStr(i) & PageInfo

                ' The three upward lines sit at x-16, x-8 and x, which leaves the storage notice
                ' nearest the page edge.
                If l_mirot = 90 Then
                    'vertical
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, textopaginas, coord_ancho_llamada_texto - 16, coord_alto_llamada_texto, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtextopie, coord_ancho_llamada_texto - 8, coord_alto_llamada_texto, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtextocoanop, coord_ancho_llamada_texto - 0, coord_alto_llamada_texto, l_mirot)
                Else
                    'horizontal
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, textopaginas, coord_ancho_llamada_texto + 5, coord_alto_llamada_texto - 18, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtextopie, coord_ancho_llamada_texto + 5, coord_alto_llamada_texto - 25, l_mirot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadtextocoanop, coord_ancho_llamada_texto + 5, coord_alto_llamada_texto - 32, l_mirot)
                End If

                cb.EndText()

            Next
            '
            pFirmaS.Close()

            pfirma.Close()
            EVLATIA_agregarMarcaAgua = True

        Catch dex As Exception
            EVLATIA_agregarMarcaAgua = False
            Select Case dex.Message
                Case "PdfReader not opened with owner password"
                    MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
                Case Else
                    MsgBox(dex.Message)
            End Select
            ' As in the other stamps, a failure shows a message and is logged, here with its own
            ' incident code, and the function returns False.
            AlmacenarERROR("Incidencia-167", dex.Message, "Firmador-Sellador", False)
        Finally
            CerrarSello(pfirma, Nothing, strFicheroS)
        End Try
        pFirmaS = Nothing
        pfirma = Nothing


    End Function


#End Region

End Class

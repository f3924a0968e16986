' Stamps a copy of a PDF: each method reads the original with PdfReader, writes a new file through
' PdfStamper, and draws an emblem image and rotated lines of text on the over-content of every
' page. The text carries the record identifier, the date, the verification code and a "Página n de
' N" label. Where it lands is worked out from each page's size and rotation, and form controls can
' shift or override it. The Alicante variant also queries the database on each page for the names
' of the professionals linked to the record. Each method returns True on success. On any exception
' it passes the reader and output stream to CerrarSello, shows a message, logs it and returns
' False.
Imports System.IO
Imports System.Data.SqlClient

Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

#Region "CumoScript"
    ''' <summary>
    ''' Stamps every page with the GIF named after reg_vis, the college name, an identifier/date/CSV
    ''' line, a guarantee sentence, the page label and the professionals' names, all drawn at 90
    ''' degrees so they form columns up the right margin.
    ''' </summary>
    Public Function Alicante_agregarMarcaAgua(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal reg_vis As String) As Boolean
        ' The image path is built from reg_vis itself, so for "VISADO" the file G_PathReportsNET &
        ' "VISADO.gif" must exist, otherwise GetInstance throws inside the loop and the method
        ' returns False.
        Dim strTemp As String = G_PathReportsNET & reg_vis & ".gif"

        Dim rNewDoc As iTextSharp.text.pdf.PdfReader = Nothing
        Dim stp As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim img As iTextSharp.text.Image = Nothing
        Dim copulaCellsource As iTextSharp.text.Rectangle = Nothing

        Dim rDoc As iTextSharp.text.pdf.PdfReader
        Dim psStamper As iTextSharp.text.pdf.PdfStamper
        Dim cb As iTextSharp.text.pdf.PdfContentByte = Nothing

        Dim fuente1 As iTextSharp.text.pdf.BaseFont
        Dim fuente As iTextSharp.text.Font
        Dim page As Integer
        ' Helvetica in CP1252, not embedded, which covers the accented characters in labels such
        ' as "Página"; the size is set per page with SetFontAndSize.
        fuente1 = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        fuente = New iTextSharp.text.Font(fuente1, 6.0F, Me.Font.Bold * 1, iTextSharp.text.BaseColor.YELLOW)

        Dim pageCount As Integer = 0
        Dim tmpHeight As Single, tmpWidth As Single

        Dim pageRot As Integer
        Dim pX As Single = 0, pY As Single = 0
        Dim pX2 As Single = 0, pY2 As Single = 0
        Dim tmp_numero_letrado As String = "", tmp_separador_letrado As String = "", tmp_nombre_letrado As String = ""

        Dim tmpStr As String
        Dim tmpID As String

        ' A visado is labelled with L_codVisado; any other reg_vis value is labelled with the
        ' expediente code.
        If reg_vis = "VISADO" Then
            tmpID = L_codVisado
        Else
            tmpID = L_codExpediente
        End If

        Dim fsSellado As FileStream = Nothing
        Try
            rDoc = New PdfReader(strRutaFicheroOriginal)
            copulaCellsource = rDoc.GetPageSizeWithRotation(1)

            ' FileMode.Create overwrites an existing file at the destination; the stamper writes
            ' the result into this stream.
            fsSellado = New FileStream(strRutaFicheroSellado, FileMode.Create)
            stp = New PdfStamper(rDoc, fsSellado)

            pageCount = rDoc.NumberOfPages
            ' Suffix shared by all pages, e.g. 3 pages gives "Página 2 de 3" on the second.
            tmpStr = " de " & pageCount

            For page = 1 To pageCount
                Dim tmpTamFuente As Integer = 8

                tmpHeight = (rDoc.GetPageSize(page).Height)
                ' GetPageRotation yields 0, 90, 180 or 270; only 0 takes the portrait layout
                ' below, any other value takes the branch that measures along the height.
                pageRot = rDoc.GetPageRotation(page).ToString()
                tmpWidth = (rDoc.GetPageSize(page).Width)

                ' Manual correction: numeric text in the width and height boxes is subtracted,
                ' non-numeric text is ignored; e.g. width 595 with correction 15 becomes 580, so
                ' pX is 540.
                If chkALCambiarCoordenadas.Checked Then
                    If IsNumeric(ALCorreccionAncho.Text) Then _
                    tmpWidth -= ALCorreccionAncho.Text

                    If IsNumeric(ALCorreccionAlto.Text) Then _
                    tmpHeight -= ALCorreccionAlto.Text

                    ' "0" forces the portrait layout; "1" forces the other branch because only
                    ' zero counts as portrait; any other number keeps the page's own rotation.
                    If IsNumeric(ALHorientacion.Text) Then
                        If ALHorientacion.Text = "0" Then
                            pageRot = 0
                        End If
                        If ALHorientacion.Text = "1" Then
                            pageRot = 1
                        End If
                    End If

                    ' The corner option replaces the width outright, so pX becomes 20 minus the
                    ' correction, e.g. correction 5 gives pX 15, next to the left edge.
                    If chkALEsquina00.Checked Then
                        tmpWidth = 60 - If(IsNumeric(ALCorreccionAncho.Text), CDbl(ALCorreccionAncho.Text), 0)
                    End If
                End If

                ' Portrait: pX = width - 40 and pY by height; A4 (595 x 842) gives pX 555, pY 300;
                ' height 600 gives pY 100; height 500 or less gives pY 50 and a 6-point font.
                If pageRot = 0 Then
                    pX = tmpWidth - 40
                    If tmpHeight > 750 Then
                        pY = 300
                    Else
                        If tmpHeight > 500 Then
                            pY = 100
                        Else
                            pY = 50
                            tmpTamFuente = 6

                        End If
                    End If
                Else
                    ' Rotated: x comes from the height and the threshold from the width, so pY is
                    ' 300 for widths over 750, else 100, and the font stays at 8.
                    pX = tmpHeight - 40
                    If tmpWidth > 750 Then
                        pY = 300
                    Else
                        pY = 100
                    End If
                End If

                cb = stp.GetOverContent(page)
                ' The image is reloaded for every page, drawn at 24% of its natural size, turned
                ' 90 degrees and placed 10 left of and 20 below the text anchor.
                img = iTextSharp.text.Image.GetInstance(strTemp)
                img.ScalePercent(24.0F)
                img.RotationDegrees = 90
                img.SetAbsolutePosition(pX - 10, pY - 20)
                cb.AddImage(img)

                ' With rotation 90 each string runs bottom to top; offsets 0, 8, 16 and 24 from pX
                ' give four columns 8 points apart, and the guarantee sentence starts 100 points
                ' further along the same column as the page label.
                cb.BeginText()
                cb.SetFontAndSize(fuente1, tmpTamFuente)
                ' Components are 0–255 integers, giving a blue fill for all text in this block.
                cb.SetRGBColorFill(0, 51, 209)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, G_NombreColegio, pX, pY, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, reg_vis & "   " & tmpID & "    " & G_FechaServidor_S & " C.S.V.: " & L_ccodigoCEV, pX + 8, pY, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "El Colegio garantiza la firma digital de este documento", pX + 24, pY + 100, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Página " & page & tmpStr, pX + 24, pY, 90)

                ' The same query with the same parameter runs for every page, so each page gets
                ' identical names; it executes on the form's cn connection, which ExecuteReader
                ' needs open.
                Dim strConsulta As String = "SELECT ccolegiadooficial, nombre,ccolegiado1,cporcentaje1,ccolegiado2,cporcentaje2,ccolegiado3,cporcentaje3,ccolegiado4,cporcentaje4,ccolegiado5,cporcentaje5 FROM CONTRATOS, CONTRATOSCOLEGIADOS, COLEGIADOS WHERE codExpediente=@codExpediente AND contratoscolegiados.cccolegiado=colegiados.ccolegiado AND contratos.ncontrato=contratoscolegiados.cncontrato"

                Dim dtDatos As New DataTable()
                dtDatos.TableName = "tablalectura"
                Dim cmdDatos As New SqlCommand(strConsulta, cn)
                ' A Nothing expediente code is sent as an empty string.
                cmdDatos.Parameters.AddWithValue("@codExpediente", If(L_codExpediente, ""))
                dtDatos.Load(cmdDatos.ExecuteReader())
                ' Reset per page so names from the previous page do not pile up.
                tmp_nombre_letrado = ""
                tmp_numero_letrado = ""
                tmp_separador_letrado = ""

                ' For each row, every one of the five colegiado/percentage pairs with both values
                ' present and a percentage above 0 adds "(oficial) nombre"; e.g. pairs at 60 and
                ' 40 give "(A) X y (B) Y". The separator carries across rows.
                For Each drdatos As DataRow In dtDatos.Rows
                    Dim colSoloOficial As Boolean = False
                    For tmpNC = 1 To 5 'Solo podremos ingresar 5 colegiados
                        If Not IsDBNull(drdatos("ccolegiado" & tmpNC)) And Not IsDBNull(drdatos("cporcentaje" & tmpNC)) Then
                            If drdatos("cporcentaje" & tmpNC) > 0 Then
                                ' Two extra lookups per qualifying pair; tmp_numero_letrado ends
                                ' up holding the whole "(number) name" entry, not only the number.
                                tmp_numero_letrado = LanzarSQL_String("SELECT ccolegiadooficial from colegiados where ccolegiado=" & drdatos("ccolegiado" & tmpNC), "cn")
                                tmp_numero_letrado = "(" & tmp_numero_letrado & ") "
                                tmp_numero_letrado &= LanzarSQL_String("SELECT nombre from colegiados where ccolegiado=" & drdatos("ccolegiado" & tmpNC), "cn")

                                tmp_nombre_letrado = tmp_nombre_letrado & tmp_separador_letrado & tmp_numero_letrado
                                tmp_separador_letrado = " y "
                                colSoloOficial = True
                            End If
                        End If
                    Next

                    ' When no pair qualified, the row's own ccolegiadooficial and nombre are used
                    ' instead.
                    If colSoloOficial = False Then
                        tmp_nombre_letrado = tmp_nombre_letrado & tmp_separador_letrado & "(" & drdatos("ccolegiadooficial") & ") " & drdatos("nombre")
                        tmp_separador_letrado = " y "
                    End If
                Next

                ' The names column sits at pX + 16, between the identifier line and the page
                ' label, before EndText closes this page's text block.
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, tmp_nombre_letrado, pX + 16, pY, 90)
                cb.EndText()
            Next page

            ' Closing the stamper writes the output from the reader's content, so the reader is
            ' closed only afterwards.
            stp.Close()
            rDoc.Close()
            Alicante_agregarMarcaAgua = True
        Catch ex As Exception
            ' That exact message is the one iText raises for a PDF whose permissions need the
            ' owner password; it is shown as a write-protection warning, others appear raw, and
            ' every failure is logged.
            CerrarSello(rDoc, Nothing, fsSellado)
            Alicante_agregarMarcaAgua = False
            Dim err As String = ex.Message
            If err = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If
            funcionesGenerales.AlmacenarERROR("Incidencia-167", ex.Message, "Firmador-Sellador", False)
        End Try
        psStamper = Nothing : rDoc = Nothing : stp = Nothing
    End Function

    ''' <summary>
    ''' Stamps each page with a fixed PNG emblem and two text lines, placed on the right, the left
    ''' or the bottom according to the radio buttons, plus the TxtX/TxtY offsets.
    ''' </summary>
    Public Function GR_agregarMarcaAgua(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal reg_vis As String) As Boolean
        Dim strTemp As String = G_PathReportsNET & "certificado_escudo.png"

        Dim rNewDoc As iTextSharp.text.pdf.PdfReader = Nothing
        Dim stp As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim img As iTextSharp.text.Image = Nothing
        Dim copulaCellsource As iTextSharp.text.Rectangle = Nothing

        Dim rDoc As iTextSharp.text.pdf.PdfReader
        Dim psStamper As iTextSharp.text.pdf.PdfStamper
        Dim cb As iTextSharp.text.pdf.PdfContentByte = Nothing

        Dim fuente1 As iTextSharp.text.pdf.BaseFont
        Dim fuente As iTextSharp.text.Font
        Dim page As Integer
        fuente1 = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        fuente = New iTextSharp.text.Font(fuente1, 6.0F, Me.Font.Bold * 1, iTextSharp.text.BaseColor.YELLOW)

        Dim pageCount As Integer = 0
        ' Default rotation for both text lines; the bottom option sets it to 0, and since it lives
        ' outside the loop it stays 0 for the remaining pages.
        Dim tmpMasterRot As Integer = 90
        Dim tmpHeight, tmpWidth, tmpSust As Single
        Dim tmpTamFuente As Integer
        Dim tmpRot As Integer
        Dim pX As Single = 0, pY As Single = 0
        Dim pX2 As Single = 0, pY2 As Single = 0
        Dim pX3, pY3, pX4, pY4, pX5, pY5 As Integer
        Dim tmp_numero_letrado As String = "", tmp_separador_letrado As String = "", tmp_nombre_letrado As String = ""

        Dim tmpStr As String

        Dim tmpID As String
        ' Always the expediente code here; reg_vis only chooses the title suffix.
        tmpID = L_codExpediente

        Dim tit, tit2 As String
        If reg_vis = "VISADO" Then
            tit = " - VISADO TELEMÁTICO - R.D. 1000/2010"
        Else
            tit = " - REGISTRO"
        End If

        ' Second line, identical on every page.
        tit2 = "Autenticidad verificable mediante Código Seguro Verificación: " & L_ccodigoCEV & " en " & G_PaginaWeb

        Dim fsSellado As FileStream = Nothing
        Try

            rDoc = New PdfReader(strRutaFicheroOriginal)
            copulaCellsource = rDoc.GetPageSizeWithRotation(1)

            fsSellado = New FileStream(strRutaFicheroSellado, FileMode.Create)
            stp = New PdfStamper(rDoc, fsSellado)

            pageCount = rDoc.NumberOfPages
            tmpStr = " de " & pageCount

            For page = 1 To pageCount


                tmpTamFuente = 8

                tmpHeight = (rDoc.GetPageSize(page).Height)
                tmpRot = rDoc.GetPageRotation(page).ToString()
                tmpWidth = (rDoc.GetPageSize(page).Width)

                If chkALCambiarCoordenadas.Checked Then
                    If IsNumeric(ALCorreccionAncho.Text) Then _
                    tmpWidth -= ALCorreccionAncho.Text

                    If IsNumeric(ALCorreccionAlto.Text) Then _
                    tmpHeight -= ALCorreccionAlto.Text

                    ' "1" swaps width and height and then uses the portrait layout; e.g. 842 x 595
                    ' becomes 595 x 842, giving pX 585 and pY 300.
                    If IsNumeric(ALHorientacion.Text) Then
                        If ALHorientacion.Text = "0" Then
                            tmpRot = 0
                        End If
                        If ALHorientacion.Text = "1" Then
                            tmpSust = tmpWidth
                            tmpWidth = tmpHeight
                            tmpHeight = tmpSust
                            tmpRot = 0
                        End If
                    End If

                    If chkALEsquina00.Checked Then
                        tmpWidth = 60 - If(IsNumeric(ALCorreccionAncho.Text), CDbl(ALCorreccionAncho.Text), 0)
                    End If
                End If

                ' Portrait: pX = width - 10, so A4 gives 585, with pY from the same thresholds as
                ' before; rotated pages use height - 30.
                If tmpRot = 0 Then
                    pX = tmpWidth - 10
                    If tmpHeight > 750 Then
                        pY = 300
                    Else
                        If tmpHeight > 500 Then
                            pY = 100
                        Else
                            pY = 50
                            tmpTamFuente = 6

                        End If
                    End If
                Else
                    pX = tmpHeight - 30
                    If tmpWidth > 750 Then
                        pY = 300
                    Else
                        pY = 100
                    End If
                End If

                Dim tmpSust2 As Integer = 0
                ' Right: image at (pX - 14, pY - 30), first line at pX - 5, second at pX + 3, 8
                ' points apart; on A4 that is image (571, 270), lines at x 580 and 588.
                If RBDerecho.Checked Then
                    pX3 = pX - 14 'posicion de la imagen
                    pY3 = pY - 30

                    pX4 = pX - 5
                    pY4 = pY

                    pX5 = pX + 3
                    pY5 = pY

                ElseIf RBIzquierdo.Checked Then
                    pX = 20
                    pX3 = pX - 14 'posicion de la imagen
                    pY3 = pY - 30

                    pX4 = pX - 5
                    pY4 = pY

                    pX5 = pX + 3
                    pY5 = pY

                ElseIf RBInferior.Checked Then
                    pX = 110
                    pY = 20
                    tmpMasterRot = 0 'bloqueamos la posibilidad de rotacion
                    pX3 = pX - 28 'posicion de la imagen
                    pY3 = pY - 7

                    pX4 = pX
                    pY4 = pY - 5

                    pX5 = pX
                    pY5 = pY + 3

                    tmpSust2 = 270
                End If

                ' The text boxes are converted implicitly and the result is rounded into Integer;
                ' a non-numeric value throws, lands in the Catch, and the method returns False.
                pX3 = pX3 + TxtX.Text
                pY3 = pY3 + TxtY.Text
                pX4 = pX4 + TxtX.Text
                pY4 = pY4 + TxtY.Text
                pX5 = pX5 + TxtX.Text
                pY5 = pY5 + TxtY.Text

                cb = stp.GetOverContent(page)
                img = iTextSharp.text.Image.GetInstance(strTemp)
                img.ScalePercent(24.0F)
                img.RotationDegrees = tmpSust2
                img.SetAbsolutePosition(pX3, pY3)
                cb.AddImage(img)

                cb.BeginText()
                cb.SetFontAndSize(fuente1, tmpTamFuente)
                cb.SetRGBColorFill(0, 51, 209)

                ' Now() is the stamping time in the current culture's format, not
                ' G_FechaServidor_S as in the Alicante variant.
                Dim linea1 As String = "BELLAREX " & G_ProvinciaColegio & " - " & tmpID & " - " & Now() & tit & " - Página " & page & tmpStr
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, linea1, pX4, pY4, tmpMasterRot)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, tit2, pX5, pY5, tmpMasterRot)
                cb.EndText()
            Next page

            stp.Close()
            rDoc.Close()
            GR_agregarMarcaAgua = True
        Catch ex As Exception
            CerrarSello(rDoc, Nothing, fsSellado)
            GR_agregarMarcaAgua = False
            Dim err As String = ex.Message
            If err = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If
            funcionesGenerales.AlmacenarERROR("Incidencia-167", ex.Message, "Firmador-Sellador", False)
        End Try
        psStamper = Nothing : rDoc = Nothing : stp = Nothing
    End Function

    ''' <summary>
    ''' Stamps each page with the PNG emblem, an identifier line, the verification line and
    ''' optionally the text from txtTextoFirma, either vertically along the margin or horizontally
    ''' at the bottom left.
    ''' </summary>
    Public Function BZ_LE_agregarMarcaAgua(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal reg_vis As String) As Boolean
        Dim strTemp As String = G_PathReportsNET & "certificado_escudo.png"

        Dim rNewDoc As iTextSharp.text.pdf.PdfReader = Nothing
        Dim stp As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim img As iTextSharp.text.Image = Nothing
        Dim copulaCellsource As iTextSharp.text.Rectangle = Nothing

        Dim rDoc As iTextSharp.text.pdf.PdfReader
        Dim psStamper As iTextSharp.text.pdf.PdfStamper
        Dim cb As iTextSharp.text.pdf.PdfContentByte = Nothing

        Dim fuente1 As iTextSharp.text.pdf.BaseFont
        Dim fuente As iTextSharp.text.Font
        Dim page As Integer
        fuente1 = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        fuente = New iTextSharp.text.Font(fuente1, 6.0F, Me.Font.Bold * 1, iTextSharp.text.BaseColor.YELLOW)

        Dim pageCount As Integer = 0
        Dim tmpHeight, tmpWidth, tmpSust As Single
        Dim tmpTamFuente As Integer
        Dim tmpRot As Integer
        Dim pX As Single = 0, pY As Single = 0
        Dim pX2 As Single = 0, pY2 As Single = 0

        Dim tmp_numero_letrado As String = "", tmp_separador_letrado As String = "", tmp_nombre_letrado As String = "", pageRot As Integer
        Dim pagNumText As String
        Dim tmpTexto As String

        Dim reducirLineas As Boolean
        Dim tmpID As String
        tmpID = L_codExpediente

        reducirLineas = False

        Dim tit, tit2 As String
        If reg_vis = "VISADO" Then
            tit = " - VISADO TELEMÁTICO - R.D. 1000/2010"
        Else
            tit = " - REGISTRO"
        End If

        tit2 = "Autenticidad verificable mediante Código Seguro Verificación: " & L_ccodigoCEV & " en " & G_PaginaWeb

        tmpTexto = ""
        ' Read once before the loop; an empty box means only two lines are drawn on each page.
        If Not (txtTextoFirma.Text = "") Then tmpTexto = txtTextoFirma.Text

        Dim fsSellado As FileStream = Nothing
        Try

            rDoc = New PdfReader(strRutaFicheroOriginal)
            copulaCellsource = rDoc.GetPageSizeWithRotation(1)

            fsSellado = New FileStream(strRutaFicheroSellado, FileMode.Create)
            stp = New PdfStamper(rDoc, fsSellado)

            pageCount = rDoc.NumberOfPages
            pagNumText = " de " & pageCount

            For page = 1 To pageCount
                ' Reset for each page; it becomes True only for portrait heights above 500 and up
                ' to 750.
                reducirLineas = False

                tmpTamFuente = 8

                tmpHeight = (rDoc.GetPageSize(page).Height)
                pageRot = rDoc.GetPageRotation(page).ToString()
                tmpWidth = (rDoc.GetPageSize(page).Width)

                If chkALCambiarCoordenadas.Checked Then
                    If IsNumeric(ALCorreccionAncho.Text) Then _
                    tmpWidth -= ALCorreccionAncho.Text

                    If IsNumeric(ALCorreccionAlto.Text) Then _
                    tmpHeight -= ALCorreccionAlto.Text

                    If IsNumeric(ALHorientacion.Text) Then
                        If ALHorientacion.Text = "0" Then
                            pageRot = 0
                        End If
                        If ALHorientacion.Text = "1" Then
                            tmpSust = tmpWidth
                            tmpWidth = tmpHeight
                            tmpHeight = tmpSust
                            pageRot = 0
                        End If
                    End If

                    If chkALEsquina00.Checked Then
                        tmpWidth = 60 - If(IsNumeric(ALCorreccionAncho.Text), CDbl(ALCorreccionAncho.Text), 0)
                    End If
                End If

                ' The same base layout as GR_agregarMarcaAgua: A4 portrait gives pX 585, pY 300.
                If pageRot = 0 Then
                    pX = tmpWidth - 10
                    If tmpHeight > 750 Then
                        pY = 300
                    Else
                        If tmpHeight > 500 Then
                            pY = 100
                            reducirLineas = True
                        Else
                            pY = 50
                            tmpTamFuente = 6

                        End If
                    End If
                Else
                    pX = tmpHeight - 30
                    If tmpWidth > 750 Then
                        pY = 300
                    Else
                        pY = 100
                    End If
                End If

                ' tmpRot drives both the image and the text rotation; the rotate option drops both
                ' to horizontal at (100, 40), or at pX 50 with a 6-point font on the mid-height
                ' pages flagged above.
                tmpRot = 90
                If chkRotarlaImagen.Checked Then
                    tmpRot = 0

                    pX = 100
                    pY = 40
                    If reducirLineas Then
                        pX = 50
                        tmpTamFuente = 6
                    End If
                End If

                Dim pref As String = G_ProvinciaColegio_Prefijo
                ' This prefix moves everything 10 points left, in either orientation.
                If pref = "LE" Then
                    pX -= 10
                End If


                cb = stp.GetOverContent(page)
                img = iTextSharp.text.Image.GetInstance(strTemp)
                img.ScalePercent(24.0F)
                img.RotationDegrees = tmpRot
                ' The image is placed before the text offsets below are applied, so those shifts
                ' move only the text.
                img.SetAbsolutePosition(pX - 20, pY - 30)

                cb.AddImage(img)
                cb.BeginText()
                cb.SetFontAndSize(fuente1, tmpTamFuente)
                cb.SetRGBColorFill(0, 51, 209)

                Dim linea1 As String = "BELLAREX " & G_ProvinciaColegio & " - " & tmpID & " - " & Now() & tit & " - Página " & page & pagNumText
                ' Vertical: with extra text pX moves 8 left, giving columns at pX - 16, pX - 8 and
                ' pX (e.g. 569, 577, 585 for pX 585); without it, two columns at pX - 8 and pX.
                If tmpRot = 90 Then
                    If Not (tmpTexto = "") Then pX = pX - 8

                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, linea1, pX - 8, pY, tmpRot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, tit2, pX - 0, pY, tmpRot)
                    If Not (tmpTexto = "") Then cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, tmpTexto, pX + 8, pY, tmpRot)
                Else
                    ' Horizontal: lines go downward 7 points apart starting at pY - 18; extra text
                    ' moves them all down 7, so pY 40 gives y 22 and 15, or y 15, 8 and 1 with the
                    ' extra line.
                    If Not (tmpTexto = "") Then pY -= 7

                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, linea1, pX + 5, pY - 18, tmpRot)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, tit2, pX + 5, pY - 25, tmpRot)
                    If Not (tmpTexto = "") Then cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, tmpTexto, pX + 5, pY - 32, tmpRot)

                End If
                cb.EndText()
            Next page

            ' The stamper is closed before the reader, as in the other methods.
            stp.Close()
            rDoc.Close()
            BZ_LE_agregarMarcaAgua = True
        Catch ex As Exception
            ' Same error handling as the other two methods: CerrarSello, False, a message and a
            ' log entry.
            CerrarSello(rDoc, Nothing, fsSellado)
            BZ_LE_agregarMarcaAgua = False
            Dim err As String = ex.Message
            If err = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If
            funcionesGenerales.AlmacenarERROR("Incidencia-167", ex.Message, "Firmador-Sellador", False)
        End Try
        psStamper = Nothing : rDoc = Nothing : stp = Nothing
    End Function
#End Region

End Class

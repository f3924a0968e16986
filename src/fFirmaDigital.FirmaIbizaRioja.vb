' Stamps the PDF files listed in the DGridFicheros grid with an image and legend text on each page
' using iTextSharp, then passes each stamped copy to FirmarDocumento. It also builds an SMS notice
' for the current contract and copies grid files into working folders. The two row drivers,
' Firma_de_IBIZA and Firma_de_la_Rioja, read each selected row's Ruta, Destino and Firmado paths
' and choose the stamping method from the contract form's visado and registro checkboxes. They
' delete the intermediate stamped file in every case. The stamping functions read position
' corrections from form controls such as chkALCambiarCoordenadas, ALCorreccionAncho and
' ALCorreccionAlto, so those controls must hold their values before a driver runs.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.File
Imports System.Deployment.Application

Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports syveZo.funcionesGenerales

Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "

#End Region

    ''' <summary>
    ''' Processes the selected grid rows for the IBIZA layout. Each row's Ruta is stamped into
    ''' Destino by IBIZA_agregarMarcaAgua, then Destino and Firmado go to FirmarDocumento. Destino
    ''' is then deleted, and when either step returned False, Firmado is deleted too. An exception
    ''' stops the remaining rows and is logged and shown, and the grid is still refreshed by
    ''' rutasellado afterwards.
    ''' </summary>
    Private Sub Firma_de_IBIZA()
        Dim _strRutaPDF As String = ""

        Dim resultadoFirma As Boolean = False

        Dim nombrefichero, nombre_fichero_sello, rutacompletafichero As String
        Dim intSeleccionado, nSeleccionados As Integer
        Dim fila, filaant As Integer

        Dim sFSelPersonalizada As String = ""

        Dim ALColumnaX As Integer = 0, ALFilaY As Integer = 0
        ' nFila holds the row of the previous selected cell; -1 cannot match the first cell's row
        ' index, so the first cell is always processed.
        Dim nFila As Integer = -1

            Try
                ' SelectedCells lists cells, not rows, so a row with several selected cells
                ' appears several times. Only consecutive entries for the same row are skipped, so
                ' a row whose cells are not adjacent in this collection is stamped again.
                For intSeleccionado = 0 To DGridFicheros.SelectedCells.Count - 1
                    fila = DGridFicheros.SelectedCells.Item(intSeleccionado).RowIndex

                    'FILTRO: Misma fila? 
                    If nFila <> fila Then

                    ' Ruta is the source PDF, Destino receives the intermediate stamped copy and
                    ' Firmado the final output; all three come from the row's cells.
                    rutacompletafichero = Me.DGridFicheros.Rows(fila).Cells("Ruta").Value

                        nombre_fichero_sello = Me.DGridFicheros.Rows(fila).Cells("Destino").Value
                        nombrefichero = Me.DGridFicheros.Rows(fila).Cells("Firmado").Value

                    ' When both Cctp and cchkRedap are checked, both blocks run and the registro
                    ' pass rewrites Firmado after the visado pass, so the registro result is what
                    ' remains.
                    If FormContrato.Cctp.Checked = True Then
                        _strRutaPDF = "VISADO"
                        resultadoFirma = IBIZA_agregarMarcaAgua(rutacompletafichero, nombre_fichero_sello, _strRutaPDF)
                        If resultadoFirma = True Then
                            ' The fixed numeric arguments and "LOGO_Y_TEXTO" are passed through
                            ' unchanged, and only the Boolean result of FirmarDocumento is used
                            ' here.
                            resultadoFirma = FirmarDocumento(nombre_fichero_sello, nombrefichero, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        ' The stamped intermediate is removed whether stamping or the following
                        ' call succeeded, so Destino is never left behind by this block.
                        If IO.File.Exists(nombre_fichero_sello) Then
                            IO.File.Delete(nombre_fichero_sello)
                        End If
                        ' False here comes either from stamping, in which case FirmarDocumento was
                        ' not called, or from FirmarDocumento itself; in both cases any file at
                        ' the Firmado path is discarded.
                        If resultadoFirma = False Then
                            ' por falta del certificado se borra el ficehro intermedio
                            If IO.File.Exists(nombrefichero) Then 'si existe desechar
                                IO.File.Delete(nombrefichero)
                            End If
                        End If
                    End If

                    If FormContrato.cchkRedap.Checked = True Then
                            _strRutaPDF = "REGISTRO"

                        resultadoFirma = IBIZA_agregarMarcaAgua(rutacompletafichero, nombre_fichero_sello, _strRutaPDF)
                        If resultadoFirma = True Then
                            resultadoFirma = FirmarDocumento(nombre_fichero_sello, nombrefichero, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If IO.File.Exists(nombre_fichero_sello) Then
                            IO.File.Delete(nombre_fichero_sello)
                        End If
                        If resultadoFirma = False Then
                            ' por falta del certificado se borra el ficehro intermedio
                            If IO.File.Exists(nombrefichero) Then 'si existe desechar
                                IO.File.Delete(nombrefichero)
                            End If
                        End If
                    End If

                        ' _strRutaPDF is declared outside the loop, so once one row sets it, later
                        ' rows pass this check. It only triggers on the first processed row when
                        ' neither contract option is checked, and Exit Sub then also skips
                        ' rutasellado.
                        If _strRutaPDF = "" Then
                            MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If

                    End If

                ' This is recorded after every selected cell, including skipped ones, so the
                ' comparison is always with the immediately preceding cell.
                nFila = fila
            Next
            Catch ex As Exception

                AlmacenarERROR("Incidencia-173", ex.Message, "Firmador-Sellador", False)
                MsgBox(ex.Message, MsgBoxStyle.Critical)

            End Try

        ' Runs after success and after a caught exception alike, so the grid reflects whatever
        ' files were created or deleted.
        Me.rutasellado()

    End Sub

    ''' <summary>
    ''' Writes a copy of strRutaFicheroOriginal to strRutaFicheroSellado. Every page gets the shield
    ''' image plus two text lines: one with the expedient, the current time, the registration kind
    ''' and the page count, and one with the verification legend. Returns True only after all pages
    ''' are written and the stamper is closed. On any exception the file objects go to CerrarSello,
    ''' a message is shown and logged, and False is returned.
    ''' </summary>
    Function IBIZA_agregarMarcaAgua(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, reg_vis As String, Optional ESplano As Boolean = False) As Boolean
        ' ,-ancho:0, -alto: 200, -pagina:1
        ' entrada:
        Dim strRutaPlantilla As String = G_PathReportsNET & "certificado_escudo.png"
        Dim resultado As Boolean

        Dim POS_x, POS_y As Single, posX, posY As Single
        Dim bfont As BaseFont
        Dim font As Font
        Dim material, distrito, barrio As String
        Dim ancho, alto As Single
        Dim orientacion As Integer
        Dim esapaisada As Boolean
        Dim PdfReader1 As PdfReader = Nothing
        Dim pdfSTAMPER As PdfStamper = Nothing
        Dim img As iTextSharp.text.Image() = Nothing ' creo que es para paginar
        Dim dc As iTextSharp.text.pdf.PdfContentByte()
        Dim img2 As iTextSharp.text.Image = Nothing ' creo que es para paginar
        Dim paginas As Integer
        Dim tamañoparrafo As Integer
        Dim byPass As Boolean
        Dim ROT As Integer
        Dim strTexto, reg_visCAT As String
        Dim tamLetra As Integer

        Dim cb As PdfContentByte = Nothing
        Dim pdfPagSize As Rectangle = Nothing
        ' The standard Helvetica font is used with CP1252 and is not embedded, so the accented
        ' characters in the text must exist in Windows-1252.
        bfont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        font = New Font(bfont, 6, Me.Font.Bold, BaseColor.YELLOW)

        paginas = 0
        posX = 0
        POS_x = 0
        posY = 0
        POS_y = 0

        Dim expedientesincolegio As String = ""
        ' Example: a code "XY00123" yields "00123". Mid takes up to 10 characters starting at the
        ' third, so characters beyond the twelfth are cut.
        expedientesincolegio = Mid(L_codExpediente, 3, 10) ' quitar el COL.

        Dim i, j As Integer
        material = ""
        Dim esGrande As Boolean
        esGrande = False

        Dim leyenda As String = ""

        ' The legend suffix is chosen in this order: the reg_vis argument sets the visado or
        ' registro text, a checked CIT replaces it with the professional-control text, and a
        ' checked chkVisadoTelematico overrides both.
        If reg_vis = "VISADO" Then
            reg_visCAT = " - VISADO TELEMÁTICO - R.D. 1000/2010"
        Else
            reg_visCAT = " - REGISTRO TELEMÁTICO"
        End If

        If FormContrato.CIT.Checked = True Then
            reg_visCAT = " - CONTROL PROFESIONAL TELEMÁTICO"
        End If

        If chkVisadoTelematico.Checked = True Then
            reg_visCAT = " - VISADO TELEMÁTICO - R.D. 1000/2010"
        End If
        ' The legend is built once, so every page shows the same verification code and web
        ' address.
        leyenda = "Autenticidad verificable mediante Código Seguro Verificación: " & L_ccodigoCEV & " en " & G_PaginaWeb
        Dim fsSellado As FileStream = Nothing

        Try

            PdfReader1 = New PdfReader(strRutaFicheroOriginal)
            pdfPagSize = PdfReader1.GetPageSizeWithRotation(1)
            ' FileMode.Create truncates any existing file at the stamped path; the PDF is complete
            ' only once the stamper is closed.
            fsSellado = New FileStream(strRutaFicheroSellado, FileMode.Create)
            pdfSTAMPER = New PdfStamper(PdfReader1, fsSellado)
            paginas = PdfReader1.NumberOfPages

            Dim pagact As String = " de " & paginas
            ' iTextSharp numbers pages from 1, so the loop runs from 1 to NumberOfPages.
            For i = 1 To paginas
                esGrande = False
                tamLetra = 8
                'obtengo altura y anchura y su relación
                alto = PdfReader1.GetPageSize(i).Height
                orientacion = PdfReader1.GetPageRotation(i)
                ' ROT receives the page rotation in degrees through an implicit string-to-integer
                ' conversion.
                ROT = orientacion.ToString
                ancho = PdfReader1.GetPageSize(i).Width
                'obtengo la horigen de cambio de caras o extremos

                If chkALCambiarCoordenadas.Checked = True Then

                    ' Here the corrections are subtracted from the measured size rather than used
                    ' as coordinates. With a width of 595 and a correction of 20, ancho becomes
                    ' 575 and POS_x later becomes 565.
                    If IsNumeric(ALCorreccionAncho.Text) = True Then
                        ancho = ancho - CDbl(ALCorreccionAncho.Text)
                    End If

                    If IsNumeric(ALCorreccionAlto.Text) = True Then
                        alto = alto - CDbl(ALCorreccionAlto.Text)
                    End If

                    ' The value "0" forces the unrotated branch; "1" swaps width and height and
                    ' then also forces it. Any other number keeps the page's own rotation.
                    If IsNumeric(ALHorientacion.Text) = True Then ' si existe el valor o no esta vasio
                        If ALHorientacion.Text = "0" Then
                            ROT = 0
                        End If
                        If ALHorientacion.Text = "1" Then
                            Dim apoyoAncho As Single ' cambio valores
                            apoyoAncho = ancho
                            ancho = alto
                            alto = apoyoAncho
                            ROT = 0
                        End If

                    End If

                    If chkALEsquina00.Checked = True Then
                        ' This replaces the width instead of correcting it, which moves the stamp
                        ' to the left edge. With a correction of 20, ancho is 40 and POS_x becomes
                        ' 30. Non-numeric text counts as 0.
                        ancho = 60 - If(IsNumeric(ALCorreccionAncho.Text), CDbl(ALCorreccionAncho.Text), 0)
                    End If

                End If

                ' Unrotated example: an A4 page of 595 x 842 gives POS_x 585 and, because 842 >
                ' 750, POS_y 300. A page 500 or less high gets POS_y 50 and 6-point text. A height
                ' from 501 to 750 gets POS_y 100 and sets esGrande.
                If ROT = 0 Then

                    POS_x = ancho - 10 '750
                    If alto > 750 Then
                        POS_y = 300
                    ElseIf alto > 500 Then
                        POS_y = 100
                        esGrande = True
                    Else
                        POS_y = 50
                        tamLetra = 6
                    End If
                    'pongo las cordenadas contrarias si es horizontal
                Else

                    ' Rotated pages take x from the height. An A4 page with rotation 90 (ancho
                    ' 595, alto 842) gets POS_x 812, and because 595 is not above 750, POS_y is
                    ' 100.
                    POS_x = alto - 30
                    If ancho > 750 Then
                        POS_y = 300

                    Else
                        POS_y = 100
                    End If

                End If

                ' At 90 degrees the image and text run vertically; chkRotarlaImagen switches to
                ' horizontal text at a fixed spot near the lower left.
                Dim ROTtexto As Integer = 90

                If chkRotarlaImagen.Checked = True Then
                    ROTtexto = 0
                    POS_x = 100
                    POS_y = 40
                    ' esGrande is only set in the unrotated branch for heights above 500 up to
                    ' 750, so only those pages get the closer x of 50 and smaller text here.
                    If esGrande = True Then
                        POS_x = 50
                        tamLetra = 6
                    End If


                End If

                ' This runs last, so it overrides every earlier position rule. The box texts are
                ' converted to Single implicitly, and non-numeric text raises an exception that
                ' leads to the Catch and a False result.
                If ESplano = True Then ' sobreescribe las cordenadas para dar prionidad al plano
                    POS_x = AnchoAB.Text
                    POS_y = AltoAB.Text
                End If

                cb = pdfSTAMPER.GetOverContent(i)
                ' The image is loaded again for each page; if the file is missing, the exception
                ' occurs on the first page and the method returns False.
                Dim Logo1 As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(strRutaPlantilla)
                Logo1.ScalePercent(24)  'maqueta
                Logo1.RotationDegrees = ROTtexto
                ' The image sits 20 units left of and 30 units below the text anchor; for example,
                ' anchor (585, 300) places it at (565, 270).
                Logo1.SetAbsolutePosition(POS_x - 20, POS_y - 30) ' ROT ES 90 en una vertical es arriba derehca
                cb.AddImage(Logo1)

                cb.BeginText()
                cb.SetFontAndSize(bfont, tamLetra)

                cb.SetRGBColorFill(116, 60, 32)
                ' Now() is evaluated on each page, so the timestamp can differ between the pages
                ' of a long document.
                strTexto = "SOLMEREX - " & expedientesincolegio & " - " & Now() & reg_visCAT & " - Página " & i & pagact
                ' In vertical mode both lines share the same y and are 8 units apart in x, which
                ' places them side by side. In horizontal mode they are 7 units apart in y, below
                ' the anchor.
                If ROTtexto = 90 Then
                    cb.ShowTextAligned(0, strTexto, POS_x - 8, POS_y, ROTtexto)
                    cb.ShowTextAligned(0, leyenda, POS_x - 0, POS_y, ROTtexto)
                Else
                    cb.ShowTextAligned(0, strTexto, POS_x + 5, POS_y - 18, ROTtexto)
                    cb.ShowTextAligned(0, leyenda, POS_x + 5, POS_y - 25, ROTtexto)
                End If
                cb.EndText()

            Next

            ' The stamper is closed before the reader, and closing it writes the finished PDF to
            ' fsSellado.
            pdfSTAMPER.Close()
            PdfReader1.Close()
            resultado = True

        Catch ex As Exception
            resultado = False
            CerrarSello(PdfReader1, Nothing, fsSellado)
            ' iTextSharp raises this message for a PDF protected by an owner password, and it is
            ' shown as a write-protection notice; any other message is shown unchanged.
            Select Case ex.Message
                Case "PdfReader not opened with owner password"
                    MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
                Case Else
                    MsgBox(ex.Message)
            End Select
            AlmacenarERROR("Incidencia-341", ex.Message, "Firmador-Sellador", False)
        End Try
        cb = Nothing
        pdfSTAMPER = Nothing
        PdfReader1 = Nothing
        Return resultado

    End Function

    ''' <summary>
    ''' Stamps every page of a copy with the registro4.png image and the bold 9-point text "Rgto. nº
    ''' " plus the expedient code, near the top-right corner unless manual coordinates are enabled.
    ''' Opening, closing and failure handling match IBIZA_agregarMarcaAgua, with its own log code.
    ''' </summary>
    Public Function cordoba_agregarMarcaAguaEsquinaSuperior(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, reg_vis As String) As Boolean

        Dim strRutaPlantilla As String = G_PathReportsNET & "certificado\registro4.png"
        Dim resultado As Boolean

        Dim POS_x, POS_y As Single
        Dim bfont As BaseFont
        Dim font As Font
        Dim material, distrito, barrio As String


        Dim ancho, alto As Single
        Dim orientacion As Integer
        Dim esapaisada As Boolean
        Dim PdfReader1 As PdfReader = Nothing
        Dim pdfSTAMPER As PdfStamper = Nothing
        Dim img As iTextSharp.text.Image() = Nothing ' creo que es para paginar
        Dim dc As iTextSharp.text.pdf.PdfContentByte()
        Dim img2 As iTextSharp.text.Image = Nothing ' creo que es para paginar
        Dim paginas As Integer
        Dim tamañoparrafo As Integer
        Dim byPass As Boolean
        Dim ROT As Integer
        Dim strTexto, strTexto2 As String
        Dim tamLetra As Integer

        Dim cb As PdfContentByte = Nothing
        Dim pdfPagSize As Rectangle = Nothing
        bfont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        font = New Font(bfont, 6, Me.Font.Bold, BaseColor.YELLOW)

        paginas = 0
        POS_x = 0
        POS_y = 0

        Dim strExpediente As String


        Dim ROTtexto As Integer = 90 ' así, dormida
        Dim fsSellado As FileStream = Nothing

        Try

            PdfReader1 = New PdfReader(strRutaFicheroOriginal)
            pdfPagSize = PdfReader1.GetPageSizeWithRotation(1)
            fsSellado = New FileStream(strRutaFicheroSellado, FileMode.Create)
            pdfSTAMPER = New PdfStamper(PdfReader1, fsSellado)
            paginas = PdfReader1.NumberOfPages
            Dim pagact As String = " de " & paginas

            strExpediente = "Rgto. nº " & L_codExpediente

            ' The Long values are assigned from the box texts through implicit conversion, so a
            ' decimal correction is rounded to a whole number.
            Dim corr_x, corr_y As Long

            ' These conversions run only for numeric correction boxes, so an empty or non-numeric
            ' correction box leaves its value at 0 and the checks below decide whether it is
            ' used.
            If IsNumeric(ALCorreccionAncho.Text) Then corr_x = ALCorreccionAncho.Text
            If IsNumeric(ALCorreccionAlto.Text) Then corr_y = ALCorreccionAlto.Text

            For i As Integer = 1 To paginas
                'obtengo altura y anchura y su relación

                alto = PdfReader1.GetPageSize(i).Height
                ROT = PdfReader1.GetPageRotation(i).ToString
                ancho = PdfReader1.GetPageSize(i).Width
                'obtengo la horigen de cambio de caras o extremos

                If chkALCambiarCoordenadas.Checked = True Then

                    ' With manual coordinates, the corrections become absolute positions here,
                    ' unlike IBIZA_agregarMarcaAgua, where they shrink the page size. When a box
                    ' is not numeric, that position keeps its value from the previous page, or 0
                    ' on the first page.
                    If IsNumeric(ALCorreccionAncho.Text) = True Then
                        POS_x = corr_x
                    End If

                    If IsNumeric(ALCorreccionAlto.Text) = True Then
                        POS_y = corr_y
                    End If

                Else
                    ' Select Case takes the first match, so Is >= 270 must come before >= 180 and
                    ' >= 90. Example for A4 595 x 842: unrotated gives (420, 722), rotation 90
                    ' gives (657, 525), and rotation 180 gives (410, 772).
                    Select Case ROT
                        Case Is >= 270
                            POS_x = alto - 185 '750
                            POS_y = ancho - 70 '750]
                        Case Is >= 180
                            POS_x = ancho - 185 '750
                            POS_y = alto - 70 '750]
                        Case Is >= 90
                            POS_x = alto - 185 '750 ' modificar esto de abajo
                            POS_y = ancho - 70 '750]
                        Case Else
                            POS_x = ancho - 175 '750
                            POS_y = alto - 120 '750

                    End Select
                End If


                cb = pdfSTAMPER.GetOverContent(i)


                If strRutaPlantilla <> "" Then
                    Dim img1 As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(strRutaPlantilla)
                    ' The image is scaled to 80 percent with its lower-left corner at POS, and the
                    ' text baseline starts 5 units right of and 5 units above that corner.
                    img1.ScalePercent(80)
                    img1.SetAbsolutePosition(POS_x, POS_y)
                    cb.AddImage(img1)
                End If


                cb.BeginText()

                cb.SetRGBColorFill(0, 72, 107)
                ' añado el titulo
                cb.SetFontAndSize(bfont, 9)
                ' SetTextMatrix with only a position draws the text unrotated, whatever the page
                ' rotation.
                cb.SetTextMatrix(POS_x + 5, POS_y + 5)
                cb.ShowText(strExpediente)

                cb.EndText()

            Next

            pdfSTAMPER.Close()
            PdfReader1.Close()
            resultado = True


        Catch ex As Exception
            resultado = False
            CerrarSello(PdfReader1, Nothing, fsSellado)
            Select Case ex.Message
                Case "PdfReader not opened with owner password"
                    MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
                Case Else
                    MsgBox(ex.Message)
            End Select
            AlmacenarERROR("Incidencia-174-2", ex.Message, "Firmador-Sellador", False)
        End Try

        pdfSTAMPER = Nothing
        PdfReader1 = Nothing
        cb = Nothing
        Return resultado

    End Function

    ''' <summary>
    ''' Same row loop as Firma_de_IBIZA, but visado uses BZ_LE_agregarMarcaAgua and registro uses
    ''' Granada_agregarMarcaAguaImagenRegistro with coordinates from TxtX and TxtY. Exceptions are
    ''' only logged, with no message box, before rutasellado refreshes the grid.
    ''' </summary>
    Private Sub Firma_de_la_Rioja()
        Dim _strRutaPDF As String = ""


        Dim resultadoFirma As Boolean = False

        Dim nombrefichero, nombre_fichero_sello, rutacompletafichero As String
        Dim intSeleccionado, nSeleccionados As Integer
        Dim fila, filaant As Integer

        Dim sFSelPersonalizada As String = ""


        ' ALColumnaX and ALFilaY stay at 0 here, so the registro coordinates are just the TxtX and
        ' TxtY values.
        Dim ALColumnaX As Integer = 0, ALFilaY As Integer = 0
        Dim nFila As Integer = -1

        Try
            For intSeleccionado = 0 To DGridFicheros.SelectedCells.Count - 1
                fila = DGridFicheros.SelectedCells.Item(intSeleccionado).RowIndex

                'FILTRO: Misma fila? 
                If nFila <> fila Then

                    rutacompletafichero = Me.DGridFicheros.Rows(fila).Cells("Ruta").Value

                    nombre_fichero_sello = Me.DGridFicheros.Rows(fila).Cells("Destino").Value
                    nombrefichero = Me.DGridFicheros.Rows(fila).Cells("Firmado").Value

                    If FormContrato.Cctp.Checked = True Then
                        _strRutaPDF = "VISADO"
                        resultadoFirma = BZ_LE_agregarMarcaAgua(rutacompletafichero, nombre_fichero_sello, _strRutaPDF)
                        If resultadoFirma = True Then
                            resultadoFirma = FirmarDocumento(nombre_fichero_sello, nombrefichero, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If IO.File.Exists(nombre_fichero_sello) Then
                            IO.File.Delete(nombre_fichero_sello)
                        End If
                        If resultadoFirma = False Then
                            ' por falta del certificado se borra el ficehro intermedio
                            If IO.File.Exists(nombrefichero) Then 'si existe desechar
                                IO.File.Delete(nombrefichero)
                            End If
                        End If
                    End If

                    If FormContrato.cchkRedap.Checked = True Then
                        _strRutaPDF = "REGISTRO"
                        ' Adding text to an Integer converts the text to a number, so TxtX "120"
                        ' gives 120. A non-numeric or empty box raises an exception, which stops
                        ' the loop at this row.
                        resultadoFirma = Granada_agregarMarcaAguaImagenRegistro(rutacompletafichero, nombre_fichero_sello, CInt(TxtX.Text + ALColumnaX), CInt(TxtY.Text + ALFilaY))
                        If resultadoFirma = True Then
                            resultadoFirma = FirmarDocumento(nombre_fichero_sello, nombrefichero, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If IO.File.Exists(nombre_fichero_sello) Then
                            IO.File.Delete(nombre_fichero_sello)
                        End If
                        If resultadoFirma = False Then
                            ' por falta del certificado se borra el ficehro intermedio
                            If IO.File.Exists(nombrefichero) Then 'si existe desechar
                                IO.File.Delete(nombrefichero)
                            End If
                        End If
                    End If

                    ' _strRutaPDF keeps its value across rows, so only the first processed row can
                    ' reach this message.
                    If _strRutaPDF = "" Then
                        MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                End If

                nFila = fila
            Next
        Catch ex As Exception

            AlmacenarERROR("Incidencia-173", ex.Message, "Firmador-Sellador", False)


        End Try

        Me.rutasellado()

    End Sub


    ''' <summary>
    ''' Builds an SMS text for contract L_ncontrato and opens the ListaSMS form with it and a query
    ''' of the contract's collegiates. The text holds the expedient code, the work class, the owners
    ''' and whether the contract was visado or registrado, and is cut to 160 characters. A failure
    ''' is logged and shown.
    ''' </summary>
    Private Sub Button4_Click_2(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        'SMS
        Dim sql As String = ""
        Dim tabla As DataTable = New DataTable

        Dim numerocoleg As String
        Dim origen, fecha, o_propietarios, Mensajes As String
        Dim giContador As Integer = 0
        numerocoleg = ""
        Mensajes = ""
        origen = ""
        fecha = ""

        Dim FORMATO As String = ""

        ' VOY A SACAR PRIMERO LOS DATOS DEL CONTRATO PARA EL SMS
        sql = "SELECT con.codexpediente, c.[e-mail], clasetrabajo, fechacontrato, c.ccolegiadooficial, c.movil, c.nombre,con.cctp,con.cchkredap FROM CONTRATOS as con, CONTRATOSCOLEGIADOS as cc, COLEGIADOS as c " & _
                "WHERE cc.CCColegiado=c.CColegiado AND cc.CNContrato=con.NContrato and cc.CNContrato=@ncontrato"

        Try  ' SACO DATOS DEL CONTRATO
            Dim datosdetalle As New System.Data.SqlClient.SqlCommand(sql, cn)
            datosdetalle.Parameters.AddWithValue("@ncontrato", CStr(L_ncontrato))
            tabla = New DataTable
            tabla.Load(datosdetalle.ExecuteReader)
            tabla.TableName = "TABLALECTURA"
            ' With several collegiates per contract, the last row wins. Within a row, cchkredap is
            ' checked after cctp, so a contract with both is reported as "Registrado", and with
            ' neither FORMATO stays empty.
            For Each REG As DataRow In tabla.Rows
                ' REG(0) is the first selected column, codexpediente.
                numerocoleg = REG(0)
                origen = REG("clasetrabajo")
                fecha = REG("fechacontrato")
                If REG("cctp") Then
                    FORMATO = "Visado"
                End If
                If REG("cchkredap") Then
                    FORMATO = "Registrado"
                End If
                ' cliente no lo meto que no hay campos
            Next
            ' TOy a sacar proepietarios
            sql = "SELECT CIIncidencia FROM CONTRATOSINCIDENCIAS2 WHERE CIEstado='PENDIENTE' and CIContrato=@ncontrato"


            datosdetalle = New System.Data.SqlClient.SqlCommand(sql, cn)
            datosdetalle.Parameters.AddWithValue("@ncontrato", CStr(L_ncontrato))
            tabla = New DataTable
            tabla.Load(datosdetalle.ExecuteReader)
            tabla.TableName = "TABLALECTURA"

            ' An empty result from F_PROPIETARIOS_CONTRATO leaves the owners part out of the
            ' message.
            o_propietarios = F_PROPIETARIOS_CONTRATO(L_ncontrato)

            ' segun el colegiado le envío su SMS
            Mensajes = "Contrato: " & L_codExpediente
            ' Example: a clasetrabajo of "Reforma de vivienda unifamiliar" becomes "Reforma de
            ' vivienda " followed by "... ".
            Mensajes = Mensajes & " * " & Strings.Left(origen, 20) & "... "
            If o_propietarios <> "" Then
                Mensajes = Mensajes & " * Propt.: " & Strings.Left(o_propietarios, 50) & "... "
            End If
            Mensajes = Mensajes & " * Ha sido " & FORMATO & ". Entre en galvatorcloud para su descarga."


            Dim frmSMS As New ListaSMS()

            ' This query aliases the columns codigo, Movil and nombre, and puts L_ncontrato
            ' directly into the text. It is not run here but passed as text to CargarDatos.
            sql = "SELECT con.codexpediente, c.[e-mail], clasetrabajo, fechacontrato, c.ccolegiadooficial as codigo, c.movil as Movil, c.nombre as nombre FROM CONTRATOS as con, CONTRATOSCOLEGIADOS as cc, COLEGIADOS as c " & _
                                        "WHERE cc.CCColegiado=c.CColegiado AND cc.CNContrato=con.NContrato and cc.CNContrato='" & L_ncontrato & "'"
            ' 160 characters is the length of one standard SMS; any text beyond that is dropped
            ' from the end.
            Mensajes = Strings.Left(Mensajes, 160)
            frmSMS.CargarDatos(sql, Mensajes) 'Cargamos los datos en nuestro primer formulario, enviando la consulta
            frmSMS.Show()


        Catch ex As Exception

            funcionesGenerales.AlmacenarERROR("Incidencia-355", ex.Message, "fincidencias CmdSMS_Click", False)
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try


    End Sub

    ''' <summary>
    ''' Only a right-click assigns ContextMenuStrip1, and the assignment persists, so the grid keeps
    ''' this menu afterwards.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGridFicheros.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            DGridFicheros.ContextMenuStrip = ContextMenuStrip1

        End If
    End Sub
    ''' <summary>
    ''' The clicked item's text is upper-cased, so captions match the Case strings regardless of
    ''' case. Both options copy the file of the first selected cell's row into a subfolder of
    ''' L_RutaVisado, creating the folder when it is missing, and then refresh the grid with
    ''' rutasellado. Errors are only logged.
    ''' </summary>
    Private Sub ContextMenuStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Dim opcion As String = UCase(e.ClickedItem.ToString())
        Dim ruta_desti, rutaorigen, fichero As String
        Dim fila As Integer

        ruta_desti = ""
        fichero = ""
        rutaorigen = ""
        Try

            Select Case opcion

                Case "COPIAR EN PRIVADO"
                    If DGridFicheros.SelectedCells.Count > 0 Then

                        ' Only the row of the first selected cell is copied, even when several
                        ' rows are selected.
                        fila = DGridFicheros.SelectedCells(0).RowIndex

                        rutaorigen = DGridFicheros.Rows(fila).Cells("Ruta").Value
                        ruta_desti = L_RutaVisado & "PRIVADO\"
                        fichero = DGridFicheros.Rows(fila).Cells("Fichero").Value

                        If FileIO.FileSystem.DirectoryExists(ruta_desti) = False Then
                            FileIO.FileSystem.CreateDirectory(ruta_desti)
                        End If

                        ' The copy is skipped when the source equals the target; this is an exact
                        ' string comparison of the two paths.
                        If rutaorigen <> (ruta_desti & fichero) Then
                            FileCopy(rutaorigen, ruta_desti & fichero)
                            rutasellado()
                        Else
                            rutaorigen = 0 'para que no se me queje el IDE
                        End If
                    End If
                Case "COPIAR EN PENDIENTE DE SELLAR"
                    If DGridFicheros.SelectedCells.Count > 0 Then
                        fila = DGridFicheros.SelectedCells(0).RowIndex
                        rutaorigen = DGridFicheros.Rows(fila).Cells("Ruta").Value
                        ' Same steps as the private copy, but into the sellar subfolder.
                        ruta_desti = L_RutaVisado & "sellar\"
                        fichero = DGridFicheros.Rows(fila).Cells("Fichero").Value

                        If FileIO.FileSystem.DirectoryExists(ruta_desti) = False Then
                            FileIO.FileSystem.CreateDirectory(ruta_desti)
                        End If

                        If rutaorigen <> (ruta_desti & fichero) Then
                            FileCopy(rutaorigen, ruta_desti & fichero)
                            rutasellado()
                        Else
                            rutaorigen = 0 'para que no se me queje el IDE
                        End If
                    End If
            End Select
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-368", ex.Message, "copiar archivo a sellar", False)
        End Try

    End Sub

    ''' <summary>
    ''' The handler is empty, so clicks on cell content only get the grid's default behavior.
    ''' </summary>
    Private Sub DGridFicheros_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGridFicheros.CellContentClick

    End Sub

    ''' <summary>
    ''' The handler is empty, so mouse presses on the menu get no extra handling.
    ''' </summary>
    Private Sub ContextMenuStrip1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ContextMenuStrip1.MouseDown

    End Sub

    ''' <summary>
    ''' The handler is empty, so the menu opens without cancellation or item changes.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

End Class

' Stamps watermarks onto PDF pages with iTextSharp and drives the batch that watermarks and then
' signs the files selected in the grid. Each watermark function follows the same steps: it opens
' the source PDF with a PdfReader and writes a new file through a PdfStamper. It then draws a logo
' and text on the over-content layer of every page, closes the stamper before the reader, and
' returns True only if all of that finished. The batch routines read three paths from each
' selected row (source, working copy and signed output). For each row they call a watermark
' function from source to working copy, pass the working copy to FirmarDocumento to produce the
' signed output, and then delete the working copy. All of them use the form-level values
' L_codExpediente and G_FechaServidor_S, and the batch routines also use L_FechaVisado, so these
' must be set before the calls.
Imports System.Security.Cryptography.X509Certificates
Imports System.IO


Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports ClosedXML.Excel



Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

#Region "Redefinición de procedimientos de sellado"

    ''' <summary>
    ''' Agrega una marca de agua en el documento que se acaba de sellar
    ''' </summary>
    ''' <param name="strRutaFicheroOriginal">Nombre del fichero de origen</param>
    ''' <param name="strRutaFicheroSellado">Nombre del fichero sellado</param>
    ''' <remarks></remarks>
    Public Function Ixlezo_agregarMarcaAguaEsquinaSuperior(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal reg_vis As String) As Boolean
        ' Builds a four-line stamp near the top-right corner of each page: the logo, and beside it
        ' the college name, the expedient and date, the visado or registration label, and the
        ' regulation reference.
        Dim Ruta_imgLogo As String
        Dim x_Absoluto As Single
        Dim y_Absoluto As Single
        Dim bf As BaseFont
        Dim fuente As iTextSharp.text.Font
        Dim strNumRegistro_o_numsVisado As String
        Dim strFechaVisadoCMAOTDU As String

        Dim stPrefijo As String
        Dim fAlturaPagina As Single
        Dim fAnchoPagina As Single
        Dim iRotacionOrig As Integer

        Dim ContadorPaginas As Integer
        Dim doc As FileStream = Nothing
        Dim X_relativo As Single
        Dim Y_relativo As Single

        Dim bResultado As Boolean

        ' The path is a literal file name appended to G_PathReportsNET, so it is never empty and
        ' the logo is drawn on every page.
        Ruta_imgLogo = G_PathReportsNET & "certificado_escudo2.png"

        'Inicializo objetos
        Dim pdfReader2 As PdfReader = Nothing
        Dim pdfStamper2 As PdfStamper = Nothing
        Dim LogoImage As Image = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim rect As Rectangle = Nothing

        ' The text below is drawn with this non-embedded Helvetica Bold, with the size set through
        ' SetFontAndSize; the fuente object is built but not used for the drawing.
        bf = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, "Cp1252", BaseFont.NOT_EMBEDDED)
        fuente = New iTextSharp.text.Font(bf, 6, Font.Bold, BaseColor.YELLOW)

        ContadorPaginas = 0
        X_relativo = 0
        x_Absoluto = 0
        Y_relativo = 0
        y_Absoluto = 0
        strNumRegistro_o_numsVisado = ""
        strFechaVisadoCMAOTDU = ""

        Try
            ' The reader must exist before the stamper. FileMode.Create overwrites any existing
            ' file at the sealed path, so the output never mixes with an earlier run.
            pdfReader2 = New iTextSharp.text.pdf.PdfReader(strRutaFicheroOriginal)
            rect = pdfReader2.GetPageSizeWithRotation(1)
            doc = New FileStream(strRutaFicheroSellado, FileMode.Create)
            pdfStamper2 = New iTextSharp.text.pdf.PdfStamper(pdfReader2, doc)

            ' Pages are numbered from 1 in iTextSharp, so the loop below runs from 1 to this
            ' count.
            ContadorPaginas = pdfReader2.NumberOfPages

            Dim sPaginas As String = " de " & ContadorPaginas

            Dim strEscudoMarcaAgua As String = "COLEGIO NORTE "
            Dim s As String = L_codExpediente & " - " & G_FechaServidor_S

            ' Only the exact values "VISADO" and "REGISTRADO" select a label; any other value
            ' leaves the last two lines blank, and only the name and the expedient are drawn.
            Dim regVisado As Boolean = (reg_vis = "VISADO")
            Dim regRegistrado As Boolean = (reg_vis = "REGISTRADO")

            If regVisado Then
                strNumRegistro_o_numsVisado = "VISADO TELEMÁTICO"
                strFechaVisadoCMAOTDU = "R.D. 1000/2010"
            End If

            'El registro siempre añade una marca de agua
            If regRegistrado Then
                ' A registration fills only the third line, so the regulation line stays empty for
                ' registered documents.
                strNumRegistro_o_numsVisado = "REGISTRO TELEMÁTICO"
            End If

            '/// firmo en todas las páginas ///
            For i As Integer = 1 To ContadorPaginas
                ' GetPageSize gives the unrotated page box. The rotation is read separately so the
                ' corner can be measured on the page as it is displayed.
                fAlturaPagina = pdfReader2.GetPageSize(i).Height
                iRotacionOrig = pdfReader2.GetPageRotation(i).ToString

                fAnchoPagina = pdfReader2.GetPageSize(i).Width

                '/// Posición absoluta X e Y ///
                If chkALCambiarCoordenadas.Checked Then
                    ' With manual coordinates, a non-numeric box keeps the previous value: the
                    ' value from the last page, or 0 on the first page.
                    If IsNumeric(ALCorreccionAncho.Text) Then
                        x_Absoluto = CSng(ALCorreccionAncho.Text)
                    End If
                    If IsNumeric(ALCorreccionAlto.Text) Then
                        y_Absoluto = CSng(ALCorreccionAlto.Text)
                    End If
                Else
                    ' For 90 and 270 degrees, the stored height acts as the displayed width.
                    ' Example: an A4 page of 595 by 842 rotated 90 gives x = 842 - 185 = 657 and y
                    ' = 595 - 70 = 525, while the unrotated page gives x = 410 and y = 772.
                    If iRotacionOrig >= 270 Then
                        x_Absoluto = fAlturaPagina - 185 - X_relativo
                        y_Absoluto = fAnchoPagina - 70 - Y_relativo
                    ElseIf iRotacionOrig >= 180 Then
                        x_Absoluto = fAnchoPagina - 185 - X_relativo
                        y_Absoluto = fAlturaPagina - 70 - Y_relativo


                    ElseIf iRotacionOrig >= 90 Then

                        x_Absoluto = fAlturaPagina - 185 - X_relativo
                        y_Absoluto = fAnchoPagina - 70 - Y_relativo
                    Else

                        x_Absoluto = fAnchoPagina - 185 - X_relativo
                        y_Absoluto = fAlturaPagina - 70 - Y_relativo
                    End If
                End If
                ' The position used for each page is written back into the boxes, so after the run
                ' they show the corner of the last page. If the manual box is checked, the next
                ' call reuses these values.
                ALCorreccionAncho.Text = x_Absoluto
                ALCorreccionAlto.Text = y_Absoluto

                ' The over-content layer draws on top of the existing page content, so the stamp
                ' is never hidden by it.
                cb = pdfStamper2.GetOverContent(i)

                If Not Ruta_imgLogo = "" Then
                    'Añado el Escudo del Colegio
                    LogoImage = iTextSharp.text.Image.GetInstance(Ruta_imgLogo)
                    ' The logo is scaled to 24 percent and its lower-left corner is placed at the
                    ' computed point. The text is offset 55 points to the right of that point, so
                    ' it sits beside the logo.
                    LogoImage.ScalePercent(24)

                    LogoImage.SetAbsolutePosition(x_Absoluto, y_Absoluto)


                    ' addimage first
                    cb.AddImage(LogoImage)
                End If

                'AÑADO TEXTOS

                cb.BeginText()
                ' The fill colour is set once inside the text block and applies to all four lines.
                cb.SetRGBColorFill(80, 138, 38) 'Verde

                cb.SetFontAndSize(bf, 9)


                '1. Añado Nombre del Colegio
                cb.SetTextMatrix(x_Absoluto + 55, y_Absoluto + 40)
                cb.ShowText(strEscudoMarcaAgua)

                '2. Añado Expediente
                cb.SetTextMatrix(x_Absoluto + 55, y_Absoluto + 25)
                cb.ShowText(s)

                '3. Añado el tipo de visado o registro
                cb.SetTextMatrix(x_Absoluto + 55, y_Absoluto + 10)
                cb.ShowText(strNumRegistro_o_numsVisado)

                '4. Añado la referencia normativa
                cb.SetTextMatrix(x_Absoluto + 55, y_Absoluto)
                cb.ShowText(strFechaVisadoCMAOTDU)

                cb.EndText()
            Next


            ' Closing the stamper writes the finished PDF and closes the output stream; the reader
            ' is closed afterwards because the stamper still reads from it while writing.
            pdfStamper2.Close()
            pdfReader2.Close()

            bResultado = True
        Catch ex As Exception
            bResultado = False
            Dim strMessageError As String = ex.Message
            ' An exact message match detects a PDF that iTextSharp refuses to modify without the
            ' owner password, and shows a specific explanation instead of the raw text.
            If strMessageError = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If

            ' Every failure is logged, then CerrarSello receives the reader and the output stream,
            ' with Nothing in place of the stamper.
            AlmacenarERROR("Incidencia-174-2", ex.Message, "Firmador-Sellador", False)
            CerrarSello(pdfReader2, Nothing, doc)
        End Try

        pdfStamper2 = Nothing
        pdfReader2 = Nothing

        pdfStamper2 = Nothing

        ' The result is True only when every page was stamped and both objects were closed without
        ' an exception.
        Return bResultado
    End Function

    ''' <summary>
    ''' Agrega una marca de agua en el documento que se acaba de sellar
    ''' </summary>
    ''' <param name="strRutaFicheroOriginal">Nombre del fichero de origen</param>
    ''' <param name="strRutaFicheroSellado">Nombre del fichero sellado</param>
    ''' <remarks></remarks>
    Public Function Zenbenor_agregarMarcaAgua(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal reg_vis As String) As Boolean
        ' Writes a single vertical stamp line, plus a smaller second line, along the right edge of
        ' each page, with a rotated logo below them.
        Dim Ruta_imgLogo As String
        Dim x_Absoluto As Single
        Dim y_Absoluto As Single
        Dim bf As BaseFont
        Dim fuente As iTextSharp.text.Font
        Dim strNumRegistro_o_numsVisado As String
        Dim strFechaVisadoCMAOTDU As String

        Dim fAnchoPagina As Single

        Dim ContadorPaginas As Integer
        Dim doc As FileStream = Nothing
        Dim X_relativo As Single
        Dim Y_relativo As Single

        Dim bResultado As Boolean

        ' This layout uses a different logo file from the top-corner version, and a regular rather
        ' than bold Helvetica.
        Ruta_imgLogo = G_PathReportsNET & "certificado_escudo.png"

        'Inicializo objetos
        Dim pdfReader2 As PdfReader = Nothing
        Dim pdfStamper2 As PdfStamper = Nothing
        Dim LogoImage As Image = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim rect As Rectangle = Nothing

        bf = BaseFont.CreateFont(BaseFont.HELVETICA, "Cp1252", BaseFont.NOT_EMBEDDED)
        fuente = New iTextSharp.text.Font(bf, 6, Font.Bold, BaseColor.YELLOW)

        ContadorPaginas = 0
        X_relativo = 0
        x_Absoluto = 0
        Y_relativo = 0
        y_Absoluto = 0
        strNumRegistro_o_numsVisado = ""
        strFechaVisadoCMAOTDU = ""

        Try
            pdfReader2 = New iTextSharp.text.pdf.PdfReader(strRutaFicheroOriginal)
            rect = pdfReader2.GetPageSizeWithRotation(1)
            doc = New FileStream(strRutaFicheroSellado, FileMode.Create)
            pdfStamper2 = New iTextSharp.text.pdf.PdfStamper(pdfReader2, doc)

            ContadorPaginas = pdfReader2.NumberOfPages

            Dim sPaginas As String = " de " & ContadorPaginas

            ' Everything goes into one string: the college name, the expedient and the server
            ' date, each joined with " - ".
            Dim s As String = "COLEGIO OESTE" & " - " & L_codExpediente & " - " & G_FechaServidor_S

            Dim regVisado As Boolean = (reg_vis = "VISADO")
            Dim regRegistrado As Boolean = (reg_vis = "REGISTRADO")

            ' reg_vis can match only one of the two values, so the string receives either the
            ' visado pair of segments or the registration segment, never both.
            If regVisado Then
                s = s & " - " & "VISADO TELEMÁTICO" & " - " & "R.D. 1000/2010"
            End If

            'El registro siempre añade una marca de agua
            If regRegistrado Then s = (s & " - " & "REGISTRO TELEMÁTICO")

            '/// firmo en todas las páginas ///
            Dim strNombreIngeniero As String = "Luis Sánchez Moreno"

            For i As Integer = 1 To ContadorPaginas
                ' The position depends only on page width, not on rotation. Example: a width of
                ' 595 gives x = 581, with y fixed at 50.
                fAnchoPagina = pdfReader2.GetPageSize(i).Width
                x_Absoluto = (fAnchoPagina - 14)
                y_Absoluto = 50

                cb = pdfStamper2.GetOverContent(i)

                'Añado el Escudo del Colegio
                LogoImage = iTextSharp.text.Image.GetInstance(Ruta_imgLogo)

                ' The logo is scaled to 28 percent, turned 90 degrees, and shifted 12 points left
                ' and 30 down. On a 595-wide page its corner lands at (569, 20).
                LogoImage.ScalePercent(28)
                LogoImage.RotationDegrees = 90
                LogoImage.SetAbsolutePosition(x_Absoluto - 12, y_Absoluto - 30)
                cb.AddImage(LogoImage)

                'AÑADO TEXTOS
                cb.BeginText()
                cb.SetFontAndSize(bf, 10)
                cb.SetRGBColorFill(0, 0, 0)

                ' Alignment 0 is left alignment; with a rotation of 90 the text runs upward from
                ' (581, 50) along the right margin.
                cb.ShowTextAligned(0, s, x_Absoluto, y_Absoluto, 90)

                cb.SetFontAndSize(bf, 8)
                ' The second line, at 8 points, sits 12 points further right, at x = 593 on a
                ' 595-wide page, which is 2 points from the edge.
                cb.ShowTextAligned(0, strNombreIngeniero, x_Absoluto + 12, y_Absoluto, 90)

                cb.EndText()
            Next


            ' Same closing order as the other functions: the stamper is closed first so the output
            ' is written while the reader is still open.
            pdfStamper2.Close()
            pdfReader2.Close()

            bResultado = True
        Catch ex As Exception
            bResultado = False
            Dim strMessageError As String = ex.Message
            If strMessageError = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If

            AlmacenarERROR("Incidencia-174", ex.Message, "Firmador-Sellador", False)
            CerrarSello(pdfReader2, Nothing, doc)
        End Try

        pdfStamper2 = Nothing
        pdfReader2 = Nothing

        pdfStamper2 = Nothing


        Return bResultado
    End Function

    ''' <summary>
    ''' Agrega una marca de agua en el documento que se acaba de sellar
    ''' </summary>
    ''' <param name="strRutaFicheroOriginal">Nombre del fichero de origen</param>
    ''' <param name="strRutaFicheroSellado">Nombre del fichero sellado</param>
    ''' <remarks></remarks>
    Public Function Pelnemex_agregarMarcaAgua(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal reg_vis As String) As Boolean
        ' Same vertical layout as the previous function, with a different college name and a
        ' single text line drawn 12 points to the right of the anchor.
        Dim Ruta_imgLogo As String
        Dim x_Absoluto As Single
        Dim y_Absoluto As Single
        Dim bf As BaseFont
        Dim fuente As iTextSharp.text.Font
        Dim strNumRegistro_o_numsVisado As String
        Dim strFechaVisadoCMAOTDU As String

        Dim fAnchoPagina As Single

        Dim ContadorPaginas As Integer
        Dim doc As FileStream = Nothing
        Dim X_relativo As Single
        Dim Y_relativo As Single

        Dim bResultado As Boolean

        Ruta_imgLogo = G_PathReportsNET & "certificado_escudo.png"

        'Inicializo objetos
        Dim pdfReader2 As PdfReader = Nothing
        Dim pdfStamper2 As PdfStamper = Nothing
        Dim LogoImage As Image = Nothing
        Dim cb As PdfContentByte = Nothing
        Dim rect As Rectangle = Nothing

        bf = BaseFont.CreateFont(BaseFont.HELVETICA, "Cp1252", BaseFont.NOT_EMBEDDED)
        fuente = New iTextSharp.text.Font(bf, 6, Font.Bold, BaseColor.YELLOW)

        ContadorPaginas = 0
        X_relativo = 0
        x_Absoluto = 0
        Y_relativo = 0
        y_Absoluto = 0
        strNumRegistro_o_numsVisado = ""
        strFechaVisadoCMAOTDU = ""

        Try
            pdfReader2 = New iTextSharp.text.pdf.PdfReader(strRutaFicheroOriginal)
            rect = pdfReader2.GetPageSizeWithRotation(1)
            doc = New FileStream(strRutaFicheroSellado, FileMode.Create)
            pdfStamper2 = New iTextSharp.text.pdf.PdfStamper(pdfReader2, doc)

            ContadorPaginas = pdfReader2.NumberOfPages

            Dim sPaginas As String = " de " & ContadorPaginas

            ' One line holds the college name, the expedient and the date; the visado or
            ' registration segments are appended below.
            Dim s As String = "COLEGIO ESTE" & " - " & L_codExpediente & " - " & G_FechaServidor_S

            Dim regVisado As Boolean = (reg_vis = "VISADO")
            Dim regRegistrado As Boolean = (reg_vis = "REGISTRADO")

            If regVisado Then
                s = s & " - " & "VISADO TELEMÁTICO" & " - " & "R.D. 1000/2010"
            End If

            'El registro siempre añade una marca de agua
            If regRegistrado Then s = (s & " - " & "REGISTRO TELEMÁTICO")

            '/// firmo en todas las páginas ///
            For i As Integer = 1 To ContadorPaginas
                fAnchoPagina = pdfReader2.GetPageSize(i).Width
                ' Example: a width of 595 gives an anchor at (581, 50), with the logo at (569,
                ' 20).
                x_Absoluto = (fAnchoPagina - 14)
                y_Absoluto = 50

                cb = pdfStamper2.GetOverContent(i)

                'Añado el Escudo del Colegio
                LogoImage = iTextSharp.text.Image.GetInstance(Ruta_imgLogo)

                LogoImage.ScalePercent(28)
                LogoImage.RotationDegrees = 90
                LogoImage.SetAbsolutePosition(x_Absoluto - 12, y_Absoluto - 30)
                cb.AddImage(LogoImage)

                'AÑADO TEXTOS
                cb.BeginText()
                cb.SetFontAndSize(bf, 10)
                cb.SetRGBColorFill(0, 0, 0)

                ' The text runs upward from x = 593 on a 595-wide page, the same column the
                ' previous layout uses for its second line.
                cb.ShowTextAligned(0, s, x_Absoluto + 12, y_Absoluto, 90)

                cb.EndText()
            Next


            pdfStamper2.Close()
            pdfReader2.Close()

            bResultado = True
        Catch ex As Exception
            bResultado = False
            Dim strMessageError As String = ex.Message
            If strMessageError = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If

            AlmacenarERROR("Incidencia-174", ex.Message, "Firmador-Sellador", False)
            CerrarSello(pdfReader2, Nothing, doc)
        End Try

        pdfStamper2 = Nothing
        pdfReader2 = Nothing

        pdfStamper2 = Nothing


        Return bResultado
    End Function

#End Region


    ''' <summary>
    ''' Watermarks and signs each selected grid row, and returns False if any step failed or no
    ''' stamping mode was chosen in the contract form.
    ''' </summary>
    Private Function Firma_de_ELMEVIO() As Boolean
        'Declaraciones:
        Dim DocumentoVisado As String
        Dim firmadoOK As Boolean = False
        Dim Nom_Visado As String
        Dim fila As Integer
        Dim Columna As Integer
        Dim NumprocesosOK As Integer = 0
        Dim NumProcesoskO As Integer = 0
        Dim fila_Seleccion_Anterior As Integer
        Dim RUTA_Y_NOMBRE As String
        Dim RUTA_DESTINO As String
        Dim RUTA_Y_NOMBRE_FINAL As String
        Dim bResultado As Boolean
        Dim TipoRegistroVisado As String

        Dim nombre_Documento_selec_Anterior As String = ""
        NumProcesoskO = 0
        NumprocesosOK = 0
        fila_Seleccion_Anterior = -1
        ' firmadoOK starts True and is only ever cleared, so one failed row makes the whole result
        ' False while the other rows are still processed.
        firmadoOK = True


        '******************************************************
        '************ SELLO DE FICHEROS PDF CON VISADO O/Y REGISTRO  *************
        'Inicio proceso de sellado.
        Try
            'Recorro todos los ficheros que hay en la tabla de documentos
            For iContFila = 0 To DGridFicheros.SelectedCells.Count - 1
                ' Selected cells are visited one by one; a row is handled only when its index
                ' differs from that of the previous cell. Consecutive cells of the same row
                ' therefore produce one pass.
                fila = DGridFicheros.SelectedCells(iContFila).RowIndex
                If fila_Seleccion_Anterior <> fila Then
                    'Obtengo el nombre del documento y la ruta
                    RUTA_Y_NOMBRE = DGridFicheros.Rows(fila).Cells("Ruta").Value
                    RUTA_DESTINO = DGridFicheros.Rows(fila).Cells("Destino").Value
                    RUTA_Y_NOMBRE_FINAL = DGridFicheros.Rows(fila).Cells("Firmado").Value
                    'Dependiendo de lo que se haya elegido en el contrato el documento se sella como visado y/o registrado.
                    'Si no es registro ni visado no sello el documento.

                    If FormContrato.Cctp.Checked Then
                        TipoRegistroVisado = "VISADO"

                        'Agrego la marca de Agua al documento de trabajo
                        bResultado = Alicante_agregarMarcaAgua(RUTA_Y_NOMBRE, RUTA_DESTINO, TipoRegistroVisado)
                        If bResultado = True Then
                            bResultado = FirmarDocumento(RUTA_DESTINO, RUTA_Y_NOMBRE_FINAL, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        ' The working copy is removed whether or not signing succeeded, so only
                        ' the final file remains.
                        If System.IO.File.Exists(RUTA_DESTINO) = True Then
                            System.IO.File.Delete(RUTA_DESTINO)
                        End If

                        ' A failed watermark or signature removes any partial final file, so a
                        ' file at the final path implies a completed signature.
                        If bResultado = False Then
                            If System.IO.File.Exists(RUTA_Y_NOMBRE_FINAL) = True Then
                                System.IO.File.Delete(RUTA_Y_NOMBRE_FINAL)
                            End If
                            firmadoOK = False
                        End If

                    End If

                    ' This pass reads the same source and writes the same working and final paths.
                    ' When both boxes are checked, the registered file replaces the one the visado
                    ' pass produced.
                    If FormContrato.cchkRedap.Checked Then
                        TipoRegistroVisado = "REGISTRADO"

                        'Agrego la marca de Agua al documento de trabajo
                        bResultado = Alicante_agregarMarcaAgua(RUTA_Y_NOMBRE, RUTA_DESTINO, TipoRegistroVisado)
                        If bResultado = True Then
                            bResultado = FirmarDocumento(RUTA_DESTINO, RUTA_Y_NOMBRE_FINAL, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If System.IO.File.Exists(RUTA_DESTINO) = True Then System.IO.File.Delete(RUTA_DESTINO)

                        If bResultado = False Then
                            If System.IO.File.Exists(RUTA_Y_NOMBRE_FINAL) = True Then System.IO.File.Delete(RUTA_Y_NOMBRE_FINAL)
                            firmadoOK = False
                        End If

                    End If

                    ' If neither box was checked, TipoRegistroVisado stays Nothing, which VB
                    ' treats as equal to "". Once an earlier row has set it, the variable keeps
                    ' its value. Leaving here skips the rutasellado call at the end.
                    If TipoRegistroVisado = "" Then
                        MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                        firmadoOK = False
                        Firma_de_ELMEVIO = firmadoOK
                        Exit Function
                    End If


                End If
                fila_Seleccion_Anterior = fila
            Next




        Catch ex As Exception
            ' An exception stops the remaining rows; it is logged without a message box and the
            ' result becomes False.
            firmadoOK = False
            AlmacenarERROR("Incidencia-172", ex.Message, "Firmador-Sellador", False)
        End Try
        Firma_de_ELMEVIO = firmadoOK

        ' rutasellado runs after the loop on both normal completion and an exception, but not
        ' after the early exit for a missing mode.
        rutasellado()
    End Function

    ''' <summary>
    ''' This uses the same steps as Firma_de_ELMEVIO with the BZ_LE layout, but reports no result. A
    ''' failure only deletes the partial signed file, so the caller cannot tell success from
    ''' failure.
    ''' </summary>
    Private Sub Firma_de_ZENBENOR_BRATADOR()
        Dim DocumentoVisado As String
        Dim firmadoOK As Boolean = False
        Dim Nom_Visado As String
        Dim fila As Integer
        Dim Columna As Integer
        Dim NumprocesosOK As Integer = 0
        Dim NumProcesoskO As Integer = 0
        ' Starting at -1 ensures the first selected cell, whose row index is at least 0, is always
        ' processed.
        Dim fila_Seleccion_Anterior As Integer = -1
        Dim RUTA_Y_NOMBRE As String
        Dim RUTA_DESTINO As String
        Dim RUTA_Y_NOMBRE_FINAL As String
        Dim bResultado As Boolean = False
        Dim TipoRegistroVisado As String


        Dim nombre_Documento_selec_Anterior As String = ""

        '******************************************************
        '************ SELLO DE FICHEROS PDF CON VISADO O/Y REGISTRO  *************
        'Inicio proceso de sellado.
        Try
            'Recorro todos los ficheros que hay en la tabla de documentos
            For iContFila = 0 To DGridFicheros.SelectedCells.Count - 1
                fila = DGridFicheros.SelectedCells(iContFila).RowIndex
                If fila_Seleccion_Anterior <> fila Then
                    'Obtengo el nombre del documento y la ruta
                    RUTA_Y_NOMBRE = DGridFicheros.Rows(fila).Cells("Ruta").Value
                    RUTA_DESTINO = DGridFicheros.Rows(fila).Cells("Destino").Value
                    RUTA_Y_NOMBRE_FINAL = DGridFicheros.Rows(fila).Cells("Firmado").Value
                    'Dependiendo de lo que se haya elegido en el contrato el documento se sella como visado y/o registrado.
                    'Si no es registro ni visado no sello el documento.

                    If FormContrato.Cctp.Checked Then
                        TipoRegistroVisado = "VISADO"
                        'Agrego la marca de Agua al documento de trabajo
                        bResultado = BZ_LE_agregarMarcaAgua(RUTA_Y_NOMBRE, RUTA_DESTINO, TipoRegistroVisado)
                        If bResultado = True Then
                            bResultado = FirmarDocumento(RUTA_DESTINO, RUTA_Y_NOMBRE_FINAL, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If System.IO.File.Exists(RUTA_DESTINO) = True Then
                            System.IO.File.Delete(RUTA_DESTINO)
                        End If

                        If bResultado = False Then
                            If System.IO.File.Exists(RUTA_Y_NOMBRE_FINAL) = True Then
                                System.IO.File.Delete(RUTA_Y_NOMBRE_FINAL)
                            End If
                        End If
                    End If

                    If FormContrato.cchkRedap.Checked Then
                        TipoRegistroVisado = "REGISTRADO"
                        'Agrego la marca de Agua al documento de trabajo
                        bResultado = BZ_LE_agregarMarcaAgua(RUTA_Y_NOMBRE, RUTA_DESTINO, TipoRegistroVisado)
                        If bResultado = True Then
                            bResultado = FirmarDocumento(RUTA_DESTINO, RUTA_Y_NOMBRE_FINAL, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If System.IO.File.Exists(RUTA_DESTINO) = True Then
                            System.IO.File.Delete(RUTA_DESTINO)
                        End If

                        If bResultado = False Then
                            If System.IO.File.Exists(RUTA_Y_NOMBRE_FINAL) = True Then
                                System.IO.File.Delete(RUTA_Y_NOMBRE_FINAL)
                            End If
                        End If
                    End If
                    ' As in the function version, an unset type compares equal to "". The exit
                    ' skips rutasellado and leaves any later rows unprocessed.
                    If TipoRegistroVisado = "" Then
                        MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End If
                fila_Seleccion_Anterior = fila
            Next

        Catch ex As Exception
            ' Unlike the function version, an exception is both logged and shown to the user, and
            ' the loop ends.
            AlmacenarERROR("Incidencia-172", ex.Message, "Firmador-Sellador", False)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        ' Reached after the loop or after an exception, but not after the early exit for a missing
        ' mode.
        rutasellado()
    End Sub

    ''' <summary>
    ''' Applies one mode, chosen by the caller through Reg_o_Vis instead of the contract checkboxes,
    ''' to every selected row, using the BZ_LE watermark layout.
    ''' </summary>
    Private Sub Firma_de_BADAJOZ_V2(ByVal Reg_o_Vis As String)
        Dim DocumentoVisado As String
        Dim firmadoOK As Boolean = False
        Dim Nom_Visado As String
        Dim fila As Integer
        Dim Columna As Integer
        Dim NumprocesosOK As Integer = 0
        Dim NumProcesoskO As Integer = 0
        Dim fila_Seleccion_Anterior As Integer = -1
        Dim RUTA_Y_NOMBRE As String
        Dim RUTA_DESTINO As String
        Dim RUTA_Y_NOMBRE_FINAL As String
        Dim bResultado As Boolean = False


        Dim nombre_Documento_selec_Anterior As String = ""

        '******************************************************
        '************ SELLO DE FICHEROS PDF CON VISADO O/Y REGISTRO  *************
        'Inicio proceso de sellado.
        Try
            'Recorro todos los ficheros que hay en la tabla de documentos
            For iContFila = 0 To DGridFicheros.SelectedCells.Count - 1
                fila = DGridFicheros.SelectedCells(iContFila).RowIndex
                If fila_Seleccion_Anterior <> fila Then
                    'Obtengo el nombre del documento y la ruta
                    RUTA_Y_NOMBRE = DGridFicheros.Rows(fila).Cells("Ruta").Value
                    RUTA_DESTINO = DGridFicheros.Rows(fila).Cells("Destino").Value
                    RUTA_Y_NOMBRE_FINAL = DGridFicheros.Rows(fila).Cells("Firmado").Value
                    'Dependiendo de lo que se haya elegido el documento se sella como visado o registrado.
                    'Si no es registro ni visado no sello el documento.

                    If Reg_o_Vis = "VISADO" Then
                        'Agrego la marca de Agua al documento de trabajo
                        bResultado = BZ_LE_agregarMarcaAgua(RUTA_Y_NOMBRE, RUTA_DESTINO, Reg_o_Vis)
                        ' Signing only starts after the watermark succeeded; otherwise bResultado
                        ' stays False and the cleanup below runs.
                        If bResultado = True Then
                            bResultado = FirmarDocumento(RUTA_DESTINO, RUTA_Y_NOMBRE_FINAL, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If System.IO.File.Exists(RUTA_DESTINO) = True Then
                            System.IO.File.Delete(RUTA_DESTINO)
                        End If
                        If bResultado = False Then
                            If System.IO.File.Exists(RUTA_Y_NOMBRE_FINAL) = True Then
                                System.IO.File.Delete(RUTA_Y_NOMBRE_FINAL)
                            End If
                        End If
                    End If

                    ' A separate exact comparison: a value equal to neither "VISADO" nor
                    ' "REGISTRO" nor "" does no work for the row and shows no message.
                    If Reg_o_Vis = "REGISTRO" Then
                        'Agrego la marca de Agua al documento de trabajo
                        bResultado = BZ_LE_agregarMarcaAgua(RUTA_Y_NOMBRE, RUTA_DESTINO, Reg_o_Vis)
                        If bResultado = True Then
                            bResultado = FirmarDocumento(RUTA_DESTINO, RUTA_Y_NOMBRE_FINAL, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If System.IO.File.Exists(RUTA_DESTINO) = True Then
                            System.IO.File.Delete(RUTA_DESTINO)
                        End If
                        If bResultado = False Then
                            If System.IO.File.Exists(RUTA_Y_NOMBRE_FINAL) = True Then
                                System.IO.File.Delete(RUTA_Y_NOMBRE_FINAL)
                            End If
                        End If
                    End If

                    ' An empty or Nothing mode is reported on the first row processed, before
                    ' rutasellado runs; the preceding checks have done no work for that row.
                    If Reg_o_Vis = "" Then
                        MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End If
                fila_Seleccion_Anterior = fila
            Next

        Catch ex As Exception
            ' Any exception ends the loop, is logged, and is shown in a critical message box; the
            ' routine returns no result.
            AlmacenarERROR("Incidencia-172", ex.Message, "Firmador-Sellador", False)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        ' Runs after the loop completes or after a caught exception; the empty-mode exit returns
        ' before reaching it.
        rutasellado()
    End Sub

End Class

' Stamps visa and registration marks onto PDF files chosen in the DGridFicheros grid using
' iTextSharp, in two layouts picked with radio buttons (one layout per region). The click handlers
' read the Ruta, Destino and Firmado columns of the selected row or rows. They call a stamping
' function that writes an intermediate file at the Destino path and, when it returns True, pass
' that file and the output path to FirmarDocumento. Afterwards they delete the intermediate file
' and also delete the output whenever the final result is False. Every stamping function opens a
' PdfReader, writes through a PdfStamper into a FileStream and draws on page over-content; on any
' exception it shows a message, logs it and returns False. Values such as L_codExpediente,
' L_FechaVisado, L_RutaVisado and G_FechaServidor_S supply the stamped texts and the output
' folder.
Imports System.IO
Imports iTextSharp
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Newtonsoft.Json.Linq
Imports ClosedXML
Imports iTextSharp.text.html


Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the folder picker at the current txtRuta value and writes the chosen folder back only
    ''' on OK, so cancelling keeps the previous path.
    ''' </summary>
    Private Sub cmdCalculoAcreditado_CuentaContable_Click(sender As System.Object, e As System.EventArgs) Handles cmdCalculoAcreditado_CuentaContable.Click
        FolderBrowserDialog1.SelectedPath = txtRuta.Text
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtRuta.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

#Region "SELLADO NAVARRA"

    ''' <summary>
    ''' Works only on the row of the first selected cell. Each option is tested with its own If
    ''' rather than ElseIf, so every checked option would run in turn, reusing the same Ruta and
    ''' Destino paths.
    ''' </summary>
    Private Sub CmdFirmarSellar_NAVARRA(sender As System.Object, e As System.EventArgs) Handles CmdFirmarSellar.Click
        Cursor = Cursors.WaitCursor

        Dim Ruta As String
        Dim RutaDestino As String
        Dim RutaFirmado As String
        Dim RutaImagen As String = ""
        Dim NumeroVisado As String
        Dim NumVisados As String
        Dim FirmarOCertificar As Boolean
        Dim posX As Integer = 5
        Dim posY As Integer = 100
        Dim RutaSello As String
        Dim vColegiado_Nombre As String
        Dim RutaOtros As String
        FirmarOCertificar = False


        Try


            'Guardo la ruta destino
            Ruta = DGridFicheros.Rows(DGridFicheros.SelectedCells(0).RowIndex).Cells("Ruta").Value
            ' Destino is the intermediate stamped file; every branch deletes it afterwards whether
            ' or not signing succeeded.
            RutaDestino = DGridFicheros.Rows(DGridFicheros.SelectedCells(0).RowIndex).Cells("Destino").Value
            ' Every branch below overwrites this value with a name under the otros folder, so the
            ' grid's Firmado column is not what gets written.
            RutaFirmado = DGridFicheros.Rows(DGridFicheros.SelectedCells(0).RowIndex).Cells("Firmado").Value

            RutaOtros = DGridFicheros.Rows(DGridFicheros.SelectedCells(0).RowIndex).Cells("Ruta").Value

            ' The output name is built from the source file name without its extension: for a Ruta
            ' ending in plano.pdf the project branch writes plano_firmado_tramitacion_papel.pdf
            ' into the otros folder.
            vColegiado_Nombre = System.IO.Path.GetFileNameWithoutExtension(RutaOtros)
            RutaOtros = L_RutaVisado & "\otros\"
            ' Passed to Navarra_DocumentacionCertificar, which stamps only when this path is not
            ' empty.
            RutaSello = G_PathReportsNET & "certificado\sello_v2.jpg"

            ' The image goes at (455,140) on page 1, scaled to 24 percent, with the expediente
            ' code and server date written just below-left of it; the stamped file is then handed
            ' to FirmarDocumento. All FirmarDocumento calls in this file use the same trailing
            ' arguments.
            If RBNotaEncargoVisar.Checked = True Then

                RutaFirmado = RutaOtros & "NotaEncargo_Visada.pdf"

                posX = 455
                posY = 140
                RutaImagen = G_PathReportsNET & "certificado\sello_v1.png"
                FirmarOCertificar = NotaEncargoCertificar(Ruta, RutaDestino, RutaFirmado, RutaImagen, posX, posY)
                If FirmarOCertificar = True Then
                    FirmarOCertificar = FirmarDocumento(RutaDestino, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                End If
                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If

            If RBNotaEncargoRegistro.Checked = True Then

                RutaFirmado = RutaOtros & "NotaEncargo_Registrada.pdf"

                posX = 455
                posY = 140
                ' With an empty image path, NotaEncargoCertificar skips the image and writes only
                ' the expediente code and date at the same offsets.
                RutaImagen = ""
                FirmarOCertificar = NotaEncargoCertificar(Ruta, RutaDestino, RutaFirmado, RutaImagen, posX, posY)
                If FirmarOCertificar = True Then
                    FirmarOCertificar = FirmarDocumento(RutaDestino, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                End If
                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If

            If RBProyecto.Checked = True Then
                RutaFirmado = RutaOtros & vColegiado_Nombre & "_firmado_tramitacion_papel.pdf"

                ' The "PROYECTO" option draws only the common lateral frame and texts, without the
                ' coloured strip that the documental option adds.
                FirmarOCertificar = Navarra_DocumentacionCertificar(Ruta, RutaDestino, RutaFirmado, RutaSello, "PROYECTO")

                If FirmarOCertificar = True Then
                    FirmarOCertificar = FirmarDocumento(RutaDestino, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                End If

                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If

            ' Certificar_Stampar_Navarra reads the original and writes straight to RutaFirmado,
            ' with no intermediate file and no FirmarDocumento step. The Destino file is still
            ' deleted if present, which clears anything left from an earlier run.
            If RBproyectoDigital.Checked = True Then
                RutaFirmado = RutaOtros & vColegiado_Nombre & "_firmado_tramitacion_digital.pdf"
                FirmarOCertificar = Certificar_Stampar_Navarra(Ruta, RutaFirmado, L_codExpediente, L_FechaVisado, "cfo_proyecto")
                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If


            If RBVisadoDocumental.Checked = True Then
                RutaFirmado = RutaOtros & vColegiado_Nombre & "_firmado_tramitacion_papel.pdf"
                ' Same as the project branch except that "VISADO DOCUMENTAL" adds the filled strip
                ' and convenio text beside the frame on every page.
                FirmarOCertificar = Navarra_DocumentacionCertificar(Ruta, RutaDestino, RutaFirmado, RutaSello, "VISADO DOCUMENTAL")

                If FirmarOCertificar = True Then
                    FirmarOCertificar = FirmarDocumento(RutaDestino, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                End If
                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If

            If RBVisadoDocumental_Digital.Checked = True Then
                RutaFirmado = RutaOtros & vColegiado_Nombre & "_firmado_tramitacion_digital.pdf"
                FirmarOCertificar = Certificar_Stampar_Navarra(Ruta, RutaFirmado, L_codExpediente, L_FechaVisado, "cfo_documental")
                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If

            '**********************************FIN DEOBRA *************************************************
            If RBFinObra_sin_diligencia.Checked = True Then
                ' The version without the diligence reuses the "cfo_proyecto" option; only the
                ' output file name differs from the digital project branch.
                RutaFirmado = RutaOtros & vColegiado_Nombre & "_firmado_tramitacion_sin_diligencia.pdf"
                FirmarOCertificar = Certificar_Stampar_Navarra(Ruta, RutaFirmado, L_codExpediente, L_FechaVisado, "cfo_proyecto")
                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If
            If RBFinObra_con_diligencia.Checked = True Then
                RutaFirmado = RutaOtros & vColegiado_Nombre & "_firmado_tramitacion_con_diligencia.pdf"
                ' "cfo_diligencia" is the only option value used solely by this branch.
                FirmarOCertificar = Certificar_Stampar_Navarra(Ruta, RutaFirmado, L_codExpediente, L_FechaVisado, "cfo_diligencia")
                If File.Exists(RutaDestino) Then
                    File.Delete(RutaDestino)
                End If
                If FirmarOCertificar = False Then
                    If File.Exists(RutaFirmado) Then
                        File.Delete(RutaFirmado)
                    End If
                End If
            End If

            ' Reached only when no exception occurred above. rutasellado below runs in either
            ' case, because it sits outside the Try.
            contador_doc_visreg()


        Catch ex As Exception
            ' No message box here; the stamping functions show their own messages before returning
            ' False, so this catch only sees errors from grid access, path building or file
            ' deletion.
            funcionesGenerales.AlmacenarERROR("Incidencia-90", ex.Message, "CmdFirmarSellar_Click", False)
        End Try

        rutasellado()
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Stamps page 1 only and overwrites any existing file at strRutaFicheroSellado, since the
    ''' stream uses FileMode.Create. The strRutaFicheroFirmado argument is not read; signing is left
    ''' to the caller.
    ''' </summary>
    Public Function NotaEncargoCertificar(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal strRutaFicheroFirmado As String, ByVal vRutaImagen As String, ByVal vPosicionX As Integer, ByVal vPosicionY As Integer) As Boolean

        Dim JpgTemplete As Image = Nothing
        Dim respuesta As Boolean
        Dim reader As PdfReader = Nothing
        Dim stamper As PdfStamper = Nothing

        Dim cb As PdfContentByte = Nothing
        Dim size As Rectangle = Nothing
        Dim fs As FileStream = Nothing
        Try
            reader = New PdfReader(strRutaFicheroOriginal)
            size = reader.GetPageSizeWithRotation(1)
            fs = New FileStream(strRutaFicheroSellado, FileMode.Create)
            stamper = New PdfStamper(reader, fs)

            cb = stamper.GetOverContent(1)

            ' An empty path means text only, which is how the registration branch of the caller
            ' uses it.
            If vRutaImagen <> "" Then
                JpgTemplete = Image.GetInstance(vRutaImagen)
                ' ScalePercent(24) draws the image at 24 percent of its native size;
                ' SetAbsolutePosition places its lower-left corner in PDF points from the page's
                ' bottom-left.
                JpgTemplete.ScalePercent(24.0F)
                JpgTemplete.SetAbsolutePosition(vPosicionX, vPosicionY)
                cb.AddImage(JpgTemplete)
            End If

            cb.BeginText()
            ' L_Times is not declared in this method, so the font comes from outside it;
            ' Navarra_DocumentacionCertificar and the Burgos function declare local fonts with the
            ' same name instead.
            cb.SetFontAndSize(L_Times, 8)
            ' Offsets are relative to the image position: with (455,140) the code starts at
            ' (408,118) and the server date at (415,105).
            cb.SetTextMatrix(vPosicionX - 47, vPosicionY - 22)
            cb.ShowText(L_codExpediente)
            cb.SetTextMatrix(vPosicionX - 40, vPosicionY - 35)
            cb.ShowText(G_FechaServidor_S)
            cb.EndText()


            ' Closing the stamper finishes writing the output file; the reader is closed
            ' afterwards because the stamper reads pages from it until then.
            stamper.Close()
            reader.Close()

            stamper = Nothing
            reader = Nothing
            respuesta = True
        Catch ex As Exception
            ' The stamper argument is passed as Nothing; only the reader and the file stream are
            ' handed over.
            CerrarSello(reader, Nothing, fs)

            Dim mErrores As String

            stamper = Nothing
            reader = Nothing
            stamper = Nothing

            respuesta = False
            mErrores = ex.Message
            ' The comparison is against iTextSharp's exact message text for a document opened
            ' without its owner password; any other wording gets the generic box with the raw
            ' message.
            If mErrores = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If

            funcionesGenerales.AlmacenarERROR("Incidencia-81", ex.Message, "Firmador-Sellador", False)
        End Try
        Return respuesta
    End Function

    'sella doc de colegiados que visan documentación
    Public Function Navarra_DocumentacionCertificar(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal strRutaFicheroFirmado As String, ByVal vRutaImagen As String, ByVal opcion As String) As Boolean

        ' Adds a vertical band along the left margin of every page, with the image, a framed block
        ' of rotated texts and a date box. The "VISADO DOCUMENTAL" option also adds a coloured
        ' strip. The output goes to strRutaFicheroSellado; strRutaFicheroFirmado is not read.
        Dim JpgTemplete As Image = Nothing
        Dim respuesta As Boolean
        Dim reader As PdfReader = Nothing
        Dim stamper As PdfStamper = Nothing

        Dim cb As PdfContentByte = Nothing
        Dim size As Rectangle = Nothing
        Dim numeroPag As Integer = 0
        ' These locals hide any outer L_Times for the rest of the method. They use the built-in
        ' Times family in CP1252, not embedded, and are created on every call.
        Dim L_Times As BaseFont
        Dim L_Times_Italica As BaseFont
        Dim L_Times_Bold As BaseFont
        Dim L_Times_BoldItalic As BaseFont
        L_Times = BaseFont.CreateFont(BaseFont.TIMES_ROMAN, BaseFont.CP1252, False)
        L_Times_Bold = BaseFont.CreateFont(BaseFont.TIMES_BOLD, BaseFont.CP1252, False)
        L_Times_Italica = BaseFont.CreateFont(BaseFont.TIMES_ITALIC, BaseFont.CP1252, False)
        L_Times_BoldItalic = BaseFont.CreateFont(BaseFont.TIMES_BOLDITALIC, BaseFont.CP1252, False)
        Dim fs As FileStream = Nothing
        Try

            ' When vRutaImagen is empty nothing is opened or written, yet the function still
            ' returns True, so the caller goes on to FirmarDocumento with a Destino file that this
            ' call did not produce.
            If vRutaImagen <> "" Then
                reader = New PdfReader(strRutaFicheroOriginal)
                size = reader.GetPageSizeWithRotation(1)
                fs = New FileStream(strRutaFicheroSellado, FileMode.Create)
                stamper = New PdfStamper(reader, fs)

                numeroPag = reader.NumberOfPages

                'Flecha arriba
                Dim ArrowText As String = "VISADO"
                Dim ArrowText_Bilingue As String = "Asociación Profesional Ejemplar Norteña"
                Dim ArrowText2 As String = "BISATUA"
                Dim ArrowText2_Bilingue As String = "Iparraldeko Elkarte Profesional Eredugarria"
                'Flecha abajo
                Dim ArrowTextdown As String = "fecha"

                Dim TextoParaVisadoABC As String = "DILIGENCIA: Para hacer constar que el visado practicado en el presente certificado por este"
                Dim TextoParaVisadoABC2 As String = "Asociación Profesional Ejemplar Norteña,"
                Dim TextoParaVisadoABC3 As String = "alcanza únicamente a la intervención de su colegio, el Director de Ejecución de la Obra."

                Dim TextoParaVisadoDocumental As String = "incluye visado documental según convenio entre Colegiados Profesionales y Administraciones de 2 de julio de 2009"

                ' CInt throws on empty or non-numeric text; the catch below then turns that into
                ' False with a message box. Only the two lower values are used for drawing.
                Dim na_x_inf As Integer = CInt(txtNa_x_inf.Text)
                Dim na_y_inf As Integer = CInt(txtNa_y_inf.Text)
                Dim na_x_sup As Integer = CInt(txtNa_x_sup.Text)
                Dim na_y_sup As Integer = CInt(txtNa_y_sup.Text)

                ' Coordinates are fixed offsets from the lower point. With na_x_inf 10 and
                ' na_y_inf 20, the image sits at (10,251), the frame spans y 271 to 560, the date
                ' box spans y 562 to 602 and the date is centred at (28,580).
                For pagina As Integer = 1 To numeroPag
                    cb = stamper.GetOverContent(pagina)
                    ' The image is loaded again for each page, inside the loop.
                    JpgTemplete = Image.GetInstance(vRutaImagen)
                    JpgTemplete.ScalePercent(24.0F)
                    ' Rotating the image by 90 degrees matches the 90-degree text angle used
                    ' below, so the whole band reads bottom to top along the margin.
                    JpgTemplete.RotationDegrees = 90
                    JpgTemplete.SetAbsolutePosition(na_x_inf, na_y_inf + 231)
                    cb.AddImage(JpgTemplete)

                    ' Any opcion other than "VISADO DOCUMENTAL", including "PROYECTO", adds
                    ' nothing here.
                    Select Case opcion
                        Case "PROYECTO"
                        Case "VISADO DOCUMENTAL"
                            ' The strip is 5 points wide at x+26 to x+31, just right of the
                            ' 25-point frame, and has the same 289-point height.
                            cb.Rectangle(na_x_inf + 26, na_y_inf + 251, 5, 289)
                            cb.SetColorFill(New BaseColor(155, 48, 28))
                            cb.Fill()
                            cb.BeginText()
                            ' White text on the filled strip; the fill colour is set again before
                            ' the next text block, so it does not carry over.
                            cb.SetRGBColorFill(255, 255, 255)
                            cb.SetFontAndSize(L_Times, 5)

                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, TextoParaVisadoDocumental, na_x_inf + 30, na_y_inf + 256, 90)

                            cb.EndText()
                    End Select

                    'flecha arriba
                    cb.Rectangle(na_x_inf, na_y_inf + 251, 25, 289)
                    ' Outline only: Stroke paints the frame border in grey with a half-point line
                    ' and leaves the inside unfilled.
                    cb.SetColorStroke(New BaseColor(152, 140, 124))
                    cb.SetLineWidth(0.5)
                    cb.Stroke()
                    cb.BeginText()
                    cb.SetRGBColorFill(155, 48, 28)
                    cb.SetFontAndSize(L_Times_Bold, 12)
                    ' The red and grey headings and their smaller bilingual lines are placed at
                    ' different x offsets inside the 25-point frame so that the rotated lines do
                    ' not overlap.
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ArrowText, na_x_inf + 13, na_y_inf + 256, 90) 'letras 12
                    cb.SetFontAndSize(L_Times, 5.5)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ArrowText_Bilingue, na_x_inf + 21, na_y_inf + 256, 90)
                    cb.SetRGBColorFill(152, 140, 124)
                    cb.SetFontAndSize(L_Times_BoldItalic, 12)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ArrowText2, na_x_inf + 21, na_y_inf + 486, 90) 'letras 12
                    cb.SetFontAndSize(L_Times_Italica, 5.5)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ArrowText2_Bilingue, na_x_inf + 8, na_y_inf + 345, 90)
                    cb.EndText()
                    ' The second box starts 2 points above the frame's top edge (542 versus
                    ' 251+289=540).
                    cb.Rectangle(na_x_inf, na_y_inf + 542, 25, 40)
                    cb.SetColorStroke(New BaseColor(152, 140, 124))
                    cb.SetLineWidth(0.5)
                    cb.Stroke()
                    cb.BeginText()
                    cb.SetRGBColorFill(0, 0, 0)
                    cb.SetFontAndSize(L_Times, 8)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ArrowTextdown, na_x_inf + 10, na_y_inf + 552, 90)
                    cb.SetRGBColorFill(155, 48, 28)
                    cb.SetFontAndSize(L_Times, 6)
                    ' ALIGN_CENTER centres the server date on its anchor point, unlike the
                    ' left-aligned labels.
                    cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, G_FechaServidor_S, na_x_inf + 18, na_y_inf + 560, 90)
                    cb.EndText()
                Next
                stamper.Close()
                reader.Close()
            Else

            End If

            'En Navarra no se debe firmar los sellos posteriormente, se hace directamente en el stampar ¿?
            respuesta = True

        Catch ex As Exception
            ' The output file may be left partly written at this point; the caller deletes the
            ' signed path on False but removes the Destino file in every case.
            CerrarSello(reader, Nothing, fs)

            Dim mErrores As String

            respuesta = False
            mErrores = ex.Message
            If mErrores = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If

            funcionesGenerales.AlmacenarERROR("Incidencia-81", ex.Message, "Firmador-Sellador", False)
        End Try
        ' Runs after either path; these assignments only clear the local references.
        stamper = Nothing
        reader = Nothing
        stamper = Nothing
        Return respuesta
    End Function
#End Region

#Region "SELLADO BURGOS"

    ''' <summary>
    ''' Deletes the selected file from disk after confirmation. If the contract has an export number
    ''' greater than zero, it also removes the matching vdocumentos record on the extranet
    ''' connection.
    ''' </summary>
    Private Sub CmdBorrar_Click(sender As System.Object, e As System.EventArgs) Handles CmdBorrar.Click
        Dim Ncontrato As Long
        Dim Ruta As String
        Dim NombreFichero As String

        Try

            ' A result of 0 or less skips the database cleanup, but the file is still deleted from
            ' disk.
            Ncontrato = funcionesGenerales.LanzarSQL_Long("select CNContratoExportacion from contratos where ncontrato=" & L_ncontrato, "cn")

            'Guardo la ruta destino
            Ruta = DGridFicheros.Rows(DGridFicheros.SelectedCells(0).RowIndex).Cells("Ruta").Value
            ' The name for the prompt and the database match comes from the second cell of the
            ' current row, while Ruta comes from the row of the first selected cell.
            NombreFichero = DGridFicheros.CurrentRow.Cells(1).Value

            If File.Exists(Ruta) Then

                If (MsgBox("¿Está seguro que desea eliminar el fichero, " & NombreFichero & "?", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Firma Digital") = MsgBoxResult.Ok) Then
                    File.Delete(Ruta)

                    If Ncontrato > 0 Then
                        ' Files under an anexos folder match only records whose descripcion is
                        ' ANEXO. Other files match on contract and file name alone. In both cases
                        ' the delete runs only when the lookup result differs from the text
                        ' "NULL", and single quotes in the name are doubled to keep the SQL
                        ' literal intact.
                        If Ruta.Contains("\anexos\") Then
                            If Not (funcionesGenerales.LanzarSQLExtranet_String("select archivo from vdocumentos where ncontrato=" & Ncontrato & " and archivo='" & Replace(NombreFichero, "'", "''") & "' and descripcion='ANEXO'") = "NULL") Then
                                funcionesGenerales.LanzarSQL("delete from vdocumentos where ncontrato=" & Ncontrato & " and archivo='" & Replace(NombreFichero, "'", "''") & " ' and descripcion='ANEXO'", "cnExtranet")
                            End If
                        Else
                            If Not (funcionesGenerales.LanzarSQLExtranet_String("select archivo from vdocumentos where ncontrato=" & Ncontrato & " and archivo='" & Replace(NombreFichero, "'", "''") & "'") = "NULL") Then
                                funcionesGenerales.LanzarSQL("delete from vdocumentos where ncontrato=" & Ncontrato & " and archivo='" & Replace(NombreFichero, "'", "''") & "'", "cnExtranet")
                            End If
                        End If

                    End If

                    ' The visa folder is reset to the path box before rutasellado is called; its
                    ' Boolean result is not acted on.
                    L_RutaVisado = txtRuta.Text

                    If rutasellado() Then

                    End If

                End If
            End If


        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-98", ex.Message, "Firmador-Sellador", False)
        End Try

    End Sub

    ''' <summary>
    ''' Processes every row that has selected cells. Consecutive cells from the same row are skipped
    ''' through filaAnterior: cells in rows 2, 2, 5 process rows 2 and 5. An exception stops the
    ''' loop, and the remaining rows are not processed.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Cursor = Cursors.WaitCursor

        Dim Ruta As String
        Dim RutaDestino As String
        Dim RutaFirmado As String
        Dim RutaImagen As String = ""
        Dim NumeroVisado As String
        Dim NumVisados As String
        Dim FirmarOCertificar As Boolean
        Dim i As Integer
        Dim filaAnterior As Integer = -1

        FirmarOCertificar = False

        Try
            For i = 0 To DGridFicheros.SelectedCells.Count - 1
                Dim fila As Integer = DGridFicheros.SelectedCells(i).RowIndex
                If filaAnterior <> fila Then
                    'Guardo la ruta destino
                    Ruta = DGridFicheros.Rows(fila).Cells("Ruta").Value
                    RutaDestino = DGridFicheros.Rows(fila).Cells("Destino").Value
                    RutaFirmado = DGridFicheros.Rows(fila).Cells("Firmado").Value

                    ' The X and Y boxes are parsed with CInt on each row; non-numeric text throws
                    ' and ends the whole batch through the catch below.
                    If rbBurgos_Sello.Checked = True Then
                        RutaImagen = G_PathReportsNET & "certificado\sello.png"
                        FirmarOCertificar = Burgos_agregarMarcaAguaImagen_Registro(Ruta, RutaDestino, CInt(txtBurgosX.Text), CInt(txtBurgosY.Text), RutaImagen)
                        If FirmarOCertificar = True Then
                            FirmarOCertificar = FirmarDocumento(RutaDestino, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If File.Exists(RutaDestino) Then
                            File.Delete(RutaDestino)
                        End If
                        If FirmarOCertificar = False Then
                            If File.Exists(RutaFirmado) Then
                                File.Delete(RutaFirmado)
                            End If
                        End If
                    End If

                    If rbBurgosLateral.Checked = True Then
                        RutaImagen = G_PathReportsNET & "certificado\lateral.png"
                        FirmarOCertificar = Burgos_agregarMarcaAguaImagen_Visado(Ruta, RutaDestino, CInt(txtBurgosX.Text), CInt(txtBurgosY.Text), RutaImagen)
                        If FirmarOCertificar = True Then
                            FirmarOCertificar = FirmarDocumento(RutaDestino, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                        End If
                        If File.Exists(RutaDestino) Then
                            File.Delete(RutaDestino)
                        End If
                        If FirmarOCertificar = False Then
                            If File.Exists(RutaFirmado) Then
                                File.Delete(RutaFirmado)
                            End If
                        End If
                    End If
                End If

                filaAnterior = fila
                ' Called once per selected cell, including cells skipped as duplicates of the
                ' previous row.
                contador_doc_visreg()
            Next
        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-95", ex.Message, "CmdFirmarSellar_Click", False)
        End Try

        rutasellado()
        Cursor = Cursors.Default

    End Sub

    'marca agua lateral
    Public Function Burgos_agregarMarcaAguaImagen_Visado(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal coordX As Integer, ByVal coordY As Integer, ByVal RutaImagen As String) As Boolean
        ' Draws the lateral visa block on every page: an image, visa number and dates, a fixed
        ' notice, and one line per colegiado linked to the expediente. The result is written to
        ' strRutaFicheroSellado, overwriting any existing file.
        Dim strSQL As String
        Dim dtb As DataTable
        Dim dcm As SqlCommand
        Dim drowRegistros As DataRow


        Dim JpgTemplete As Image = Nothing
        Dim respuesta As Boolean
        Dim reader As PdfReader = Nothing
        Dim stamper As PdfStamper = Nothing

        Dim cb As PdfContentByte = Nothing
        Dim size As Rectangle = Nothing
        Dim numeroPag As Integer = 0

        Dim L_Times As BaseFont
        ' This local Helvetica font hides any outer L_Times within the method.
        L_Times = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim f As New iTextSharp.text.Font(L_Times, 6, Font.Bold, BaseColor.YELLOW)
        Dim fs As FileStream = Nothing

        Try
            reader = New PdfReader(strRutaFicheroOriginal)
            size = reader.GetPageSizeWithRotation(1)
            fs = New FileStream(strRutaFicheroSellado, FileMode.Create)
            stamper = New PdfStamper(reader, fs)
            numeroPag = reader.NumberOfPages
            For pagina As Integer = 1 To numeroPag
                cb = stamper.GetOverContent(pagina)
                JpgTemplete = Image.GetInstance(RutaImagen)
                JpgTemplete.ScalePercent(24.0F)
                JpgTemplete.RotationDegrees = 90
                JpgTemplete.SetAbsolutePosition(coordX, coordY)
                cb.AddImage(JpgTemplete)

                cb.BeginText()
                cb.SetFontAndSize(L_Times, 6)
                cb.SetRGBColorFill(0, 51, 209)
                ' The three header lines are 5 points apart on the rotated axis: with coordX 20
                ' and coordY 100 they start at x 33, 38 and 43, all at y 250.
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Nº Visado: " & L_codExpediente, coordX + 13, coordY + 150, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Fecha de Entrada: " & L_FechaContrato, coordX + 18, coordY + 150, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Fecha de Visado: " & L_FechaHoy_PC_Local, coordX + 23, coordY + 150, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Arquitectos Técnicos: ", coordX + 13, coordY + 270, 90)

                ' The closing notice lines sit at x+22, x+27 and x+32, continuing the 5-point
                ' spacing at a higher y.
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "El presente documento fue visado el " & L_FechaHoy_PC_Local, coordX + 22, coordY + 430, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "quedando copia electrónica del mismo en IXVERIA", coordX + 27, coordY + 430, 90)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "con el identificador de documento IDENTIFICADOR", coordX + 32, coordY + 430, 90)

                ' The query runs again for every page, inside the page loop, on the cn connection.
                strSQL = "SELECT ccolegiadooficial, nombre FROM CONTRATOS, CONTRATOSCOLEGIADOS, COLEGIADOS WHERE codExpediente=@codExpediente AND contratoscolegiados.cccolegiado=colegiados.ccolegiado AND contratos.ncontrato=contratoscolegiados.cncontrato"

                dtb = New DataTable
                dtb.TableName = "tablalectura"

                dcm = New SqlCommand(strSQL, cn)
                ' The expediente code is sent as a parameter; If(...) substitutes an empty string
                ' when L_codExpediente is Nothing.
                dcm.Parameters.AddWithValue("@codExpediente", If(L_codExpediente, ""))
                dtb.Load(dcm.ExecuteReader())
                ' The colegiado lines start 5 points past the label at x+13 and step 5 per row, so
                ' three rows land at x+18, x+23 and x+28, all at y+270.
                Dim coord As Integer = 18
                For Each drowRegistros In dtb.Rows
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, drowRegistros!ccolegiadooficial & " " & drowRegistros!nombre, coordX + coord, coordY + 270, 90)
                    coord = coord + 5
                Next

                cb.EndText()
            Next
            stamper.Close()
            reader.Close()
            ' True only after every page has been stamped and both objects have been closed; any
            ' failure along the way goes to the catch.
            respuesta = True

        Catch ex As Exception
            CerrarSello(reader, Nothing, fs)

            Dim mErrores As String

            respuesta = False
            mErrores = ex.Message
            If mErrores = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If

            funcionesGenerales.AlmacenarERROR("Incidencia-81", ex.Message, "Firmador-Sellador", False)
        End Try
        stamper = Nothing
        reader = Nothing
        stamper = Nothing
        Return respuesta
    End Function

#End Region

End Class

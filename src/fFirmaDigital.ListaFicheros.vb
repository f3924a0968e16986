Imports System.IO
Imports iTextSharp.text.pdf

Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

#Region "Lista de ficheros"
    ''' <summary>
    ''' Rellena DGridFicheros con los PDF de la carpeta del expediente (txtRuta) y sus subcarpetas:
    ''' Carpeta, Fichero, Ruta (original), Destino (fichero intermedio del sellado) y Firmado
    ''' (copia firmada en la subcarpeta "firmados"). Devuelve False si la carpeta no existe.
    ''' </summary>
    Private Function rutasellado() As Boolean
        ' The five columns are created only on the first call and reused after that. Rows are
        ' cleared on every call, so a refresh rebuilds the list instead of appending to it.
        Try
            If DGridFicheros.Columns.Count = 0 Then
                DGridFicheros.Columns.Add("Carpeta", "Carpeta")
                DGridFicheros.Columns.Add("Fichero", "Fichero")
                DGridFicheros.Columns.Add("Ruta", "Ruta")
                DGridFicheros.Columns.Add("Destino", "Destino")
                DGridFicheros.Columns.Add("Firmado", "Firmado")
            End If
            DGridFicheros.Rows.Clear()
            Dim Carpeta As String = txtRuta.Text
            ' An empty or missing folder returns False and leaves the grid empty, because the rows
            ' were already cleared.
            If Carpeta = "" OrElse Not Directory.Exists(Carpeta) Then Return False
            ' The search covers all subfolders, so PDFs that are already inside a "firmados"
            ' folder are listed as rows too.
            For Each Fichero As String In Directory.GetFiles(Carpeta, "*.pdf", SearchOption.AllDirectories)
                Dim Directorio As String = Path.GetDirectoryName(Fichero)
                Dim Firmados As String = Path.Combine(Directorio, "firmados")
                ' A file that already sits in a folder named "firmados" (in any letter case) keeps
                ' its signed copy in that same folder, so the path never becomes
                ' firmados\firmados.
                If Path.GetFileName(Directorio).ToLower = "firmados" Then Firmados = Directorio
                ' The intermediate file goes to the system temp folder and is named only after the
                ' file, so "a.pdf" maps to "a_sellado.pdf" there. Same-named files in different
                ' subfolders share that path.
                Dim Destino As String = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(Fichero) & "_sellado.pdf")
                Dim Firmado As String = Path.Combine(Firmados, Path.GetFileName(Fichero))
                ' For a file inside "firmados", the signed path would be the source itself. The
                ' "_firmado" suffix prevents that: firmados\a.pdf becomes firmados\a_firmado.pdf.
                If Firmado = Fichero Then Firmado = Path.Combine(Firmados, Path.GetFileNameWithoutExtension(Fichero) & "_firmado.pdf")
                ' The Carpeta column shows the subfolder relative to the root. With root C:\exp
                ' and folder C:\exp\planos it shows "\planos", and a file at the root shows "".
                ' Math.Min keeps Substring within range.
                DGridFicheros.Rows.Add(Directorio.Substring(Math.Min(Carpeta.Length, Directorio.Length)), Path.GetFileName(Fichero), Fichero, Destino, Firmado)
            Next
            ' Every destination folder is created here, so the signing step can write into it.
            For Each fila As DataGridViewRow In DGridFicheros.Rows
                Dim Firmados As String = Path.GetDirectoryName(CStr(fila.Cells("Firmado").Value))
                If Not Directory.Exists(Firmados) Then Directory.CreateDirectory(Firmados)
            Next
            Return True
        Catch ex As Exception
            ' Any exception is logged and returns False, and rows added before the failure stay in
            ' the grid.
            AlmacenarERROR("Incidencia-98", ex.Message, "Firmador-Sellador rutasellado", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cuenta los documentos ya firmados del expediente y lo muestra (y lo anota en el contrato).
    ''' </summary>
    Private Sub contador_doc_visreg()
        ' A row counts only if its signed path exists. A file listed from inside "firmados" counts
        ' only when its "_firmado" copy exists.
        Dim Firmados As Integer = 0
        For Each fila As DataGridViewRow In DGridFicheros.Rows
            If File.Exists(CStr(fila.Cells("Firmado").Value)) Then Firmados += 1
        Next
        lblMensaje.Text = "Documentos firmados: " & Firmados
        lblMensaje.Visible = True
        ' The contract gets a movement only when a contract form is attached and at least one
        ' signed file was found.
        If FormContrato IsNot Nothing AndAlso Firmados > 0 Then
            FormContrato.Agregar_Movimiento_Contrato("DOCUMENTOS FIRMADOS", False, "Documentos firmados: " & Firmados)
        End If
    End Sub

    ''' <summary>
    ''' Lista en dtgridCer los certificados públicos (.cer/.crt) de la carpeta certificado de las
    ''' plantillas, con los que se comprueban las firmas.
    ''' </summary>
    Private Sub GridRutasVerificar()
        dtgridCer.Rows.Clear()
        ' The index is reset together with the grid, so the path array and dtgridCer describe the
        ' same scan.
        RutasCertificadosPublico_Indice = 0
        Dim Carpeta As String = G_PathReportsNET & "certificado\"
        If Not Directory.Exists(Carpeta) Then Exit Sub
        For Each Fichero As String In Directory.GetFiles(Carpeta)
            Dim Extension As String = Path.GetExtension(Fichero).ToLower
            ' The extension is lowercased, so ".CER" also matches. Because the test allows an
            ' index of 50, at most 51 paths (indices 0 to 50) are stored.
            If (Extension = ".cer" Or Extension = ".crt") And RutasCertificadosPublico_Indice <= 50 Then
                RutasCertificadosPublico(RutasCertificadosPublico_Indice) = Fichero
                RutasCertificadosPublico_Indice += 1
                dtgridCer.Rows.Add(Fichero)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Comprueba las firmas de los ficheros seleccionados contra los certificados públicos de
    ''' dtgridCer y muestra el resultado en lblMensaje.
    ''' </summary>
    Private Sub cmdVerificar_v1_Click(sender As Object, e As EventArgs) Handles cmdVerificar_v1.Click
        Dim Certificados As New List(Of Org.BouncyCastle.X509.X509Certificate)
        Dim Resultado As String = ""
        Dim Validos As Boolean = True
        Dim fila_Seleccion_Anterior As Integer = -1
        Try
            ' Certificates come from the array filled by GridRutasVerificar, so that must run
            ' first. With an index of 0 the trust list is empty.
            For i As Integer = 0 To RutasCertificadosPublico_Indice - 1
                Certificados.Add(New Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(File.ReadAllBytes(RutasCertificadosPublico(i))))
            Next
            ' SelectedCells has one entry per selected cell. Comparing with the previous row skips
            ' the other cells of the same row that come next.
            For iContFila As Integer = 0 To DGridFicheros.SelectedCells.Count - 1
                Dim fila As Integer = DGridFicheros.SelectedCells(iContFila).RowIndex
                If fila_Seleccion_Anterior <> fila Then
                    Dim reader As New PdfReader(CStr(DGridFicheros.Rows(fila).Cells("Ruta").Value))
                    ' A file without signature fields keeps "SIN FIRMA" and, further down, counts
                    ' as not valid.
                    Dim Estado As String = "SIN FIRMA"
                    For Each Nombre As String In reader.AcroFields.GetSignatureNames()
                        Dim Firma As PdfPkcs7 = reader.AcroFields.VerifySignature(Nombre)
                        Estado = "FIRMA VÁLIDA"
                        ' A signature fails when its own check fails, or when VerifyCertificates
                        ' returns a result (checked at the signing date against the loaded
                        ' certificates). The first failure ends the loop for that file.
                        If Not Firma.Verify() OrElse PdfPkcs7.VerifyCertificates(Firma.Certificates, Certificados, Nothing, Firma.SignDate) IsNot Nothing Then
                            Estado = "FIRMA NO VÁLIDA"
                            Exit For
                        End If
                    Next
                    reader.Close()
                    If Estado <> "FIRMA VÁLIDA" Then Validos = False
                    Resultado &= DGridFicheros.Rows(fila).Cells("Fichero").Value & ": " & Estado & vbCrLf
                End If
                fila_Seleccion_Anterior = fila
            Next
        Catch ex As Exception
            ' An exception marks the whole run as invalid and keeps the results gathered so far,
            ' followed by the error text.
            Validos = False
            Resultado &= "¡¡¡ERROR AL VERIFICAR!!!"
            AlmacenarERROR("Incidencia-98-2", ex.Message, "Firmador-Sellador Verificar", False)
        End Try
        lblMensaje.Text = Resultado.TrimEnd()
        ' The label is blue only when every checked file ended as "FIRMA VÁLIDA" and no exception
        ' occurred.
        lblMensaje.BackColor = If(Validos, Color.SteelBlue, Color.Red)
        lblMensaje.Visible = True
    End Sub
#End Region

#Region "Firmas por colegio"
    ''' <summary>
    ''' Sella con la marca de agua que se indica y firma cada fichero seleccionado, como
    ''' Firma_de_BADAJOZ_V2. Devuelve False si algún fichero no se pudo firmar.
    ''' </summary>
    Private Function FirmarSeleccionados(ByVal Reg_o_Vis As String, ByVal MarcaAgua As Func(Of String, String, String, Boolean)) As Boolean
        Dim fila_Seleccion_Anterior As Integer = -1
        Dim Todos As Boolean = True
        Try
            ' Consecutive cells of the same row are skipped in the same way as in the verification
            ' loop.
            For iContFila As Integer = 0 To DGridFicheros.SelectedCells.Count - 1
                Dim fila As Integer = DGridFicheros.SelectedCells(iContFila).RowIndex
                If fila_Seleccion_Anterior <> fila Then
                    Dim RUTA_Y_NOMBRE As String = DGridFicheros.Rows(fila).Cells("Ruta").Value
                    Dim RUTA_DESTINO As String = DGridFicheros.Rows(fila).Cells("Destino").Value
                    Dim RUTA_Y_NOMBRE_FINAL As String = DGridFicheros.Rows(fila).Cells("Firmado").Value
                    ' The stamp goes to the temp intermediate file first, and only a successful
                    ' stamp is then signed into the signed path. The signing arguments match the
                    ' ones used for Navarra.
                    Dim bResultado As Boolean = MarcaAgua(RUTA_Y_NOMBRE, RUTA_DESTINO, Reg_o_Vis)
                    If bResultado = True Then
                        bResultado = FirmarDocumento(RUTA_DESTINO, RUTA_Y_NOMBRE_FINAL, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                    End If
                    ' The intermediate file is removed whether signing succeeded or not.
                    If File.Exists(RUTA_DESTINO) Then File.Delete(RUTA_DESTINO)
                    If bResultado = False Then
                        Todos = False
                        ' A partial signed output is removed on failure, so the later list and
                        ' count do not treat it as signed.
                        If File.Exists(RUTA_Y_NOMBRE_FINAL) Then File.Delete(RUTA_Y_NOMBRE_FINAL)
                    End If
                End If
                fila_Seleccion_Anterior = fila
            Next
        Catch ex As Exception
            ' An exception stops the loop, so the remaining selected rows are left unprocessed.
            Todos = False
            AlmacenarERROR("Incidencia-172", ex.Message, "Firmador-Sellador", False)
        End Try
        Return Todos
    End Function

    ''' <summary>
    ''' Sello del colegio en la esquina (Pelnemex) con el tipo "VISADO" o "REGISTRADO".
    ''' </summary>
    Private Sub Firma_de_HUESCA(ByVal Reg_o_Vis As String)
        ' The result is not checked. The grid is refreshed so the signed files show up.
        FirmarSeleccionados(Reg_o_Vis, AddressOf Pelnemex_agregarMarcaAgua)
        rutasellado()
    End Sub

    Private Sub Firma_de_CIUDAD_REAL(ByVal Reg_o_Vis As String)
        FirmarSeleccionados(Reg_o_Vis, AddressOf CR_agregarMarcaAgua)
        rutasellado()
    End Sub

    ''' <summary>
    ''' Firma por defecto: visado y/o registro según lo marcado en el contrato.
    ''' </summary>
    Private Sub Firma_de_ALBACETE()
        ' If neither option is checked, a warning is shown and nothing is signed. If both are
        ' checked, each selected file is processed twice, and both runs target the same signed
        ' path.
        If FormContrato.Cctp.Checked = False And FormContrato.cchkRedap.Checked = False Then
            MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If FormContrato.Cctp.Checked Then FirmarSeleccionados("VISADO", AddressOf Zenbenor_agregarMarcaAgua)
        If FormContrato.cchkRedap.Checked Then FirmarSeleccionados("REGISTRADO", AddressOf Zenbenor_agregarMarcaAgua)
        rutasellado()
    End Sub

    ''' <summary>
    ''' Firma visible en la página y el recuadro indicados, con la imagen como fondo del campo.
    ''' </summary>
    Private Function FirmarPDF_CampoFirma_Imagenfondo(ByVal FicheroOrigen As String, ByVal FicheroFirmado As String, ByVal Pagina As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer, ByVal ImagenFondo As String) As Boolean
        ' This differs from FirmarSeleccionados in the visible flag, the caller-chosen page and
        ' box, the background image and the "SOLO_LOGO" mode.
        Return FirmarDocumento(FicheroOrigen, FicheroFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, True, Pagina, X1, Y1, X2, Y2, ImagenFondo, "SOLO_LOGO")
    End Function
#End Region

#Region "Sellos"
    ''' <summary>
    ''' Escribe las líneas de texto en la esquina superior izquierda de cada página.
    ''' </summary>
    Private Function EstamparTexto(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal Lineas() As String) As Boolean
        Dim reader As PdfReader = Nothing
        Dim stamp As PdfStamper = Nothing
        Dim fs As FileStream = Nothing
        Try
            ' CP1252 covers the Spanish accents in the lines. The font is not embedded in the
            ' output.
            Dim bf As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            reader = New PdfReader(strRutaFicheroOriginal)
            fs = New FileStream(strRutaFicheroSellado, FileMode.Create)
            stamp = New PdfStamper(reader, fs)
            For i As Integer = 1 To reader.NumberOfPages
                Dim over As PdfContentByte = stamp.GetOverContent(i)
                ' The rotated height is used, and the lines start 20 points from the left and top,
                ' each one 10 points lower. On an A4 portrait page (842 high) three lines sit at y
                ' 822, 812 and 802.
                Dim alto As Single = reader.GetPageSizeWithRotation(i).Height
                over.BeginText()
                over.SetRGBColorFill(0, 51, 209)
                over.SetFontAndSize(bf, 8)
                For n As Integer = 0 To Lineas.Length - 1
                    over.SetTextMatrix(20, alto - 20 - 10 * n)
                    over.ShowText(Lineas(n))
                Next
                over.EndText()
            Next
            ' The stamper is closed before the reader because its Close writes the output file.
            stamp.Close()
            reader.Close()
            Return True
        Catch ex As Exception
            ' No stamper is passed, only the reader and the stream. The error is then logged and
            ' False is returned.
            CerrarSello(reader, Nothing, fs)
            AlmacenarERROR("Incidencia-81", ex.Message, "Firmador-Sellador EstamparTexto", False)
            Return False
        End Try
    End Function

    Private Function CACERES_agregarMarcaAguaCFO(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String) As Boolean
        ' Three lines are stamped: the title, the file number followed by the server date, and the
        ' association name.
        Return EstamparTexto(strRutaFicheroOriginal, strRutaFicheroSellado, New String() {"CERTIFICADO FINAL DE OBRA", "Expediente: " & L_codExpediente & "   " & G_FechaServidor_S, G_NombreColegio})
    End Function

    ''' <summary>
    ''' Sello de registro con la imagen selloRegistro.png de las plantillas (si la hay) en las
    ''' coordenadas que se indican, como el de Burgos.
    ''' </summary>
    Private Function Granada_agregarMarcaAguaImagenRegistro(ByVal strRutaFicheroOriginal As String, ByVal strRutaFicheroSellado As String, ByVal coordX As Integer, ByVal coordY As Integer) As Boolean
        Dim RutaImagen As String = G_PathReportsNET & "selloRegistro.png"
        ' A missing image is passed on as an empty path instead of stopping the stamp.
        If Not File.Exists(RutaImagen) Then RutaImagen = ""
        Return Burgos_agregarMarcaAguaImagen_Registro(strRutaFicheroOriginal, strRutaFicheroSellado, coordX, coordY, RutaImagen)
    End Function

    ''' <summary>
    ''' Diligencia del final de obra de Navarra: sella el texto de la opción ("cfo_proyecto",
    ''' "cfo_documental", "cfo_diligencia") y firma el resultado en RutaFirmado.
    ''' </summary>
    Private Function Certificar_Stampar_Navarra(ByVal Ruta As String, ByVal RutaFirmado As String, ByVal codExpediente As String, ByVal FechaVisado As Object, ByVal Opcion As String) As Boolean
        ' The stamped intermediate goes to a new temp PDF and is deleted at the end.
        Dim Intermedio As String = funcionesGenerales.NuevoFicheroTemporal("pdf")
        Dim Titulo As String
        ' Any option not listed, including "cfo_proyecto", gets the default title.
        Select Case Opcion
            Case "cfo_documental" : Titulo = "VISADO DOCUMENTAL - TRAMITACIÓN DIGITAL"
            Case "cfo_diligencia" : Titulo = "CERTIFICADO FINAL DE OBRA - CON DILIGENCIA"
            Case Else : Titulo = "CERTIFICADO FINAL DE OBRA - TRAMITACIÓN DIGITAL"
        End Select
        ' The date is printed as dd/MM/yyyy on the stamp. In the signature text on the next line
        ' it is joined unformatted.
        Dim Resultado As Boolean = EstamparTexto(Ruta, Intermedio, New String() {Titulo, "Expediente: " & codExpediente & "   Fecha: " & Format(FechaVisado, "dd/MM/yyyy"), G_NombreColegio})
        If Resultado Then Resultado = FirmarDocumento(Intermedio, RutaFirmado, "Expediente: " & codExpediente, "Fecha Visado: " & FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
        ' The intermediate is removed whatever the outcome, so only RutaFirmado remains.
        If File.Exists(Intermedio) Then File.Delete(Intermedio)
        Return Resultado
    End Function
#End Region

End Class

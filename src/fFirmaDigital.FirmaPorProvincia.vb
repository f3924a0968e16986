' Stamps and signs PDF files picked in the file grid, following the college's province, and builds
' the notification e-mail for a visa or registration. The Córdoba and Cáceres routines follow the
' same steps for each selected row. They write a watermarked intermediate PDF to the row's Destino
' path and pass it to FirmarDocumento, which writes the Firmado path. They then delete the
' intermediate, and also the signed file when signing fails. Shared form state drives the work:
' the grid's Ruta, Destino and Firmado columns, the FormContrato checkboxes that choose visado or
' registro, and globals such as L_codExpediente and L_FechaVisado. The e-mail routine reads
' contract, member and optional electronic-book rows through the open connection cn and fills a
' separate email form before showing it.
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form

#Region "FIRMADOR"
    '------------------------FIRMADOR
#Region "FIRMADOR task (ProcesarFirmaydeposita_NET)"
    ''' <summary>
    ''' Stamps page 1 of strRutaFicheroOriginal with an optional image, today's date and the
    ''' expedient code, and writes the result to strRutaFicheroSellado. All three items are placed
    ''' relative to (coordX, coordY) in PDF points from the lower-left corner. It returns True on
    ''' success. On any exception it closes what was opened, shows and logs the error, and returns
    ''' False. The output file is created with FileMode.Create, so an existing file at that path is
    ''' overwritten, and a partial file may stay behind after an error.
    ''' </summary>
    Public Function Burgos_agregarMarcaAguaImagen_Registro(strRutaFicheroOriginal As String, strRutaFicheroSellado As String, coordX As Integer, coordY As Integer, RutaImagen As String) As Boolean
        'usando libreria opensource: iTextSharp
        Dim bf As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
        Dim reader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim stamp As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim imagen As iTextSharp.text.Image = Nothing
        Dim over As iTextSharp.text.pdf.PdfContentByte = Nothing
        Dim P_rect As iTextSharp.text.Rectangle = Nothing
        Dim pdfIn As iTextSharp.text.pdf.PdfReader
        Dim PDfOut As iTextSharp.text.pdf.PdfStamper
        Dim fs As System.IO.FileStream = Nothing
        Try
            ' Every call below works on page 1 only. Later pages pass through unchanged.
            reader = New iTextSharp.text.pdf.PdfReader(strRutaFicheroOriginal)
            P_rect = reader.GetPageSizeWithRotation(1)
            ' The stamper writes into this stream. Closing the stamper further down is what
            ' completes the output file.
            fs = New System.IO.FileStream(strRutaFicheroSellado, IO.FileMode.Create)
            stamp = New iTextSharp.text.pdf.PdfStamper(reader, fs)
            ' Over-content is drawn above the existing page content, so the stamp stays visible
            ' over any background.
            over = stamp.GetOverContent(1)

            ' An empty path skips the image, but the text below is still drawn.
            If RutaImagen <> "" Then
                imagen = iTextSharp.text.Image.GetInstance(RutaImagen)
                ' Scales the image to 14.5% of its native size before it is placed with its
                ' lower-left corner at (coordX, coordY).
                imagen.ScalePercent(14.5)
                imagen.SetAbsolutePosition(coordX, coordY)
                over.AddImage(imagen)
            End If

            ' Text drawing must sit between BeginText and EndText. Each ShowText uses the font and
            ' matrix set just before it.
            over.BeginText()
            over.SetRGBColorFill(0, 51, 209)
            over.SetFontAndSize(bf, 12)
            ' The date sits 33 points right of and 53 above the anchor. With the Sello preset
            ' (255,128) it is drawn at (288,181).
            over.SetTextMatrix(coordX + 33, coordY + 53)
            over.ShowText(L_FechaHoy_PC_Local)

            over.SetFontAndSize(bf, 8)
            ' The expedient code uses the anchor's Y, so with the Sello preset it starts at
            ' (290,128), below the date.
            over.SetTextMatrix(coordX + 35, coordY)
            over.ShowText(L_codExpediente)
            over.EndText()


            ' The stamper must be closed before the reader, because the stamper still reads pages
            ' from it while writing.
            stamp.Close()
            reader.Close()

            Return True
        Catch ex As Exception
            ' Receives the reader and the stream, which may still be Nothing if the failure
            ' happened before they were created.
            CerrarSello(reader, Nothing, fs)
            Dim CadenaDevuelta As String = ex.Message 'Este va a ser el mensaje a Almacenar
            Burgos_agregarMarcaAguaImagen_Registro = False
            ' Only this exact message text gets the Spanish protected-document message. Any other
            ' error shows its raw message.
            If CadenaDevuelta = "PdfReader not opened with owner password" Then
                MsgBox("El documento no puede ser firmado, probablemente esté protegido contra escritura", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message)
            End If
            funcionesGenerales.AlmacenarERROR("Incidencia-81", ex.Message, "Firmador-Sellador", False)
        End Try

        ' These assignments run only on the failure path, because the success path returns before
        ' reaching them.
        pdfIn = Nothing
        PDfOut = Nothing
        stamp = Nothing
    End Function
#End Region


    ''' <summary>
    ''' Fills the coordinate boxes with a preset. Assigning integers to Text relies on implicit
    ''' conversion, so Option Strict must stay off here.
    ''' </summary>
    Private Sub rbBurgos_Sello_Click(sender As System.Object, e As System.EventArgs) Handles rbBurgos_Sello.Click
        txtBurgosX.Text = 255
        txtBurgosY.Text = 128
    End Sub

    ''' <summary>
    ''' Preset for the side position. It places the anchor 305 points further right and 28 lower
    ''' than the Sello preset.
    ''' </summary>
    Private Sub rbBurgosLateral_Click(sender As System.Object, e As System.EventArgs) Handles rbBurgosLateral.Click
        txtBurgosX.Text = 560
        txtBurgosY.Text = 100
    End Sub

    ''' <summary>
    ''' Signs the selected row's PDF through FirmarDocumento, using the coordinate and page text
    ''' boxes. It then removes the row's Destino file and refreshes through rutasellado and
    ''' contador_doc_visreg. The Boolean returned by FirmarDocumento is not checked, so the Destino
    ''' file is deleted even when signing fails.
    ''' </summary>
    Private Sub FIRMAR_CONSELLO(sender As System.Object, e As System.EventArgs) Handles cmdCertificar_sinMarcaAgua.Click

        Dim Lg_ExisteFirmaSuperior As Boolean = False
        Dim ver_firmavisible As Boolean = chkFirmaVisible.Checked

        ' Default stamp image and message mode. Only the HU prefix below changes them.
        Dim certificadoESCUDOPNG As String = G_PathReportsNET & "certificado_escudo.png"
        Dim tipo_mensaje As String = "LOGO_Y_TEXTO"

        Try

            ' Only the row of the first selected cell is signed. With nothing selected, Item(0)
            ' throws and the Catch below shows and logs the error and ends the handler.
            Dim RutaOriginal As String = DGridFicheros.Rows(DGridFicheros.SelectedCells.Item(0).RowIndex).Cells("Ruta").Value
            Dim RutaDestino As String = DGridFicheros.Rows(DGridFicheros.SelectedCells.Item(0).RowIndex).Cells("Destino").Value
            Dim RutaFirmada As String = DGridFicheros.Rows(DGridFicheros.SelectedCells.Item(0).RowIndex).Cells("Firmado").Value

            ' Only the province prefix "HU" changes the defaults. Every other prefix signs to the
            ' grid's Firmado path with the logo-and-text stamp.
            Select Case G_ProvinciaColegio_Prefijo
                Case "HU"
                    tipo_mensaje = "SOLO_LOGO"
                    ' If both checkboxes are ticked, the registro image assigned second wins.
                    If FormContrato.Cctp.Checked = True Then
                        certificadoESCUDOPNG = G_PathReportsNET & "certificado_visado.png"
                    End If
                    If FormContrato.cchkRedap.Checked = True Then
                        certificadoESCUDOPNG = G_PathReportsNET & "certificado_registro.png"
                    End If

                    Dim ArchivoSalidaMarca_de_agua_Nombre As String = DGridFicheros.Rows(DGridFicheros.SelectedCells.Item(0).RowIndex).Cells("Ruta").Value
                    ' The output name comes from the source name without its extension. For
                    ' example, a source named plano.pdf gives plano_digital.pdf.
                    Dim ficheroDestino As String = IO.Path.GetFileNameWithoutExtension(ArchivoSalidaMarca_de_agua_Nombre) & "_digital.pdf"
                    ' Plain concatenation, so txtRuta.Text must end with a path separator for the
                    ' file to land inside its "otros" folder.
                    RutaFirmada = txtRuta.Text & "otros\" & ficheroDestino

            End Select

            FirmarDocumento(RutaOriginal, RutaFirmada, L_codExpediente, L_FechaVisado, ver_firmavisible, txtPaginaCert.Text, txtcoordXCert.Text, txtcoordYCert.Text, txtcoordXCert_sup.Text, txtcoordYCert_sup.Text, certificadoESCUDOPNG, tipo_mensaje)

            If File.Exists(RutaDestino) Then
                File.Delete(RutaDestino)
            End If

            rutasellado()
            contador_doc_visreg()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            AlmacenarERROR("Incidencia-81", ex.Message, "Firmador-Sellador", False)
        End Try

    End Sub



#End Region

    Private Sub CmdEnviar_Click(sender As Object, e As EventArgs) Handles CmdEnviar.Click

        EnviarEmail()

    End Sub
    ''' <summary>
    ''' Builds and shows the e-mail dialog for the current expedient. It adds optional
    ''' incidence-book and order-book sections when their FormContrato checkboxes are ticked. It
    ''' addresses the message to every participating member who has a non-empty e-mail address.
    ''' </summary>
    Private Sub EnviarEmail()
        Dim email As New email
        Dim indice As Integer
        Dim tabla, TABLALE As DataTable
        Dim CONSELLO9 As SqlCommand, CONSELLO8 As SqlCommand
        Dim ExisteEmail As Boolean = False
        Dim SQL1 As String = ""
        Dim CODIGO As String, TIPOTRABAJO As String, CAMPOVISA As String, FECHAVISA As String = ""

        tabla = New DataTable
        TABLALE = New DataTable
        indice = 0
        FECHAVISA = ""
        TIPOTRABAJO = ""
        CODIGO = ""
        CAMPOVISA = ""
        Dim c_Mensaje_LIE As String = ""
        Dim c_Mensaje_LOE As String = ""

        Try
            '######################################################################################################
            '                    LIBRO DE INCIDENCIAS ELECTRÓNICO. (APP LIE)
            '######################################################################################################
            Dim hay_LIE As Boolean = False
            If FormContrato.chkLIE.Checked = True Then

                ' Lists the contract's incidence-book rows that have a project code, newest first
                ' by LICODIGO. The contract number is concatenated into the SQL text, not passed
                ' as a parameter.
                SQL1 = "SELECT * FROM LibroIncidencias WHERE li_opt_nproyecto is not null and LICONTRATO=" & L_ncontrato & " ORDER BY LICODIGO DESC"
                CONSELLO8 = New SqlCommand(SQL1, cn)
                TABLALE = New DataTable
                TABLALE.Load(CONSELLO8.ExecuteReader)
                TABLALE.TableName = "TABLALECTURA"

                c_Mensaje_LIE = vbCrLf & "<H3>LIBRO DE INCIDENCIAS ELECTRÓNICO - APP LIE</H3>Desde este momento queda habilitado el  LIBRO DE INCIDENCIAS ELECTRÓNICO  asociado a esta intervención. Para activarlo, introduzca los siguientes datos en la App Lie: "
                For Each miRowLIE As DataRow In TABLALE.Rows
                    c_Mensaje_LIE += vbCrLf
                    ' The book number is the year of LIFECHA followed directly by LINUMERO, with
                    ' no separator.
                    c_Mensaje_LIE += vbCrLf & "Nº Libro: <b>" & Year(miRowLIE("LIFECHA")) & miRowLIE("LINUMERO") & "</b>"
                    c_Mensaje_LIE += vbCrLf & "Nº Visado: <b>" & miRowLIE("LICODEXPEDIENTE") & "</b>"
                    c_Mensaje_LIE += vbCrLf & "Código de Proyecto: <b>" & miRowLIE("li_opt_nproyecto") & "</b>"
                    c_Mensaje_LIE += vbCrLf & "Emplazamiento: <b>" & miRowLIE("liDireccion") & "</b>"
                    ' Set only when at least one row exists. The closing paragraphs below are
                    ' appended regardless and are discarded later if this stays False.
                    hay_LIE = True
                Next
                c_Mensaje_LIE += vbCrLf & vbCrLf & "Clic en el enlace: <a href='" & "http://www.librodeincidenciaselectronico.es/" & "' >" & "http://www.librodeincidenciaselectronico.es/" & "</a>"
                c_Mensaje_LIE += vbCrLf & vbCrLf & "En caso de que la Coordinación de Seguridad y Salud se realice por varios técnicos, el Coordinador que solicite el Libro de Incidencias electrónico deberá incluir al resto de coordinadores en la aplicación. "
                c_Mensaje_LIE += vbCrLf & vbCrLf & "Si aún no tiene instalada la App Lie en uno de sus dispositivos, puede descargarla para  <a href='https://play.google.com/store/apps/details?id=com.librodeincidenciaselectronico.lie&hl=es'>Android</a> e  <a href='https://itunes.apple.com/es/app/app-lie/id961923881?l=es&mt=8p'>iOS</a> y registrarse como usuario. "
                c_Mensaje_LIE += vbCrLf & vbCrLf & "Puede consultar la guía rápida para instalación y registro de la App Lie en:  <a href='" & "http://www.librodeincidenciaselectronico.es/manual-de-uso-app" & "'>" & "http://www.librodeincidenciaselectronico.es/manual-de-uso-app" & "</a> "
                c_Mensaje_LIE += vbCrLf & vbCrLf & "Si tiene cualquier consulta, o dude en ponerse en contacto con nosotros a través de soporte@librodeincidenciaselectronico.com "

                TABLALE = Nothing
                CONSELLO8 = Nothing
            End If
            '######################################################################################################
            '                   FIN LIBRO DE INCIDENCIAS ELECTRÓNICO.
            '######################################################################################################


            '######################################################################################################
            '                   LIBRO DE ÓRDENES ELECTRÓNICO. (APP Loe)
            '######################################################################################################
            Dim has_LOE As Boolean = False
            If FormContrato.chkLOE.Checked = True Then

                ' Same pattern as the incidence-book section, reading the order-book table for the
                ' same contract.
                SQL1 = "SELECT * FROM LibroOrdenes WHERE lO_opt_nproyecto is not null and LOCONTRATO=" & L_ncontrato & " ORDER BY LOCODIGO DESC"
                CONSELLO8 = New SqlCommand(SQL1, cn)
                TABLALE = New DataTable
                TABLALE.Load(CONSELLO8.ExecuteReader)
                TABLALE.TableName = "TABLALECTURA"

                c_Mensaje_LOE = vbCrLf & "<H3>LIBRO DE ÓRDENES ELECTRÓNICO - APP LOE</H3>Desde este momento queda habilitado el LIBRO DE ÓRDENES ELECTRÓNICO asociado a esta intervención. Para activarlo, introduzca los siguientes datos en la App Loe: "
                For Each miRowLOE As DataRow In TABLALE.Rows
                    c_Mensaje_LOE += vbCrLf
                    c_Mensaje_LOE += vbCrLf & "Nº Libro: <b>" & Year(miRowLOE("LOFECHA")) & miRowLOE("LONUMERO") & "</b>"
                    ' The order book takes the visa number from the contract form's text box, not
                    ' from the row.
                    c_Mensaje_LOE += vbCrLf & "Nº Visado: <b>" & FormContrato.CodExpediente.Text & "</b>"
                    c_Mensaje_LOE += vbCrLf & "Código de Proyecto: <b>" & miRowLOE("lO_opt_nproyecto") & "</b>"
                    c_Mensaje_LOE += vbCrLf & "Emplazamiento: <b>" & miRowLOE("lODireccion") & "</b>"
                    has_LOE = True
                Next
                c_Mensaje_LOE += vbCrLf & vbCrLf & "Clic en el enlace: <a href='" & "https://www.librodeordeneselectronico.com/" & "' >" & "https://www.librodeordeneselectronico.com/" & "</a>"
                c_Mensaje_LOE += vbCrLf & vbCrLf & "En caso de que la Dirección/Dirección de Ejecución Material se realice por varios técnicos, el Colegiado que solicite el Libro de Órdenes electrónico deberá incluir al resto de directores en la aplicación."
                c_Mensaje_LOE += vbCrLf & vbCrLf & "Si aún no tiene instalada la App Loe en uno de sus dispositivos, puede descargarla para  <a href='https://play.google.com/store/apps/details?id=optimizaprocess.com.loe&hl=es'>Android</a> e  <a href='https://itunes.apple.com/es/app/loe/id1187095215?mt=8'>iOS</a> y registrarse como usuario. "
                c_Mensaje_LOE += vbCrLf & vbCrLf & "Puede consultar la guía rápida para instalación y registro de la App Lie en:  <a href='" & "https://www.librodeordeneselectronico.com/app-loe" & "'>" & "https://www.librodeordeneselectronico.com/app-loe" & "</a> "
                c_Mensaje_LOE += vbCrLf & vbCrLf & "Si tiene cualquier consulta, o dude en ponerse en contacto con nosotros a través de soporte@librodeordeneselectronico.com "

                TABLALE = Nothing
                CONSELLO8 = Nothing
            End If
            '######################################################################################################
            '                   FIN LIBRO DE ÓRDENES ELECTRÓNICO.
            '######################################################################################################


            If hay_LIE = False Then
                c_Mensaje_LIE = ""
            End If
            If has_LOE = False Then
                c_Mensaje_LOE = ""
            End If

            email.RutaDefecto = txtRuta.Text

            ' Joins contract, contract-member and member tables to get every member's e-mail
            ' address for the expedient. Column 1 is the e-mail address.
            SQL1 = "SELECT con.codexpediente, c.[e-mail], clasetrabajo,fechacontrato ,LIE,LOE " & _
            "FROM CONTRATOS as con, CONTRATOSCOLEGIADOS as cc, COLEGIADOS as c " & _
            "WHERE cc.CCColegiado=c.CColegiado AND cc.CNContrato=con.NContrato and con.codexpediente=@codexpediente"

            CONSELLO9 = New SqlCommand(SQL1, cn)
            ' If(x, "") passes an empty string when L_codExpediente is Nothing. The query then
            ' returns no rows and no recipients.
            CONSELLO9.Parameters.AddWithValue("@codexpediente", If(L_codExpediente, ""))
            tabla = New DataTable
            tabla.Load(CONSELLO9.ExecuteReader)
            tabla.TableName = "TABLALECTURA"

            ' CODIGO, TIPOTRABAJO and FECHAVISA end up holding the last row's values. A null
            ' clasetrabajo or fechacontrato makes the String assignment throw, and the error goes
            ' to the Catch.
            For Each miRow As DataRow In tabla.Rows
                CODIGO = miRow(0)
                TIPOTRABAJO = miRow("clasetrabajo")
                FECHAVISA = miRow("fechacontrato")

                ' AndAlso skips the comparison for DBNull values. Addresses are joined with
                ' commas: the first sets the field, and later ones are appended with a leading
                ' comma.
                If IsDBNull(miRow(1)) = False AndAlso miRow(1) <> "" Then
                    If indice = 0 Then
                        email.txtPara.Text = miRow(1)
                        ExisteEmail = True
                    Else
                        email.txtPara.Text += "," & miRow(1)
                    End If
                    indice = 1
                End If

            Next

            tabla = Nothing
            CONSELLO9 = Nothing
            Dim PROMOTOR2 As String
            ' The owners line is added to the body only when this returns a non-empty string.
            PROMOTOR2 = funcionesContratos.F_PROPIETARIOS_CONTRATO(L_ncontrato)


            ' When no contract row matched, CODIGO is still empty and the subject reads "
            ' Expediente: ".
            email.txtAsunto.Text = " Expediente: " & CODIGO

            CAMPOVISA = "Los datos correspondientes a la siguiente obra:" & vbCrLf & _
                        vbCrLf & "Expediente " & L_codExpediente & _
                        vbCrLf & "Fecha Entrada: " & FECHAVISA & _
                        vbCrLf & "Tipo Trabajo: " & TIPOTRABAJO & vbCrLf
            If PROMOTOR2 <> "" Then CAMPOVISA += "Propietarios: " & PROMOTOR2 & vbCrLf
            CAMPOVISA += vbCrLf & "Ha sido Visado/Registrado. Entre en galvaTorCloud para su descarga."
            ' These are empty strings unless their section found rows, so the body goes straight
            ' to the closing when no book exists.
            CAMPOVISA += c_Mensaje_LIE & c_Mensaje_LOE
            CAMPOVISA += vbCrLf & vbCrLf & "Reciba un cordial saludo" & vbCrLf & vbCrLf & G_Usuario_Nombre & vbCrLf & G_Usuario_Mail

            Dim CodigoColegio As String = UCase(G_ProvinciaColegio)
            ' Compares the uppercased province name. Only Badajoz gets the extra download-help
            ' paragraph.
            Select Case CodigoColegio
                Case "BADAJOZ"
                    CAMPOVISA += vbCrLf & "--------"
                    CAMPOVISA += vbCrLf & "En el siguiente enlace puede descargar la ayuda en detalle de pasos a seguir para la descarga de documentos."
                    CAMPOVISA += vbCrLf & "http://203.0.113.10/menu/PASOS_PARA_DESCARGA_GALVATOR.pdf"
            End Select

            email.txtContenido.Text = CAMPOVISA

            ' The dialog opens only if at least one address was found. Otherwise the user is told
            ' that no member gave an e-mail address.
            If ExisteEmail = True Then
                email.ShowDialog()
            Else
                MsgBox("Ninguno de los colegiados participantes en este contrato han facilitado su email.", MsgBoxStyle.Critical, "ERROR")
            End If

        Catch ex As Exception
            ' Any failure, including a query error, is logged and shown to the user. No dialog
            ' opens.
            AlmacenarERROR("Incidencia-120", ex.Message, "fincidencias CmdEnviar_Click", False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "ERROR")
        End Try

    End Sub
    ''' <summary>
    ''' Opens the incidences form for the current contract. It copies the desktop and cloud paths,
    ''' the expedient code and the contract number from FormContrato before loading the rows.
    ''' </summary>
    Private Sub Incidencias()
        Dim fincidencia As New fincidencias
        fincidencia.EsDigital = FormContrato.EsDigital
        fincidencia.L_RutaExpediente_Desktop = FormContrato.L_RutaExpediente_Desktop
        fincidencia.L_RutaExpediente_Desktop_Base = FormContrato.L_RutaExpediente_Desktop_Base

        fincidencia.L_RutaExpediente_Cloud = FormContrato.L_RutaExpediente_Cloud
        fincidencia.L_RutaExpediente_Cloud_Base = FormContrato.L_RutaExpediente_Cloud_Base

        fincidencia.L_codExpediente = FormContrato.L_codExpediente
        fincidencia.L_ncontrato = L_ncontrato

        fincidencia.LblMensajes.Visible = False
        fincidencia.LblMensajes2.Visible = False

        ' The contract number is quoted into the SQL text and the built query is passed to
        ' MostrarIncidencias, which must run before ShowDialog so that the grid is filled when the
        ' form appears.
        Dim consulta As String = "Select ID,CIContrato,CIResponsable,CIIncidencia,CIFecha,CIEstado,CIFechaSolucion from CONTRATOSINCIDENCIAS2 where CIContrato='" & FormContrato.L_ncontrato & "'"
        fincidencia.MostrarIncidencias(consulta)
        fincidencia.ShowDialog()

    End Sub

#Region "BOTONES DE FIRMAR SEGUN PROVINCIA"

    ''' <summary>
    ''' Handles both buttons and sends the work to a routine chosen by the uppercased province name.
    ''' Any name not listed falls to Firma_de_ALBACETE. contador_doc_visreg runs after every branch.
    ''' </summary>
    Private Sub cmdFirmaAlicante_Click(sender As System.Object, e As System.EventArgs) Handles cmdFirmaAlicante.Click, Button5.Click
        Select Case UCase(G_ProvinciaColegio)
            Case "TENERIFE"
                TENERIFE_CERTIFICADOS("")
            Case "ALICANTE"
                Firma_de_ELMEVIO()
            Case "LEON"
                Firma_de_ZENBENOR_BRATADOR()
            Case "HUESCA"
                ' Both Huesca calls run when both checkboxes are ticked, one for visado and one
                ' for registro, and neither runs when neither box is ticked.
                If FormContrato.Cctp.Checked = True Then
                    Firma_de_HUESCA("VISADO")
                End If
                If FormContrato.cchkRedap.Checked = True Then
                    Firma_de_HUESCA("REGISTRADO")
                End If
            Case "CACERES"
                Firma_de_CACERES("VIS/REG")
            Case "CORDOBA"
                Firma_de_CORDOBA("VIS/REG")
            Case "BADAJOZ"
                Firma_de_BADAJOZ_V2("REGISTRO")
            Case "CIUDAD REAL"
                Firma_de_CIUDAD_REAL("VIS-REG")
            Case "BALEARES"
                Firma_de_IBIZA()
            Case "LA RIOJA"
                Firma_de_la_Rioja()
            Case Else
                Firma_de_ALBACETE()
        End Select

        contador_doc_visreg()

    End Sub

#Region "CORDOBA"
    ''' <summary>
    ''' For each selected row, stamps a watermark into the Destino file and signs it into the
    ''' Firmado file. With "CFO" it signs directly from Ruta over a generated stamp image instead.
    ''' Errors are only logged, with no message to the user. An early Exit Sub also skips the
    ''' closing rutasellado call.
    ''' </summary>
    Private Sub Firma_de_CORDOBA(Optional TipoFirma As String = "VIS/REG")
        Dim TipoMetodoFirma As String = "", FIRMACO2 As Boolean
        Dim LG_firmadoCertificado As Boolean = False

        Dim RutaDigital As String
        Dim ArchivoSalidaMarca_de_agua_Nombre As String
        Dim certXOrig As Integer = 0
        certXOrig = 0
        Dim certYOrig As Integer = 0
        Dim Fila_Seleccionada As Integer = -1
        Dim fila_actual As Integer

        lblMensaje.Visible = False

        Try

            ' Each selected cell is visited. A row is skipped only when it repeats the row just
            ' handled. For example, cells in rows 3, 3, 5 sign rows 3 and 5 once each, but rows 3,
            ' 5, 3 sign row 3 twice.
            For i As Integer = 0 To DGridFicheros.SelectedCells.Count - 1
                fila_actual = DGridFicheros.SelectedCells(i).RowIndex

                If Fila_Seleccionada <> fila_actual Then
                    RutaDigital = DGridFicheros.Rows(fila_actual).Cells("Ruta").Value
                    ArchivoSalidaMarca_de_agua_Nombre = DGridFicheros.Rows(fila_actual).Cells("Destino").Value

                    Dim RutaFirmado As String = ""
                    RutaFirmado = DGridFicheros.Rows(fila_actual).Cells("Firmado").Value

                    ' If both checkboxes are ticked, the visado block and then the registro block
                    ' run on the same paths, so the registro output replaces the visado one.
                    If TipoFirma = "VIS/REG" Then
                        If FormContrato.Cctp.Checked = True Then
                            TipoMetodoFirma = "VISADO"
                            ' The watermark step must succeed before signing is tried. Signing
                            ' reads the intermediate file, not the original.
                            LG_firmadoCertificado = BZ_LE_agregarMarcaAgua(RutaDigital, ArchivoSalidaMarca_de_agua_Nombre, TipoMetodoFirma)
                            If LG_firmadoCertificado = True Then
                                LG_firmadoCertificado = FirmarDocumento(ArchivoSalidaMarca_de_agua_Nombre, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                            End If

                            ' The intermediate file is always removed, whether or not signing
                            ' succeeded.
                            If File.Exists(ArchivoSalidaMarca_de_agua_Nombre) Then
                                'borrar archivo sin sello intermedio
                                File.Delete(ArchivoSalidaMarca_de_agua_Nombre)
                            End If
                            ' A failed signature leaves no signed file behind, so the row does not
                            ' look finished.
                            If LG_firmadoCertificado = False Then
                                If File.Exists(RutaFirmado) Then
                                    'borrar archivo sellado normal
                                    File.Delete(RutaFirmado)
                                End If
                            End If

                        End If

                        If FormContrato.cchkRedap.Checked = True Then
                            TipoMetodoFirma = "REGISTRO"
                            LG_firmadoCertificado = cordoba_agregarMarcaAguaEsquinaSuperior(RutaDigital, ArchivoSalidaMarca_de_agua_Nombre, TipoMetodoFirma)
                            If LG_firmadoCertificado = True Then
                                LG_firmadoCertificado = FirmarDocumento(ArchivoSalidaMarca_de_agua_Nombre, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                            End If

                            If File.Exists(ArchivoSalidaMarca_de_agua_Nombre) Then
                                'borrar archivo sin sello intermedio
                                File.Delete(ArchivoSalidaMarca_de_agua_Nombre)
                            End If
                            If LG_firmadoCertificado = False Then
                                If File.Exists(RutaFirmado) Then
                                    'borrar archivo sellado normal
                                    File.Delete(RutaFirmado)
                                End If
                            End If
                        End If

                        ' TipoMetodoFirma is declared outside the loop. With neither box ticked it
                        ' stays empty and the routine leaves on the first row, before rutasellado.
                        If TipoMetodoFirma = "" Then
                            MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If

                    ElseIf TipoFirma = "CFO" Then
                        Dim imagenCFOPNG As String
                        Dim MessageSell As String
                        ' The stamp image goes to a fresh temporary PNG, and the signing call
                        ' below reads it as the signature background.
                        imagenCFOPNG = funcionesGenerales.NuevoFicheroTemporal("png")
                        MessageSell = Format(G_FechaServidor_S, "dd/MM/yyyy HH:mm:ss")
                        FIRMACO2 = funcionesGenerales.CrearSelloCFO_cordoba(G_PathReportsNET & "escudoCFO.png", imagenCFOPNG, L_codExpediente & " - " & Now(), L_ccodigoCEV, "Arial", 200, 3650, 175)
                        If FIRMACO2 = True Then
                            ' Signs from the original Ruta file. No intermediate is created on
                            ' this path, so there is nothing to clean up.
                            LG_firmadoCertificado = FirmarPDF_CampoFirma_Imagenfondo(RutaDigital, RutaFirmado, 1, 560, 200, 595, 700, imagenCFOPNG)
                            If LG_firmadoCertificado = True Then
                                lblMensaje.Text = "FIRMADO"
                                lblMensaje.Visible = True
                                lblMensaje.BackColor = Color.SteelBlue
                            Else
                                MsgBox("Error al generar CFO")
                            End If
                        End If
                    End If
                End If
                ' Remembers the row so that the next cell from the same row is skipped.
                Fila_Seleccionada = fila_actual
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-173", ex.Message, "Firmador-Sellador", False)
        End Try

        rutasellado()

    End Sub
#End Region

#Region "CACERES"
    ''' <summary>
    ''' Same flow as Córdoba, but it picks one method per row from the checkboxes. "VIS/REG" uses
    ''' the corner watermark and any other value uses the CFO watermark, and both then lead to
    ''' FirmarDocumento.
    ''' </summary>
    Private Sub Firma_de_CACERES(Optional TipoFirma As String = "VIS/REG")
        Dim TipoMetodoFirma As String = "", LG_firmadoCertificado As Boolean = False

        Dim RutaDigital As String
        Dim ArchivoSalidaMarca_de_agua_Nombre As String

        Dim certXOrig As Integer = 0
        certXOrig = 0
        Dim certYOrig As Integer = 0
        Dim Fila_Seleccionada As Integer = -1
        Dim fila_actual As Integer

        'usar la marca de agua en CACERES y BADAJOZ

        Try

            For i As Integer = 0 To DGridFicheros.SelectedCells.Count - 1


                Dim RutaFirmado As String = ""

                ' Re-read on each pass. When both boxes are ticked, REGISTRADO, assigned second,
                ' wins.
                If FormContrato.Cctp.Checked = True Then
                    TipoMetodoFirma = "VISADO"
                End If
                If FormContrato.cchkRedap.Checked = True Then
                    TipoMetodoFirma = "REGISTRADO"
                End If

                ' Leaves before any row is processed when neither box is ticked, which also skips
                ' rutasellado.
                If TipoMetodoFirma = "" Then
                    MsgBox("No se ha elegido en el contrato el método 4): Registro o Visado", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' The same repeat-row check as in Córdoba: only consecutive cells from one row are
                ' merged.
                fila_actual = DGridFicheros.SelectedCells(i).RowIndex

                If Fila_Seleccionada <> fila_actual Then
                    RutaDigital = DGridFicheros.Rows(fila_actual).Cells("Ruta").Value
                    ArchivoSalidaMarca_de_agua_Nombre = DGridFicheros.Rows(fila_actual).Cells("Destino").Value
                    RutaFirmado = DGridFicheros.Rows(fila_actual).Cells("Firmado").Value


                    If TipoFirma = "VIS/REG" Then
                        LG_firmadoCertificado = Ixlezo_agregarMarcaAguaEsquinaSuperior(RutaDigital, ArchivoSalidaMarca_de_agua_Nombre, TipoMetodoFirma)
                    Else
                        LG_firmadoCertificado = CACERES_agregarMarcaAguaCFO(RutaDigital, ArchivoSalidaMarca_de_agua_Nombre)
                    End If


                    ' Signing runs only if the watermark step returned True. Its result then
                    ' replaces the flag used for cleanup.
                    If LG_firmadoCertificado Then
                        LG_firmadoCertificado = FirmarDocumento(ArchivoSalidaMarca_de_agua_Nombre, RutaFirmado, "Expediente: " & L_codExpediente, "Fecha Visado: " & L_FechaVisado, False, 1, 390, 130, 570, 240, "", "LOGO_Y_TEXTO")
                    End If

                    If File.Exists(ArchivoSalidaMarca_de_agua_Nombre) Then
                        'borrar archivo sin sello intermedio
                        File.Delete(ArchivoSalidaMarca_de_agua_Nombre)
                    End If
                    ' On failure, the partial signed file is deleted. The intermediate was already
                    ' removed above.
                    If LG_firmadoCertificado = False Then
                        If File.Exists(RutaFirmado) Then
                            'borrar archivo sellado normal
                            File.Delete(RutaFirmado)
                        End If
                    End If

                End If
                Fila_Seleccionada = fila_actual
            Next

        Catch ex As Exception
            AlmacenarERROR("Incidencia-173-2", ex.Message, "Firmador-Sellador", False)
        End Try


        ' Runs after errors too, because the Catch only logs. Only the Exit Sub path skips it.
        rutasellado()

    End Sub
#End Region


#End Region


End Class

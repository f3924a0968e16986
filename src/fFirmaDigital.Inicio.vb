' Signs PDF files with the college's certificate and sets up the signing form for the open case
' file. On load, the form reads the case's contracts from the database to pick the folder holding
' the visa files. It also shows the controls and default stamp coordinates for the college's
' province, and asks for the certificate password if none is stored yet. FirmarDocumento then uses
' that password and the global certificate path to write a signed copy of one source PDF, with or
' without a visible stamp, and reports the outcome on lblMensaje. The load step is where an empty
' certificate password gets filled in, so signing relies on the global holding it by then.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Org.BouncyCastle.X509
Imports Org.BouncyCastle.Security
Imports System.Security.Cryptography.X509Certificates
Imports iTextSharp.text.pdf.security
Imports iTextSharp.text.html

Partial Public Class fFirmaDigital
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes a signed copy of FicheroOrigen to FicheroFirmado and returns True, or returns False
    ''' after any failure. The coordinates are PDF points for the stamp's lower-left and upper-right
    ''' corners; the defaults give a box 180 wide and 110 high (570-390, 240-130) on page 1.
    ''' TIPO_SELLO and ImagendeSello are only read when FirmaVisible is True.
    ''' </summary>
    Private Function FirmarDocumento(ByVal FicheroOrigen As String, ByVal FicheroFirmado As String, ByVal TextoReason As String, ByVal TextoLocation As String, ByVal FirmaVisible As Boolean, Optional ByVal Pagina As Integer = 1, Optional ByVal esq_inf_izq_X As Integer = 390, Optional ByVal esq_inf_izq_Y As Integer = 130, Optional ByVal esq_sup_der_X As Integer = 570, Optional ByVal esq_sup_der_Y As Integer = 240, Optional ByVal ImagendeSello As String = "", Optional ByVal TIPO_SELLO As String = "LOGO_Y_TEXTO") As Boolean

        '*********************************************************
        '                FIRMA DEL DOCUMENTO
        '*********************************************************

        lblMensaje.Visible = False
        ' Hides any earlier result and repaints at once, so the old message does not stay on
        ' screen while signing blocks the UI thread.
        Me.Refresh()

        ' Declared outside the Try so the Catch can release them and can tell whether the output
        ' file had already been created.
        Dim fin As FileStream = Nothing
        Dim reader As PdfReader = Nothing

        Try

            Dim Pcert As X509Certificate2
            Dim Chain As Org.BouncyCastle.X509.X509Certificate()
            Dim parser1 As X509CertificateParser
            Dim FechaActual As Date
            Dim FechaActualStr As String
            Dim Stamper As PdfStamper
            Dim appearance As PdfSignatureAppearance
            Dim pks As IExternalSignature
            Dim path As String

            ' Exportable lets the private key be read out below and converted into a BouncyCastle
            ' key for iTextSharp.
            Pcert = New X509Certificate2(G_PathCertificadoDigitalBELLAREX, G_pass_Certificado_COAATIE, X509KeyStorageFlags.Exportable)

            path = funcionesGenerales.NuevoFicheroTemporal("pdf")

            ' The signature date comes from the server date global, not from the local clock.
            FechaActual = G_FechaServidor_S
            FechaActualStr = Month(FechaActual) & "-" & dey(FechaActual) & "-" & Year(FechaActual)

            parser1 = New X509CertificateParser()
            ' The chain holds only the signing certificate itself, so no intermediate or root
            ' certificates are embedded in the signature.
            Chain = New Org.BouncyCastle.X509.X509Certificate(0) {parser1.ReadCertificate(Pcert.RawData)}

            ' The private key signs a SHA-256 digest of the document's signed byte ranges.
            pks = New PrivateKeySignature(DotNetUtilities.GetKeyPair(Pcert.PrivateKey).Private, "SHA-256")
            reader = New PdfReader(FicheroOrigen)
            ' FileMode.Create truncates any file already at FicheroFirmado, so a failed run cannot
            ' leave the old content in place.
            fin = New FileStream(FicheroFirmado, FileMode.Create)
            ' Append mode (True) adds the signature as a new revision, so signatures already in
            ' the file stay valid. The signed copy is built in memory: with a temp file the PDF
            ' library opens that file a second time while it still holds it, and the signing fails.
            Stamper = PdfStamper.CreateSignature(reader, fin, "\"c, Nothing, True)

            appearance = Stamper.SignatureAppearance
            ' Without Acro6 layers the PDF library also draws the old "?" and "Signature Not Verified" layers.
            appearance.Acro6Layers = True

            'Bloquear Documento 
            If chkBloquear.Checked = True Then
                ' Certification with no changes allowed makes any later edit, form filling
                ' included, break the signature; left unchecked, the result is an ordinary
                ' approval signature.
                appearance.CertificationLevel = iTextSharp.text.pdf.PdfSignatureAppearance.CERTIFIED_NO_CHANGES_ALLOWED
            End If

            If FirmaVisible = True Then
                ' The rectangle takes lower-left X, Y and then upper-right X, Y; passing Nothing
                ' as the field name lets the library name the signature field itself.
                appearance.SetVisibleSignature(New iTextSharp.text.Rectangle(esq_inf_izq_X, esq_inf_izq_Y, esq_sup_der_X, esq_sup_der_Y), Pagina, Nothing)
                ' The same image object serves as the graphic here and, for SOLO_LOGO, as the
                ' background below.
                Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImagendeSello)
                appearance.SignatureGraphic = img

                ' Reason, location and date are set in both branches because they go into the
                ' signature dictionary whether or not a stamp is drawn.
                appearance.Reason = TextoReason
                appearance.Location = TextoLocation
                appearance.SignDate = FechaActual
                Select Case TIPO_SELLO
                    ' The PDF library draws no logo-only stamp: the logo fills the box as its background and the text is left blank.
                    Case "SOLO_LOGO" : appearance.Render = PdfSignatureAppearance.SignatureRender.Description : appearance.Image = img : appearance.Layer2Text = " "
                    Case "LOGO_Y_TEXTO" : appearance.Render = PdfSignatureAppearance.SignatureRender.GraphicAndDescription
                    ' Any unrecognised stamp type falls back to the same logo and text layout as
                    ' LOGO_Y_TEXTO.
                    Case Else : appearance.Render = PdfSignatureAppearance.SignatureRender.GraphicAndDescription
                End Select

            Else
                appearance.Reason = TextoReason
                appearance.Location = TextoLocation
                appearance.SignDate = FechaActual
                ' With no visible rectangle nothing is drawn, so the render mode has no visible
                ' effect in this branch.
                appearance.Render = PdfSignatureAppearance.SignatureRender.Description
            End If
            ' Produces a detached CMS signature with no CRL list, OCSP client or timestamp server;
            ' an estimated size of 0 lets the library reserve its default space for the signature.
            MakeSignature.SignDetached(appearance, pks, Chain, Nothing, Nothing, Nothing, 0, CryptoStandard.CMS)

            ' Success is shown in blue, while the Catch shows red.
            lblMensaje.Text = "FIRMADO"
            lblMensaje.Visible = True
            lblMensaje.BackColor = Color.SteelBlue

            Return True

        Catch ex As Exception
            lblMensaje.Text = "¡¡¡ERROR AL FIRMAR!!!"
            lblMensaje.Visible = True
            lblMensaje.BackColor = Color.Red
            ' The reader and output stream are passed for release before the file is deleted,
            ' since a file still held open cannot be removed.
            CerrarSello(reader, Nothing, fin)
            ' Deletes the half-written output only when this call opened it; if the failure came
            ' before the FileStream was created, a file already at that path is left alone.
            If fin IsNot Nothing AndAlso File.Exists(FicheroFirmado) Then File.Delete(FicheroFirmado)
            ' Only the exception message is logged; the caller learns of the failure through the
            ' False result.
            AlmacenarERROR("Incidencia-97", ex.Message, "fFirmaDigital_Load", False)
            Return False
        End Try


        '*********************************************************
        '                FIN DE FIRMA DEL DOCUMENTO
        '*********************************************************

    End Function


    ''' <summary>
    ''' Runs when the form opens and sets up the form in three steps: it resolves the case's folder
    ''' from the database, lays out the controls for the college's province, and then fills the file
    ''' grid.
    ''' </summary>
    Private Sub fFirmaDigital_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim enc As Boolean
        ' PermisoEscud stays True unless at least one contract row is found, and a True value
        ' closes the form further down.
        Dim PermisoEscud As Boolean = True

        ToolTip1.SetToolTip(ccodigoCSV, "Código de Verificación de Documentos Electrónicos" & vbCrLf & _
                                        "Un solo click para pegar en el Portapapeles")

        ToolTip1.SetToolTip(chkBloquear, "Bloquea el fichero tras la firma, si es un formulario quedan bloqueados los campos")

        ' Format with "dd/MM/yyyy" puts the current culture's date separator in place of the
        ' slashes.
        L_FechaHoy_PC_Local = Format(Date.Now, "dd/MM/yyyy") 'Utilizado en Recibos y Liquidaciones
        LblExpediente.Text = "TE ENCUENTRAS EN EL EXPEDIENTE Nº: " & L_codExpediente

        RBDerecho.Checked = True


        Try

            'Colocar el Formulario
            Me.Width = 1135
            Panel1.Width = 281

            ' This folder stays in use when there is no case code; when there is one, each row
            ' returned by the query replaces it.
            L_RutaVisado = G_HistoricosDiscos
            txtRuta.Text = L_RutaVisado
            'Cargar la RUTA por defecto del CONTRATO del que esta abierto la Clase
            If L_codExpediente <> "" Then

                Dim Consulta As String
                ' The WHERE clause joins contracts to their linked members, so a contract with no
                ' linked member returns no rows.
                Consulta = "SELECT cestadoexportacion,fechavisado,codexpediente,codvisado,fechacontrato,fechavisado,CColegiadoOficial, ncontrato, cRutacarpeta,cRutacarpetacloud,cncontratoexportacion FROM CONTRATOS, CONTRATOSCOLEGIADOS, COLEGIADOS " & _
                                "WHERE codExpediente=@codExpediente AND contratoscolegiados.cccolegiado=colegiados.ccolegiado AND contratos.ncontrato=contratoscolegiados.cncontrato"

                Dim dt As New DataTable
                dt.TableName = "tablalectura"
                Dim cm As New SqlClient.SqlCommand(Consulta, cn)
                ' Passing the code as a parameter keeps it out of the SQL text.
                cm.Parameters.AddWithValue("@codExpediente", L_codExpediente)
                dt.Load(cm.ExecuteReader())

                Dim Estado As String
                ' If several rows come back, each one overwrites the same globals, so the last row
                ' decides the folder, dates and web route.
                For Each registro As DataRow In dt.Rows

                    L_codExpediente = registro("codexpediente")
                    If Not IsDBNull(registro("codvisado")) Then L_codVisado = registro("codVisado")
                    Estado = registro("CColegiadoOficial")


                    enc = False
                    If Not IsDBNull(registro("cncontratoexportacion")) Then
                        ' A positive cncontratoexportacion sends the case down the first branch;
                        ' null, zero or negative values use the second.
                        If registro("cncontratoexportacion") > 0 Then
                            enc = True
                        End If
                    End If
                    ' Each date is formatted only when present; a null leaves whatever value the
                    ' global already held.
                    If Not IsDBNull(registro("fechacontrato")) Then L_FechaContrato = Format(registro("fechacontrato"), "dd/MM/yyyy")
                    If Not IsDBNull(registro("fechavisado")) Then L_FechaVisado = Format(registro("fechavisado"), "dd/MM/yyyy")

                    'chequear si el contrato esta en la carpeta de Colegiados 
                    If enc = True Then
                        If Not IsDBNull(registro("cRutacarpetacloud")) Then
                            ' Stored folder paths use backslashes, which are swapped for the
                            ' platform's separator before being joined to the base path.
                            L_RutaVisado = G_PathCarpetasColegiadoExtranet & CStr(registro("cRutacarpetacloud")).Replace("\"c, IO.Path.DirectorySeparatorChar)
                        Else
                            ' For code "AB2019-00123", member "123" and export number 45, this
                            ' gives G_PathCarpetasColegiadoExtranet & "2019\123\45" on Windows.
                            L_RutaVisado = G_PathCarpetasColegiadoExtranet & Mid(L_codExpediente, 3, 4) & IO.Path.DirectorySeparatorChar & registro("CColegiadoOficial") & IO.Path.DirectorySeparatorChar & registro("cncontratoexportacion")
                        End If
                        'Carpeta del Visado 
                        L_RutaBase = G_PathCarpetasColegiadoExtranet
                        ' The web route appends the export number, the year taken from characters
                        ' 3 to 6 of the code, and the member code as query values.
                        L_RutaWeb = G_RutaWeb & registro("cncontratoexportacion") & "&anio=" & Mid(L_codExpediente, 3, 4) & "&ccolegiadooficial=" & registro("CColegiadoOficial")
                    Else
                        'Antiguos
                        If Not IsDBNull(registro("cRutacarpeta")) Then
                            L_RutaVisado = G_PathExpedientesAntiguosWeb & CStr(registro("cRutacarpeta")).Replace("\"c, IO.Path.DirectorySeparatorChar)
                        Else
                            ' For the code "AB2019-00123" this builds "2019\C_2019_00123" on Windows
                            ' (characters 3 to 6, then 8 to 12).
                            L_RutaVisado = G_PathExpedientesAntiguosWeb & Mid(L_codExpediente, 3, 4) & IO.Path.DirectorySeparatorChar & "C_" & Mid(L_codExpediente, 3, 4) & "_" & Mid(L_codExpediente, 8, 5)
                        End If
                        L_RutaBase = G_PathExpedientesAntiguosWeb

                    End If
                    txtRuta.Text = L_RutaVisado

                    ' Any row at all clears the flag, whichever branch chose the folder.
                    PermisoEscud = False
                Next

            End If

            'Si no le han puesto contrato vale, le sacamos al carpeta general 

            If PermisoEscud = True Then
                ' Reached when the case code is empty or the query found no rows; the form
                ' disposes itself and skips the rest of the setup.
                MsgBox("Debe exister al menos un colegiado vinculado en el contrato", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Me.Dispose()
                Exit Sub
            End If

            ' The Ruta, Destino and Firmado columns stay in the grid but are hidden when
            ' rutasellado returns True.
            If rutasellado() = True Then
                DGridFicheros.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DGridFicheros.Columns("Ruta").Visible = False
                DGridFicheros.Columns("Destino").Visible = False
                DGridFicheros.Columns("Firmado").Visible = False
            End If


            'CONTROLO LA FIRMA/SELLADO PARA CADA COLEGIO

            TabControl1.Width = 350
            Panel1.Width = 333

            ' Every province-specific control is reset to hidden first, so the Select below only
            ' needs to show what each province uses.
            HU_EsquinaSupIzq.Visible = False
            panelAlicante.Visible = False
            panelAlicante.Height = 247

            PANELCOORDENADAS.Visible = False
            PANELCOORDENADAS.Location = New Point(17, 30)

            PanelBurgos.Visible = False
            PanelNavarra.Visible = False


            GroupBox1.Visible = False
            Panel2.Visible = False

            panel_FirmaVisible_sinMarcaAgua.Visible = True

            cmdVisadoBadajoz.Visible = False
            chkEsquinaSuperiorHU.Visible = False

            cmdCFO.Visible = False


            ' Default stamp box for provinces that set none of their own: 430,5 to 580,90, which
            ' is 150 by 85 points along the bottom of the page.
            txtcoordXCert.Text = "430"
            txtcoordYCert.Text = "5"
            txtcoordXCert_sup.Text = "580"
            txtcoordYCert_sup.Text = "90"

            ' UCase makes the match case-insensitive; an unknown province gets the Case Else
            ' layout, which is ALICANTE's without the automated button and button moves.
            Select Case UCase(G_ProvinciaColegio)

                Case "NAVARRA"

                    panel_FirmaVisible_sinMarcaAgua.Visible = False
                    PanelNavarra.Visible = True
                    PanelNavarra.Location = New Point(17, 40)

                    ' Navarra's box runs from 25,330 to 205,440, which is 180 by 110 points, the
                    ' same size as FirmarDocumento's default box.
                    txtcoordXCert.Text = "25"
                    txtcoordYCert.Text = "330"
                    txtcoordXCert_sup.Text = "205"
                    txtcoordYCert_sup.Text = "440"

                Case "BURGOS"
                    PanelBurgos.Visible = True
                    PanelBurgos.Location = New Point(17, 40)

                Case "BADAJOZ"
                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    cmdVisadoBadajoz.Visible = True
                    cmdVisadoBadajoz.Location = New Point(130, 17)
                    cmdFirmaAlicante.Location = New Point(6, 17)
                    cmdFirmaAlicante.Text = "REGISTRO"


                Case "HUESCA"
                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    HU_EsquinaSupIzq.Visible = True
                    HU_EsquinaSupIzq.Checked = True
                    chkALEsquina00.Visible = False
                    Label30.Visible = False
                    ALHorientacion.Visible = False
                    cmdImprimirCoordenadas.Visible = True
                    cmdImprimirCoordenadas.Text = "Demo"
                    chkRotarlaImagen.Visible = False

                    'Caso HU_EsquinaSupIzq.Checked = True
                    txtcoordXCert.Text = "400"
                    ' These coordinates give a box of 150 by 70 points (550-400, 110-40).
                    txtcoordYCert.Text = "40"
                    txtcoordXCert_sup.Text = "550"
                    txtcoordYCert_sup.Text = "110"


                Case "GRANADA"

                    GroupBox1.Visible = True
                    Panel2.Visible = True

                    cmdCFO.Visible = True
                    cmdCFO.Location = New Point(230, 16)
                    cmdSellar.Location = New Point(120, 16)

                Case "CACERES"
                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    cmdFirmaAlicante.Location = New Point(15, 17)
                    cmdFirmaAlicante.Text = "VIS / REG"
                    cmdVisadoBadajoz.Visible = True
                    cmdVisadoBadajoz.Location = New Point(130, 17)
                    cmdVisadoBadajoz.Text = "CFO"
                    Label30.Visible = False
                    ALHorientacion.Visible = False
                    chkALEsquina00.Visible = False

                Case "TENERIFE"

                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    cmdImprimirCoordenadas.Visible = True

                    cmdFirmaAlicante.Location = New Point(15, 17)
                    cmdFirmaAlicante.Text = "VIS / REG"

                    cmdVisadoBadajoz.Visible = True
                    cmdVisadoBadajoz.Location = New Point(130, 17)
                    cmdVisadoBadajoz.Text = "CFO"

                Case "CIUDAD REAL"

                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    cmdImprimirCoordenadas.Visible = True

                    cmdFirmaAlicante.Location = New Point(15, 17)
                    cmdFirmaAlicante.Text = "VIS / REG"

                    cmdVisadoBadajoz.Visible = True
                    cmdVisadoBadajoz.Location = New Point(130, 17)
                    cmdVisadoBadajoz.Text = "CFO"

                Case "CORDOBA"

                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 30)
                    panelAlicante.Height = 283
                    cmdImprimirCoordenadas.Visible = True

                    cmdFirmaAlicante.Location = New Point(15, 17)
                    cmdFirmaAlicante.Text = "VIS / REG"

                    cmdVisadoBadajoz.Visible = True
                    cmdVisadoBadajoz.Location = New Point(130, 17)
                    cmdVisadoBadajoz.Text = "CFO"

                    ' Córdoba's corrections depend on a checkbox in FormContrato: checked gives
                    ' 420 and 710, while unchecked zeroes both and shows the free-text box.
                    If FormContrato.cchkRedap.Checked = True Then
                        ALCorreccionAncho.Text = "420"
                        ALCorreccionAlto.Text = "710"
                    Else
                        ALCorreccionAncho.Text = "0"
                        ALCorreccionAlto.Text = "0"
                        txtTextoFirma.Visible = True ' me pide poder escribir en cada visado un texto manual
                    End If

                Case "BALEARES"

                    chkVisadoTelematico.Visible = True
                    chkVisadoTelematico.Checked = False

                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    cmdImprimirCoordenadas.Visible = True


                Case "ALICANTE"
                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    cmdImprimirCoordenadas.Visible = True

                    cmdFirmaAlicante.Location = New Point(15, 17)
                    cmdAutomatizado.Location = New Point(130, 17)
                    cmdAutomatizado.Visible = True
                Case Else
                    GroupBox1.Visible = False
                    panelAlicante.Visible = True
                    panelAlicante.Location = New Point(17, 40)
                    cmdImprimirCoordenadas.Visible = True
            End Select

            ' Asked only while the global is empty; cancelling the InputBox returns an empty
            ' string, so the prompt appears again on the next load.
            If G_pass_Certificado_COAATIE = "" Then
                G_pass_Certificado_COAATIE = InputBox("Introduzca la contraseña del Certificado Digital del Colegio", "Certificado Digital", "")
            End If

            ' Runs last, after the folder and layout have been set.
            GridRutasVerificar()

        Catch ex As Exception
            ' Any failure here is logged and the remaining setup is skipped, leaving the form open
            ' in whatever state it had reached.
            AlmacenarERROR("Incidencia-80", ex.Message, "fFirmaDigital_Load", False)
            Exit Sub
        End Try

    End Sub


End Class

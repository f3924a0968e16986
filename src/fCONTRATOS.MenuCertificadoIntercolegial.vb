' Menu and button handlers on the contract form that turn the current contract's on-screen data
' into documents and hand it to related forms. PDF notices are filled from a template with
' iTextSharp and flattened, and the intercollegiate letter is built by driving Word through
' late-bound COM and filling bookmarks. Other handlers open register, MUSAAT and cancellation
' forms preset with L_codExpediente and L_ncontrato, clear a contract's visado fields in the
' database, or change the obra code. Every handler reads the same form controls, grids and L_
' fields, so they depend on the contract already being loaded into this form.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System
Imports System.Drawing.Printing
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one flattened PDF per row of GridColegiados from the ComunicacionAyto.pdf template
    ''' and opens each one once it is written.
    ''' </summary>
    Private Sub comunicacion_ayuntamiento_bz(vRutaDocumento As String, vRutaDocumentoCC As String)
        Try
            Dim i As Integer

            Dim Colegiado As String = ""
            Dim NumColegiado As String = ""
            Dim Propietario As String = ""
            Dim Emplazamiento As String


            Emplazamiento = ""
            Dim rutaPLANTILLA As String
            Dim RutaSalida As String
            Dim Sep As String

            ' With an empty colegiado grid no file is produced and only an error box is shown.
            If GridColegiados.Rows.Count > 0 Then
                ' The counter runs from 1, so it serves as the file-name suffix while i - 1 is the
                ' row index: two rows give vRutaDocumento & "1.pdf" and vRutaDocumento & "2.pdf".
                For i = 1 To GridColegiados.Rows.Count
                    rutaPLANTILLA = G_PathReportsNET & "ComunicacionAyto.pdf"
                    RutaSalida = vRutaDocumento & i & ".pdf"


                    Dim pdfReader As New PdfReader(rutaPLANTILLA)
                    ' FileMode.Create overwrites any earlier output with the same name.
                    Dim pdfStamper As New PdfStamper(pdfReader, New FileStream(RutaSalida, FileMode.Create))
                    Dim Form As AcroFields

                    Form = pdfStamper.AcroFields

                    ' Column 2 of the grid holds the colegiado's name and column 1 holds the
                    ' number that is stamped into NumColegiado.
                    Colegiado = GridColegiados.Rows(i - 1).Cells(2).Value
                    NumColegiado = GridColegiados.Rows(i - 1).Cells(1).Value

                    'PROPIETARIOS
                    Propietario = ""
                    Sep = ""
                    ' The separator is empty before the first owner, so two rows join as "Ana y
                    ' Luis", and an empty owner grid gives "". The list is the same for every
                    ' colegiado and is rebuilt on each pass.
                    For A As Integer = 0 To GridPropietarios.RowCount - 1
                        Propietario = Propietario & Sep & Trim(GridPropietarios.Rows(A).Cells(2).Value)
                        Sep = " y "
                    Next

                    Form.SetField("destino_nombre", "Excmo. Ayuntamiento de " & Municipio.Text)
                    Form.SetField("destino_municipio", "(" & CodPos.Text & ") " & Provincia.Text)
                    Form.SetField("Colegiado", Colegiado)
                    ' When both boxes are checked, redacción wins and the field reads "registro".
                    ' When neither is checked, visreg is left as it is in the template.
                    If cchkRedap.Checked = True Then 'marcado redacción proyecto 
                        Form.SetField("visreg", "registro")
                    ElseIf Cctp.Checked = True Then
                        Form.SetField("visreg", "visado")
                    End If
                    Form.SetField("NumColegiado", NumColegiado)
                    Form.SetField("Propietario", Propietario)
                    Form.SetField("Obra", ClaseTrabajo.Text)

                    'EMPLAZAMIENTO
                    Emplazamiento = CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text

                    ' The parts are always joined with single spaces, so empty parts leave runs of
                    ' blanks in the address.
                    Form.SetField("Emplazamiento", Emplazamiento)
                    Form.SetField("Municipio", Municipio.Text)
                    Form.SetField("NumExpediente", CodExpediente.Text)

                    Form.SetField("Fecha", G_ProvinciaColegio & ", " & G_FechaServidor_S_larga)

                    ' Flattening turns the fields into fixed text. Close must run before
                    ' Process.Start, because only then is the output file fully written and
                    ' released.
                    pdfStamper.FormFlattening = True
                    pdfStamper.Close()
                    Process.Start(RutaSalida)
                Next
            Else
                MsgBox("No existen colegiado(s) asociados a este contrato", 16, "Comunicación Ayuntamiento")
            End If
        Catch ex As Exception
            ' Any failure ends the whole loop, and PDFs already written for earlier colegiados
            ' stay on disk.
            MessageBox.Show("Ocurrión incidencia" & ex.Message)
            AlmacenarERROR("Incidencia-228", ex.Message, "fContratos - Comunicación Ayuntamiento", False)
        End Try
    End Sub

    Private Sub RegistroEntradasAGENCIAToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegistroEntradasAGENCIAToolStripMenuItem.Click
        ' Opens the general register on incoming entries, filtered by this expediente. Single
        ' quotes are doubled so the code stays a valid SQL string literal.
        Dim F As New frm_registros_generales("Entrada Agencia", " WHERE RECodExpediente='" & Replace(L_codExpediente, "'", "''") & "'")
        ' Mid is 1-based. For a code shaped like "C-yyyy/nnnnn", Mid(code, 8, 5) gives nnnnn and
        ' Mid(code, 3, 4) gives yyyy.
        F.TB_NContrato2.Text = Mid(L_codExpediente, 8, 5)
        F.TB_NContrato1.Text = Mid(L_codExpediente, 3, 4)
        F.CB_Departamento.Text = "Visados"
        F.txt_datos2.Text = "Contrato " & L_codExpediente
        F.Bloqueo_Busqueda = True
        F.Show()
        ' These two fields are filled only after Show has been called.
        F.Otros.Text = "Nº Expediente"
        F.TB_Otros.Text = L_codExpediente
    End Sub

    Private Sub RegistroSalidasAGENCIAToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegistroSalidasAGENCIAToolStripMenuItem.Click
        ' Same as the entry handler, but it uses the outgoing register and filters on
        ' RSCodExpediente.
        Dim F As New frm_registros_generales("Salida Agencia", " WHERE RSCodExpediente='" & Replace(L_codExpediente, "'", "''") & "'")
        F.TB_NContrato2.Text = Mid(L_codExpediente, 8, 5)
        F.TB_NContrato1.Text = Mid(L_codExpediente, 3, 4)
        F.CB_Departamento.Text = "Visados"
        ' Only the Tenerife college presets txtDatos3. Every other province leaves it at the
        ' form's default.
        Select Case UCase(G_ProvinciaColegio)
            Case "TENERIFE"
                F.txtDatos3.Text = "Archivo"
        End Select
        F.txt_datos2.Text = "Contrato " & L_codExpediente
        F.Bloqueo_Busqueda = True
        F.Show()
        F.Otros.Text = "Nº Expediente"
        F.TB_Otros.Text = L_codExpediente
    End Sub

    ''' <summary>
    ''' Builds the intercollegiate letter in Word after three checks: a visado or registro type, a
    ''' numeric tariff in Norma, and the Intercolegial flag.
    ''' </summary>
    Private Sub CertificadoIntercolegialToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CertificadoIntercolegialToolStripMenuItem.Click
        Dim pasa As Boolean = False
        Dim Tipo_Certificado As String
        Dim MensajeError As String = "Debe seleccionar VISADO o REGISTRO"

        If Cctp.Checked = True Then
            Tipo_Certificado = "VISADO"
            MensajeError = ""
            pasa = True
        End If
        ' This check runs after the visado one, so with both boxes checked the letter says
        ' REGISTRO. Choosing a type clears the first message, so any later messages begin with a
        ' line break.
        If cchkRedap.Checked = True Then
            Tipo_Certificado = "REGISTRO"
            MensajeError = ""
            pasa = True
        End If

        If IsNumeric(Norma.Text) Then
        Else
            pasa = False
            MensajeError = MensajeError & vbCrLf & "Debe activar 'Tarifa' para imprimir correctamente el modelo."
        End If

        If Intercolegial.Checked = False Then
            pasa = False
            MensajeError = MensajeError & vbCrLf & "El contrato no es Intercolegial"
        End If

        If pasa = True Then
            Dim app As Object, doc As Object
            Try

                Dim rutaPLANTILLA As String
                ' The temporary file is used only when the contract has no folder on the active
                ' storage. Otherwise the letter goes into the expediente's "privado" subfolder,
                ' which is created if it is missing.
                rutaPLANTILLA = NuevoFicheroTemporal("doc")
                If EsDigital = True Then
                    If L_RutaExpediente_Cloud <> "" Then
                        rutaPLANTILLA = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                        If Directory.Exists(rutaPLANTILLA & "\privado") = False Then
                            System.IO.Directory.CreateDirectory(rutaPLANTILLA & "\privado")
                        End If
                        rutaPLANTILLA = rutaPLANTILLA & "\privado\EscritoIntercolegial.doc"
                    End If
                Else
                    If L_RutaExpediente_Desktop <> "" Then
                        rutaPLANTILLA = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                        If Directory.Exists(rutaPLANTILLA & "\privado") = False Then
                            System.IO.Directory.CreateDirectory(rutaPLANTILLA & "\privado")
                        End If
                        rutaPLANTILLA = rutaPLANTILLA & "\privado\EscritoIntercolegial.doc"
                    End If
                End If
                ' FileCopy overwrites an existing EscritoIntercolegial.doc, so each run starts
                ' from a fresh copy of the template.
                FileSystem.FileCopy(G_PathReportsNET & "certificados.docx", rutaPLANTILLA)

                'Variables para los marcadores
                Dim titulo As String
                Dim texto As String

                Dim sub_titulo As String
                Dim Contrato As String
                Dim Colegiado As String
                Dim Propietario As String
                Dim Trabajo As String
                Dim Emplazamiento As String
                Dim coste As String
                Dim costestr As String
                Dim despedida As String
                Dim pie As String
                Dim cual As String
                ' Word is late-bound through COM, so every member below is resolved at run time. A
                ' bookmark name that is missing from the template raises an error, and the Catch
                ' block handles it.
                app = CreateObject("Word.Application")
                doc = app.Documents.open(rutaPLANTILLA)

                'TITULO
                doc.Bookmarks.Item("Titulo").Range.Text = " "

                'SUBTITULO
                sub_titulo = "Le informamos que se ha solicitado en este Colegio el " & Tipo_Certificado & " del encargo profesional de la obra de referencia para su tramitación intercolegial:"
                ' Assigning to a bookmark's Range.Text replaces the bookmark content with the new
                ' text.
                doc.Bookmarks.Item("Subtitulo").Range.Text = sub_titulo
                'TEXTO
                Contrato = "CONTRATO: " & CodExpediente.Text
                ' The colegiados and owners are read from the grids through the helper functions
                ' below, joined with " y ".
                Colegiado = "COLEGIAD@: " & COLEGIADOS_OBRA()
                Propietario = "PROPIETARI@: " & PROPIETARIOS_OBRA()
                Trabajo = "TIPO DE TRABAJO: " & ClaseTrabajo.Text
                Emplazamiento = "EMPLAZAMIENTO DE LA OBRA: " & F_Emplazamiento(CnewVia.Text, CnewDireccion.Text, CnewNumero.Text, CnewPortal.Text, CnewEscalera.Text, CnewPiso.Text, CnewPuerta.Text, CodPos.Text, Municipio.Text, Provincia.Text)
                Dim intValue As Single

                ' The amount billed is half the tariff. For example, Norma "1500" gives 750, which
                ' Format shows with two decimals and the current culture's separators. Norma was
                ' already checked as numeric, so this test always passes here.
                If IsNumeric(Norma.Text) Then
                    intValue = Norma.Text
                    intValue = intValue / 2 'El 50%
                End If
                coste = Format(intValue, "##,##0.00")

                costestr = "Así mismo, procedemos a informarles que el importe a facturar correspondiente al 50% de gastos por prestación de servicios Colegiales asciende a la cantidad de " & coste & "€ + IVA. "
                despedida = "Esperando respuesta de su conformidad, reciba un cordial saludo."

                ' All lines go into the single Texto bookmark, separated by vbCrLf.
                doc.Bookmarks.Item("Texto").Range.Text = Contrato & vbCrLf & Colegiado & vbCrLf & Propietario & vbCrLf & Trabajo & vbCrLf & Emplazamiento & vbCrLf & costestr & vbCrLf & despedida & vbCrLf
                'PIE
                pie = G_ProvinciaColegio & " a " & G_FechaServidor_S_larga
                doc.Bookmarks.Item("Pie").Range.Text = pie
                ' Word is only made visible. The letter is left open for the user, and nothing
                ' here saves it.
                app.Visible = True

            Catch ex As Exception
                ' Shuts the Word instance down on any error. The message always names the
                ' template, whatever the real cause was.
                CerrarWord(app)
                MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "certificados.docx")
                AlmacenarERROR("Incidencia-231", ex.Message, "fcolegiados - ImprimirCertificadoSRC", False)
            End Try
        Else
            MsgBox(MensajeError)
        End If
    End Sub

    ''' <summary>
    ''' Joins column 2 of every colegiado row with " y ", and returns "" when the grid is empty.
    ''' Unlike the PDF loop, the values are not trimmed.
    ''' </summary>
    Public Function COLEGIADOS_OBRA() As String
        Dim Colegiado As String = ""
        Dim ColeAux As String = ""
        If GridColegiados.Rows.Count > 0 Then
            For i = 1 To GridColegiados.Rows.Count
                Colegiado = Colegiado & ColeAux & GridColegiados.Rows(i - 1).Cells(2).Value
                ColeAux = " y "
            Next
        End If
        COLEGIADOS_OBRA = Colegiado
    End Function
    ''' <summary>
    ''' Does the same for the owner grid: names from column 2, joined with " y ", or "" when the
    ''' grid has no rows.
    ''' </summary>
    Public Function PROPIETARIOS_OBRA() As String
        Dim Propietario As String = ""
        Dim ProAux As String = ""
        If GridPropietarios.Rows.Count > 0 Then
            For i = 1 To GridPropietarios.Rows.Count
                Propietario = Propietario & ProAux & GridPropietarios.Rows(i - 1).Cells(2).Value
                ProAux = " y "
            Next
        End If
        PROPIETARIOS_OBRA = Propietario
    End Function
    Private Sub DesvisarUnContratoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DesvisarUnContratoToolStripMenuItem.Click
        DesvisarContrato()
    End Sub
    ''' <summary>
    ''' Clears the visado number, year and date of the current contract and resets Visar, but only
    ''' when there are no unsaved changes and the user confirms.
    ''' </summary>
    Public Sub DesvisarContrato()

        Dim ressql As Long = 0
        If L_Modificacion = False Then
            If vbOK = MsgBox("¡Atención!" & vbCrLf & "¿Esta Seguro de Quitar el código de visado al contrato actual: " & CodVisado.Text & "?" & vbCrLf & "Pulse Aceptar para Continuar, al final se cerrará el contrato.", MsgBoxStyle.OkCancel) Then
                ' L_ncontrato is inserted without quotes as a numeric key. A return value of 0 is
                ' what this code treats as success.
                ressql = LanzarSQL_Long("UPDATE CONTRATOS SET codvisado=NULL, ANIOVISADO=NULL, FechaVisado=NULL,Visar=0  where ncontrato=" & L_ncontrato, "cn")
                If ressql = 0 Then
                    ' CodVisado.Text still shows the old number because the form is not reloaded,
                    ' so the log and the movement record keep the removed visado. Closing the form
                    ' comes last, after both records are written.
                    AlmacenarERROR("Incidencia-0", "Desvisado un contrato: " & CodExpediente.Text & " ANTIGUO VISADO: " & CodVisado.Text & " " & G_Usuario_Nombre, "DESVISOR-CONTRATO", False)
                    Agregar_Movimiento_Contrato("VISADO", True, "Se desvisó el contrato, antiguo nº de visado: " & CodVisado.Text)
                    Me.Close()
                Else
                    MsgBox("¡¡¡¡No se ha podido actualizar.!!!", MsgBoxStyle.Exclamation)
                End If
            End If
        Else
            MsgBox("¡¡¡¡Debe guardar los cambios primero!!!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Chooses the "otros" folder of the expediente, creating it if needed, and passes it with the
    ''' denegatoria template to ImprimirResolucionOtorgamientoVisado.
    ''' </summary>
    Private Sub ResoluciónDenegatoriaVisadoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResoluciónDenegatoriaVisadoToolStripMenuItem.Click

        Try
            Dim rutaPLANTILLA As String
            rutaPLANTILLA = NuevoFicheroTemporal("docx")
            If EsDigital = True Then
                ' In the cloud branch "otros\" is appended with no leading separator, so the
                ' combined cloud path must already end in one. The desktop branch adds "\otros"
                ' itself.
                If L_RutaExpediente_Cloud <> "" Then
                    rutaPLANTILLA = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Directory.Exists(rutaPLANTILLA & "otros\") = False Then
                        System.IO.Directory.CreateDirectory(rutaPLANTILLA & "otros\")
                    End If
                    rutaPLANTILLA = rutaPLANTILLA & "otros\"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    rutaPLANTILLA = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Directory.Exists(rutaPLANTILLA & "\otros") = False Then
                        System.IO.Directory.CreateDirectory(rutaPLANTILLA & "\otros")
                    End If
                    rutaPLANTILLA = rutaPLANTILLA & "\otros\"
                End If
            End If
            ' When the generator returns False, nothing further happens here and no message is
            ' shown.
            Dim result As Boolean = ImprimirResolucionOtorgamientoVisado(rutaPLANTILLA, "ResolucionDenegatoriaVisado.docx")
            If result = True Then
                MsgBox("Resolución de DENEGATORIA de Visado generada correctamente", MsgBoxStyle.Information, "Resolución")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-261", ex.Message, "fContratos - DENEGATORIA", False)
            MsgBox("No se generó el documento DENEGATORIA de Visados")
        End Try

    End Sub

    Private Sub DatosContratoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DatosContratoToolStripMenuItem.Click
        Dim rutaPLANTILLA As String
        If EsDigital = True Then
            If L_RutaExpediente_Cloud <> "" Then
                ' The cloud path gets "estadistica" with no separator, while the desktop path adds
                ' "\estadistica", the same pattern as the "otros" folders.
                rutaPLANTILLA = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud & "estadistica"
                If Directory.Exists(rutaPLANTILLA) = False Then
                    System.IO.Directory.CreateDirectory(rutaPLANTILLA)
                End If
            End If
        Else
            If L_RutaExpediente_Desktop <> "" Then
                rutaPLANTILLA = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop & "\estadistica"
                If Directory.Exists(rutaPLANTILLA) = False Then
                    System.IO.Directory.CreateDirectory(rutaPLANTILLA)
                End If
            End If
        End If
        ' With no folder for the contract the path stays empty, and the PDF is a temporary file.
        Dim ruta As String = If(rutaPLANTILLA = "", "", NombreFichero_FECHAS("_DatosContrato.pdf", rutaPLANTILLA & "\"))
        ' Generates the contract data PDF for L_codExpediente at the path chosen above.
        F_Certificado_x_codcontrato(L_codExpediente, ruta)

    End Sub

    ''' <summary>
    ''' Lets the user replace the obra code. Only input of exactly 12 characters is accepted.
    ''' </summary>
    Private Sub CambiarCódigoDeObraToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CambiarCódigoDeObraToolStripMenuItem.Click
        Dim codAnterior As String = txtcodObra.Text
        Dim valAnterior As String
        If vbOK = MsgBox("¿Desea cambiar el código de OBRA de este expediente?" & vbCrLf & "¿Desea Continuar? pulse Aceptar", MsgBoxStyle.OkCancel) Then
            valAnterior = InputBox("Código de Obra actual:", "Código Obra", txtcodObra.Text)
            ' Cancelling the InputBox returns "", whose length is 0, so the user sees "Código
            ' incorrecto".
            If Len(valAnterior) = 12 Then
                txtcodObra.Text = valAnterior
                ' The change to the text box is persisted by Almacenar. The old and new codes are
                ' logged only when saving succeeds, though the text box keeps the new code either
                ' way.
                If Almacenar() = True Then
                    AlmacenarERROR("Incidencia-312", "No error, el usuario cambió el código del OBRA era: " & codAnterior & " y ahora es " & valAnterior, "ncontrato: " & L_ncontrato, False)
                End If
            Else
                MsgBox("Código incorrecto", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub DemoPANELDEMUSAATToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DemoPANELDEMUSAATToolStripMenuItem.Click
        subPanelMusaat()
    End Sub
    ''' <summary>
    ''' Obra_oficial is set only when Tipo is checked. Otherwise the MUSAAT form keeps its own
    ''' default.
    ''' </summary>
    Private Sub subPanelMusaat()
        Dim musaat As New fComunicacionesMUSAAT
        If Tipo.Checked = True Then
            musaat.Obra_oficial = True
        End If
        musaat.nContrato = L_ncontrato
        musaat.L_codExpediente = L_codExpediente
        musaat.Intercolegial = Intercolegial.Checked
        musaat.provincia = Provincia.Text
        musaat.Show()
    End Sub

    Private Sub DemoNuevaRenunciaDeContratoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DemoNuevaRenunciaDeContratoToolStripMenuItem.Click
        Dim RENUNCIA As New FAnulacionContrato
        RENUNCIA.NContrato = L_ncontrato
        RENUNCIA.CodExpediente = L_codExpediente
        ' The cancellation form receives a reference to this contract form along with its
        ' identifiers.
        RENUNCIA.FormContrato = Me
        RENUNCIA.Intercolegial = Me.Intercolegial.Checked
        RENUNCIA.provincia = Me.Provincia.Text
        RENUNCIA.Show()
    End Sub

    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles btnObraAnteriorver.Click
        ' Shows the previous-obra panel and hides the button that opens it.
        ' SubOcultarPanelObraAnterior reverses both.
        PanelObraAnterior.Visible = True
        btnObraAnteriorver.Visible = False
    End Sub

    Private Sub btnObraAnteriorAbrir_Click(sender As System.Object, e As System.EventArgs) Handles btnObraAnteriorAbrir.Click
        ' A code equal to the empty pattern "C-" plus the current year plus "/00000" is ignored.
        If txtObraAnterior.Text <> "C-" & Year(G_FechaServidor_S) & "/00000" Then
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            ' The previous contract opens as a new MDI child. It is shown only when
            ' MostrarContrato returns True, and the cursor is reset in both branches.
            Dim F As New fCONTRATOS
            F.MdiParent = FORM_PRINCIPAL
            If F.MostrarContrato("Select * from contratos WHERE codexpediente='" & Replace(txtObraAnterior.Text, "'", "''") & "'") = True Then
                Me.Cursor = Windows.Forms.Cursors.Default
                F.Show()
            Else
                Me.Cursor = Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    Private Sub SubOcultarPanelObraAnterior()
        PanelObraAnterior.Visible = False
        btnObraAnteriorver.Visible = True

    End Sub

    Private Sub ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1.Click
        Try
            Dim rutaPLANTILLA As String
            ' Uses the same "otros" folder logic as the denegatoria handler, then calls
            ' ComunicacionRecepcionSolicitudVisado with its own template.
            rutaPLANTILLA = NuevoFicheroTemporal("docx")
            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then
                    rutaPLANTILLA = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Directory.Exists(rutaPLANTILLA & "otros\") = False Then
                        System.IO.Directory.CreateDirectory(rutaPLANTILLA & "otros\")
                    End If
                    rutaPLANTILLA = rutaPLANTILLA & "otros\"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    rutaPLANTILLA = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Directory.Exists(rutaPLANTILLA & "\otros") = False Then
                        System.IO.Directory.CreateDirectory(rutaPLANTILLA & "\otros")
                    End If
                    rutaPLANTILLA = rutaPLANTILLA & "\otros\"
                End If
            End If
            Dim result As Boolean = ComunicacionRecepcionSolicitudVisado(rutaPLANTILLA, "ComunicacionRecepcionSolicitudVisado.docx")
            If result = True Then
                MsgBox("Resolución de Otorgamiento de Visado generada correctamente", MsgBoxStyle.Information, "Resolución")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-293", ex.Message, "fContratos - ComunicaciónRecepciónSolicitudVisadoToolStripMenuItem1", False)
            MsgBox("No se generó el documento OTORGAMIENTO de Visados")
        End Try
    End Sub
End Class

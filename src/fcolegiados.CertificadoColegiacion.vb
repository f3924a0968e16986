' Builds membership certificates in Microsoft Word through late-bound COM, and also handles the
' photo and signature picture boxes and one more menu item. The certificate menu handler picks a
' builder from the global G_ProvinciaColegio_Prefijo. Each builder creates a document from a
' template under G_PathReportsNET and reads the member's name, number, sex and dates from controls
' on this form. It writes text into named bookmarks and makes Word visible only after every
' bookmark is filled. On any failure it calls CerrarWord and AlmacenarERROR and shows a message.
Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For "AL" the user answers two separate OK/Cancel boxes, so they can get the certificate, the
    ''' report, both or neither. "IB" uses the bookmark-per-field template. Every other prefix gets
    ''' the general certificate with an empty tipo.
    ''' </summary>
    Private Sub CertificadoDeColegiaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificadoDeColegiaciónToolStripMenuItem.Click
        Dim pregunta As Boolean

        Select Case G_ProvinciaColegio_Prefijo
            Case "AL"
                ' Only OK counts as yes. Cancel or closing the box gives False. The second
                ' question is asked whatever the first answer was.
                pregunta = MsgBox("¿Desea imprimir el CERTIFICADO?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok
                If pregunta = True Then CertificadoColegiacion("CERTIFICADO")
                pregunta = MsgBox("¿Desea imprimir el INFORME?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok
                If pregunta = True Then CertificadoColegiacion("INFORME")
            Case "IB"
                CertificadoColegiacion_FENVAVIA()
            Case Else
                CertificadoColegiacion()
        End Select
    End Sub

    ''' <summary>
    ''' Fills the bookmarks nombre, dni, fechaalta, codigocolegiado and fechahoy in
    ''' certificado_colegiacion.docx. Any error, from starting Word to a missing bookmark, lands in
    ''' the Catch, and Word is then quit without being shown.
    ''' </summary>
    Private Sub CertificadoColegiacion_FENVAVIA(Optional ByVal tipo As String = "")
        ' Starts as Nothing so the Catch hands CerrarWord a defined variable even when
        ' CreateObject failed before anything was assigned.
        Dim app As Object = Nothing
        Dim wBD As Object
        Dim Configuracion As String
        Dim Titulo, Subtitulo, Texto, Pie, Nombre, Apellidos As String

        Try
            Subtitulo = "C E R T I F I C A:"
            Texto = ""
            Pie = ""
            Configuracion = ""

            '   CREAMOS EL OBJETO WORD
            app = CreateObject("Word.Application")
            '   CREAMOS EL OBJETO DOCUMENTO 
            '   EL PARAMETRO ES LA RUTA Y FORMATO DE DOCUMENTO A CREAR
            ' Documents.Add makes a new document from the template, so the .docx on disk is never
            ' changed. G_PathReportsNET is joined with no separator, so it must end with one.
            wBD = app.Documents.Add(G_PathReportsNET & "certificado_colegiacion.docx")

            Titulo = ""
            ' The single full-name text in tcolegiado2 is split by funcionesAgentes and rejoined
            ' as name then surnames. Osexo1 checked picks the "doña " form; unchecked picks "don
            ' ".
            Nombre = funcionesAgentes.SacarNombre(tcolegiado2.Text)
            Apellidos = funcionesAgentes.SacarApellidos(tcolegiado2.Text)

            Titulo = ""
            If Osexo1.Checked = True Then
                Titulo = "doña " & Nombre & " " & Apellidos
            Else
                Titulo = "don " & Nombre & " " & Apellidos
            End If

            wBD.Bookmarks.Item("nombre").Range.Text = Titulo
            ' The identity number is copied exactly as typed into the field.
            wBD.Bookmarks.Item("dni").Range.Text = MDngalvaTordo.Text

            Dim fecha As Date
            ' The fechaalta bookmark is filled only when tcolegiado53 parses as a date; otherwise
            ' the template text stays. Parsing uses the current culture, but the output always
            ' uses es-ES. For example, 5 March 2020 becomes "05 de marzo de 2020". The "\d"
            ' escapes keep the "d" of "de" literal instead of turning it into the day.
            If IsDate(tcolegiado53.Text) Then
                fecha = tcolegiado53.Text
                Dim fecha2 As String = fecha.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                wBD.Bookmarks.Item("fechaalta").Range.Text = fecha2
            End If

            wBD.Bookmarks.Item("codigocolegiado").Range.Text = tcolegiado1.Text
            ' Inserted as a preformatted string. No date formatting is applied here.
            wBD.Bookmarks.Item("fechahoy").Range.Text = G_FechaServidor_S_larga

            '   OBGLIGAMOS A QUE SE VISUALICE EL DOCUMENTO WORD AL FINAL
            app.Visible = True
        Catch ex As Exception
            ' Word stays hidden until the last bookmark is set, so a failure at any step closes it
            ' before the user sees a half-filled document.
            CerrarWord(app)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "certificado_colegiacion.docx")
            AlmacenarERROR("Incidencia-231", ex.Message, "fcolegiados - ImprimirCertificadoColegiacion", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Titulo, Subtitulo, Texto and Pie bookmarks of certificados.docx. tipo matters only
    ''' for "AL". There, a tipo other than "CERTIFICADO" or "INFORME" leaves the heading, body and
    ''' footer as empty strings, and those bookmarks are written empty.
    ''' </summary>
    Private Sub CertificadoColegiacion(Optional ByVal tipo As String = "")
        Dim app As Object = Nothing
        Dim wBD As Object
        Dim Configuracion As String
        Dim Titulo, Subtitulo, Texto, Pie, Nombre, Apellidos As String
        Dim textoHonor1, textoHonor2, colegiado As String

        Try
            Subtitulo = "C E R T I F I C A:"
            Texto = ""
            Pie = ""
            Configuracion = ""

            '   CREAMOS EL OBJETO WORD
            app = CreateObject("Word.Application")
            '   CREAMOS EL OBJETO DOCUMENTO 
            '   EL PARAMETRO ES LA RUTA Y FORMATO DE DOCUMENTO A CREAR
            wBD = app.Documents.Add(G_PathReportsNET & "certificados.docx")

            Titulo = ""
            ' Chooses the heading that names the signing officer by prefix. Unlisted prefixes get
            ' a blank-name line that ends with G_ProvinciaColegio in upper case.
            Select Case G_ProvinciaColegio_Prefijo
                Case "AL"
                    Select Case tipo
                        Case "CERTIFICADO"
                            Titulo = "Dª. CARMEN RUIZ GÓMEZ, SECRETARIA DE LA JUNTA DE GOBIERNO DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE ELMEVIO, DEL QUE ES PRESIDENTE DON JAVIER TORRES GIL"
                        Case "INFORME"
                            Titulo = "D. PABLO SERRANO VIDAL, EN CALIDAD DE JEFE DE ADMINISTRACION DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE ELMEVIO, DEL QUE ES PRESIDENTE DON JAVIER TORRES GIL"
                            ' Only this branch changes Subtitulo; every other path keeps "C E R T
                            ' I F I C A:".
                            Subtitulo = "I N F O R M A:"
                    End Select
                Case "HU"
                    Titulo = "D. RAÚL MORENO CANO,SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE IXLEZO"
                Case "CO"
                    Titulo = "DON SERGIO NAVARRO PRIETO, SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE ALRENIA"
                Case "LE"
                    Titulo = "Dª. LUCÍA FERRER SOTO, SECRETARIA DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITÉCTOS TÉCNICOS DE MILENIX."
                Case Else
                    Titulo = "D. ____ ,SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE " & UCase(G_ProvinciaColegio)
            End Select
            ' The heading must be written here, before the Titulo variable is reused below for the
            ' member's name.
            wBD.Bookmarks.Item("Titulo").Range.Text = Titulo
            wBD.Bookmarks.Item("Subtitulo").Range.Text = Subtitulo

            Nombre = funcionesAgentes.SacarNombre(tcolegiado2.Text)
            Apellidos = funcionesAgentes.SacarApellidos(tcolegiado2.Text)

            Titulo = ""
            ' Sets the honorific and the gendered wording for the member. Only "CO" and "GR" use
            ' textoHonor2, and only "GR" uses colegiado. The other prefixes keep the neutral
            ' "el/la" and "colegiado/a" wording.
            If Osexo1.Checked = True Then
                Titulo = "Dña. " & Nombre & " " & Apellidos
                textoHonor1 = "Que la "
                textoHonor2 = "La Arquitecta Técnica "
                colegiado = "colegiada"
            Else
                Titulo = "D. " & Nombre & " " & Apellidos
                textoHonor1 = "Que el "
                textoHonor2 = "El Arquitecto Técnico "
                colegiado = "colegiado"
            End If

            ' Builds the body and footer by prefix. "HU" sets only Pie, so the Texto bookmark is
            ' written with the empty string set at the start.
            Select Case G_ProvinciaColegio_Prefijo
                Case "HU"
                    Pie = "EL SECRETARIO" & vbCrLf & vbCrLf & "Fdo.: D. Raúl Moreno Cano"

                Case "CO"
                    ' The two signature columns are lined up with runs of spaces and line breaks.
                    ' Their alignment therefore depends on the template's font and margins.
                    Pie = "                            Vº.Bº.                                                              FDO." & vbCrLf & "                    PRESIDENTE                                                 SECRETARIO" & vbCrLf & vbCrLf & vbCrLf & "           ALBERTO MÉNDEZ LARA                SERGIO NAVARRO PRIETO"
                    ' cFechaPrimeraColegiacion is inserted as the control shows it, not
                    ' reformatted like the date in CertificadoColegiacion_FENVAVIA. The recipient
                    ' is left as a blank line to fill in by hand in Word.
                    Texto = textoHonor2 & Titulo & ", se encuentra colegiado/a con el número " & tcolegiado1.Text & " en este Colegio Oficial, desde el día " & cFechaPrimeraColegiacion.Text & " hasta la fecha, encontrándose al corriente de sus obligaciones y derechos corporativos para el ejercicio profesional." & vbCrLf & vbCrLf & _
                    "   Y para que conste y surta los efectos oportunos ante __________, expido el presente certificado en " & G_ProvinciaColegio & " a " & G_FechaServidor_S_larga & "."

                Case "AL"
                    ' Both "AL" texts differ only in naming the document "certificado" or
                    ' "informe" and in their footers.
                    Select Case tipo
                        Case "CERTIFICADO"
                            Texto = "Que el/la Arquitecto/a Técnico/a e Ingeniero/a de la Edificación, " & Titulo & ", se encuentra colegiado/a con el número " & tcolegiado1.Text & " en este Colegio Oficial, desde el día " & cFechaPrimeraColegiacion.Text & " hasta la fecha, encontrándose al corriente de sus obligaciones y derechos corporativos para el ejercicio profesional." & vbCrLf & vbCrLf & _
                            "   Y para que conste y surta los efectos oportunos ante __________, expido el presente certificado en " & G_ProvinciaColegio & " a " & G_FechaServidor_S_larga & "."
                            Pie = "Vº Bº:" & vbCrLf & vbCrLf & vbCrLf & "Dª. CARMEN RUIZ GÓMEZ" & vbCrLf & "SECRETARIA"
                        Case "INFORME"
                            Texto = "Que el/la Arquitecto/a Técnico/a e Ingeniero/a de la Edificación, " & Titulo & ", se encuentra colegiado/a con el número " & tcolegiado1.Text & " en este Colegio Oficial, desde el día " & cFechaPrimeraColegiacion.Text & " hasta la fecha, encontrándose al corriente de sus obligaciones y derechos corporativos para el ejercicio profesional." & vbCrLf & vbCrLf & _
                            "   Y para que conste y surta los efectos oportunos ante __________, expido el presente informe en " & G_ProvinciaColegio & " a " & G_FechaServidor_S_larga & "."
                            Pie = "FDO.:" & vbCrLf & vbCrLf & vbCrLf & "D. PABLO SERRANO VIDAL" & vbCrLf & "JEFE DE ADMINISTRACION"
                    End Select

                ' Trim drops the trailing space of textoHonor2 before the comma. For a man this
                ' gives "El Arquitecto Técnico, D. " followed by the name.
                Case "GR"
                    Pie = "Vº Bº " & vbCrLf & vbCrLf & "EL PRESIDENTE"
                    Texto = Trim(textoHonor2) & ", " & Titulo & ", se encuentra " & colegiado & " con el número " & tcolegiado1.Text & " en este Colegio Oficial, desde el día " & cFechaPrimeraColegiacion.Text & " hasta la fecha, encontrándose al corriente de sus obligaciones y derechos corporativos para el ejercicio profesional." & vbCrLf & vbCrLf & _
                    "   Y para que conste y surta los efectos oportunos ante __________, expido el presente certificado en " & G_ProvinciaColegio & " a " & G_FechaServidor_S_larga & "."

                Case Else
                    Pie = "Vº Bº " & vbCrLf & vbCrLf & "EL PRESIDENTE"
                    Texto = "Que el/la Arquitecto/a Técnico/a e Ingeniero/a de la Edificación, " & Titulo & ", se encuentra colegiado/a con el número " & tcolegiado1.Text & " en este Colegio Oficial, desde el día " & cFechaPrimeraColegiacion.Text & " hasta la fecha, encontrándose al corriente de sus obligaciones y derechos corporativos para el ejercicio profesional." & vbCrLf & vbCrLf & _
                    "   Y para que conste y surta los efectos oportunos ante __________, expido el presente certificado en " & G_ProvinciaColegio & " a " & G_FechaServidor_S_larga & "."
            End Select

            ' These are the last two writes. Only after they succeed does Word become visible.
            wBD.Bookmarks.Item("Texto").Range.Text = Texto
            wBD.Bookmarks.Item("Pie").Range.Text = Pie
            '   OBGLIGAMOS A QUE SE VISUALICE EL DOCUMENTO WORD AL FINAL
            app.Visible = True
        Catch ex As Exception
            ' Both builders log with the same incident code and source text, so the log entry does
            ' not say which template failed.
            CerrarWord(app)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "certificados.docx")
            AlmacenarERROR("Incidencia-231", ex.Message, "fcolegiados - ImprimirCertificadoColegiacion", False)
        End Try

    End Sub

    ''' <summary>
    ''' HayFoto decides whether anything is shown. The image is loaded into Fotos by kind "Foto" and
    ''' keyed by the member number in tcolegiado1. Fotos is then shown modelessly.
    ''' </summary>
    Private Sub PicFoto_Click(sender As Object, e As EventArgs) Handles PicFoto.Click

        If HayFoto Then
            Fotos.CargarImg("Foto", tcolegiado1.Text)
            Fotos.Show()
        Else
            MsgBox("No hay ninguna foto", , "Fotos")
        End If

    End Sub

    ''' <summary>
    ''' Sets the cursor of the whole form, not the picture box. The MouseLeave handler restores the
    ''' plain arrow rather than any cursor set earlier.
    ''' </summary>
    Private Sub PicFoto_Pasar_Encima(sender As Object, e As EventArgs) Handles PicFoto.MouseEnter
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub PicFoto_Quitar_Encima(sender As Object, e As EventArgs) Handles PicFoto.MouseLeave
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub


    ''' <summary>
    ''' Same flow as the photo, with kind "Firma" and the HayFirma flag.
    ''' </summary>
    Private Sub PicFotoFirma_Click(sender As Object, e As EventArgs) Handles PicFotoFirma.Click
        If HayFirma Then
            Fotos.CargarImg("Firma", tcolegiado1.Text)
            Fotos.Show()
        Else
            MsgBox("No hay ninguna firma", , "Fotos")
        End If
    End Sub

    ''' <summary>
    ''' Same hover behaviour as the photo box. It also changes the form-wide cursor.
    ''' </summary>
    Private Sub PicFotoFirma_Pasar_Encima(sender As Object, e As EventArgs) Handles PicFotoFirma.MouseEnter
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub PicFotoFirma_Quitar_Encima(sender As Object, e As EventArgs) Handles PicFotoFirma.MouseLeave
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Delegates entirely to Mochila_v1 with no checks on this form's state.
    ''' </summary>
    Private Sub MochilaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MochilaToolStripMenuItem.Click
        Mochila_v1()
    End Sub
End Class

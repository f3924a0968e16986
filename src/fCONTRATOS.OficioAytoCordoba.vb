' Builds and opens a one-page A4 PDF report of a professional intervention from the contract
' form's current field values, and copies a Word template into an expediente folder from a menu
' click. The PDF function reads the form controls, adds three images at absolute page positions,
' and then writes labelled paragraphs, each a bold label followed by a normal-weight value. It
' also queries each professional listed in GridColegiados and writes fixed legal text and a
' place-and-date line. The file is written, closed and then opened with the system's default
' viewer.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every step up to the result assignment succeeds; an exception caught
    ''' earlier leaves the Boolean default False. nombrearchivo is a prefix: "X" with indice 3
    ''' becomes "Xoficioayto3.pdf". vProp is printed verbatim as the property holder.
    ''' </summary>
    Private Function oficio_ayto_CORDOBA_PDF(ByVal nombrearchivo As String, ByVal vProp As String, ByVal indice As Integer) As Boolean

        ' Declared outside the Try so the Catch can release the file handle when generation fails
        ' part-way.
        Dim fsCert As FileStream = Nothing

        Try
            Dim resultadoAccion As Boolean = True
            Dim Cadena As String
            Dim observacion As String

            ' The backslashes escape the "d" in each literal "de"; without them it would be read
            ' as the day specifier and print a number. Month names follow the current culture.
            Cadena = "En " & G_ProvinciaColegio & ", a " & Format(variables.G_FechaServidor_S, "d \de MMMM \de yyyy")
            observacion = "INFORME DE INTERVENCIÓN COLEGIAL Y NOMBRAMIENTO"

            Dim nomIntervencion As String
            Dim nomIntervencion11 As String

            nomIntervencion = "Tipo de intervención: "
            nomIntervencion11 = ""
            If ClaseTrabajo.Text <> "" Then
                nomIntervencion11 = Trim(ClaseTrabajo.Text)
            End If

            Dim NTramite As String
            Dim NTramite1 As String

            NTramite = "Trámite: "
            NTramite1 = ""
            ' Both checks run in order, so if both boxes are ticked VISADO wins; with neither
            ' ticked the value stays empty.
            If cchkRedap.Checked = True Then NTramite1 = "REGISTRO DOCUMENTAL DE ACTUACIONES PROFESIONALES"
            If Cctp.Checked = True Then NTramite1 = "VISADO"

            Dim NAparejador As String
            ' Ends with a line break so the list of professionals built below starts on its own
            ' line under the label.
            NAparejador = "Aparejador/Arq. Técnico (nombre y titulación): " & vbNewLine

            Dim NPropiedad As String
            Dim NPropiedad1 As String

            NPropiedad = "Propiedad: "
            NPropiedad1 = vProp

            Dim NDireccion As String
            Dim NDireccion1 As String

            NDireccion = "Emplazamiento: "
            ' Trim only strips the ends, so empty middle fields such as portal or staircase leave
            ' doubled spaces inside the address.
            NDireccion1 = Trim(CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text)

            If cmbAyuntamiento.Text <> "" Then
                NDireccion1 = NDireccion1 & " - " & Trim(cmbAyuntamiento.Text)
            End If

            Dim NEmplazamiento As String
            Dim NEmplazamiento1 As String

            NEmplazamiento = "Localidad\Provincia: "
            NEmplazamiento1 = Trim(Municipio.Text) & " (" & Trim(Provincia.Text) & ")"

            Dim Cuerpo1 As String
            Dim Cuerpo2 As String
            Dim Cuerpo3 As String

            Cuerpo1 = "En base a la solicitud realizada según lo establecido en la Ley 2/1974, sobre Colegios Profesionales, se ha procedido a la tramitación de la documentación presentada, correspondiente a la actuación profesional y trámite referidos en el encabezamiento, tras realizarse las siguientes comprobaciones:"
            Cuerpo2 = "a.- la identidad y habilitación profesional del autor del expediente" & vbNewLine & "b.- que al día de la fecha ha acreditado el técnico interviniente que tiene cubierto mediante un seguro los riesgos de responsabilidad en que pueda incurrir como consecuencia del ejercicio profesional" & vbNewLine & "c.- la corrección e integridad formal, en su caso, de la documentación del trabajo profesional"
            Cuerpo3 = "Lo que informamos a los efectos oportunos."

            Dim Autor As String
            Dim Autor1 As String

            Autor = "Autor del Proyecto: "
            Autor1 = ""
            If AutorArquitecto.Text <> "" Then
                Autor1 = UCase(Trim(AutorArquitecto.Text))

            End If

            Dim cadenaCole As String
            Dim cadenaCole1 As String

            cadenaCole = ""
            cadenaCole1 = ""

            Dim documentCert As Document
            Dim dt1 As New DataTable
            Dim drapellnom As DataRow

            Dim TextPhrase As Phrase

            Dim Font As iTextSharp.text.Font
            Dim FontBold As iTextSharp.text.Font
            Dim bf As iTextSharp.text.pdf.BaseFont
            Dim bfB As iTextSharp.text.pdf.BaseFont

            Dim DCD1 As iTextSharp.text.Image
            Dim DCD2 As iTextSharp.text.Image
            Dim DCD3 As iTextSharp.text.Image

            Dim cb1 As SqlClient.SqlCommand

            Dim codig As Long
            Dim titulacion As String
            Dim consolaSql As String
            Dim sqlws As String
            Dim numColegiado As String
            Dim colegiadoParticipacion As String
            Dim sociedadnomcol As String

            colegiadoParticipacion = ""

            documentCert = New Document(PageSize.A4, 36, 36, 36, 36)

            Dim para As Paragraph

            Me.Cursor = Cursors.WaitCursor
            ' The parameter is reused to hold the full output path, which is later passed to
            ' Process.Start.
            nombrearchivo = nombrearchivo & "oficioayto" & indice & ".pdf"

            ' FileMode.Create overwrites an earlier report with the same index; with
            ' FileShare.None, a copy still open in a viewer makes this throw, and the outer Catch
            ' handles it.
            fsCert = New FileStream(nombrearchivo, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim writer As PdfWriter = PdfWriter.GetInstance(documentCert, fsCert)

            documentCert.Open()

            DCD2 = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            ' Absolute coordinates are in points from the bottom-left corner, so y=715 on the
            ' 842-point A4 page places the header at the top. Absolutely positioned images take no
            ' space in the text flow.
            DCD2.SetAbsolutePosition(0, 715)
            DCD2.ScalePercent(24.0!)
            documentCert.Add(DCD2)

            DCD1 = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET & "firmas1.png")
            DCD1.SetAbsolutePosition(34, 130)
            DCD1.ScalePercent(24.0!)
            documentCert.Add(DCD1)

            DCD3 = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET & "sello.jpg")
            DCD3.SetAbsolutePosition(250, 120)
            DCD3.ScalePercent(24.0!)
            documentCert.Add(DCD3)

            ' Both base fonts load the same Arial file; the bold look comes only from style 1 on
            ' the Font built below.
            bf = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
            bfB = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)

            Dim colorTexto As BaseColor = BaseColor.BLACK

            Font = New iTextSharp.text.Font(bfB, 11, 0, colorTexto)
            FontBold = New iTextSharp.text.Font(bfB, 11, 1, colorTexto)

            Dim interlineado As Integer = 15

            para = New Paragraph(interlineado, "")
            para.Alignment = Element.ALIGN_JUSTIFIED
            documentCert.Add(para)

            ' Nine blank lines push the flowing text down past the absolutely positioned header
            ' image, which does not reserve space of its own.
            For i = 0 To 8
                documentCert.Add(Chunk.NEWLINE)
            Next


            para = New Paragraph(interlineado, observacion, FontBold)
            para.Alignment = Element.ALIGN_CENTER
            documentCert.Add(para)
            documentCert.Add(Chunk.NEWLINE)
            documentCert.Add(Chunk.NEWLINE)


            para = New Paragraph(interlineado, "", Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            TextPhrase = New Phrase(nomIntervencion, FontBold)
            para.Add(TextPhrase)

            TextPhrase = New Phrase(nomIntervencion11, Font)
            para.Add(TextPhrase)

            documentCert.Add(para)

            para = New Paragraph(interlineado, "", Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            TextPhrase = New Phrase(NTramite, FontBold)
            para.Add(TextPhrase)

            TextPhrase = New Phrase(NTramite1, Font)
            para.Add(TextPhrase)

            documentCert.Add(para)

            ' Accumulators are reset here; cadenaCole1 is the separator, empty before the first
            ' entry and a line break after it. For two entries the result is "- A (T) 50% DE
            ' PARTICIPACION", a line break, then "- B (T) 50% DE PARTICIPACION".
            cadenaCole = ""
            titulacion = ""
            cb1 = New SqlClient.SqlCommand

            dt1 = New DataTable

            ' With no grid rows cadenaCole stays empty and the professional paragraph shows only
            ' its label.
            If GridColegiados.Rows.Count > 0 Then
                ' The counter is 1-based while grid rows are 0-based, hence every contador - 1
                ' below.
                For contador As Integer = 1 To GridColegiados.Rows.Count

                    ' A True result sends the row down the company branch, which lists every
                    ' member of that company with their own share. Otherwise, or on "NULL" (a null
                    ' value or no row), the row is printed as a single member. Quotes in the
                    ' official number are doubled before it goes into the literal.
                    sqlws = funcionesGenerales.LanzarSQL_String("SELECT Sociedad FROM COLEGIADOS WHERE ccolegiadooficial='" & Replace(Convert.ToString(GridColegiados.Rows(contador - 1).Cells(1).Value), "'", "''") & "'", "cn")

                    ' The string is compared with a Boolean through an implicit conversion;
                    ' AndAlso makes sure "NULL" is never converted, which would throw.
                    If sqlws <> "NULL" AndAlso sqlws = True Then

                        Try

                            consolaSql = "Select participacion, codcolegiado, vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, vuOtro from SOCIEDADCOLEGIADOS,COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CODSOCIEDAD=@codsociedad"
                            cb1 = New SqlClient.SqlCommand(consolaSql, variables.cn)
                            ' Cell 0 of the grid row is used as the company code here, while cell
                            ' 1 holds the official number used in the lookups.
                            cb1.Parameters.AddWithValue("@codsociedad", GridColegiados.Rows(contador - 1).Cells(0).Value)
                            dt1 = New DataTable
                            dt1.Load(cb1.ExecuteReader)

                            For Each drapellnom In (dt1.Rows)
                                ' Each member of the company gets one line, built from its own
                                ' name lookup, qualification and share, not from the grid row's
                                ' values.
                                codig = drapellnom("codcolegiado")

                                numColegiado = funcionesAgentes.Don_Colegiado(" where ccolegiado=" & codig, False)
                                titulacion = funcionesAgentes.TitulacionColegiado(drapellnom("codcolegiado"))

                                cadenaCole = cadenaCole & cadenaCole1 & "- " & numColegiado & " (" & titulacion & ") " & drapellnom("participacion") & "% DE PARTICIPACION"
                                cadenaCole1 = vbNewLine

                            Next

                            dt1 = Nothing
                            cb1 = Nothing

                        Catch ex456 As Exception
                            ' A failure in one company is only logged; the loop continues with the
                            ' next grid row and the lines already added are kept.
                            funcionesGenerales.AlmacenarERROR("Incidencia-253-2", ex456.Message, "OFICIO AYTO - Sociedades", False)
                        End Try

                    Else

                        ' Looked up by the official number in cell 1; an empty result falls back
                        ' to the name shown in grid cell 2.
                        sociedadnomcol = funcionesAgentes.Don_Colegiado(" where ccolegiadooficial='" & Replace(Convert.ToString(GridColegiados.Rows(contador - 1).Cells(1).Value), "'", "''") & "'", False)

                        If sociedadnomcol <> "" Then
                            numColegiado = sociedadnomcol
                        Else
                            numColegiado = GridColegiados.Rows(contador - 1).Cells(2).Value
                        End If
                        ' Qualification comes from cell 0; when it is empty the parentheses are
                        ' left out, as the branch below shows.
                        titulacion = funcionesAgentes.TitulacionColegiado(GridColegiados.Rows(contador - 1).Cells(0).Value)
                        ' Read by column name, so the grid must have a column called "Porcentage"
                        ' or this throws and the whole report goes to the outer Catch.
                        colegiadoParticipacion = GridColegiados.Rows(contador - 1).Cells("Porcentage").Value

                        If titulacion <> "" Then
                            cadenaCole = cadenaCole & cadenaCole1 & "- " & numColegiado & " (" & titulacion & ") " & colegiadoParticipacion & "% DE PARTICIPACION"
                        Else
                            cadenaCole = cadenaCole & cadenaCole1 & "- " & numColegiado & " " & colegiadoParticipacion & "% DE PARTICIPACION"
                        End If

                        cadenaCole1 = vbNewLine

                    End If

                Next

            End If

            ' The Aparejador paragraph carries the multi-line list; the paragraph's leading of 15
            ' points applies to each of its lines.
            para = New Paragraph(interlineado, "", Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            TextPhrase = New Phrase(NAparejador, FontBold)
            para.Add(TextPhrase)

            TextPhrase = New Phrase(cadenaCole, Font)
            para.Add(TextPhrase)

            documentCert.Add(para)

            para = New Paragraph(interlineado, "", Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            TextPhrase = New Phrase(NPropiedad, FontBold)
            para.Add(TextPhrase)

            TextPhrase = New Phrase(NPropiedad1, Font)
            para.Add(TextPhrase)

            documentCert.Add(para)

            para = New Paragraph(interlineado, "", Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            TextPhrase = New Phrase(NDireccion, FontBold)
            para.Add(TextPhrase)

            TextPhrase = New Phrase(NDireccion1, Font)
            para.Add(TextPhrase)

            documentCert.Add(para)

            para = New Paragraph(interlineado, "", Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            TextPhrase = New Phrase(NEmplazamiento, FontBold)
            para.Add(TextPhrase)

            TextPhrase = New Phrase(NEmplazamiento1, Font)
            para.Add(TextPhrase)

            documentCert.Add(para)

            ' Autor1 was upper-cased earlier; an empty author field prints only the label.
            para = New Paragraph(interlineado, "", Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            TextPhrase = New Phrase(Autor, FontBold)
            para.Add(TextPhrase)

            TextPhrase = New Phrase(Autor1, Font)
            para.Add(TextPhrase)

            documentCert.Add(para)

            documentCert.Add(Chunk.NEWLINE)
            documentCert.Add(Chunk.NEWLINE)

            para = New Paragraph(interlineado, Cuerpo1, Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            documentCert.Add(para)

            documentCert.Add(Chunk.NEWLINE)

            para = New Paragraph(interlineado, Cuerpo2, Font)
            para.Alignment = Element.ALIGN_JUSTIFIED
            ' Indents the a/b/c checklist 30 points so it stands apart from the justified body
            ' text.
            para.IndentationLeft = 30
            documentCert.Add(para)

            documentCert.Add(Chunk.NEWLINE)
            documentCert.Add(Chunk.NEWLINE)
            documentCert.Add(Chunk.NEWLINE)

            para = New Paragraph(interlineado, Cuerpo3, Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            documentCert.Add(para)

            documentCert.Add(Chunk.NEWLINE)

            ' The place-and-date line built at the start closes the page, below the closing
            ' sentence.
            para = New Paragraph(interlineado, Cadena, Font)
            para.Alignment = Element.ALIGN_JUSTIFIED

            documentCert.Add(para)

            Me.Cursor = Cursors.Default

            ' The result is set before closing, so it only reflects success of the steps above.
            oficio_ayto_CORDOBA_PDF = resultadoAccion

            writer.Flush()
            ' Closing the document finalises the PDF and, by iTextSharp's default, also closes
            ' fsCert, which is why the success path never disposes the stream itself.
            documentCert.Close()
            writer = Nothing
            documentCert = Nothing

            ' Runs only after Close, so the viewer opens a complete file.
            Process.Start(nombrearchivo)

        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-314", ex.Message, "oficio ayuntamiento PDF", False)
            Me.Cursor = Cursors.Default
            ' Releases the file lock left by a failed write so a later attempt with the same name
            ' can recreate the file.
            If fsCert IsNot Nothing Then fsCert.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Picks a destination for the documentation certificate, copies the Word template there, and
    ''' passes the path to LaRioja_Certificado_Documentacion_Word.
    ''' </summary>
    Private Sub CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CertificadoDeDepósitoDeDocumentaciónDeControlToolStripMenuItem.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' This temporary name is kept whenever the applicable expediente path is empty, so a
            ' file is always produced somewhere.
            Dim nomfichero As String = funcionesGenerales.NuevoFicheroTemporal("docx")

            ' Digital expedientes use the cloud path, which is joined to "otros" with a backslash.
            ' Others use the desktop path, which is joined without one, so that combined path must
            ' already end in a separator.
            If EsDigital Then

                If L_RutaExpediente_Cloud <> "" Then

                    nomfichero = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    ' The "otros" subfolder is created on demand, because FileCopy needs the
                    ' target directory to exist.
                    If System.IO.Directory.Exists(nomfichero & "\otros") = False Then
                        System.IO.Directory.CreateDirectory(nomfichero & "\otros")
                    End If

                    nomfichero = nomfichero & "\otros\certificado_documentacion.docx"

                End If

            Else

                If L_RutaExpediente_Desktop <> "" Then

                    nomfichero = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If System.IO.Directory.Exists(nomfichero & "otros") = False Then
                        System.IO.Directory.CreateDirectory(nomfichero & "otros")
                    End If

                    nomfichero = nomfichero & "otros\certificado_documentacion.docx"

                End If

            End If

            ' The template from the reports folder is copied first, so the Word routine always
            ' works on a copy at nomfichero.
            FileCopy(variables.G_PathReportsNET & "certificado_documentacion.docx", nomfichero)

            LaRioja_Certificado_Documentacion_Word(nomfichero)

        Catch ex As Exception
            ' Errors from folder creation, copying or the Word step are only logged; the user sees
            ' no message.
            funcionesGenerales.AlmacenarERROR("Incidencia-357-1", ex.Message, "certificado_documentacion", False)
        End Try

        ' Outside the Try, so the cursor is restored whether or not an exception was caught.
        Me.Cursor = Cursors.Default

    End Sub


End Class

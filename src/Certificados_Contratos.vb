' Lists a colegiado's work contracts (expedientes) for a date range and the filters chosen on the
' form, as PDF files written with iTextSharp or as Excel workbooks driven through late-bound COM.
' mostrarcolegiado stores the colegiado code and name, and the Load handler shows them and fills
' the state combo. Every report method first calls busquedaCertificadosObraSQL, which reads the
' form's date pickers, text boxes, radio buttons and combo into one SELECT. It then loads the
' whole result into a DataTable and walks it in order, so that consecutive rows with the same
' expediente or contract number only add owners. PDFs go to a new temporary file that is then
' opened with its default program, while Excel output fills a copy of a template and is then made
' visible.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Public Class Certificados_Contratos
    ''' <summary>
    ''' Colegiado code set by mostrarcolegiado. It is shown in the label and every PDF header, and
    ''' it becomes the CColegiadoOficial filter of the query with its single quotes doubled.
    ''' </summary>
    Dim F_codColegiado As String
    ''' <summary>
    ''' Colegiado name set by mostrarcolegiado. It is shown in the label and PDF headers and is
    ''' appended to every "no results" message.
    ''' </summary>
    Dim F_nombreColegiado As String

    ''' <summary>
    ''' Only stores the two values. It must run before the form's Load event, because Load copies
    ''' them into LblColegiado once, and the Excel reports write that label's text rather than these
    ''' fields.
    ''' </summary>
    Public Sub mostrarcolegiado(codColegiado As String, nombreColegiado As String)
        'Muestra el nombre de colegiado y el codigo de colegiado
        F_codColegiado = codColegiado
        F_nombreColegiado = nombreColegiado
    End Sub
    ''' <summary>
    ''' Shows the colegiado set through mostrarcolegiado and prepares the state combo that
    ''' busquedaCertificadosObraSQL reads for its cestadodigital filter.
    ''' </summary>
    Private Sub Certificados_Contratos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'asigna a la etiqueta los datos del colegiado
        LblColegiado.Text = F_codColegiado + " - " + F_nombreColegiado

        'ESTADO DE VISADOS POR EL MOMENTO SI QUEREMOS QUE SOLO APAREZCAN LOS QUE TIENEN VALOR 1100
        funcionesContratos.LlenarCombo_de_EstadoColegial(Me.cmbcEstadoDigital)
        Me.cmbcEstadoDigital.Items.Add("TODOS")
        ' The selection is set by text. The query reads cmbcEstadoDigital.Text, not the selected
        ' index, so this text is what the first report filters on unless the user changes it.
        Me.cmbcEstadoDigital.Text = "VISADO"


    End Sub

    ''' <summary>
    ''' Draws the report with absolute coordinates on the writer's direct content rather than
    ''' flowing paragraphs. aumento is the y coordinate, in points from the page bottom, of the top
    ''' line of the current expediente block, and every block writes at offsets 0, -20, -30, -50,
    ''' -60, -80 and -90 below it. renglon marks that the first block has been drawn, LastCont holds
    ''' the previous expediente code, and j = 1 means a new page has just been started.
    ''' </summary>
    Public Sub imprimir_CertificadoObra_v1()
        Dim pathplantilla As String
        Dim Sql As String
        Dim dt As DataTable
        Dim cmd As SqlClient.SqlCommand
        Dim i, j As Integer
        Dim Cb As iTextSharp.text.pdf.PdfContentByte
        Dim foto As iTextSharp.text.Image
        Dim doc As iTextSharp.text.Document
        Dim LastCont As String
        Dim renglon, aumento As Integer
        Dim Times_Roman As iTextSharp.text.pdf.BaseFont
        Dim Times_Bold As iTextSharp.text.pdf.BaseFont
        Dim writer As iTextSharp.text.pdf.PdfWriter


        ' NuevoFicheroTemporal supplies the output path. The FileStream below creates the file
        ' with FileShare.None, so no other program can open it until the document is closed at the
        ' end.
        pathplantilla = funcionesGenerales.NuevoFicheroTemporal("pdf")
        ' The SQL reflects the form's current dates, filters and state combo at the moment of the
        ' call.
        Sql = busquedaCertificadosObraSQL()

        ' Any exception from the query, the header image, the fonts or the drawing lands in the
        ' Catch, which only shows its message, so the file is then never opened.
        Try
            dt = New DataTable
            dt.TableName = "tablalectura"
            ' cn is the program's shared connection, and ExecuteReader needs it already open.
            ' dt.Load reads every row into memory before any drawing starts.
            cmd = New SqlClient.SqlCommand(Sql, cn)
            dt.Load(cmd.ExecuteReader)
            ' With zero rows no document is built and only the message in the Else branch is
            ' shown.
            If dt.Rows.Count <> 0 Then

                ' Seleccionamos el tamaño del papel A4, y definimos margenes derecho,izquierdo,arriba,abajo
                doc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 36, 36, 36, 36)
                writer = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(pathplantilla, FileMode.Create, FileAccess.Write, FileShare.None))
                ' The document must be open before the image is added or DirectContent is used.
                doc.Open()

                'Imagen de cabecera
                foto = iTextSharp.text.Image.GetInstance(G_PathReportsNET + "EncabezadoGeneralColegio_v1.jpg")
                ' The image is anchored at x 0 and y 710 and scaled to 24.8 %, so it covers the
                ' top of the page. All text is kept at y 690 or lower so it does not overlap the
                ' image. The same foto object is added again after every page break.
                foto.SetAbsolutePosition(0, 710)
                foto.ScalePercent(24.8)
                doc.Add(foto)

                'cuerpo
                Cb = writer.DirectContent
                ' Despite their names, the Times_* variables hold Helvetica and Helvetica-Bold,
                ' standard fonts that are not embedded, with the CP1252 encoding so that Spanish
                ' accents, "Nº" and the euro sign can be shown.
                Times_Roman = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
                Times_Bold = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA_BOLD, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)

                ' Text operators must sit between BeginText and EndText. Each SetTextMatrix moves
                ' the pen to an absolute x, y for the next ShowText.
                Cb.BeginText()
                Cb.SetFontAndSize(Times_Bold, 12)
                ' The title sits at y 690, just under the image, and the colegiado line at 660,
                ' just above the first block at 640.
                Cb.SetTextMatrix(200, 690)
                Cb.ShowText("CERTIFICADO DE OBRAS")

                Cb.SetFontAndSize(Times_Bold, 10)
                Cb.SetTextMatrix(30, 660)
                Cb.ShowText(F_codColegiado + " - " + F_nombreColegiado)

                Cb.EndText()

                ' These starting values make the first row draw its block at y 640 with no step
                ' and no separator line above it.
                LastCont = ""
                renglon = 0
                j = 0
                aumento = 640
                i = 0
                For Each row As DataRow In dt.Rows

                    ' Page break test, run before each row is drawn. Blocks step down 120 points:
                    ' 640, 520, 400, 280, 160. When the next row starts with aumento at 160, it
                    ' falls in the 40–240 window, so a new page is started. aumento 710 with j = 1
                    ' makes the next step only -20, so the first block on the new page starts at
                    ' 690.
                    If (aumento <= 240) And (aumento >= 40) Then
                        doc.NewPage()
                        foto.SetAbsolutePosition(0, 710)
                        foto.ScalePercent(24.8)
                        doc.Add(foto)
                        aumento = (710)
                        j = 1
                    End If


                    ' A new block starts whenever the trimmed codexpediente differs from the
                    ' previous row's. Rows of one expediente must therefore be adjacent, which the
                    ' ORDER BY codexpediente in the query provides.
                    If LastCont <> Trim(row("codexpediente")) Then

                        ' Only the first expediente takes this branch. It draws at the initial
                        ' aumento of 640 without moving it and without a separator.
                        If renglon = 0 Then
                            Cb.BeginText()

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(30, aumento)
                            Cb.ShowText("Nº EXPEDIENTE")
                            Cb.SetFontAndSize(Times_Roman, 10)
                            Cb.SetTextMatrix(120, aumento)
                            Cb.ShowText(Trim(row("codexpediente")))

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(30, aumento - 20)
                            Cb.ShowText("Visado")
                            Cb.SetTextMatrix(80, aumento - 20)
                            Cb.ShowText("Nº Visado")
                            Cb.SetTextMatrix(150, aumento - 20)
                            Cb.ShowText("Norma")
                            Cb.SetTextMatrix(200, aumento - 20)
                            Cb.ShowText("Tipo de Encargo")
                            Cb.SetTextMatrix(500, aumento - 20)
                            Cb.ShowText("Presupuesto")

                            Cb.SetFontAndSize(Times_Roman, 10)
                            Cb.SetTextMatrix(30, aumento - 30)
                            ' Trim turns the visar value into text and VB converts it back to
                            ' Boolean for the If, so a True column prints SI and a False one
                            ' prints NO.
                            If Trim(row("visar")) Then
                                Cb.ShowText("SI")
                            Else
                                Cb.ShowText("NO")
                            End If

                            ' Nullable columns are drawn only when present, leaving the place
                            ' under their heading blank; the headings themselves are always drawn.
                            If Not IsDBNull(row("codvisado")) Then
                                Cb.SetTextMatrix(80, aumento - 30)
                                Cb.ShowText(Trim(row("codvisado")))
                            End If
                            If Not IsDBNull(row("norma")) Then
                                Cb.SetTextMatrix(150, aumento - 30)
                                Cb.ShowText(Trim(row("norma")))
                            End If
                            If Not IsDBNull(row("clasetrabajo")) Then
                                Cb.SetTextMatrix(200, aumento - 30)
                                Cb.ShowText(Trim(row("clasetrabajo")))
                            End If
                            If Not IsDBNull(row("presupuesto")) Then
                                ' Alignment 2 right-aligns the budget so it ends at x 560. The
                                ' format adds thousands grouping, two decimals and the euro sign
                                ' using the current culture, so 1234567.5 prints as 1.234.567,50 €
                                ' under a Spanish culture.
                                Cb.ShowTextAligned(2, Format(row("presupuesto"), "##,##0.00 €"), 560, aumento - 30, 0)
                            End If

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(80, aumento - 50)
                            Cb.ShowText("Emplazamiento")
                            Cb.SetTextMatrix(380, aumento - 50)
                            Cb.ShowText("Municipio")
                            Cb.SetFontAndSize(Times_Roman, 10)
                            If Not IsDBNull(row("emplazamiento")) Then
                                Cb.SetTextMatrix(80, aumento - 60)
                                Cb.ShowText(Trim(row("emplazamiento")))
                            End If
                            If Not IsDBNull(row("municipio")) Then
                                Cb.SetTextMatrix(380, aumento - 60)
                                Cb.ShowText(Trim(row("municipio")))
                            End If

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(80, aumento - 80)
                            Cb.ShowText("Propietarios")
                            Cb.SetTextMatrix(380, aumento - 80)
                            Cb.ShowText("CIF")
                            Cb.SetFontAndSize(Times_Roman, 10)
                            If Not IsDBNull(row("nombre")) Then
                                Cb.SetTextMatrix(80, aumento - 90)
                                Cb.ShowText(Trim(row("nombre")))
                            End If
                            If Not IsDBNull(row("cif")) Then
                                Cb.SetTextMatrix(380, aumento - 90)
                                Cb.ShowText(Trim(row("cif")))
                            End If
                            Cb.EndText()

                            ' From now on every new expediente takes the Else branch, which steps
                            ' aumento and draws a separator line.
                            renglon = 1
                            LastCont = Trim(row("codexpediente"))
                        Else
                            ' The step depends on the page state. Right after a page break (j = 1)
                            ' it is -20, giving 710 - 20 = 690. Otherwise it is -120: the 90
                            ' points a block occupies plus a 30-point gap. For example, a second
                            ' expediente after one at 640 starts at 520.
                            If j = 1 Then
                                aumento = aumento - 20
                                j = 0
                            Else
                                aumento = aumento - 120
                            End If
                            ' The separator is drawn 20 points above the new block, from x 30 to
                            ' 570. It is skipped when the block starts at 690, the top of a fresh
                            ' page, because the line would land at 710 where the header image
                            ' begins.
                            If aumento <> 690 Then
                                Cb.SetLineWidth(0.75)
                                Cb.MoveTo(30, aumento + 20)
                                Cb.LineTo(570, aumento + 20)
                                Cb.Stroke()
                            End If


                            Cb.BeginText()

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(30, aumento)
                            Cb.ShowText("Nº EXPEDIENTE")
                            Cb.SetFontAndSize(Times_Roman, 10)
                            Cb.SetTextMatrix(120, aumento)
                            Cb.ShowText(Trim(row("codexpediente")))

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(30, aumento - 20)
                            Cb.ShowText("Visado")
                            Cb.SetTextMatrix(80, aumento - 20)
                            Cb.ShowText("Nº Visado")
                            Cb.SetTextMatrix(150, aumento - 20)
                            Cb.ShowText("Norma")
                            Cb.SetTextMatrix(200, aumento - 20)
                            Cb.ShowText("Tipo de Encargo")
                            Cb.SetTextMatrix(500, aumento - 20)
                            Cb.ShowText("Presupuesto")

                            Cb.SetFontAndSize(Times_Roman, 10)
                            Cb.SetTextMatrix(30, aumento - 30)
                            ' This repeats the first block's layout at the new aumento. Here visar
                            ' is tested as it comes from the row, without Trim.
                            If row("visar") Then
                                Cb.ShowText("SI")
                            Else
                                Cb.ShowText("NO")
                            End If

                            If Not IsDBNull(row("codvisado")) Then
                                Cb.SetTextMatrix(80, aumento - 30)
                                Cb.ShowText(Trim(row("codvisado")))
                            End If
                            If Not IsDBNull(row("norma")) Then
                                Cb.SetTextMatrix(150, aumento - 30)
                                Cb.ShowText(Trim(row("norma")))
                            End If
                            If Not IsDBNull((row("clasetrabajo"))) Then
                                Cb.SetTextMatrix(200, aumento - 30)
                                Cb.ShowText(Trim(row("clasetrabajo")))
                            End If

                            If Not IsDBNull(row("presupuesto")) Then
                                Cb.ShowTextAligned(2, Format(row("presupuesto"), "##,##0.00 €"), 560, aumento - 30, 0)
                            End If

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(80, aumento - 50)
                            Cb.ShowText("Emplazamiento")
                            Cb.SetTextMatrix(380, aumento - 50)
                            Cb.ShowText("Municipio")
                            Cb.SetFontAndSize(Times_Roman, 10)
                            If Not IsDBNull(row("emplazamiento")) Then
                                Cb.SetTextMatrix(80, aumento - 60)
                                Cb.ShowText(Trim(row("emplazamiento")))
                            End If
                            If Not IsDBNull(row("municipio")) Then
                                Cb.SetTextMatrix(380, aumento - 60)
                                Cb.ShowText(Trim(row("municipio")))
                            End If

                            Cb.SetFontAndSize(Times_Bold, 10)
                            Cb.SetTextMatrix(80, aumento - 80)
                            Cb.ShowText("Propietarios")
                            Cb.SetTextMatrix(380, aumento - 80)
                            Cb.ShowText("CIF")
                            Cb.SetFontAndSize(Times_Roman, 10)
                            If Not IsDBNull(row("nombre")) Then
                                Cb.SetTextMatrix(80, aumento - 90)
                                Cb.ShowText(Trim(row("nombre")))
                            End If
                            If Not IsDBNull(row("cif")) Then
                                Cb.SetTextMatrix(380, aumento - 90)
                                Cb.ShowText(Trim(row("cif")))
                            End If
                            Cb.EndText()

                            LastCont = Trim(row("codexpediente"))
                        End If
                    Else
                        ' Same expediente as the previous row, so only another owner name and CIF
                        ' are written. If the page has just been broken, the owner is written at
                        ' the top (710 - 20 = 690), and aumento is then raised by 90 to 780. That
                        ' way the -90 offset used by the next owner rows lands just below it: 780
                        ' - 10 - 90 = 680.
                        If j = 1 Then
                            aumento = aumento - 20
                            Cb.BeginText()
                            Cb.SetFontAndSize(Times_Roman, 10)
                            If Not IsDBNull(row("nombre")) Then
                                Cb.SetTextMatrix(80, aumento)
                                Cb.ShowText(Trim(row("nombre")))
                            End If
                            If Not IsDBNull(row("cif")) Then
                                Cb.SetTextMatrix(380, aumento)
                                Cb.ShowText(Trim(row("cif")))
                            End If
                            Cb.EndText()
                            j = 0
                            aumento = aumento + 90
                        Else

                            ' Each extra owner moves aumento down 10 and is drawn at aumento - 90,
                            ' which is 10 points below the previous owner line. For a block at
                            ' 520, owners go to 430, 420, 410, and the next block's -120 step
                            ' starts from the lowered aumento, so extra owners push it down too.
                            aumento = aumento - 10
                            Cb.BeginText()
                            Cb.SetFontAndSize(Times_Roman, 10)
                            If Not IsDBNull(row("nombre")) Then
                                Cb.SetTextMatrix(80, aumento - 90)
                                Cb.ShowText(Trim(row("nombre")))
                            End If
                            If Not IsDBNull(row("cif")) Then
                                Cb.SetTextMatrix(380, aumento - 90)
                                Cb.ShowText(Trim(row("cif")))
                            End If
                            Cb.EndText()
                        End If
                    End If

                Next

                ' Closing the document completes the PDF. The writer is closed after it, and the
                ' file can only be opened once both are closed.
                writer.Flush()
                doc.Close()
                writer.Close()

                writer = Nothing
                doc = Nothing
                Cb = Nothing

                ' Opens the finished PDF with the program the system associates with .pdf files.
                Process.Start(pathplantilla)
            Else
                MsgBox("No se han encontrado certificados de obra con estos criterios, del colegiado " + F_nombreColegiado, MsgBoxStyle.Critical, "Certificados Obra")

            End If
        Catch EX As Exception
            ' Only the exception text is shown; nothing is logged and the partly written file is
            ' not opened.
            MsgBox("Incidencia " + EX.Message, MsgBoxStyle.Critical, "Certificados Obra")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same listing as flowing paragraphs, so iText wraps lines and breaks pages itself.
    ''' Each expediente becomes four paragraphs (header, encargo, site and municipality, owners),
    ''' with a horizontal rule before every expediente except the first. A total and the date range
    ''' close the report.
    ''' </summary>
    Public Sub imprimir_CertificadoObra_v2()
        ' Arial is loaded from the fuentes folder under the reports path and embedded with CP1252.
        ' This runs before the Try, so a missing font file raises an exception in the caller
        ' instead of showing the message box.
        Dim fuente_Arial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        Dim colorTexto As iTextSharp.text.BaseColor = iTextSharp.text.BaseColor.BLACK
        Dim L_fuenteCuerpo As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 10, iTextSharp.text.Font.NORMAL, colorTexto)
        Dim L_fuenteCuerpo_N As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 10, iTextSharp.text.Font.BOLD, colorTexto)
        Dim L_fuenteCabecera As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 12, iTextSharp.text.Font.NORMAL, colorTexto)

        Dim pathplantilla As String
        Dim Sql As String
        Dim dt As DataTable
        Dim cmd As SqlClient.SqlCommand
        Dim i, j, num_contratos As Integer
        Dim Cb As iTextSharp.text.pdf.PdfContentByte
        Dim doc As iTextSharp.text.Document
        Dim event_pie As itsEvents
        Dim LastCont As String
        Dim writer As iTextSharp.text.pdf.PdfWriter
        Dim piedePagina As iTextSharp.text.Paragraph
        Dim idx_DataTable As Integer
        Dim linea_Cabecera As String
        Dim linea_Encargo As String
        Dim linea_Desc_Obra As String
        Dim linea_Propietarios As String
        Dim Linea As Integer
        Dim primero As Integer
        Dim Fechatmp As String

        pathplantilla = funcionesGenerales.NuevoFicheroTemporal("pdf")
        Sql = busquedaCertificadosObraSQL()
        Try

            dt = New DataTable
            dt.TableName = "tablalectura"
            cmd = New SqlClient.SqlCommand(Sql, cn)
            dt.Load(cmd.ExecuteReader)

            If dt.Rows.Count <> 0 Then
                doc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 36, 36, 36, 36)
                ' The output file is created here with exclusive access, as in the
                ' absolute-position version.
                writer = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(pathplantilla, FileMode.Create, FileAccess.Write, FileShare.None))

                'Creamos el evento
                event_pie = New itsEvents()
                'Lo añadimos al PdfWriter
                writer.PageEvent = event_pie

                ' Paragraphs added from here are laid out inside the 36-point margins.
                doc.Open()

                'cuerpo
                Cb = writer.DirectContent


                'CABECERA
                piedePagina = New iTextSharp.text.Paragraph(15.0F, "CERTIFICADO DE OBRAS")
                ' A negative SpacingBefore pulls the title 45 points up from where the top margin
                ' would place it.
                piedePagina.SpacingBefore = -45.0F    ' le deja 2 lineas de espacio arriba
                piedePagina.Alignment = Element.ALIGN_CENTER
                doc.Add(piedePagina)
                ' Chunk.NEWLINE adds an empty line after the title and after the colegiado line,
                ' separating them from the first expediente.
                doc.Add(Chunk.NEWLINE)
                ' 
                piedePagina = New iTextSharp.text.Paragraph(15.0F, F_codColegiado + " - " + F_nombreColegiado)
                piedePagina.Alignment = Element.ALIGN_LEFT
                doc.Add(piedePagina)
                doc.Add(Chunk.NEWLINE)

                'Visar(1000), Visado(1200), Reg(1300)
                num_contratos = 0
                LastCont = ""
                j = 0 : num_contratos = 0


                Linea = 0
                primero = 0
                idx_DataTable = 640
                ' The total printed at the end is the number of rows read, not the number of times
                ' the expediente changes.
                num_contratos = dt.Rows.Count
                For Each row As DataRow In dt.Rows

                    'cambio de numero de Expediente
                    If LastCont <> Trim(row("codexpediente")) Then

                        ' primero is 0 only for the first expediente, which is written without the
                        ' separator rule that precedes every later one.
                        If primero = 0 Then ' la 1ª vez que ejecuta este codigo
                            linea_Cabecera = "Nº EXPEDIENTE: " & row("CodExpediente")
                            ' The procedure label is VISADO when both visar and cctp are true,
                            ' otherwise REGISTRADO when visar and cchkredap are true, and nothing
                            ' when neither pair holds.
                            If Trim(row("visar")) And row("cctp") Then
                                linea_Cabecera = linea_Cabecera + "     VISADO"
                            Else
                                If Trim(row("visar")) And row("cchkredap") Then
                                    linea_Cabecera = linea_Cabecera + "     REGISTRADO"
                                End If
                            End If

                            If Not IsDBNull(row("presupuesto")) Then
                                ' The budget uses thousands grouping, two decimals and the euro
                                ' sign, following the current culture.
                                linea_Cabecera = linea_Cabecera + "     Presupuesto: " + Format(row("presupuesto"), "##,##0.00 €")
                            End If

                            If Not IsDBNull(row("fechacertificado")) Then
                                ' "dd/MM/yyy" gives day, month and a year of at least three
                                ' digits, so a four-digit year prints in full.
                                linea_Cabecera = linea_Cabecera + "     CFO: " + Format(row("FechaCertificado"), "dd/MM/yyy")
                            End If

                            If Not IsDBNull(row("clasetrabajo")) Then
                                linea_Encargo = "ENCARGO: " + Trim(row("clasetrabajo"))
                            End If

                            If Not IsDBNull(row("emplazamiento")) Then
                                linea_Desc_Obra = "EMPLAZAMIENTO: " + Trim(row("emplazamiento"))
                            End If
                            If Not IsDBNull(row("municipio")) Then
                                ' The municipality is appended to the site text on the same line,
                                ' after the word MUNICIPIO.
                                linea_Desc_Obra = linea_Desc_Obra + " MUNICIPIO: " + Trim(row("municipio"))
                            End If

                            If Not IsDBNull(row("cif")) Then
                                ' Owners are written as the CIF in brackets followed by the
                                ' trimmed name.
                                linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                            End If
                            If Not IsDBNull(row("nombre")) Then
                                linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                            End If
                            ' E S C R I B I M O S   L I N E A S
                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Cabecera, L_fuenteCuerpo)
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Encargo, L_fuenteCuerpo)
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Desc_Obra, L_fuenteCuerpo)
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            primero = 1
                            ' Saving the trimmed code lets the next rows of the same expediente
                            ' fall into the owners-only branch.
                            LastCont = Trim(row("codexpediente"))
                        Else
                            '---------------------------

                            Dim lineaSeparador As New iTextSharp.text.pdf.draw.LineSeparator(0.5F, 100.0F, colorTexto, Element.ALIGN_CENTER, -2)
                            doc.Add(lineaSeparador)
                            doc.Add(Chunk.NEWLINE)

                            'A-baja linea

                            linea_Cabecera = "Nº EXPEDIENTE: " & row("CodExpediente")
                            If Trim(row("visar")) And row("cctp") Then
                                linea_Cabecera = linea_Cabecera + "     VISADO"
                            Else
                                If Trim(row("visar")) And row("cchkredap") Then
                                    linea_Cabecera = linea_Cabecera + "     REGISTRADO"
                                End If
                            End If
                            If Not IsDBNull(row("presupuesto")) Then
                                linea_Cabecera = linea_Cabecera + "     Presupuesto: " + Format(row("presupuesto"), "##,##0.00 €")
                            End If
                            If Not IsDBNull(row("fechacertificado")) Then
                                linea_Cabecera = linea_Cabecera + "     CFO: " + Format(row("FechaCertificado"), "dd/MM/yyy")
                            End If

                            If Not IsDBNull(row("clasetrabajo")) Then
                                linea_Encargo = "ENCARGO: " + Trim(row("clasetrabajo"))
                            End If
                            If Not IsDBNull(row("emplazamiento")) Then
                                linea_Desc_Obra = "EMPLAZAMIENTO: " + Trim(row("emplazamiento"))
                            End If
                            If Not IsDBNull(row("municipio")) Then
                                linea_Desc_Obra = linea_Desc_Obra + " MUNICIPIO: " + Trim(row("municipio"))
                            End If

                            If Not IsDBNull(row("cif")) Then
                                linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                            End If

                            If Not IsDBNull(row("nombre")) Then
                                linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                            End If
                            ' The paragraph order (header, encargo, site, owners) is the same as
                            ' for the first expediente.
                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Cabecera, L_fuenteCuerpo)   ' CABECERA DE EXPEDIENTE
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Encargo, L_fuenteCuerpo)  ' ENCARGO
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Desc_Obra, L_fuenteCuerpo)  '  EMPLAZAMIENTO Y MUNICIPIO
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)  ' PROPIETARIOS
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)

                            LastCont = Trim(row("codexpediente"))
                        End If
                    Else
                        ' misma numeracion de expediente
                        If Linea = 1 Then
                            idx_DataTable = idx_DataTable - 20
                            If Not IsDBNull(row("cif")) Then
                                linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                            End If
                            If Not IsDBNull(row("nombre")) Then
                                linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                            End If
                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)  ' PROPIETARIOS  ----------------------
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)
                            Linea = 0
                            idx_DataTable = idx_DataTable + 90
                        Else
                            ' A further row of the same expediente adds only a new PROPIETARIO(S)
                            ' paragraph under the previous one.
                            idx_DataTable = idx_DataTable - 10
                            If Not IsDBNull(row("cif")) Then
                                linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                            End If
                            If Not IsDBNull(row("nombre")) Then
                                linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                            End If
                            piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)  ' PROPIETARIOS  ----------------------
                            piedePagina.Alignment = Element.ALIGN_LEFT
                            doc.Add(piedePagina)
                        End If
                    End If
                Next row
                ' Imprimimos total contratos desde hasta.-
                For i = 0 To 3 Step 1
                    doc.Add(iTextSharp.text.Chunk.NEWLINE)
                Next
                ' The total and the date range use the bold body font and are centred.
                piedePagina = New iTextSharp.text.Paragraph(10.0F, "Total: " + CStr(num_contratos) + " contratos.", L_fuenteCuerpo_N)
                piedePagina.Alignment = Element.ALIGN_CENTER
                doc.Add(piedePagina)
                doc.Add(Chunk.NEWLINE)
                ' The range is shown from the date pickers' display text, while the query used
                ' their Value formatted as dd/MM/yyyy, so both come from the same controls.
                piedePagina = New iTextSharp.text.Paragraph(10.0F, "Desde " + DTPincio.Text + " hasta " + DTPfin.Text, L_fuenteCuerpo_N)
                piedePagina.Alignment = Element.ALIGN_CENTER
                doc.Add(piedePagina)

                ' Closing the document completes the PDF, which is only then opened with the
                ' system's default viewer.
                writer.Flush()
                doc.Close()
                writer.Close()
                writer = Nothing
                doc = Nothing
                Cb = Nothing
                Process.Start(pathplantilla)
            Else
                MsgBox("No se han encontrado certificados de obra con estos criterios, del colegiado " + F_nombreColegiado, MsgBoxStyle.Critical, "Certificados Obra")
            End If
        Catch EX As Exception
            ' Any failure after the font was loaded is only reported through the message box, and
            ' the file is not opened.
            MsgBox("Incidencia " + EX.Message, MsgBoxStyle.Critical, "Certificados Obra")
        End Try
    End Sub

    ''' <summary>
    ''' Same paragraph layout as imprimir_CertificadoObra_v2, with different grouping and header
    ''' content. It groups rows by NCONTRATO, adds the contract state description and a "Tramite"
    ''' label, and moves the budget to a second line. The budget gets a pts or € suffix chosen from
    ''' the visado date.
    ''' </summary>
    Public Sub imprimir_CertificadoObra_v2_Navarra()
        Dim fuente_Arial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        Dim colorTexto As iTextSharp.text.BaseColor = iTextSharp.text.BaseColor.BLACK
        Dim L_fuenteCuerpo As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 10, iTextSharp.text.Font.NORMAL, colorTexto)
        Dim L_fuenteCuerpo_N As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 10, iTextSharp.text.Font.BOLD, colorTexto)
        Dim L_fuenteCabecera As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 12, iTextSharp.text.Font.NORMAL, colorTexto)

        Dim pathplantilla As String
        Dim Sql As String
        Dim dt As DataTable
        Dim cmd As SqlClient.SqlCommand
        Dim i, j, num_contratos As Integer
        Dim Cb As iTextSharp.text.pdf.PdfContentByte
        Dim doc As iTextSharp.text.Document
        Dim event_pie As itsEvents
        Dim LastCont As String
        Dim writer As iTextSharp.text.pdf.PdfWriter
        Dim piedePagina As iTextSharp.text.Paragraph
        Dim idx_DataTable As Integer
        Dim linea_Cabecera As String
        Dim linea_Encargo As String
        Dim linea_Desc_Obra As String
        Dim linea_Propietarios As String
        Dim Linea As Integer
        Dim primero As Integer
        Dim Estado As String
        Dim descripEstado As String

        ' A new temporary PDF path is requested for each run.
        pathplantilla = funcionesGenerales.NuevoFicheroTemporal("pdf")

        Sql = busquedaCertificadosObraSQL()
        Try

        Catch ex As Exception

        End Try

        ' The query, the PDF build and the opening of the file run with no exception handler here,
        ' so any exception reaches the caller.
        dt = New DataTable
        dt.TableName = "tablalectura"
        cmd = New SqlClient.SqlCommand(Sql, cn)
        dt.Load(cmd.ExecuteReader)


        If dt.Rows.Count <> 0 Then
            doc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 36, 36, 36, 36)
            writer = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(pathplantilla, FileMode.Create, FileAccess.Write, FileShare.None))

            'Creamos el evento
            event_pie = New itsEvents()
            'Lo añadimos al PdfWriter
            writer.PageEvent = event_pie

            doc.Open()

            'cuerpo
            Cb = writer.DirectContent


            'CABECERA
            piedePagina = New iTextSharp.text.Paragraph(15.0F, "CERTIFICADO DE OBRAS")
            piedePagina.SpacingBefore = -45.0F    ' le deja 2 lineas de espacio arriba
            piedePagina.Alignment = Element.ALIGN_CENTER
            doc.Add(piedePagina)
            doc.Add(Chunk.NEWLINE)
            ' 
            piedePagina = New iTextSharp.text.Paragraph(15.0F, F_codColegiado + " - " + F_nombreColegiado)
            piedePagina.Alignment = Element.ALIGN_LEFT
            doc.Add(piedePagina)
            doc.Add(Chunk.NEWLINE)

            'Visar(1000), Visado(1200), Reg(1300)
            num_contratos = 0
            LastCont = ""
            j = 0 : num_contratos = 0


            Linea = 0
            primero = 0
            idx_DataTable = 640
            num_contratos = dt.Rows.Count
            ' num_contratos was set just above to the full row count, so extra owner rows count
            ' toward the printed total as well.
            For Each row As DataRow In dt.Rows

                'cambio de numero de Expediente
                If LastCont <> Trim(row("NCONTRATO")) Then

                    If primero = 0 Then ' la 1ª vez que ejecuta este codigo
                        linea_Cabecera = "Nº EXPEDIENTE: " & row("CodExpediente")
                        descripEstado = " - "
                        ' A DBNull state keeps the " - " placeholder. Otherwise the numeric code
                        ' is converted with CInt and turned into text by F_EstadoContrato_1.
                        If Not IsDBNull(row("cestadodigital")) Then
                            descripEstado = funcionesContratos.F_EstadoContrato_1(CInt(row("cestadodigital")))
                        End If
                        linea_Cabecera = linea_Cabecera + "  Estado: " + descripEstado

                        If Trim(row("visar")) And row("cctp") Then
                            linea_Cabecera = linea_Cabecera + "  Tramite: Visado"
                        Else
                            If Trim(row("visar")) And row("cchkredap") Then
                                linea_Cabecera = linea_Cabecera + "  Tramite: Registrado"
                            End If
                        End If
                        ' vbNewLine inside the paragraph text starts a second line in the same
                        ' paragraph, so the budget and CFO date appear under the expediente and
                        ' state.
                        linea_Cabecera = linea_Cabecera + vbNewLine

                        If Not IsDBNull(row("presupuesto")) Then
                            ' The format has no currency symbol here because the unit is added
                            ' separately from the visado date.
                            linea_Cabecera = linea_Cabecera + "Presupuesto: " + Format(row("presupuesto"), "##,##0.00")
                        End If

                        ' PTS/€
                        If Not IsDBNull(row("fechavisado")) Then
                            ' The DataRow value is compared with a string literal using late
                            ' binding, which converts the literal to a date in the current
                            ' culture. Visado dates before it get " pts" and later ones " €". The
                            ' literal has equal day and month, so day-first and month-first
                            ' cultures read it the same way.
                            If row("fechavisado") < "1/1/2002" Then
                                linea_Cabecera = linea_Cabecera + " pts"
                            Else
                                linea_Cabecera = linea_Cabecera + " €"
                            End If
                        End If

                        If Not IsDBNull(row("fechacertificado")) Then
                            linea_Cabecera = linea_Cabecera + "     CFO: " + Format(row("FechaCertificado"), "dd/MM/yyy")
                        End If

                        If Not IsDBNull(row("clasetrabajo")) Then
                            linea_Encargo = "ENCARGO: " + Trim(row("clasetrabajo"))
                        End If

                        If Not IsDBNull(row("emplazamiento")) Then
                            linea_Desc_Obra = "EMPLAZAMIENTO: " + Trim(row("emplazamiento"))
                        End If
                        If Not IsDBNull(row("municipio")) Then
                            linea_Desc_Obra = linea_Desc_Obra + " MUNICIPIO: " + Trim(row("municipio"))
                        End If

                        If Not IsDBNull(row("cif")) Then
                            linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        End If
                        If Not IsDBNull(row("nombre")) Then
                            linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                        End If
                        ' E S C R I B I M O S   L I N E A S
                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Cabecera, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Encargo, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Desc_Obra, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        primero = 1
                        ' The trimmed contract number marks the group, so later rows with the same
                        ' NCONTRATO only add owners.
                        LastCont = Trim(row("NCONTRATO"))
                    Else
                        '---------------------------

                        Dim lineaSeparador As New iTextSharp.text.pdf.draw.LineSeparator(0.5F, 100.0F, colorTexto, Element.ALIGN_CENTER, -2)
                        doc.Add(lineaSeparador)
                        doc.Add(Chunk.NEWLINE)

                        'A-baja linea

                        linea_Cabecera = "Nº EXPEDIENTE: " & row("CodExpediente")
                        ' This placeholder has no spaces, unlike the one used for the first
                        ' contract.
                        descripEstado = "-"
                        If Not IsDBNull(row("cestadodigital")) Then
                            descripEstado = funcionesContratos.F_EstadoContrato_1(CInt(row("cestadodigital")))
                        End If
                        linea_Cabecera = linea_Cabecera + "  Estado: " + descripEstado

                        If Trim(row("visar")) And row("cctp") Then
                            linea_Cabecera = linea_Cabecera + "  Tramite: Visado"
                        Else
                            If Trim(row("visar")) And row("cchkredap") Then
                                linea_Cabecera = linea_Cabecera + "  Tramite: Registrado"
                            End If
                        End If
                        linea_Cabecera = linea_Cabecera + vbNewLine
                        If Not IsDBNull(row("presupuesto")) Then
                            linea_Cabecera = linea_Cabecera + "Presupuesto: " + Format(row("presupuesto"), "##,##0.00")
                        End If

                        ' PTS/€
                        If Not IsDBNull(row("fechavisado")) Then
                            If row("fechavisado") < "1/1/2002" Then
                                linea_Cabecera = linea_Cabecera + " pts"
                            Else
                                linea_Cabecera = linea_Cabecera + " €"
                            End If
                        End If

                        If Not IsDBNull(row("fechacertificado")) Then
                            linea_Cabecera = linea_Cabecera + "     CFO: " + Format(row("FechaCertificado"), "dd/MM/yyy")
                        End If

                        If Not IsDBNull(row("clasetrabajo")) Then
                            linea_Encargo = "ENCARGO: " + Trim(row("clasetrabajo"))
                        End If
                        If Not IsDBNull(row("emplazamiento")) Then
                            linea_Desc_Obra = "EMPLAZAMIENTO: " + Trim(row("emplazamiento"))
                        End If
                        If Not IsDBNull(row("municipio")) Then
                            linea_Desc_Obra = linea_Desc_Obra + " MUNICIPIO: " + Trim(row("municipio"))
                        End If

                        If Not IsDBNull(row("cif")) Then
                            linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        End If

                        If Not IsDBNull(row("nombre")) Then
                            linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                        End If
                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Cabecera, L_fuenteCuerpo)   ' CABECERA DE EXPEDIENTE
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Encargo, L_fuenteCuerpo)  ' ENCARGO
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Desc_Obra, L_fuenteCuerpo)  '  EMPLAZAMIENTO Y MUNICIPIO
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)  ' PROPIETARIOS
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        LastCont = Trim(row("NCONTRATO"))
                    End If
                Else
                    ' misma numeracion de expediente
                    If Linea = 1 Then
                        idx_DataTable = idx_DataTable - 20
                        If Not IsDBNull(row("cif")) Then
                            linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        End If
                        If Not IsDBNull(row("nombre")) Then
                            linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                        End If
                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)  ' PROPIETARIOS  ----------------------
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)
                        Linea = 0
                        idx_DataTable = idx_DataTable + 90
                    Else
                        ' Another row of the same contract adds one more PROPIETARIO(S) paragraph.
                        idx_DataTable = idx_DataTable - 10
                        If Not IsDBNull(row("cif")) Then
                            linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        End If
                        If Not IsDBNull(row("nombre")) Then
                            linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                        End If
                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)  ' PROPIETARIOS  ----------------------
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)
                    End If
                End If
            Next row
            'Salto Pagina + Total Nº Contratos
            For i = 0 To 3 Step 1
                doc.Add(iTextSharp.text.Chunk.NEWLINE)
            Next
            piedePagina = New iTextSharp.text.Paragraph(10.0F, "Total: " + CStr(num_contratos) + " contratos.", L_fuenteCuerpo_N)
            piedePagina.Alignment = Element.ALIGN_CENTER
            doc.Add(piedePagina)

            doc.Add(Chunk.NEWLINE)
            piedePagina = New iTextSharp.text.Paragraph(10.0F, "Desde " + DTPincio.Text + " hasta " + DTPfin.Text, L_fuenteCuerpo_N)
            piedePagina.Alignment = Element.ALIGN_CENTER
            doc.Add(piedePagina)

            writer.Flush()
            doc.Close()
            writer.Close()
            writer = Nothing
            doc = Nothing
            Cb = Nothing
            ' Opens the PDF with the default viewer only after the document and writer are closed.
            Process.Start(pathplantilla)
        Else
            ' No rows: no document is created and the user sees this message.
            MsgBox("No se han encontrado certificados de obra con estos criterios, del colegiado " + F_nombreColegiado, MsgBoxStyle.Critical, "Certificados Obra")
        End If
    End Sub

    ''' <summary>
    ''' Fills a copy of the horizontal A4 Excel template through Excel automation, writing one sheet
    ''' row per NCONTRATO with 16 columns. The colegiado label goes in row 3, headings in row 4, and
    ''' contracts from row 5. Further rows of the same contract only change the owners column, and
    ''' Excel is made visible at the end and left open for the user.
    ''' </summary>
    Public Sub imprimir_CertificadoObra_Excel()
        Dim fichero As String
        Dim contraro As String = ""
        Dim cadenaNombre As String = ""
        Dim cadenaApellidos As String = ""

        Dim cadenaAutores As String

        Dim cadenaTI As String
        Dim cadenaTO As String

        Dim cadenaNorma As String
        Dim cadenaVisado As String = ""

        Const xlContinuous As Integer = 1
        Const xlThin As Integer = 2
        Const xlAutomatic As Integer = -4105

        fichero = NuevoFicheroTemporal("xls")

        Dim misheets As Object
        Dim miexcel As Object
        Dim mibook As Object

        Dim soloVisado As Boolean

        Dim pathplantilla As String
        Dim Sql As String
        Dim dt As DataTable
        Dim cmd As SqlClient.SqlCommand


        Dim numberOfRecords As Integer
        Dim x As Integer = 3

        Dim Encontrada As Boolean
        Dim estado As String

        Try

            ' CopiaPlantilla copies the template from the reports folder, so the original template
            ' is never written to.
            pathplantilla = funcionesGenerales.CopiaPlantilla(G_PathReportsNET + "plant_a4_hor.xls", "xls")

            ' CreateObject starts Excel through COM, so Excel must be installed. miexcel, mibook
            ' and misheets are Object, so every call on them is resolved at run time.
            miexcel = CreateObject("Excel.Application")
            mibook = miexcel.Workbooks.Open(pathplantilla)
            ' The template must contain a sheet named Hoja1, or this call throws and the error
            ' goes to the Catch.
            misheets = miexcel.Worksheets("Hoja1")
            ' Excel stays hidden while the cells are written and is shown only after the last row.
            miexcel.Visible = False

            dt = New DataTable
            dt.TableName = "tablalectura"
            Sql = busquedaCertificadosObraSQL()

            cmd = New SqlClient.SqlCommand(Sql, cn)
            dt.Load(cmd.ExecuteReader)

            If dt.Rows.Count <> 0 Then

                misheets.Cells(4, 1) = "ESTADO"
                misheets.Cells(4, 2) = "TRAMITE"
                misheets.Cells(4, 3) = "FECHA ENTRADA"
                misheets.Cells(4, 4) = "CÓDIGO REGISTRO"
                misheets.Cells(4, 5) = "CÓDIGO OBRA"
                misheets.Cells(4, 6) = "CÓDIGO VISADO"
                misheets.Cells(4, 7) = "PRESUPUESTO"
                misheets.Cells(4, 8) = "SUPERFICIE"
                misheets.Cells(4, 9) = "PROPIETARIOS"
                misheets.Cells(4, 10) = "INTERVENCIÓN PROFESIONAL"
                misheets.Cells(4, 11) = "TI"
                misheets.Cells(4, 12) = "TO"
                misheets.Cells(4, 13) = "MUNICIPIO"
                misheets.Cells(4, 14) = "EMPLAZAMIENTO"
                misheets.Cells(4, 15) = "FECHA C.F.O."
                misheets.Cells(4, 16) = "% PARTICIPACIÓN"

                ' Bold covers row 3 (colegiado) and row 4 (headings) across columns A to V, which
                ' is 22 columns.
                misheets.Range("A3:V4").Font.Bold = True

                numberOfRecords = dt.Rows.Count
                ' The colegiado line comes from the label set in the Load handler, not from the
                ' fields.
                misheets.Cells(3, 1) = LblColegiado.Text
                ' x starts at 4 and is incremented before each new contract is written, so the
                ' first contract lands on row 5.
                x = 4
                For Each row As DataRow In dt.Rows

                    Encontrada = False

                    ' A change of trimmed NCONTRATO starts a new sheet row and clears the owner
                    ' name buffers.
                    If contraro <> Trim(row("NCONTRATO")) Then
                        x = x + 1
                        cadenaNombre = ""
                        cadenaApellidos = ""
                        contraro = Trim(row("NCONTRATO"))

                        estado = "-"

                        ' A DBNull state keeps "-". Otherwise the code is converted to its
                        ' description by F_EstadoContrato_1.
                        If Not IsDBNull(row("cestadodigital")) Then
                            estado = funcionesContratos.F_EstadoContrato_1(CInt(row("cestadodigital")))
                        End If


                        misheets.Cells(x, 1) = estado
                        ' estado is reused for the procedure column. It stays empty when the row
                        ' is neither visado nor registrado.
                        estado = ""

                        If Trim(row("visar")) And row("cctp") Then
                            estado = "VISADO"
                        Else

                            If Trim(row("visar")) And row("cchkredap") Then
                                estado = "REGISTRADO"

                            End If

                        End If
                        misheets.Cells(x, 2) = estado

                        If Not IsDBNull(row("FechaContrato")) Then
                            ' Values are written as they come from the row, so Excel receives
                            ' dates and numbers as typed values and not as formatted text.
                            misheets.Cells(x, 3) = row("FechaContrato")
                        End If

                        If Not IsDBNull(row("CodExpediente")) Then
                            misheets.Cells(x, 4) = row("CodExpediente")
                        End If

                        If Not IsDBNull(row("cCodigoObra")) Then
                            misheets.Cells(x, 5) = row("cCodigoObra")
                        End If

                        If Not IsDBNull(row("CodVisado")) Then
                            misheets.Cells(x, 6) = row("CodVisado")
                        End If

                        If Not IsDBNull(row("Presupuesto")) Then
                            misheets.Cells(x, 7) = row("Presupuesto")

                        End If

                        If Not IsDBNull(row("Superficie")) Then
                            misheets.Cells(x, 8) = row("Superficie")

                        End If

                        ' The first owner's name is written and remembered, and " y " is prepared
                        ' as the joiner for any further owner.
                        If Not IsDBNull(row("nombre")) Then
                            misheets.Cells(x, 9) = Trim(row("nombre"))
                            cadenaNombre = Trim(row("nombre"))
                            cadenaApellidos = " y "
                        End If

                        If Not IsDBNull(row("ClaseTrabajo")) Then
                            misheets.Cells(x, 10) = row("ClaseTrabajo")

                        End If

                        If Not IsDBNull(row("TipoIntervencionProfesional")) Then
                            misheets.Cells(x, 11) = row("TipoIntervencionProfesional")
                        End If


                        If Not IsDBNull(row("TipoObra")) Then
                            misheets.Cells(x, 12) = row("TipoObra")
                        End If



                        If Not IsDBNull(row("Municipio")) Then
                            misheets.Cells(x, 13) = row("Municipio")

                        End If


                        If Not IsDBNull(row("Emplazamiento")) Then
                            misheets.Cells(x, 14) = row("Emplazamiento")

                        End If

                        If Not IsDBNull(row("FechaCertificado")) Then
                            misheets.Cells(x, 15) = row("FechaCertificado")

                        End If
                        If Not IsDBNull(row("porcentage")) Then
                            misheets.Cells(x, 16) = row("Porcentage")

                        End If
                    Else
                        If Not IsDBNull(row("nombre")) Then
                            ' Another row of the same contract rewrites the owners cell as the
                            ' first owner, " y ", and this row's name, so owners A and B give "A y
                            ' B". If the first owner had no name, the joiner is empty and only
                            ' this name is written.
                            misheets.Cells(x, 9) = cadenaNombre + cadenaApellidos + Trim(row("nombre"))

                        End If
                    End If

                Next

                ' Showing Excel hands the filled, unsaved workbook to the user.
                miexcel.Visible = True


            Else
                ' No rows: only the message is shown.
                MsgBox("No se han encontrado certificados de obra con estos criterios, del colegiado " + F_nombreColegiado, MsgBoxStyle.Critical, "Certificados Obra")

            End If
        Catch ex As Exception
            ' Errors are logged through AlmacenarERROR with a fixed code and a context string, and
            ' are not shown to the user.
            AlmacenarERROR("Incidencia-203", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
        End Try

    End Sub

    ''' <summary>
    ''' Builds and returns the SELECT text shared by all the report methods from the colegiado field
    ''' and the form's current controls. Filters are appended in a fixed order: colegiado, contract
    ''' date range, intervention types, work types, visado or registrado, and digital state,
    ''' followed by the ORDER BY. The function has no declared return type, so it returns Object,
    ''' which callers pass straight to SqlCommand.
    ''' </summary>
    Public Function busquedaCertificadosObraSQL()
        '
        Dim Sql, Palabra, Valores(), SentenciaCriterioTI, cadenaTMP, Fecha_ini, Fecha_fin, SentenciaCriterioTO, SQLEstado, L_OrdenConsulta As String
        Dim encontrado, Valor_Estado As Boolean
        Dim k As Integer
        Dim n_resultados As Long

        ' The tables are listed in FROM without JOIN clauses. The link conditions are the first
        ' terms of the WHERE text built next, so that text must always start with them.
        Sql = "SELECT Contratos.codexpediente,Contratos.visar,Contratos.cctp,contratos.cchkRedap,contratos.clasetrabajo,Contratos.Presupuesto,Contratos.FechaCertificado,contratos.Emplazamiento,Contratos.municipio,Propietarios.Nombre, propietarios.Cif,NCONTRATO,contratos.fechacontrato, contratos.fechavisado, contratos.cCodigoObra ,contratos.codVisado, estadistica.tipointervencionprofesional, estadistica.tipoobra, cestadodigital,porcentage,CONTRATOS.SUPERFICIE, estadistica.EdifEntreMedianeras,estadistica.EdifEntreMasUnLado, estadistica.E_EdificiosColindantes,fechafin  FROM CONTRATOS, CONTRATOSCOLEGIADOS,COLEGIADOS, CONTRATADOPOR, PROPIETARIOS, ESTADISTICA "
        ' The colegiado code is embedded as a literal with its single quotes doubled, so a quote
        ' inside it stays part of the value.
        SentenciaCriterioTI = "WHERE CNContrato=NContrato AND NContrato=CPorContrato AND CPorPropietario=CodPropietario AND NContrato=ENContrato AND CColegiado=CCColegiado AND CColegiadoOficial='" + Replace(F_codColegiado, "'", "''") + "'"
        SQLEstado = ""
        SentenciaCriterioTO = ""
        cadenaTMP = ""
        n_resultados = 0
        SQLEstado = ""
        Valor_Estado = False

        L_OrdenConsulta = " ORDER BY contratos.codexpediente asc"
        k = 0
        cadenaTMP = ""
        ' Both dates are sent as dd/MM/yyyy strings. The server converts them according to its
        ' session date format, and BETWEEN includes both ends.
        Fecha_ini = Format(DTPincio.Value, "dd/MM/yyyy")
        Fecha_fin = Format(DTPfin.Value, "dd/MM/yyyy")

        SentenciaCriterioTI = SentenciaCriterioTI + " AND FechaContrato BETWEEN '" + Fecha_ini + "' AND '" + Fecha_fin + "'"

        ' A comma list in the intervention box becomes an IN list of quoted values. Empty and
        ' non-numeric items are skipped, so "3,a,,5" gives " AND TipoIntervencionProfesional In
        ' ('3','5')". If no item is numeric, k stays 0 and no condition is added.
        If TxtTipoIntervencion.Text <> "" Then

            SentenciaCriterioTO = TxtTipoIntervencion.Text
            Valores = SentenciaCriterioTO.Split(",".ToCharArray)
            For i = 0 To Valores.Length - 1
                If Valores(i) <> "" Then
                    If IsNumeric(Valores(i)) Then
                        SQLEstado = SQLEstado + cadenaTMP + "'" + Trim(Valores(i)) + "'"
                        cadenaTMP = ","
                        k = k + 1
                    End If
                End If

            Next
            If k >= 1 Then
                SentenciaCriterioTO = SQLEstado
                Palabra = "In"
                SentenciaCriterioTI = SentenciaCriterioTI + " AND TipoIntervencionProfesional " + Palabra + " (" + SentenciaCriterioTO + ")"
            End If

        End If

        ' The accumulators are reset so the work-type list starts empty and is not joined onto the
        ' intervention list.
        SQLEstado = ""
        cadenaTMP = ""
        k = 0
        ' Same parsing for the work type box, producing an IN list on TipoObra.
        If TxtTipoObra.Text <> "" Then

            SentenciaCriterioTO = TxtTipoObra.Text
            Valores = SentenciaCriterioTO.Split(",".ToCharArray)
            For i = 0 To Valores.Length - 1
                If Valores(i) <> "" Then
                    If IsNumeric(Valores(i)) Then
                        SQLEstado = SQLEstado + cadenaTMP + "'" + Trim(Valores(i)) + "'"
                        cadenaTMP = ","
                        k = k + 1
                    End If
                End If

            Next
            If k >= 1 Then
                SentenciaCriterioTO = SQLEstado
                Palabra = "In"
                SentenciaCriterioTI = SentenciaCriterioTI + " AND TipoObra " + Palabra + " (" + SentenciaCriterioTO + ")"
            End If

        End If


        ' Visado adds cvctp=1 and Registrado adds cchkRedap=1. With neither option checked, both
        ' kinds are listed.
        If RBVisado.Checked Then
            SentenciaCriterioTI = SentenciaCriterioTI + " AND cvctp=1"
        ElseIf RBRegistrado.Checked Then
            SentenciaCriterioTI = SentenciaCriterioTI + " AND cchkRedap=1"
        End If

        'añado el estado check= visado
        SQLEstado = ""
        n_resultados = 0
        SQLEstado = Trim(cmbcEstadoDigital.Text)
        If (SQLEstado <> "") And (SQLEstado <> "TODOS") Then
            n_resultados = funcionesContratos.F_EstadoContrato_2(SQLEstado)
            SentenciaCriterioTI = SentenciaCriterioTI + " AND cestadodigital=" + CStr(n_resultados)

        End If

        ' Ordering by codexpediente keeps each expediente's rows together, which the report loops
        ' need because they compare each row with the previous one.
        Sql = Sql + SentenciaCriterioTI + L_OrdenConsulta

        Return Sql
    End Function

    ''' <summary>
    ''' Turns dots into commas while the user types, so "3.5" becomes "3,5" and either separator
    ''' produces the list split by busquedaCertificadosObraSQL. Assigning Text resets the caret, so
    ''' it is moved back to the end.
    ''' </summary>
    Private Sub TxtTipoIntervencion_TextChanged(sender As Object, e As EventArgs) Handles TxtTipoIntervencion.TextChanged
        TxtTipoIntervencion.Text = Replace(TxtTipoIntervencion.Text, ".", ",")
        TxtTipoIntervencion.Select(TxtTipoIntervencion.Text.Length, 0)
    End Sub

    ''' <summary>
    ''' Same dot-to-comma rewrite for the work type list, with the caret kept at the end.
    ''' </summary>
    Private Sub TxtTipoObra_TextChanged(sender As Object, e As EventArgs) Handles TxtTipoObra.TextChanged
        TxtTipoObra.Text = Replace(TxtTipoObra.Text, ".", ",")
        TxtTipoObra.Select(TxtTipoObra.Text.Length, 0)
    End Sub

    ''' <summary>
    ''' Runs the PDF report that includes dates, participation, type descriptions and building data.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        imprimir_Certificados_Colegiados_PDF()

    End Sub


    ''' <summary>
    ''' Runs the 22-column Excel report.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        imprimir_Certificados_Colegiados_Excel()

    End Sub
    ''' <summary>
    ''' Paragraph-layout PDF grouped by NCONTRATO with the fullest content. The header line gives
    ''' expediente, state and procedure, then entry, visado and CFO dates, PEM with pts or € and the
    ''' participation percentage. Below it come a description block, with intervention and work
    ''' types looked up by extra queries plus the medianeras and colindantes flags, then encargo,
    ''' site and owners. The query runs outside any handler, and failures while writing are rethrown
    ''' after the document is closed.
    ''' </summary>
    Public Sub imprimir_Certificados_Colegiados_PDF()
        Dim fuente_Arial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        Dim colorTexto As iTextSharp.text.BaseColor = iTextSharp.text.BaseColor.BLACK
        Dim L_fuenteCuerpo As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 10, iTextSharp.text.Font.NORMAL, colorTexto)
        Dim L_Negrita_10 As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 10, iTextSharp.text.Font.BOLD, colorTexto)
        Dim L_fuenteCabecera As iTextSharp.text.Font = New iTextSharp.text.Font(fuente_Arial, 12, iTextSharp.text.Font.NORMAL, colorTexto)

        Dim pathplantilla As String
        Dim Sql As String
        Dim dt As DataTable
        Dim cmd As SqlClient.SqlCommand
        Dim i, j, num_contratos As Integer
        Dim Cb As iTextSharp.text.pdf.PdfContentByte
        Dim doc As iTextSharp.text.Document
        Dim event_pie As itsEvents
        Dim LastCont As String
        Dim writer As iTextSharp.text.pdf.PdfWriter
        Dim piedePagina As iTextSharp.text.Paragraph
        Dim idx_DataTable As Integer
        Dim linea_Cabecera As String
        Dim linea_Desc_Obra As String
        Dim linea_Encargo As String
        Dim linea_Emplazamiento As String
        Dim tipoIntervencion As String
        Dim descTipoIntervencion As String
        Dim tipoobra As String
        Dim descTipoObra As String
        Dim desctmp As String
        Dim linea_Propietarios As String
        Dim Linea As Integer
        Dim primero As Integer
        Dim cfoUsada As Boolean

        Dim Fechatmp As String
        Dim Estado As String
        Dim descripEstado As String

        pathplantilla = funcionesGenerales.NuevoFicheroTemporal("pdf")


        '
        Sql = busquedaCertificadosObraSQL()

        dt = New DataTable
        dt.TableName = "tablalectura"
        cmd = New SqlClient.SqlCommand(Sql, cn)
        ' Query failures are not caught in this method and reach the caller.
        dt.Load(cmd.ExecuteReader)


        If dt.Rows.Count <> 0 Then
            doc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 36, 36, 36, 36)
            writer = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(pathplantilla, FileMode.Create, FileAccess.Write, FileShare.None))
            ' The Try covers everything after the writer is created, so its Catch can close a
            ' document that was already opened.
            Try

            'Creamos el evento
            event_pie = New itsEvents()
            'Lo añadimos al PdfWriter
            writer.PageEvent = event_pie

            doc.Open()

            'cuerpo
            Cb = writer.DirectContent


            'CABECERA
            piedePagina = New iTextSharp.text.Paragraph(15.0F, "CERTIFICADO DE OBRAS")
            piedePagina.SpacingBefore = -45.0F    ' le deja 2 lineas de espacio arriba
            piedePagina.Alignment = Element.ALIGN_CENTER
            doc.Add(piedePagina)
            doc.Add(Chunk.NEWLINE)
            ' 
            piedePagina = New iTextSharp.text.Paragraph(15.0F, F_codColegiado + " - " + F_nombreColegiado)
            piedePagina.Alignment = Element.ALIGN_LEFT
            doc.Add(piedePagina)
            doc.Add(Chunk.NEWLINE)

            'Visar(1000), Visado(1200), Reg(1300)
            num_contratos = 0
            LastCont = ""
            j = 0 : num_contratos = 0


            Linea = 0
            primero = 0
            idx_DataTable = 640
            cfoUsada = False

            num_contratos = dt.Rows.Count
            For Each row As DataRow In dt.Rows
                ' cfoUsada is cleared for every row, so it only reflects the CFO date of the
                ' contract currently being written.
                cfoUsada = False

                'cambio de numero de Expediente
                If LastCont <> Trim(row("NCONTRATO")) Then
                    If primero = 0 Then ' la 1ª vez que ejecuta este codigo
                        linea_Cabecera = "Nº EXPEDIENTE: " & row("CodExpediente")
                        descripEstado = " - "
                        If Not IsDBNull(row("cestadodigital")) Then
                            descripEstado = funcionesContratos.F_EstadoContrato_1(CInt(row("cestadodigital")))
                        End If
                        linea_Cabecera = linea_Cabecera + "  Estado: " + descripEstado

                        ' The procedure label is "Trámite: Visado" when visar and cctp are both
                        ' true, otherwise "Tramite: Registrado" when visar and cchkredap are.
                        If Trim(row("visar")) And row("cctp") Then
                            linea_Cabecera = linea_Cabecera + "  Trámite: Visado"
                        Else

                            If Trim(row("visar")) And row("cchkredap") Then
                                linea_Cabecera = linea_Cabecera + "  Tramite: Registrado"
                            End If

                        End If

                        linea_Cabecera = linea_Cabecera + vbNewLine
                        ' The second header line lists the entry, visado/REDAP and CFO dates that
                        ' are present, each as dd/MM plus the year.
                        If Not IsDBNull(row("fechacontrato")) Then
                            linea_Cabecera = linea_Cabecera + "FECHAS: F.ENTRADA: " + Format(row("fechacontrato"), "dd/MM/yyy")
                        End If

                        If Not IsDBNull(row("fechavisado")) Then
                            linea_Cabecera = linea_Cabecera + "  F.VISADO/REDAP: " + Format(row("fechavisado"), "dd/MM/yyy")
                        End If
                        If Not IsDBNull(row("fechacertificado")) Then
                            linea_Cabecera = linea_Cabecera + "  F.CFO: " + Format(row("FechaCertificado"), "dd/MM/yyy")
                            cfoUsada = True
                        End If

                        If Not IsDBNull(row("presupuesto")) Then
                            ' When a CFO date was written, the PEM goes to a third line to keep
                            ' the dates line short. Without one, it follows the dates on the same
                            ' line.
                            If cfoUsada Then
                                linea_Cabecera = linea_Cabecera + vbNewLine
                            End If
                            ' The budget is formatted with grouping and two decimals; its unit is
                            ' appended just after, from the visado date.
                            linea_Cabecera = linea_Cabecera + "   PEM: " + Format(row("presupuesto"), "##,##0.00")
                        End If

                        ' PTS/* €
                        If Not IsDBNull(row("fechavisado")) Then
                            ' The string literal is converted to a date for a late-bound
                            ' comparison: earlier visado dates get " pts" and later ones " €".
                            If row("fechavisado") < "1/1/2002" Then
                                linea_Cabecera = linea_Cabecera + " pts"
                            Else
                                linea_Cabecera = linea_Cabecera + " €"
                            End If
                        End If

                        If Not IsDBNull(row("porcentage")) Then
                            ' The percentage is joined with &, so the value is converted to text
                            ' as stored, without formatting.
                            linea_Cabecera = linea_Cabecera + "   % Particp.: " & row("porcentage")
                        End If

                        '- ENCARGO: + TI + TO
                        linea_Desc_Obra = ""
                        If Not IsDBNull(row("TipoIntervencionProfesional")) Then
                            tipoIntervencion = row("TipoIntervencionProfesional")
                            linea_Desc_Obra = "TIPO DE INTERVENCIÓN: " + tipoIntervencion + ". "
                            ' Looks up the intervention description with the code's quotes
                            ' doubled, through the connection named "cn". A result of "NULL" or
                            ' empty leaves just the code.
                            desctmp = funcionesGenerales.LanzarSQL_String("select descripcion from vTiposIntervenciones where idTiposIntervenciones = '" + Replace(tipoIntervencion, "'", "''") + "'", "cn")
                            If desctmp <> "NULL" And desctmp <> "" Then
                                linea_Desc_Obra = linea_Desc_Obra + desctmp
                            End If
                        End If

                        ' descripEstado is reused to hold the optional work type line, which
                        ' starts with its own line break.
                        descripEstado = ""
                        If Not IsDBNull((row("TipoObra"))) Then
                            tipoobra = row("TipoObra")
                            descTipoObra = funcionesGenerales.LanzarSQL_String("select descripcion from vTiposObras where idTiposObras = '" + Replace(tipoobra, "'", "''") + "'", "cn")
                            If descTipoObra <> "NULL" And descTipoObra <> "" Then
                                descripEstado = vbNewLine + "TIPO DE OBRA: " + tipoobra + ". " + descTipoObra
                            End If
                        End If
                        linea_Desc_Obra = linea_Desc_Obra + descripEstado

                        'DOC: EDIFICACION ENTRE MEDIANERAS
                        If (Not IsDBNull(row("EdifEntreMedianeras"))) AndAlso row("EdifEntreMedianeras") Then
                            If (Not IsDBNull(row("EdifEntreMasUnLado"))) AndAlso row("EdifEntreMasUnLado") Then
                                linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: Más de un lado"
                            Else
                                If (Not IsDBNull(row("EdifEntreMasUnLado"))) AndAlso Not (row("EdifEntreMasUnLado")) Then
                                    linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: Un lado"
                                Else
                                    linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: Sí"
                                End If
                            End If
                        Else
                            linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: No"
                        End If
                        'DOC: EDIFICACIÓS COLINDANTES
                        If Not IsDBNull(row("E_EdificiosColindantes")) Then
                            linea_Desc_Obra = linea_Desc_Obra + "   Colindantes (< 2m): "
                            If row("E_EdificiosColindantes") Then
                                linea_Desc_Obra = linea_Desc_Obra + "Sí"
                            Else
                                linea_Desc_Obra = linea_Desc_Obra + "No"
                            End If
                        End If

                        If Not IsDBNull(row("clasetrabajo")) Then
                            linea_Encargo = "ENCARGO: " + Trim(row("clasetrabajo"))
                        End If
                        If Not IsDBNull(row("emplazamiento")) Then
                            linea_Emplazamiento = "EMPLAZAMIENTO: " + Trim(row("emplazamiento"))
                        End If
                        If Not IsDBNull(row("municipio")) Then
                            linea_Emplazamiento = linea_Emplazamiento + " MUNICIPIO: " + Trim(row("municipio"))
                        End If

                        If Not IsDBNull(row("cif")) Then
                            linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        End If
                        If Not IsDBNull(row("nombre")) Then
                            linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                        End If
                        ' E S C R I B I M O S   L I N E A S
                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Cabecera, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Desc_Obra, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Encargo, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Emplazamiento, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        primero = 1
                        ' Only the first contract takes this branch; every later one is preceded
                        ' by a separator rule.
                        LastCont = Trim(row("NCONTRATO"))
                    Else
                        '---------------------------

                        Dim lineaSeparador As New iTextSharp.text.pdf.draw.LineSeparator(0.5F, 100.0F, colorTexto, Element.ALIGN_CENTER, -2)
                        doc.Add(lineaSeparador)
                        doc.Add(Chunk.NEWLINE)

                        'A-baja linea

                        linea_Cabecera = "Nº EXPEDIENTE: " & row("CodExpediente")
                        descripEstado = " - "
                        If Not IsDBNull(row("cestadodigital")) Then
                            descripEstado = funcionesContratos.F_EstadoContrato_1(CInt(row("cestadodigital")))
                        End If
                        linea_Cabecera = linea_Cabecera + "  Estado: " + descripEstado

                        If Trim(row("visar")) And row("cctp") Then
                            linea_Cabecera = linea_Cabecera + "  Trámite: Visado"
                        Else
                            If Trim(row("visar")) And row("cchkredap") Then
                                linea_Cabecera = linea_Cabecera + "  Tramite: Registrado"
                            End If
                        End If

                        linea_Cabecera = linea_Cabecera + vbNewLine
                        If Not IsDBNull(row("fechacontrato")) Then
                            linea_Cabecera = linea_Cabecera + "FECHAS: F.ENTRADA: " + Format(row("fechacontrato"), "dd/MM/yyy")
                        End If
                        If Not IsDBNull(row("fechavisado")) Then
                            linea_Cabecera = linea_Cabecera + "  F.VISADO/REDAP: " + Format(row("fechavisado"), "dd/MM/yyy")
                        End If
                        If Not IsDBNull(row("fechacertificado")) Then
                            linea_Cabecera = linea_Cabecera + "  F.CFO: " + Format(row("FechaCertificado"), "dd/MM/yyy")
                            ' cfoUsada set here moves the PEM below the dates, exactly as for the
                            ' first contract.
                            cfoUsada = True
                        End If
                        If Not IsDBNull(row("presupuesto")) Then
                            If cfoUsada Then
                                linea_Cabecera = linea_Cabecera + vbNewLine
                            End If
                            linea_Cabecera = linea_Cabecera + "   PEM: " + Format(row("presupuesto"), "##,##0.00")
                        End If

                        ' PTS/* €
                        If Not IsDBNull(row("fechavisado")) Then
                            If row("fechavisado") < "1/1/2002" Then
                                ' With the "AL" college prefix, the euro sign is used even for
                                ' visado dates before the cutoff.
                                If G_ProvinciaColegio_Prefijo = "AL" Then
                                    linea_Cabecera = linea_Cabecera + " €"
                                Else
                                    linea_Cabecera = linea_Cabecera + " pts"
                                End If
                            Else
                                linea_Cabecera = linea_Cabecera + " €"
                            End If


                        End If

                        If Not IsDBNull(row("porcentage")) Then
                            linea_Cabecera = linea_Cabecera + "   % Particp.: " & row("porcentage")
                        End If

                        linea_Desc_Obra = ""
                        If Not IsDBNull(row("TipoIntervencionProfesional")) Then
                            tipoIntervencion = row("TipoIntervencionProfesional")
                            linea_Desc_Obra = "TIPO DE INTERVENCIÓN: " + tipoIntervencion + ". "
                            desctmp = funcionesGenerales.LanzarSQL_String("select descripcion from vTiposIntervenciones where idTiposIntervenciones = '" + Replace(tipoIntervencion, "'", "''") + "'", "cn")
                            If desctmp <> "NULL" And desctmp <> "" Then
                                linea_Desc_Obra = linea_Desc_Obra + desctmp
                            End If
                        End If

                        descripEstado = ""
                        If Not IsDBNull((row("TipoObra"))) Then
                            tipoobra = row("TipoObra")
                            descTipoObra = funcionesGenerales.LanzarSQL_String("select descripcion from vTiposObras where idTiposObras = '" + Replace(tipoobra, "'", "''") + "'", "cn")
                            If descTipoObra <> "NULL" And descTipoObra <> "" Then
                                descripEstado = vbNewLine + "TIPO DE OBRA: " + tipoobra + ". " + descTipoObra
                            End If
                        End If
                        linea_Desc_Obra = linea_Desc_Obra + descripEstado

                        If (Not IsDBNull(row("EdifEntreMedianeras"))) AndAlso row("EdifEntreMedianeras") Then
                            If (Not IsDBNull(row("EdifEntreMasUnLado"))) AndAlso row("EdifEntreMasUnLado") Then
                                linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: Más de un lado"
                            Else
                                If (Not IsDBNull(row("EdifEntreMasUnLado"))) AndAlso Not (row("EdifEntreMasUnLado")) Then
                                    linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: Un lado"
                                Else
                                    linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: Sí"
                                End If
                            End If
                        Else
                            linea_Desc_Obra = linea_Desc_Obra + vbNewLine + "EDIFICACIÓN ENTRE MEDIANERAS: No"
                        End If

                        If Not IsDBNull(row("E_EdificiosColindantes")) Then
                            linea_Desc_Obra = linea_Desc_Obra + "   Colindantes (< 2m): "
                            If row("E_EdificiosColindantes") Then
                                linea_Desc_Obra = linea_Desc_Obra + "Sí"
                            Else
                                linea_Desc_Obra = linea_Desc_Obra + "No"
                            End If
                        End If


                        ' Cleared so a DBNull clasetrabajo or emplazamiento leaves an empty line
                        ' and not the previous contract's text.
                        linea_Encargo = ""
                        linea_Emplazamiento = ""
                        If Not IsDBNull(row("clasetrabajo")) Then
                            linea_Encargo = "ENCARGO: " + Trim(row("clasetrabajo"))
                        End If
                        If Not IsDBNull(row("emplazamiento")) Then
                            linea_Emplazamiento = "EMPLAZAMIENTO: " + Trim(row("emplazamiento"))
                        End If
                        If Not IsDBNull(row("municipio")) Then
                            linea_Emplazamiento = linea_Emplazamiento + " MUNICIPIO: " + Trim(row("municipio"))
                        End If

                        If Not IsDBNull(row("cif")) Then
                            linea_Propietarios = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        End If
                        If Not IsDBNull(row("nombre")) Then
                            linea_Propietarios = linea_Propietarios + Trim(row("nombre"))
                        End If

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Cabecera, L_fuenteCuerpo)   ' CABECERA DE EXPEDIENTE
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Desc_Obra, L_fuenteCuerpo)  '  TIPO DE INTERVENCION, TIPO DE OBRA, MEDIANERAS
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Encargo, L_fuenteCuerpo)  ' ENCARGO
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Emplazamiento, L_fuenteCuerpo)  ' EMPLAZAMIENTO Y MUNICIPIO
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Propietarios, L_fuenteCuerpo)  ' PROPIETARIOS
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)

                        LastCont = Trim(row("NCONTRATO"))
                    End If
                Else
                    ' misma numeracion de expediente
                    If Linea = 1 Then
                        idx_DataTable = idx_DataTable - 20
                        If Not IsDBNull(row("cif")) Then
                            linea_Emplazamiento = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        End If
                        If Not IsDBNull(row("nombre")) Then
                            linea_Emplazamiento = linea_Emplazamiento + Trim(row("nombre"))
                        End If
                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Emplazamiento, L_fuenteCuerpo)  ' PROPIETARIOS  ----------------------
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)
                        Linea = 0
                        idx_DataTable = idx_DataTable + 90
                    Else
                        ' A further row of the same contract writes one more owners paragraph,
                        ' reusing linea_Emplazamiento as its buffer.
                        idx_DataTable = idx_DataTable - 10
                        If Not IsDBNull(row("cif")) Then
                            linea_Emplazamiento = "PROPIETARIO(S): (" + Trim(row("cif")) + ") "
                        Else
                            ' Without a CIF the line still starts with the PROPIETARIO(S) label,
                            ' followed by the name if there is one.
                            linea_Emplazamiento = "PROPIETARIO(S): "
                        End If
                        If Not IsDBNull(row("nombre")) Then
                            linea_Emplazamiento = linea_Emplazamiento + Trim(row("nombre"))
                        End If
                        piedePagina = New iTextSharp.text.Paragraph(10.0F, linea_Emplazamiento, L_fuenteCuerpo)  ' PROPIETARIOS  ----------------------
                        piedePagina.Alignment = Element.ALIGN_LEFT
                        doc.Add(piedePagina)
                    End If
                End If

            Next

            'Salto Pagina + Total Nº Contratos
            For i = 0 To 3 Step 1
                doc.Add(iTextSharp.text.Chunk.NEWLINE)
            Next
            piedePagina = New iTextSharp.text.Paragraph(10.0F, "Total: " + CStr(num_contratos) + " contratos.", L_Negrita_10)
            piedePagina.Alignment = Element.ALIGN_CENTER
            doc.Add(piedePagina)
            doc.Add(Chunk.NEWLINE)
            piedePagina = New iTextSharp.text.Paragraph(10.0F, "Desde " + DTPincio.Text + " hasta " + DTPfin.Text, L_Negrita_10)
            piedePagina.Alignment = Element.ALIGN_CENTER
            doc.Add(piedePagina)


            writer.Flush()
            doc.Close()
            writer.Close()
            Catch
                If doc.IsOpen() Then doc.Close()
                Throw
            End Try

            ' Reached only if the Try finished, so Process.Start only opens a completed PDF.
            writer = Nothing
            doc = Nothing
            Cb = Nothing

            Process.Start(pathplantilla)
        Else
            ' No rows: no file content is written, and the message uses the Information style.
            MsgBox("No se han encontrado certificados de obra con estos criterios, del colegiado " + F_nombreColegiado, MsgBoxStyle.Information, "Certificados Obra")

        End If


    End Sub

    ''' <summary>
    ''' Fills a copy of the horizontal A4 template through Excel automation with 22 columns per
    ''' contract, in the same row layout as imprimir_CertificadoObra_Excel. The extra columns are
    ''' visado date, intervention and work type descriptions, end date and building flags. Owners of
    ''' the same contract are chained in the owners column. If there are no rows, Excel is quit; on
    ''' an error it is closed with CerrarExcel before logging.
    ''' </summary>
    Public Sub imprimir_Certificados_Colegiados_Excel()
        Dim fichero As String
        Dim contraro As String = ""
        Dim cadenaNombre As String = ""
        Dim cadenaApellidos As String = ""

        Dim cadenaAutores As String

        Dim cadenaTI As String
        Dim cadenaTO As String

        Dim cadenaNorma As String
        Dim cadenaVisado As String = ""

        Const xlContinuous As Integer = 1
        Const xlThin As Integer = 2
        Const xlAutomatic As Integer = -4105

        fichero = NuevoFicheroTemporal("xls")

        Dim misheets As Object
        Dim miexcel As Object
        Dim mibook As Object

        Dim soloVisado As Boolean

        Dim pathplantilla As String
        Dim Sql As String
        Dim dt As DataTable
        Dim cmd As SqlClient.SqlCommand


        Dim numberOfRecords As Integer
        Dim x As Integer = 3

        Dim Encontrada As Boolean
        Dim estado As String

        Try

            ' The template is copied first, so this run's changes never touch the original file.
            pathplantilla = funcionesGenerales.CopiaPlantilla(G_PathReportsNET + "plant_a4_hor.xls", "xls")

            ' Late-bound COM: Excel must be installed, and each call on these Object variables is
            ' resolved at run time.
            miexcel = CreateObject("Excel.Application")
            mibook = miexcel.Workbooks.Open(pathplantilla)
            misheets = miexcel.Worksheets("Hoja1")
            miexcel.Visible = False

            dt = New DataTable
            dt.TableName = "tablalectura"

            Sql = busquedaCertificadosObraSQL()

            cmd = New SqlClient.SqlCommand(Sql, cn)
            dt.Load(cmd.ExecuteReader)

            If dt.Rows.Count <> 0 Then

                ' Headings go in row 4, columns 1 to 22, matching the columns written for each
                ' contract below.
                misheets.Cells(4, 1) = "ESTADO"
                misheets.Cells(4, 2) = "TRAMITE"
                misheets.Cells(4, 3) = "FECHA ENTRADA"
                misheets.Cells(4, 4) = "CÓDIGO REGISTRO"
                misheets.Cells(4, 5) = "CÓDIGO OBRA"
                misheets.Cells(4, 6) = "CÓDIGO VISADO"
                misheets.Cells(4, 7) = "FECHA VISADO/REDAP"
                misheets.Cells(4, 8) = "PRESUPUESTO"
                misheets.Cells(4, 9) = "SUPERFICIE"
                misheets.Cells(4, 10) = "PROPIETARIOS"
                misheets.Cells(4, 11) = "INTERVENCIÓN PROFESIONAL"
                misheets.Cells(4, 12) = "TI"
                misheets.Cells(4, 13) = "DESCRIPCIÓN TI"
                misheets.Cells(4, 14) = "TO"
                misheets.Cells(4, 15) = "DESCRIPCIÓN TO"
                misheets.Cells(4, 16) = "MUNICIPIO"
                misheets.Cells(4, 17) = "EMPLAZAMIENTO"
                misheets.Cells(4, 18) = "FECHA C.F.O."
                misheets.Cells(4, 19) = "FECHA FIN OBRA"
                misheets.Cells(4, 20) = "% PARTICIPACIÓN"

                misheets.Cells(4, 21) = "EDIF. ENTRE MEDIANERAS"
                misheets.Cells(4, 22) = "COLINDANTES (< 2m)"

                ' A3:V4 covers the colegiado line and all 22 heading columns.
                misheets.Range("A3:V4").Font.Bold = True


                numberOfRecords = dt.Rows.Count
                misheets.Cells(3, 1) = LblColegiado.Text
                ' Contracts start at row 5 because x is incremented before each new contract is
                ' written.
                x = 4
                For Each row As DataRow In dt.Rows

                    Encontrada = False
                    ' Each new trimmed NCONTRATO takes a new sheet row; later rows with the same
                    ' number only extend the owners cell.
                    If contraro <> Trim(row("NCONTRATO")) Then
                        ' inserto salto de línea de separación
                        x = x + 1
                        ' The CFO and end date cells get a space first, so they are not empty when
                        ' the row has no such dates.
                        misheets.Cells(x, 18) = " "
                        misheets.Cells(x, 19) = " "

                        cadenaNombre = ""
                        cadenaApellidos = ""

                        contraro = Trim(row("NCONTRATO"))
                        estado = "-"
                        If Not IsDBNull(row("cestadodigital")) Then
                            estado = funcionesContratos.F_EstadoContrato_1(CInt(row("cestadodigital")))
                        End If
                        misheets.Cells(x, 1) = estado
                        ' estado is cleared and reused for the procedure column: VISADO,
                        ' REGISTRADO or empty.
                        estado = ""

                        If Trim(row("visar")) And row("cctp") Then
                            estado = "VISADO"
                        Else
                            If Trim(row("visar")) And row("cchkredap") Then
                                estado = "REGISTRADO"
                            End If
                        End If
                        misheets.Cells(x, 2) = estado

                        If Not IsDBNull(row("FechaContrato")) Then
                            misheets.Cells(x, 3) = row("FechaContrato")
                        End If

                        If Not IsDBNull(row("CodExpediente")) Then
                            misheets.Cells(x, 4) = row("CodExpediente")
                        End If

                        If Not IsDBNull(row("cCodigoObra")) Then
                            misheets.Cells(x, 5) = row("cCodigoObra")
                        End If

                        If Not IsDBNull(row("CodVisado")) Then
                            misheets.Cells(x, 6) = row("CodVisado")
                        End If


                        If Not IsDBNull(row("FechaVisado")) Then
                            misheets.Cells(x, 7) = row("FechaVisado")

                        End If

                        If Not IsDBNull(row("Presupuesto")) Then
                            misheets.Cells(x, 8) = row("Presupuesto")

                        End If

                        If Not IsDBNull(row("Superficie")) Then
                            misheets.Cells(x, 9) = row("Superficie")

                        End If

                        ' The first owner's name is written and kept, and " y " is prepared for
                        ' any further owner.
                        If Not IsDBNull(row("nombre")) Then
                            misheets.Cells(x, 10) = Trim(row("nombre"))
                            cadenaNombre = Trim(row("nombre"))
                            cadenaApellidos = " y "
                        End If

                        If Not IsDBNull(row("ClaseTrabajo")) Then
                            misheets.Cells(x, 11) = row("ClaseTrabajo")

                        End If

                        If Not IsDBNull(row("TipoIntervencionProfesional")) Then
                            cadenaTI = row("TipoIntervencionProfesional")

                            misheets.Cells(x, 12) = cadenaTI
                            ' The intervention description comes from an extra query per contract
                            ' with quotes doubled. A result of "NULL" leaves the description cell
                            ' empty.
                            estado = LanzarSQL_String("select descripcion from vTiposIntervenciones where idTiposIntervenciones = '" + Replace(cadenaTI, "'", "''") + "'", "cn")

                            If estado <> "NULL" Then
                                misheets.Cells(x, 13) = estado
                            End If

                        End If

                        If Not IsDBNull(row("TipoObra")) Then
                            cadenaTO = row("TipoObra")

                            misheets.Cells(x, 14) = cadenaTO
                            ' Same lookup for the work type description, written to column 15
                            ' unless the result is "NULL".
                            estado = LanzarSQL_String("select descripcion from vTiposObras where idTiposObras = '" + Replace(cadenaTO, "'", "''") + "'", "cn")

                            If estado <> "NULL" Then
                                misheets.Cells(x, 15) = estado
                            End If
                        End If

                        If Not IsDBNull(row("Municipio")) Then
                            misheets.Cells(x, 16) = row("Municipio")

                        End If


                        If Not IsDBNull(row("Emplazamiento")) Then
                            misheets.Cells(x, 17) = row("Emplazamiento")

                        End If

                        If Not IsDBNull(row("FechaCertificado")) Then
                            misheets.Cells(x, 18) = row("FechaCertificado")

                        End If

                        If Not IsDBNull(row("FechaFin")) Then
                            misheets.Cells(x, 19) = row("FechaFin")

                        End If


                        If Not IsDBNull(row("porcentage")) Then
                            misheets.Cells(x, 20) = row("Porcentage")

                        End If

                        ' EDIFICACION ENTRE MEDIANERAS
                        If (Not IsDBNull(row("EdifEntreMedianeras"))) AndAlso row("EdifEntreMedianeras") Then
                            If (Not IsDBNull(row("EdifEntreMasUnLado"))) AndAlso row("EdifEntreMasUnLado") Then
                                misheets.Cells(x, 21) = "Más de un lado"
                            Else
                                If (Not IsDBNull(row("EdifEntreMasUnLado"))) AndAlso Not (row("EdifEntreMasUnLado")) Then
                                    misheets.Cells(x, 21) = "Un lado"
                                Else
                                    misheets.Cells(x, 21) = "Sí"
                                End If
                            End If
                        Else
                            misheets.Cells(x, 21) = "No"
                        End If
                        'DOC: EDIFICACIÓS COLINDANTES

                        If (Not IsDBNull(row("E_EdificiosColindantes"))) AndAlso row("E_EdificiosColindantes") Then
                            misheets.Cells(x, 22) = "Sí"
                        Else
                            misheets.Cells(x, 22) = "No"
                        End If

                    Else
                        If Not IsDBNull(row("nombre")) Then
                            ' Each further owner is appended to the accumulated text, so owners A,
                            ' B and C give "A y B y C" in column 10.
                            cadenaNombre = cadenaNombre + cadenaApellidos + Trim(row("nombre"))
                            cadenaApellidos = " y "
                            misheets.Cells(x, 10) = cadenaNombre

                        End If
                    End If

                Next

                ' Shows the filled workbook. It stays open and unsaved for the user.
                miexcel.Visible = True


            Else
                ' DisplayAlerts is turned off so Quit closes the hidden instance without asking to
                ' save the copied workbook.
                miexcel.DisplayAlerts = False
                miexcel.Quit()
                MsgBox("No se han encontrado certificados de obra con estos criterios, del colegiado " + F_nombreColegiado, MsgBoxStyle.Information, "Certificados Obra")

            End If
        Catch ex As Exception
            ' Excel is closed through CerrarExcel before the error is logged, so the hidden
            ' instance is not left behind.
            CerrarExcel(miexcel)
            AlmacenarERROR("Incidencia-203", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
        End Try

    End Sub


End Class

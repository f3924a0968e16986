' Builds a PDF notice for each row returned by a caller-supplied query, printing issuer and owner
' blocks, work details and fee lines, then opens the file. The method runs the main query once
' and, for each row, runs three parameterized lookups on the shared connection `cn`: professional,
' owner and contract. Their fields go onto one `PdfContentByte` at fixed coordinates. Fixed
' labels, the template image and the totals block are drawn once, outside the row loop. When the
' college province is ALAVA, the text block is closed so `ColumnText` can lay out the bilingual
' legal footers, then reopened before the final close. Success is tracked in a flag, and only a
' successful build, with `vImprimir` set, hands the file to the shell.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module listadosgenerales

    ''' <summary>
    ''' Reads rows from `vSQL` and writes the PDF to `FicheroDestino`, overwriting any existing
    ''' file. The template image is loaded from `G_PathReportsNET` plus `ArchivoPlantilla`. Errors
    ''' are never thrown to the caller: they are logged with `AlmacenarERROR`, and the only outward
    ''' sign is that the file is not opened.
    ''' </summary>
    Public Sub imprimir_AvisosPropietarios_v1_Alava(ByVal vSQL As String, ByVal FicheroDestino As String, Optional ByVal ArchivoPlantilla As String = "Factura_NORRAVIA_v1.png", Optional ByVal vImprimir As Boolean = True)

        Dim vLiteral As String
        Dim vLiteral2 As String
        Dim vNLinea1 As String

        ' Set to True only after the document is closed without an exception. Together with
        ' `vImprimir`, it decides whether `Process.Start` runs at the end.
        Dim vRetCorrecto As Boolean

        Dim vIRPF As Single = 0
        Dim vImporteIRPF As Single = 0
        Dim vLiteral_IRPF_resto As String
        Dim vLiteral_IRPF_AlavaV As String
        Dim vLiteral_IRPF_EuskadiV As String
        Dim vLiteral_LOPD_Euskera As String
        Dim vLiteral_IRPF_Euskera As String
        Dim vLiteral_LOPD As String

        Dim vFFin As Boolean
        Dim vRealizaActividadProfesional As String
        Dim vCalidad As String

        vRetCorrecto = False

        ' Header captions drawn at y 673 above the issuer block (x 60) and the owner block (x
        ' 330). Each pairs Basque with Spanish, like every other label on the page.
        vLiteral = "BIDALIA BY/ EMITIDA POR:"
        vLiteral2 = "BIDALIA A/ EMITIDA A:"
        vLiteral_IRPF_resto = ""
        vLiteral_IRPF_AlavaV = ""
        vLiteral_IRPF_EuskadiV = ""
        vLiteral_LOPD_Euskera = ""
        vLiteral_LOPD = ""
        vLiteral_IRPF_Euskera = ""

        ' Legal footer texts. Only the ALAVA branch near the end prints them: Basque in the left
        ' column and Spanish in the right.
        vLiteral_IRPF_resto = "Persona o Entidad Retentora del IRPF del Colegiado en nombre del Cliente"
        vLiteral_IRPF_Euskera = "Bezeroaren izenean elkargokidearen PFEZ-ren pertsona edo erakunde atxikitzailea."
        vLiteral_LOPD_Euskera = "DBLOren 5. Artikuluaren arabera, jakinarazten dugu jasotako izaera pertsonaleko datuak gure fitxategietan daudela fakturatutako zerbitzuen kudeaketa zuzenerako. Eskuratze, zuzenketa, ezeztapen eta oposizio-eskubideak balia daitezke, DBLOk eta bere garapenerako araudiak arautzen duten bezala, idazki bat zuzenduz honako helbide honetara: Adibide Elkarte Profesionala, Adibide kalea 1, 00000 Herria."
        vLiteral_LOPD = "Conforme al art. 5 LOPD informamos que los dtos de carácter personal aportados se encuentran en nuestros ficheros para la correcta gestión de los servicios facturados. Se pueden ejercer los derechos de acceso, rectificación, cancelación y oposición, en los términos establecidos en la LOPD y su normativa de desarrollo, mediante escrito dirigido a la ASOCIACIÓN PROFESIONAL EJEMPLO"
        ' Kept empty, so the indented paragraph added per row only contributes blank leading to
        ' the flowing document.
        vNLinea1 = ""
        vFFin = False

        Dim vIRPFCuantia As Double
        vIRPFCuantia = 0
        Dim fsDestino As FileStream = Nothing

        Try
            Dim tmpSqlComm As SqlClient.SqlCommand
            Dim tmpSqlComm2 As SqlClient.SqlCommand
            Dim tmpTabla As DataTable
            Dim tmpTabla2 As DataTable

            tmpTabla = New DataTable
            tmpTabla2 = New DataTable

            tmpTabla.TableName = "tablalectura"
            ' The main query runs on the shared connection `cn`, which must already be open. Its
            ' rows must expose every `AC*` column read below: ids for the three lookups, number
            ' and date, amount, VAT, IRPF, and up to five concept/amount pairs.
            tmpSqlComm = New SqlClient.SqlCommand(vSQL, cn)
            tmpTabla.Load(tmpSqlComm.ExecuteReader())

            ' With no rows, no file is created and a message box is shown. The flag stays False,
            ' so nothing is opened afterwards.
            If tmpTabla.Rows.Count <> 0 Then

                Dim vCPDest As String
                Dim vTexto As String

                ' ENSAMBLAMOS EL PDF
                Dim doc As New iTextSharp.text.Document(PageSize.LETTER, 72.0F, 72.0F, 72.0F, 72.0F)
                ' `FileMode.Create` truncates an existing file, and `FileShare.None` locks it
                ' until the writer closes. The catch block closes this stream so a failed run does
                ' not leave the file locked.
                fsDestino = New FileStream(FicheroDestino, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fsDestino)

                Dim Texto As String

                doc.Open()

                Dim imageTmpl As iTextSharp.text.Image
                ' The base path is concatenated directly with the template name, so
                ' `G_PathReportsNET` must already end with a path separator.
                imageTmpl = iTextSharp.text.Image.GetInstance(G_PathReportsNET & ArchivoPlantilla)
                ' The image is placed at the bottom-left with its lower edge at y 0 and scaled to
                ' 24.8 %. It is added once, before the row loop, so it sits beneath everything
                ' drawn on the first page.
                imageTmpl.SetAbsolutePosition(40, 0)
                imageTmpl.ScalePercent(24.8)
                doc.Add(imageTmpl)

                Dim cb As iTextSharp.text.pdf.PdfContentByte
                Dim bf_arial As iTextSharp.text.pdf.BaseFont
                Dim bf_arial_negrita As iTextSharp.text.pdf.BaseFont
                Dim paragraph As iTextSharp.text.Paragraph
                Dim ct As iTextSharp.text.pdf.ColumnText
                ' Direct content draws at absolute page coordinates, independent of the paragraphs
                ' and newlines added to the document flow.
                cb = writer.DirectContent
                bf_arial = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
                bf_arial_negrita = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA_BOLD, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)

                ' Eight string slots are reused as scratch for one record at a time. Indexes 0–6
                ' hold code, name, address, town, postcode, province and tax id, first for the
                ' professional, then for the owner.
                Dim cabeceras As String() = New String(7) {}

                If G_ProvinciaColegio_Prefijo = "TE" Then
                    Dim cabeceras2 As String() = {"CONCEPTOS", "IMPORTE", "%IGIC", "IGIC", "TOTAL"}
                Else
                    Dim cabeceras2 As String() = {"CONCEPTOS", "IMPORTE", "%IVA", "IVA", "TOTAL"}
                End If

                'Añadimos los campos del tipo fijo
                cb.BeginText()
                ' Light grey fill for the two large diagonal words that follow. Black is restored
                ' right after so that no other text inherits the grey.
                cb.SetColorFill(New BaseColor(230, 230, 230))
                cb.SetFontAndSize(bf_arial_negrita, 45)
                cb.SetTextMatrix(45, 215)

                ' Alignment 1 centres the text on the given point, and the last argument rotates
                ' it 45 degrees. The two words are stacked 80 points apart vertically.
                cb.ShowTextAligned(1, "AVISO FACTURA", 260, 340, 45)
                cb.ShowTextAligned(1, "DOKUMENTUA", 260, 420, 45)

                cb.SetColorFill(BaseColor.BLACK)
                cb.SetFontAndSize(bf_arial_negrita, 8)
                cb.SetTextMatrix(60, 673)
                cb.ShowText(vLiteral)

                cb.SetTextMatrix(330, 673)
                cb.ShowText(vLiteral2)

                cb.SetFontAndSize(bf_arial, 8)
                ' Y positions are written as 685 minus an offset, so labels are measured downward
                ' from y 685. For example, 685 − 137 puts this heading at y 548.
                cb.SetTextMatrix(45, 685 - 137)
                cb.ShowText("OBRAREN IDENTIFIKAZIO DATUAK / DATOS IDENTIFICATIVOS DE LA OBRA")
                cb.SetTextMatrix(45, 685 - 150)
                cb.ShowText("Obra mota / Tipo de Obra:")
                cb.SetTextMatrix(45, 685 - 170)
                cb.ShowText("Kokalekua / Emplazamiento:")

                cb.SetTextMatrix(45, 685 - 180)

                cb.SetTextMatrix(45, 685 - 225)

                cb.ShowText("KONTZEPTUAK / CONCEPTOS")
                ' The X positions also use 685 minus an offset: 685 − 345 = 340 for amount, 430
                ' for VAT and 500 for total. The fee lines below right-align their figures just
                ' left of these columns.
                cb.SetTextMatrix(685 - 345, 685 - 225)
                cb.ShowText("SUBTOTALA / IMPORTE")
                cb.SetTextMatrix(685 - 255, 685 - 225)
                cb.ShowText("% BEZ / IVA")
                cb.SetTextMatrix(685 - 185, 685 - 225)
                cb.ShowText("GUZTIRA / TOTAL")

                cb.SetFontAndSize(bf_arial_negrita, 12)
                ' This position is set before the font change. The following `ShowText` prints the
                ' subtotal label at x 400, y 205, which lines up with the totals drawn after the
                ' loop.
                cb.SetTextMatrix(685 - 285, 685 - 480)

                cb.SetFontAndSize(bf_arial_negrita, 8)
                cb.ShowText("SUBTOTALA / SUBTOTAL:")
                cb.SetTextMatrix(685 - 285, 685 - 495)
                cb.ShowText("BEZ / IVA:")
                cb.SetTextMatrix(685 - 285, 685 - 525)
                cb.ShowText("GUZTIRA / TOTAL:")

                ' The payment method and account lines sit at x 45, on the same rows (y 205 and
                ' 190) as the subtotal and VAT labels on the right.
                cb.SetTextMatrix(45, 685 - 480)
                cb.SetFontAndSize(bf_arial, 8)
                cb.ShowText("Ordaintzeko modua banku-transferentzia bidez / Forma de pago mediante Transferencia Bancaria:")
                cb.SetTextMatrix(45, 685 - 495)
                cb.ShowText("BANCO SABADELL: ES00 0000 0000 000000000000 ")

                Dim vTotalImporteBase As Double = 0
                Dim vImporteBase As Double = 0

                Dim vposY As Integer = 685 - 180
                ' Top of the fee table, at y 440. Concept lines start 20 points lower.
                Dim vposY2 As Integer = 685 - 245

                Dim Contador As Integer = 1
                Dim Contador2 As Integer = 0

                Dim vHonorarioActividad As String

                ' Each row draws at the same fixed coordinates on the same content byte. With
                ' several rows, later text is printed over earlier text on that page.
                For Each Fila As DataRow In tmpTabla.Rows

                    '5º salto de línea
                    paragraph = New iTextSharp.text.Paragraph(10, " ", Arial_8)
                    paragraph.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                    ' A blank paragraph followed by 49 newlines pushes the document flow down on
                    ' every row. The visible content itself is drawn through `cb`, not through
                    ' this flow.
                    doc.Add(paragraph)

                    For i = 0 To 48
                        doc.Add(iTextSharp.text.Chunk.NEWLINE)
                    Next

                    paragraph = New iTextSharp.text.Paragraph(10, vNLinea1, Arial_8)
                    paragraph.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                    paragraph.IndentationLeft = -12
                    paragraph.IndentationRight = 150
                    doc.Add(paragraph)

                    ''TALBA DESTACADA COLEGIADO
                    vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@CColegiado"

                    tmpTabla2 = New DataTable

                    tmpTabla2.TableName = "tablalecturatemp"
                    tmpSqlComm2 = New SqlClient.SqlCommand(vSQL, cn)
                    ' The lookup is parameterized with the row's professional id. Reusing `vSQL`
                    ' here discards the caller's query text, which has already run.
                    tmpSqlComm2.Parameters.AddWithValue("@CColegiado", Fila("ACcColegiado"))
                    tmpTabla2.Load(tmpSqlComm2.ExecuteReader())

                    ' One match is expected. If several rows come back, each is drawn at the same
                    ' spot, and the last one ends up on top.
                    For Each Fila2 As DataRow In tmpTabla2.Rows

                        cb.SetFontAndSize(bf_arial, 8)

                        ' Each DBNull column becomes an empty string, so the string concatenations
                        ' below never see DBNull.
                        If Not IsDBNull(Fila2("Codigo")) Then
                            cabeceras(0) = Fila2("Codigo")
                        Else
                            cabeceras(0) = ""
                        End If

                        If Not IsDBNull(Fila2("Nombre")) Then
                            cabeceras(1) = Fila2("Nombre")
                        Else
                            cabeceras(1) = ""
                        End If

                        If Not IsDBNull(Fila2("Direccion")) Then
                            cabeceras(2) = Fila2("Direccion")
                        Else
                            cabeceras(2) = ""
                        End If

                        If Not IsDBNull(Fila2("Poblacion")) Then
                            cabeceras(3) = Fila2("Poblacion")
                        Else
                            cabeceras(3) = ""
                        End If
                        If Not IsDBNull(Fila2("CP")) Then
                            cabeceras(4) = Fila2("CP")
                        Else
                            cabeceras(4) = ""
                        End If
                        If Not IsDBNull(Fila2("Provincia")) Then
                            cabeceras(5) = Fila2("Provincia")
                        Else
                            cabeceras(5) = ""
                        End If
                        If Not IsDBNull(Fila2("DNI")) Then
                            cabeceras(6) = Fila2("DNI")
                        Else
                            cabeceras(6) = ""
                        End If

                        Texto = "(" & cabeceras(0) & ") " & cabeceras(1)

                        Dim textor As String = ""
                        Dim textor2 As String = ""
                        Dim Palabras() As String
                        ' Splitting on single spaces gives one token per word, with empty tokens
                        ' for doubled spaces.
                        Palabras = Texto.Split(" ".ToCharArray)

                        'Nombre
                        For i = 0 To Palabras.Length - 1

                            ' Tokens 0–5 go on the first line and the rest on the second. For
                            ' example, "(12) A B C D E F G" gives "(12) A B C D E " and "F G ". An
                            ' empty second line is still drawn as nothing.
                            If i <= 5 Then
                                textor = textor & Palabras(i) & " "
                            Else
                                textor2 = textor2 & Palabras(i) & " "
                            End If
                        Next

                        cb.SetFontAndSize(bf_arial_negrita, 8)
                        ' The professional block is at x 60 (685 − 625), with lines every 10
                        ' points from y 653 down to y 603.
                        cb.SetTextMatrix(685 - 625, 685 - 32)
                        cb.ShowText(textor)
                        cb.SetTextMatrix(685 - 625, 685 - 42)
                        cb.ShowText(textor2)

                        cb.SetFontAndSize(bf_arial, 8)
                        cb.SetTextMatrix(685 - 625, 685 - 52)
                        cb.ShowText(cabeceras(2))
                        cb.SetTextMatrix(685 - 625, 685 - 62)
                        cb.ShowText(cabeceras(3))
                        cb.SetTextMatrix(685 - 625, 685 - 72)
                        Texto = "CP (" & cabeceras(4) & ") " & cabeceras(5)
                        cb.ShowText(Texto)
                        cb.SetTextMatrix(685 - 625, 685 - 82)
                        Texto = "DNI/CIF: " & cabeceras(6)
                        cb.ShowText(Texto)

                    Next

                    ''TALBA DESTACADA PROPIETARIO
                    vSQL = "SELECT * FROM PROPIETARIOS WHERE CodPropietario=@CodPropietario"

                    ' The owner lookup uses the same slot layout as the professional block. Its
                    ' town comes from `municipio` and its tax id from `Cif`.
                    tmpTabla2 = Nothing
                    tmpTabla2 = New DataTable

                    tmpTabla2.TableName = "tablalecturatemp"
                    tmpSqlComm2 = New SqlClient.SqlCommand(vSQL, cn)
                    tmpSqlComm2.Parameters.AddWithValue("@CodPropietario", Fila("ACCodPropietario"))
                    tmpTabla2.Load(tmpSqlComm2.ExecuteReader())

                    For Each Fila2 As DataRow In tmpTabla2.Rows

                        cb.SetFontAndSize(bf_arial, 8)

                        If Not IsDBNull(Fila2("CodPropietario")) Then
                            cabeceras(0) = Fila2("CodPropietario")
                        Else
                            cabeceras(0) = ""
                        End If

                        If Not IsDBNull(Fila2("Nombre")) Then
                            cabeceras(1) = Fila2("Nombre")
                        Else
                            cabeceras(1) = ""
                        End If

                        If Not IsDBNull(Fila2("Direccion")) Then
                            cabeceras(2) = Fila2("Direccion")
                        Else
                            cabeceras(2) = ""
                        End If

                        If Not IsDBNull(Fila2("municipio")) Then
                            cabeceras(3) = Fila2("municipio")
                        Else
                            cabeceras(3) = ""
                        End If
                        If Not IsDBNull(Fila2("CP")) Then
                            cabeceras(4) = Fila2("CP")
                        Else
                            cabeceras(4) = ""
                        End If
                        If Not IsDBNull(Fila2("Provincia")) Then
                            cabeceras(5) = Fila2("Provincia")
                        Else
                            cabeceras(5) = ""
                        End If
                        If Not IsDBNull(Fila2("Cif")) Then
                            cabeceras(6) = Fila2("Cif")
                        Else
                            cabeceras(6) = ""
                        End If

                        Texto = "(" & cabeceras(0) & ") " & cabeceras(1)

                        Dim textor As String = ""
                        Dim textor2 As String = ""
                        Dim Palabras() As String
                        Palabras = Texto.Split(" ".ToCharArray)

                        'Nombre
                        For i = 0 To Palabras.Length - 1

                            If i <= 5 Then
                                textor = textor & Palabras(i) & " "
                            Else
                                textor2 = textor2 & Palabras(i) & " "
                            End If
                        Next

                        cb.SetFontAndSize(bf_arial_negrita, 8)
                        ' The owner block is drawn at x 330, below the "EMITIDA A" caption, on the
                        ' same line heights as the professional block.
                        cb.SetTextMatrix(330, 685 - 32)
                        cb.ShowText(textor)
                        cb.SetTextMatrix(330, 685 - 42)
                        cb.ShowText(textor2)

                        cb.SetFontAndSize(bf_arial, 8)
                        cb.SetTextMatrix(330, 685 - 52)
                        cb.ShowText(cabeceras(2))
                        cb.SetTextMatrix(330, 685 - 62)
                        cb.ShowText(cabeceras(3))
                        cb.SetTextMatrix(330, 685 - 72)
                        Texto = "CP (" & cabeceras(4) & ") " & cabeceras(5)
                        cb.ShowText(Texto)
                        cb.SetTextMatrix(330, 685 - 82)
                        Texto = "DNI/CIF: " & cabeceras(6)
                        cb.ShowText(Texto)

                    Next

                    ''NUMERO DE FACTURA
                    cb.SetTextMatrix(45, 685 - 125)
                    ' The notice number and emission date are printed as they come from the row,
                    ' so the date appears in whatever string form the value converts to.
                    Texto = "DOKUMENTUA / AVISO Nº " & Fila("ACNumAviso")
                    cb.ShowText(Texto)
                    cb.SetTextMatrix(200, 685 - 125)
                    Texto = "DATE / FECHA: " & Fila("ACFechaEmision")
                    cb.ShowText(Texto)

                    ''EXPEDIENTE
                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@NContrato"

                    tmpTabla2 = Nothing
                    tmpTabla2 = New DataTable

                    tmpTabla2.TableName = "tablalecturatemp"
                    tmpSqlComm2 = New SqlClient.SqlCommand(vSQL, cn)
                    ' The contract lookup supplies the file number, work type, budget and site
                    ' address.
                    tmpSqlComm2.Parameters.AddWithValue("@NContrato", Fila("ACnContrato"))
                    tmpTabla2.Load(tmpSqlComm2.ExecuteReader())

                    For Each Fila2 As DataRow In tmpTabla2.Rows

                        cb.SetTextMatrix(685 - 265, 685 - 137)
                        Texto = "Espediente / Expediente: " & Fila2("CodExpediente")
                        cb.ShowText(Texto)

                        ' `ClaseTrabajo` is assigned straight to a string with no DBNull check,
                        ' unlike the address fields below.
                        Texto = Fila2("ClaseTrabajo")

                        Dim textor As String = ""
                        Dim textor2 As String = ""
                        Dim Palabras() As String
                        Palabras = Texto.Split(" ".ToCharArray)

                        'Nombre
                        For i = 0 To Palabras.Length - 1

                            If i <= 9 Then
                                textor = textor & Palabras(i) & " "
                            Else
                                textor2 = textor2 & Palabras(i) & " "
                            End If
                        Next

                        cb.SetTextMatrix(140, 685 - 150)
                        cb.ShowText(textor)
                        cb.SetTextMatrix(140, 685 - 160)
                        cb.ShowText(textor2)

                        cb.SetTextMatrix(685 - 265, 685 - 150)
                        ' `Format` with the given pattern prints thousands grouping and two
                        ' decimals, followed by the euro sign, using the current culture's
                        ' separators.
                        Texto = "Aurrekontua / Presupuesto: " & Format(Fila2("Presupuesto"), "##,##0.00 €")
                        cb.ShowText(Texto)

                        Dim vObraActividad As String = ""

                        ' The address is assembled only from non-null parts. For example, via
                        ' "C/", street "Mayor", number "3", municipality "Town" and postcode
                        ' "01000" give "C/ Mayor, 3 - Town (01000)".
                        If Not IsDBNull(Fila2("cnewvia")) Then vObraActividad = Fila2("cnewvia")
                        If Not IsDBNull(Fila2("cnewdireccion")) Then vObraActividad = vObraActividad & " " & Fila2("cnewdireccion")
                        If Not IsDBNull(Fila2("cnewnumero")) Then vObraActividad = vObraActividad & ", " & Fila2("cnewnumero")
                        If Not IsDBNull(Fila2("cnewpiso")) Then vObraActividad = vObraActividad & " " & Fila2("cnewpiso")
                        If Not IsDBNull(Fila2("cnewpuerta")) Then vObraActividad = vObraActividad & " " & Fila2("cnewpuerta")
                        If Not IsDBNull(Fila2("cnewportal")) Then vObraActividad = vObraActividad & " " & Fila2("cnewportal")
                        If Not IsDBNull(Fila2("cnewescalera")) Then vObraActividad = vObraActividad & " " & Fila2("cnewescalera")

                        If Not IsDBNull(Fila2("Municipio")) Then vObraActividad = vObraActividad & " - " & Fila2("Municipio")
                        If Not IsDBNull(Fila2("codpos")) Then vObraActividad = vObraActividad & " (" & Fila2("codpos") & ")"

                        ' Printed at x 150, after the "Emplazamiento" label, only when at least
                        ' one part was present.
                        If vObraActividad <> "" Then
                            cb.SetTextMatrix(685 - 535, 685 - 170)
                            cb.ShowText(vObraActividad)
                        End If

                    Next

                    ' VAT amount equals amount times rate divided by 100. For example, 1000 × 21 /
                    ' 100 = 210.
                    vImporteBase = (Fila("ACImporte") * Fila("ACiva")) / 100

                    ' These values are reassigned on every row, so the totals block after the loop
                    ' shows the figures of the last row processed.
                    vTotalImporteBase = Fila("ACImporte")
                    vIRPF = Fila("ACIRPF")

                    ' When `ACIRPF_vi` is present, the percentage of the amount is computed into a
                    ' formatted string. For example, 1000 at 7 gives "70.00 € ".
                    If Not IsDBNull(Fila("ACIRPF_vi")) Then
                        vIRPFCuantia = (vTotalImporteBase * Fila("ACIRPF_vi")) / 100
                        vLiteral_IRPF_AlavaV = Format(vIRPFCuantia, "##,#0.00") & " € "
                    End If

                    ' The first concept line is at y 420. Each later line drops 20 points, so five
                    ' lines occupy y 420 to 340.
                    Dim vposYLinea As Integer = vposY2 - 20

                    For i = 1 To 5
                        ' A slot is drawn only when both its concept text and its amount are
                        ' non-null. Slots missing either value leave no gap, because the line
                        ' position only advances for drawn slots.
                        If Not IsDBNull(Fila("ACConceptosHonorarios" & i)) Then

                            If Not IsDBNull(Fila("ACCantidadHonorarios" & i)) Then

                                ' `vIRPFCuantia` is reused here to hold the concept amount,
                                ' replacing the IRPF figure computed above.
                                vIRPFCuantia = Fila("ACCantidadHonorarios" & i)

                                vHonorarioActividad = Trim(Fila("ACConceptosHonorarios" & i))

                                ' Concept text is trimmed and cut to 60 characters, so it stays
                                ' left of the amount column.
                                vHonorarioActividad = Left(vHonorarioActividad, 60)

                                vCalidad = Format(vIRPFCuantia, "##,#0.00")

                                vTexto = Fila("ACiva") & " %"
                                ' Per line, VAT is amount × rate / 100 and total is amount plus
                                ' that VAT. For example, 500 at 21 % gives 105.00 and 605.00.
                                vRealizaActividadProfesional = Format((vIRPFCuantia * Fila("ACiva")) / 100, "##,#0.00")
                                vCPDest = Format(vIRPFCuantia + ((vIRPFCuantia * Fila("ACiva")) / 100), "##,#0.00")

                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, vHonorarioActividad, 685 - 625, vposYLinea, 0)

                                ' Zero or negative amounts still print their concept text, but
                                ' their amount, rate, VAT and total columns stay empty.
                                If Fila("ACCantidadHonorarios" & i) > 0 Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vCalidad, 685 - 295, vposYLinea, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vTexto, 685 - 225, vposYLinea, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vRealizaActividadProfesional, 685 - 180, vposYLinea, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vCPDest, 685 - 130, vposYLinea, 0)
                                End If
                                vFFin = True
                                ' The line position moves down only after a drawn line.
                                vposYLinea = vposYLinea - 20
                            End If
                        End If
                    Next

                Next

                Dim vTotalFactura As Double = 0

                ' Subtotal and VAT are right-aligned at x 555, on the same rows as their labels (y
                ' 205 and 190).
                Texto = Format(vTotalImporteBase, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Texto, 685 - 130, 685 - 480, 0)
                Texto = Format(vImporteBase, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Texto, 685 - 130, 685 - 495, 0)

                ' IRPF equals subtotal times the row's IRPF rate divided by 100. For example, 1000
                ' × 15 / 100 = 150.
                vImporteIRPF = vTotalImporteBase * vIRPF / 100
                Texto = Format(vImporteIRPF, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Texto, 685 - 130, 685 - 510, 0)

                ' Total equals subtotal plus VAT minus IRPF. With the figures above: 1000 + 210 −
                ' 150 = 1060.
                vTotalFactura = vTotalImporteBase + vImporteBase - vImporteIRPF
                Texto = Format(vTotalFactura, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Texto, 685 - 130, 685 - 525, 0)

                cb.SetFontAndSize(bf_arial_negrita, 8)
                ' The IRPF label shows the rate read from the last row and is placed at y 175,
                ' between the VAT and total rows.
                Texto = "PFEZ / IRPF (" & vIRPF & "%):"
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Texto, 685 - 285, 685 - 510, 0)

                ' The province name is compared in upper case, so any casing of "Alava" matches.
                ' Other provinces get no legal footers.
                Select Case UCase(G_ProvinciaColegio)
                    Case "ALAVA"
                        ' The open text block must be ended here, because `ColumnText` writes its
                        ' own text blocks, and text blocks on one content stream cannot nest.
                        cb.EndText()
                        ct = New iTextSharp.text.pdf.ColumnText(cb)
                        paragraph = New iTextSharp.text.Paragraph(12, vLiteral_IRPF_Euskera, Arial_8)
                        paragraph.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                        ct.AddElement(paragraph)
                        ' The corners (295,115) and (20,0) define the left column, with the Basque
                        ' IRPF text laid out from the bottom. The right column pairs (590,115)
                        ' with (315,0) for the Spanish text.
                        ct.SetSimpleColumn(295, 115, 20, 0, 20, iTextSharp.text.Element.ALIGN_BOTTOM)
                        ct.Go()

                        ct = New iTextSharp.text.pdf.ColumnText(cb)
                        paragraph = New iTextSharp.text.Paragraph(12, vLiteral_IRPF_resto, Arial_8)
                        paragraph.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                        ct.AddElement(paragraph)
                        ct.SetSimpleColumn(590, 115, 315, 0, 10, iTextSharp.text.Element.ALIGN_BOTTOM)
                        ct.Go()

                        ct = New iTextSharp.text.pdf.ColumnText(cb)
                        paragraph = New iTextSharp.text.Paragraph(12, vLiteral_LOPD_Euskera, Arial_8)
                        paragraph.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                        ct.AddElement(paragraph)
                        ' The LOPD texts reuse the same two columns with a top of 90 instead of
                        ' 115, so they are laid out below the IRPF notes' upper edge.
                        ct.SetSimpleColumn(295, 90, 20, 0, 20, iTextSharp.text.Element.ALIGN_BOTTOM)
                        ct.Go()

                        ct = New iTextSharp.text.pdf.ColumnText(cb)
                        paragraph = New iTextSharp.text.Paragraph(12, vLiteral_LOPD, Arial_8)
                        paragraph.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                        ct.AddElement(paragraph)
                        ct.SetSimpleColumn(590, 90, 315, 0, 10, iTextSharp.text.Element.ALIGN_BOTTOM)
                        ct.Go()
                        ' The text block is reopened so that the unconditional `EndText` below has
                        ' a matching `BeginText` on both paths.
                        cb.BeginText()
                End Select

                cb.EndText()

                ' The writer is flushed and the document closed before the writer, so the PDF is
                ' completed and written out through `fsDestino`.
                writer.Flush()

                doc.Close()
                writer.Close()

                writer = Nothing
                doc = Nothing
                cb = Nothing

                vRetCorrecto = True
            Else
                MsgBox("No se han encontrado facturas con esa clave", MsgBoxStyle.Critical, "Facturas Visados")
            End If

        Catch ex As Exception
            vRetCorrecto = False
            ' Closing the stream on failure releases the exclusive lock on a partially written
            ' file.
            If fsDestino IsNot Nothing Then fsDestino.Close()
            AlmacenarERROR("Incidencia-190-1", ex.Message, "Imprimir_AvisoPropiedad_v1", False)
        End Try

        ' Both flags must be True. A missing template, a failed query or a drawing error leaves
        ' `vRetCorrecto` False, so no viewer is launched.
        If vRetCorrecto = True And vImprimir = True Then
            Try
                ' The path is passed to the shell, which opens it with the application associated
                ' with PDF files. A failure there is logged under its own code and does not change
                ' the result.
                Process.Start(FicheroDestino)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-190-2", ex.Message, "Imprimir_AvisoPropiedad_v2", False)
            End Try
        End If

    End Sub
End Module

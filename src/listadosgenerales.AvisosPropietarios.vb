' Builds a single-page PDF payment notice for owners ("AVISO FACTURA") from the rows returned by a
' caller-supplied SQL query, using iTextSharp over a background template image. Module-wide
' settings choose the payment text, template, tax labels and footer: G_ProvinciaColegio,
' G_ProvinciaColegio_Prefijo and G_PathReportsNET, along with the open connection cn. For each
' notice row, the routine looks up the member in COLEGIADOS, the owner in PROPIETARIOS and the
' contract in CONTRATOS on the same connection, and draws each at fixed page coordinates, followed
' by up to five fee lines. Footer totals are drawn once after the loop. The file stream is closed
' in every case, and on success the PDF can be opened with the system's associated viewer.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Module listadosgenerales

#Region "Imprimir factura"

    ''' <summary>
    ''' vSQL must return notice rows carrying the AC* columns read below. FicheroDestino is created
    ''' or truncated. ArchivoPlantilla is a bare file name appended to G_PathReportsNET. vImprimir
    ''' only decides whether the finished file is opened. Exceptions are logged through
    ''' AlmacenarERROR and never reach the caller.
    ''' </summary>
    Public Sub imprimir_AvisosPropietarios_v1(ByVal vSQL As String, ByVal FicheroDestino As String, Optional ByVal ArchivoPlantilla As String = "Factura_COAATIE_v1.png", Optional ByVal vImprimir As Boolean = True)

        Dim mConcepto As String
        Dim mGastos As Double
        Dim mIVA As String
        ' Rounded withholding amount printed on the footer's IRPF line, derived from the last
        ' row's base and ACIRPF.
        Dim mIRPF As Single = 0
        ' Holds the ACIRPF withholding percentage, not a VAT rate; it feeds both the footer IRPF
        ' amount and its "IRPF (n%):" label.
        Dim mIVApercent As Single = 0
        ' Set to True only after the document has been closed without an exception; it gates
        ' opening the file afterwards.
        Dim vCorrecto As Boolean
        Dim mTitulo As String
        Dim mFavorDe As String
        Dim vDR As DataRow
        ' Filled only when ACIRPF_vi is not null and read only by the ALAVA footer sentence;
        ' otherwise it stays "" and that sentence shows no amount.
        Dim mIRPF_vi As String
        Dim mTextoPie1 As String
        Dim mTextoPie2 As String
        Dim mTextoPie3 As String
        Dim mTextoPie4 As String
        Dim mVisado As String
        Dim mTipoObra As String
        Dim mConceptosHonorarios As String
        Dim vTransferencia As String
        Dim vNumero As String
        Dim vNumeroConcepto As String
        Dim vTotalBase As String
        Dim vIVA As String
        Dim vDebe As String
        vCorrecto = False
        mTitulo = "EMITIDA POR:"
        mFavorDe = "EMITIDA A:"
        mTextoPie1 = ""
        mIRPF_vi = ""
        mTextoPie3 = ""
        mTextoPie4 = ""
        mTextoPie2 = ""
        mVisado = ""
        mTipoObra = ""
        mConceptosHonorarios = ""
        vTransferencia = ""

        ' Province-specific setup. BURGOS, CUENCA and NAVARRA set the payment text, CACERES swaps
        ' the template, and ALAVA sets the footer texts; any other province leaves vTransferencia
        ' empty and keeps the default template.
        Select Case UCase(G_ProvinciaColegio)
            Case "BURGOS"
                vTransferencia = "El pago de este aviso de factura podrá efectuarse de lunes a viernes en este Colegio a través de ingreso o transferencia bancaria en algunas de las siguientes cuentas: LA CAIXA(ES00-0000-0000-00-0000000000) o BANCO SABADELL ATLÁNTICO (ES00-0000-0000-0000-0000-0000) indicando el número de expediente."
            Case "CUENCA"
                vTransferencia = "El pago de este aviso de factura podrá efectuarse a través de transferencia bancaria en la siguiente cuenta:" & Chr(13) & vbLf &
                                 "CAJA RURAL DE CASTILLA-LA MANCHA ES00-0000-0000-0000-0000-0000"
            Case "NAVARRA"
                vTransferencia = "Le comunicamos que se encuentra pendiente de pago en este Colegio los honorarios correspondientes al expediente referenciado. Cuenta de pago CAJA RURAL DE NAVARRA (ES00-0000-0000-0000-0000-0000)"
            Case "CACERES"
                ' Overrides whatever template the caller passed, so CACERES always uses this
                ' image.
                ArchivoPlantilla = "AvisoPropietario_COAATIE_v1.png"
            Case "ALAVA"
                ' Pieces 1 and 3 wrap the formatted mIRPF_vi amount into one footer sentence;
                ' pieces 4 and 2 are printed side by side below it.
                mTextoPie1 = "La Entidad Demo  retiene al colegiado un importe de "
                mTextoPie3 = ", en concepto de IRPF."
                mTextoPie4 = "DBLOren 5. Artikuluaren arabera, jakinarazten dugu jasotako izaera pertsonaleko datuak gure fitxategietan daudela fakturatutako zerbitzuen kudeaketa zuzenerako. Eskuratze, zuzenketa, ezeztapen eta oposizio-eskubideak balia daitezke, DBLOk eta bere garapenerako araudiak arautzen duten bezala, idazki bat zuzenduz honako helbide honetara: Entidad Demo, Kale Nagusia 1, 00000 Herria."
                mTextoPie2 = "Conforme al art. 5 LOPD informamos que los dtos de carácter personal aportados se encuentran en nuestros ficheros para la correcta gestión de los servicios facturados. Se pueden ejercer los derechos de acceso, rectificación, cancelación y oposición, en los términos establecidos en la LOPD y su normativa de desarrollo, mediante escrito dirigido a ENTIDAD DEMO"
        End Select

        Dim mFaux As Boolean = False
        ' Scratch value reused twice: first for the ACIRPF_vi amount, then for each fee line's
        ' base inside the concept loop.
        Dim mTipoIVA As Double = 0
        ' Declared outside Try so the Finally block can close the stream even when PDF building
        ' fails halfway.
        Dim fsDestino As FileStream = Nothing

        Try
            Dim tabla As New DataTable
            Dim tablatemp As New DataTable
            tabla.TableName = "tablalectura"
            Dim cm As New SqlCommand(vSQL, cn)
            ' Runs on the shared connection cn, which must already be open; the lookups inside the
            ' loop reuse the same connection.
            tabla.Load(cm.ExecuteReader())

            ' With no rows, no file is created and only a message box is shown; vCorrecto stays
            ' False, so nothing is opened.
            If tabla.Rows.Count <> 0 Then
                ' Creando un Documento 
                Dim documento As New Document(PageSize.LETTER, 72, 72, 72, 72)
                ' FileShare.None plus Create means a destination still open elsewhere makes this
                ' throw, which lands in the Catch and is logged.
                fsDestino = New FileStream(FicheroDestino, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim escribir As PdfWriter = PdfWriter.GetInstance(documento, fsDestino)
                documento.Open()
                ' The path is a plain concatenation, so G_PathReportsNET must already end with a
                ' directory separator.
                Dim mImagen = iTextSharp.text.Image.GetInstance(G_PathReportsNET + ArchivoPlantilla)

                ' Anchors the template's lower-left corner 40 points from the left page edge at
                ' the bottom, then shrinks it to 24.8 % so it fits the letter page.
                mImagen.SetAbsolutePosition(40, 0)

                mImagen.ScalePercent(24.8F)
                documento.Add(mImagen)

                Dim cb As PdfContentByte
                cb = escribir.DirectContent
                Dim ct As New ColumnText(cb)
                ' Standard Helvetica in CP1252 covers Spanish accented letters and the euro sign
                ' without embedding a font file.
                Dim bf As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim bft As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

                Dim mDatosTemporal(7) As String

                ' Static labels are drawn in one open text block; SetTextMatrix places each string
                ' in points from the page's bottom-left corner.
                cb.BeginText()
                cb.SetFontAndSize(bft, 8)

                ' Issuer heading over the left block (x 60) filled from COLEGIADOS, recipient
                ' heading over the right block (x 330) filled from PROPIETARIOS.
                cb.SetTextMatrix(60, 673)
                cb.ShowText(mTitulo)
                cb.SetTextMatrix(330, 673)
                cb.ShowText(mFavorDe)

                cb.SetFontAndSize(bf, 8)
                cb.SetTextMatrix(60, 548)
                cb.ShowText("DATOS IDENTIFICATIVOS DE LA OBRA")

                cb.SetTextMatrix(60, 535)
                cb.ShowText("Tipo de Obra:")

                cb.SetTextMatrix(60, 515)
                cb.ShowText("Emplazamiento:")

                cb.SetTextMatrix(60, 505)

                cb.SetTextMatrix(60, 460)
                cb.ShowText("CONCEPTOS")

                cb.SetTextMatrix(360, 460)
                cb.ShowText("IMPORTE")

                cb.SetTextMatrix(440, 460)
                ' The "TE" prefix switches the tax labels from IVA to IGIC; only the wording
                ' changes, and the rates still come from ACiva.
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    cb.ShowText("%IGIC")
                Else
                    cb.ShowText("%IVA")
                End If

                cb.SetTextMatrix(485, 460)
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    cb.ShowText("IGIC")
                Else
                    cb.ShowText("IVA")
                End If

                cb.SetTextMatrix(530, 460)
                cb.ShowText("TOTAL")

                cb.SetFontAndSize(bft, 12)
                cb.SetTextMatrix(410, 205)
                cb.SetFontAndSize(bft, 8)
                cb.ShowText("SUBTOTAL:")

                cb.SetTextMatrix(410, 190)
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    cb.ShowText("IGIC:")
                Else
                    cb.ShowText("IVA:")
                End If

                cb.SetTextMatrix(410, 160)
                cb.ShowText("TOTAL:")


                ' Light-grey watermark rotated 45 degrees and centred at (260, 380); the fill is
                ' reset to black right after so every later text is black.
                cb.SetColorFill(New BaseColor(230, 230, 230))
                cb.SetFontAndSize(bft, 50)
                cb.SetTextMatrix(60, 215)

                cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "AVISO FACTURA", 260, 380, 45)
                cb.SetColorFill(BaseColor.BLACK)

                ' Both totals are overwritten on every row, so the footer reflects only the last
                ' row read.
                Dim mTotalBase As Double
                mTotalBase = 0

                Dim mIVAimporte As Double
                mIVAimporte = 0

                Dim mInicialY As Integer
                Dim mInicialYIVA As Integer

                ' The fee table's header row sits at y 460; mInicialYIVA is one 20-point step
                ' below it, and the first fee line goes another 20 lower, at 420.
                mInicialY = 505
                mInicialYIVA = 440

                Dim mPagina As Integer

                Dim vPagina As Integer = 1

                mPagina = 0

                Dim parrafo As Paragraph

                ' The loop starts no new page, so every row writes at the same fixed coordinates
                ' of the single page.
                For Each vDR In tabla.Rows

                    ' A blank paragraph plus 49 empty lines push the flowing text far down the
                    ' page, so the payment paragraph lands near the bottom instead of under the
                    ' top margin.
                    parrafo = New Paragraph(10, " ", Arial_8)
                    parrafo.Alignment = Element.ALIGN_JUSTIFIED
                    documento.Add(parrafo)

                    For I As Integer = 0 To 48 Step 1
                        documento.Add(Chunk.NEWLINE)
                    Next

                    ' With 72-point margins on a 612-point-wide page, a right indent of 150 ends
                    ' the text at x 390, clear of the totals labels at x 410; the −12 left indent
                    ' pulls it slightly into the margin.
                    parrafo = New Paragraph(10, vTransferencia, Arial_8)
                    parrafo.Alignment = Element.ALIGN_JUSTIFIED
                    parrafo.IndentationLeft = -12
                    parrafo.IndentationRight = 150
                    documento.Add(parrafo)

                    '--------------------------------------------------------------
                    ' FACTURAR A: --------------------------------------------------
                    '--------------------------------------------------------------
                    vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@CColegiado"

                    ' A fresh table per lookup keeps rows from the previous query out of this one.
                    tablatemp = New DataTable
                    tablatemp.TableName = "tablalecturatemp"
                    Dim cmtemp As New SqlCommand(vSQL, cn)
                    ' ACcColegiado is bound as a parameter rather than concatenated into the SQL
                    ' text.
                    cmtemp.Parameters.AddWithValue("@CColegiado", vDR.Item("ACcColegiado"))
                    tablatemp.Load(cmtemp.ExecuteReader())

                    ' If no member row matches, the left block stays blank; several matches would
                    ' print over each other at the same positions.
                    For Each vDR2 As DataRow In tablatemp.Rows
                        cb.SetFontAndSize(bf, 8)
                        ' DBNull values are turned into "" so the concatenations and ShowText
                        ' calls below always receive strings.
                        If Not IsDBNull(vDR2.Item("Codigo")) Then
                            mDatosTemporal(0) = vDR2.Item("Codigo")
                        Else
                            mDatosTemporal(0) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Nombre")) Then
                            mDatosTemporal(1) = vDR2.Item("Nombre")
                        Else
                            mDatosTemporal(1) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Direccion")) Then
                            mDatosTemporal(2) = vDR2.Item("Direccion")
                        Else
                            mDatosTemporal(2) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Poblacion")) Then
                            mDatosTemporal(3) = vDR2.Item("Poblacion")
                        Else
                            mDatosTemporal(3) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("CP")) Then
                            mDatosTemporal(4) = vDR2.Item("CP")
                        Else
                            mDatosTemporal(4) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Provincia")) Then
                            mDatosTemporal(5) = vDR2.Item("Provincia")
                        Else
                            mDatosTemporal(5) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("DNI")) Then
                            mDatosTemporal(6) = vDR2.Item("DNI")
                        Else
                            mDatosTemporal(6) = ""
                        End If

                        ' Splits "(code) name" on spaces; words 0 to 5 form the first line and the
                        ' rest the second. For "(12) Aa Bb Cc Dd Ee Ff", "Ff " goes to line two.
                        ' Double spaces create empty words that count toward the six.
                        mConcepto = "(" & mDatosTemporal(0) & ") " & mDatosTemporal(1)
                        Dim mNombre1 As String = ""
                        Dim mNombre2 As String = ""
                        Dim words() As String = mConcepto.Split(" ".ToCharArray)
                        ' Bucle para mostrar las palabras del vector en nombre
                        For I As Integer = 0 To words.Length - 1
                            If I <= 5 Then
                                mNombre1 = mNombre1 & words(I) & " "
                            Else
                                mNombre2 = mNombre2 & words(I) & " "
                            End If
                        Next

                        cb.SetFontAndSize(bft, 8)
                        cb.SetTextMatrix(60, 653)
                        cb.ShowText(mNombre1)
                        cb.SetTextMatrix(60, 643)
                        cb.ShowText(mNombre2)

                        cb.SetFontAndSize(bf, 8)
                        cb.SetTextMatrix(60, 633)
                        cb.ShowText(mDatosTemporal(2)) 'DIRECCION

                        cb.SetTextMatrix(60, 623)
                        cb.ShowText(mDatosTemporal(3)) 'MUNICIPIO

                        cb.SetTextMatrix(60, 613)
                        ' Produces "CP (postcode) province" on one line.
                        mConcepto = "CP " & "(" & mDatosTemporal(4) & ") " & (mDatosTemporal(5))
                        cb.ShowText(mConcepto) 'CP

                        cb.SetTextMatrix(60, 603)
                        mConcepto = "DNI/CIF: " & mDatosTemporal(6)
                        cb.ShowText(mConcepto)
                    Next

                    '--------------------------------------------------------------
                    ' ---- FIN FACTURAR A:
                    '--------------------------------------------------------------


                    '--------------------------------------------------------------
                    ' DE PARTE DE: --------------------------------------------------
                    '--------------------------------------------------------------
                    vSQL = "SELECT * FROM PROPIETARIOS WHERE CodPropietario=@CodPropietario"
                    tablatemp = Nothing
                    tablatemp = New DataTable
                    tablatemp.TableName = "tablalecturatemp"
                    cmtemp = New SqlCommand(vSQL, cn)
                    ' Same pattern for the owner, keyed by ACCodPropietario; this table uses the
                    ' column names municipio and Cif instead of Poblacion and DNI.
                    cmtemp.Parameters.AddWithValue("@CodPropietario", vDR.Item("ACCodPropietario"))
                    tablatemp.Load(cmtemp.ExecuteReader())

                    ' Owner data fills the right column at x 330 with the same line spacing as the
                    ' member block.
                    For Each vDR2 As DataRow In tablatemp.Rows
                        cb.SetFontAndSize(bf, 8)
                        If Not IsDBNull(vDR2.Item("CodPropietario")) Then
                            mDatosTemporal(0) = vDR2.Item("CodPropietario")
                        Else
                            mDatosTemporal(0) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Nombre")) Then
                            mDatosTemporal(1) = vDR2.Item("Nombre")
                        Else
                            mDatosTemporal(1) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Direccion")) Then
                            mDatosTemporal(2) = vDR2.Item("Direccion")
                        Else
                            mDatosTemporal(2) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("municipio")) Then
                            mDatosTemporal(3) = vDR2.Item("municipio")
                        Else
                            mDatosTemporal(3) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("CP")) Then
                            mDatosTemporal(4) = vDR2.Item("CP")
                        Else
                            mDatosTemporal(4) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Provincia")) Then
                            mDatosTemporal(5) = vDR2.Item("Provincia")
                        Else
                            mDatosTemporal(5) = ""
                        End If
                        If Not IsDBNull(vDR2.Item("Cif")) Then
                            mDatosTemporal(6) = vDR2.Item("Cif")
                        Else
                            mDatosTemporal(6) = ""
                        End If

                        mConcepto = "(" & mDatosTemporal(0) & ") " & mDatosTemporal(1)
                        Dim mNombre1 As String = ""
                        Dim mNombre2 As String = ""
                        Dim words() As String = mConcepto.Split(" ".ToCharArray)
                        ' Bucle para mostrar las palabras del vector en nombre
                        For I As Integer = 0 To words.Length - 1
                            If I <= 5 Then
                                mNombre1 = mNombre1 & words(I) & " "
                            Else
                                mNombre2 = mNombre2 & words(I) & " "
                            End If
                        Next

                        cb.SetFontAndSize(bft, 8)
                        cb.SetTextMatrix(330, 653)
                        cb.ShowText(mNombre1)
                        cb.SetTextMatrix(330, 643)
                        cb.ShowText(mNombre2)

                        cb.SetFontAndSize(bf, 8)
                        cb.SetTextMatrix(330, 633)
                        cb.ShowText(mDatosTemporal(2)) 'DIRECCION

                        cb.SetTextMatrix(330, 623)
                        cb.ShowText(mDatosTemporal(3)) 'MUNICIPIO

                        cb.SetTextMatrix(330, 613)
                        mConcepto = "CP " & "(" & mDatosTemporal(4) & ") " & (mDatosTemporal(5))
                        cb.ShowText(mConcepto) 'CP

                        cb.SetTextMatrix(330, 603)
                        mConcepto = "DNI/CIF: " & mDatosTemporal(6)
                        cb.ShowText(mConcepto)
                    Next
                    '--------------------------------------------------------------
                    ' ---- FIN DE PARTE DE: -----------------------------------
                    '--------------------------------------------------------------

                    cb.SetTextMatrix(60, 560)
                    ' The notice number and issue date share the y 560 line; the date is printed
                    ' using the default string conversion of the column value.
                    mConcepto = "Aviso Nº " & vDR.Item("ACNumAviso")
                    cb.ShowText(mConcepto)

                    cb.SetTextMatrix(220, 560)
                    mConcepto = "FECHA: " & vDR.Item("ACFechaEmision")
                    cb.ShowText(mConcepto)


                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@NContrato"
                    tablatemp = Nothing
                    tablatemp = New DataTable
                    tablatemp.TableName = "tablalecturatemp"
                    cmtemp = New SqlCommand(vSQL, cn)
                    ' The contract is found through ACnContrato; with no match, the expediente,
                    ' budget, site and work type from this row are simply not drawn.
                    cmtemp.Parameters.AddWithValue("@NContrato", vDR.Item("ACnContrato"))
                    tablatemp.Load(cmtemp.ExecuteReader())

                    ' mTipoObra is overwritten by each contract row and is drawn only after the
                    ' loop ends, through the ColumnText.
                    For Each vDR2 As DataRow In tablatemp.Rows
                        cb.SetTextMatrix(450, 548)
                        mConcepto = "Cod Expediente: " & vDR2.Item("CodExpediente")
                        cb.ShowText(mConcepto)

                        mConcepto = vDR2.Item("ClaseTrabajo")
                        mTipoObra = mConcepto
                        ' BURGOS prints no budget; every other province shows it formatted with
                        ' thousands grouping, two decimals and the euro sign.
                        Select Case UCase(G_ProvinciaColegio)
                            Case "BURGOS"
                            Case Else
                                cb.SetTextMatrix(465, 535)
                                mConcepto = "Presupuesto: " & Format(vDR2.Item("Presupuesto"), "##,##0.00 €")
                                cb.ShowText(mConcepto)
                        End Select

                        ' Joins the non-null address parts; with via "V", street "D", number "7",
                        ' municipality "M" and postcode "00000", the result is "V D, 7 - M
                        ' (00000)". If every part is null, nothing is drawn.
                        Dim mEmplazamiento As String = ""
                        If Not IsDBNull(vDR2.Item("cnewvia")) Then
                            mEmplazamiento = vDR2.Item("cnewvia")
                        End If
                        If Not IsDBNull(vDR2.Item("cnewdireccion")) Then
                            mEmplazamiento = mEmplazamiento & " " & vDR2.Item("cnewdireccion")
                        End If
                        If Not IsDBNull(vDR2.Item("cnewnumero")) Then
                            mEmplazamiento = mEmplazamiento & ", " & vDR2.Item("cnewnumero")
                        End If
                        If Not IsDBNull(vDR2.Item("cnewpiso")) Then
                            mEmplazamiento = mEmplazamiento & " " & vDR2.Item("cnewpiso")
                        End If
                        If Not IsDBNull(vDR2.Item("cnewpuerta")) Then
                            mEmplazamiento = mEmplazamiento & " " & vDR2.Item("cnewpuerta")
                        End If
                        If Not IsDBNull(vDR2.Item("cnewportal")) Then
                            mEmplazamiento = mEmplazamiento & " " & vDR2.Item("cnewportal")
                        End If
                        If Not IsDBNull(vDR2.Item("cnewescalera")) Then
                            mEmplazamiento = mEmplazamiento & " " & vDR2.Item("cnewescalera")
                        End If
                        If Not IsDBNull(vDR2.Item("Municipio")) Then
                            mEmplazamiento = mEmplazamiento & " - " & vDR2.Item("Municipio")
                        End If

                        If Not IsDBNull(vDR2.Item("codpos")) Then
                            mEmplazamiento = mEmplazamiento & " (" & vDR2.Item("codpos") & ")"
                        End If

                        If mEmplazamiento <> "" Then
                            cb.SetTextMatrix(125, 515)
                            cb.ShowText(mEmplazamiento)
                        End If
                    Next

                    ' ACImporte is stored as the total (VAT added, IRPF taken off), so the footer's
                    ' base is the fee in ACCantidadHonorarios1. Header VAT is rounded once on it.
                    mIVAimporte = Redondear(vDR.Item("ACCantidadHonorarios1") * vDR.Item("ACiva") / 100)
                    ' A null ACCantidadHonorarios1 makes this late-bound arithmetic throw, which
                    ' sends the whole notice to the Catch and logs it.
                    mTotalBase = vDR.Item("ACCantidadHonorarios1")

                    mIVApercent = vDR.Item("ACIRPF")

                    ' Computes the amount for the ALAVA footer sentence from the same base,
                    ' rounded through Redondear and formatted with a trailing euro sign.
                    If Not IsDBNull(vDR.Item("ACIRPF_vi")) Then
                        mTipoIVA = Redondear(mTotalBase * vDR.Item("ACIRPF_vi") / 100)
                        mIRPF_vi = Format(mTipoIVA, "##,#0.00") + " € "
                    End If

                    ' Resets the fee table to its first line for each row, so every row's lines
                    ' start at y 420.
                    mInicialY = mInicialYIVA - 20

                    Dim vFor As Integer
                    ' Reads ACConceptosHonorarios1..5 paired with ACCantidadHonorarios1..5; a pair
                    ' is listed only when both columns are not null.
                    For vFor = 1 To 5
                        If Not IsDBNull(vDR.Item("ACConceptosHonorarios" & vFor)) Then
                            If Not IsDBNull(vDR.Item("ACCantidadHonorarios" & vFor)) Then
                                mTipoIVA = vDR.Item("ACCantidadHonorarios" & vFor)
                                vNumeroConcepto = Trim(vDR.Item("ACConceptosHonorarios" & vFor))
                                ' Concept text is trimmed and cut to 60 characters so it stays
                                ' left of the amount column, which is right-aligned at x 390.
                                vNumeroConcepto = Left(vNumeroConcepto, 60)
                                vTotalBase = Format(mTipoIVA, "##,#0.00")
                                vIVA = vDR.Item("ACiva") & " %"
                                ' Each line's VAT is rounded on its own, and the line total is the
                                ' base plus that rounded VAT: 500 at 21 % gives 105.00 and 605.00.
                                vNumero = Format(Redondear(mTipoIVA * vDR.Item("ACiva") / 100), "##,#0.00")
                                vDebe = Format(mTipoIVA + Redondear(mTipoIVA * vDR.Item("ACiva") / 100), "##,#0.00")

                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, vNumeroConcepto, 60, mInicialY, 0)

                                ' Zero or negative amounts still show the concept text but leave
                                ' the four numeric columns empty; the line still uses up a
                                ' 20-point row.
                                If vDR.Item("ACCantidadHonorarios" & vFor) > 0 Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vTotalBase, 390, mInicialY, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vIVA, 460, mInicialY, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vNumero, 505, mInicialY, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, vDebe, 555, mInicialY, 0)
                                End If

                                mFaux = True
                                ' Rows step down 20 points, so the five possible lines sit at y
                                ' 420, 400, 380, 360 and 340.
                                mInicialY = mInicialY - 20
                            End If
                        End If
                    Next
                Next

                mGastos = 0
                ' Footer values are right-aligned at x 555 on the lines y 205, 190, 175 and 160,
                ' matching the labels drawn at x 410.
                mIVA = Format(mTotalBase, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, mIVA, 555, 205, 0)

                mIVA = Format(mIVAimporte, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, mIVA, 555, 190, 0)

                ' The withholding is the base times ACIRPF, rounded: a base of 1000 at 15 % gives
                ' 150.00.
                mIRPF = Redondear(mTotalBase * mIVApercent / 100)
                mIVA = Format(mIRPF, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, mIVA, 555, 175, 0)

                ' Net total = base + VAT − withholding; for example 1000 + 210 − 150 = 1060.00.
                mGastos = mTotalBase + mIVAimporte - mIRPF
                mIVA = Format(mGastos, "##,#0.00 €")
                cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, mIVA, 555, 160, 0)

                cb.SetFontAndSize(bft, 8)
                ' The label embeds the raw percentage, for example "IRPF (15%):", and is drawn in
                ' bold at the start of the withholding line.
                mIVA = "IRPF (" & mIVApercent & "%):"
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, mIVA, 410, 175, 0)


                Select Case UCase(G_ProvinciaColegio)
                    Case "ALAVA"
                        ' ColumnText writes its own text objects, so the open text block is closed
                        ' first and reopened at the end; this keeps the single EndText below
                        ' balanced.
                        cb.EndText()
                        Dim ctPie As ColumnText
                        ctPie = New ColumnText(cb)
                        parrafo = New Paragraph(12, mTextoPie1 + mIRPF_vi + mTextoPie3, Arial_10)
                        parrafo.Alignment = Element.ALIGN_JUSTIFIED

                        ctPie.AddElement(parrafo)
                        ' First footer box: the full width between x 20 and 590, from y 90 to 110,
                        ' holding the withholding sentence.
                        ctPie.SetSimpleColumn(590, 110, 20, 90, 10, Element.ALIGN_LEFT)
                        ctPie.Go()


                        ctPie = New ColumnText(cb)
                        parrafo = New Paragraph(12, mTextoPie4, Arial_8)
                        parrafo.Alignment = Element.ALIGN_JUSTIFIED
                        ctPie.AddElement(parrafo)
                        ' The Basque notice fills the left half of the bottom strip (x 20 to 295,
                        ' y 0 to 90), and the Spanish notice below fills the right half (x 315 to
                        ' 590).
                        ctPie.SetSimpleColumn(295, 90, 20, 0, 20, Element.ALIGN_BOTTOM)
                        ctPie.Go()

                        ctPie = New ColumnText(cb)
                        parrafo = New Paragraph(12, mTextoPie2, Arial_8)
                        parrafo.Alignment = Element.ALIGN_JUSTIFIED

                        ctPie.AddElement(parrafo)
                        ctPie.SetSimpleColumn(590, 90, 315, 0, 10, Element.ALIGN_BOTTOM)
                        ctPie.Go()
                        cb.BeginText()

                End Select


                ' Closes the text block, which must be done before the ColumnText draws the work
                ' type.
                cb.EndText()

                ' An empty or blank work type is skipped. A long one is cut to 130 characters plus
                ' "...", so the column between x 125 and 455 never receives unbounded text.
                If Trim(mTipoObra) <> "" Then
                    If Len(mTipoObra) > 130 Then
                        mTipoObra = Left(mTipoObra, 130) + "..."
                    End If
                    ct.SetSimpleColumn(New Phrase(New Chunk(mTipoObra, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL))), 125, 547, 455, 170, 10, Element.ALIGN_LEFT)
                    ct.Go()
                End If

                ' Closing the document finishes writing the PDF; the underlying FileStream is
                ' still closed again in Finally.
                escribir.Flush()
                documento.Close()
                escribir.Close()
                escribir = Nothing
                documento = Nothing
                cb = Nothing
                vCorrecto = True
            Else
                ' Reached only when the query returned no rows; the message speaks of invoices,
                ' although the output here is a notice.
                MsgBox("No se han encontrado facturas con esa clave", MsgBoxStyle.Critical, "Facturas Visados")
            End If
        Catch ex As Exception
            ' The error text goes to AlmacenarERROR under its own label; a partially written file
            ' may remain at FicheroDestino.
            vCorrecto = False
            AlmacenarERROR("Incidencia-190-1", ex.Message, "Imprimir_AvisoPropiedad_v1", False)
        Finally
            ' Runs on success, failure and the no-rows path, releasing the file handle so the file
            ' can be opened below or overwritten later.
            If fsDestino IsNot Nothing Then fsDestino.Close()
        End Try
        ' The file is opened only after a complete, closed PDF exists and the caller asked for it.
        If vCorrecto = True And vImprimir = True Then
            Try
                ' Hands the path to the operating system, which opens it with the viewer
                ' associated with .pdf; a failure here is logged separately and does not affect
                ' the file.
                Process.Start(FicheroDestino)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-190-2", ex.Message, "Imprimir_AvisoPropiedad_v2", False)
            End Try
        End If
    End Sub
#End Region

End Module

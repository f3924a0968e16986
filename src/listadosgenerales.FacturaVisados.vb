' Builds a one-page PDF invoice for visado fees from the invoice rows returned by a
' caller-supplied query, drawing over a background template image, and then opens the file. For
' each invoice row it reads the REMESAS rows matching the method's tablafactura and numfact
' arguments to work out the payment-method text. It then prints the issuer from COLEGIADOS, the
' billed party from PROPIETARIOS, and invoice number, date and reference, contract data from
' CONTRATOS, and the concept and fee lines. Tax base and tax are summed across rows, and the
' totals block, IRPF, payment method and a footer text are drawn after the loop. It relies on the
' shared connection cn and on the globals G_ProvinciaColegio, G_ProvinciaColegio_Prefijo and
' G_PathReportsNET, which switch labels and totals layout.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports iTextSharp.text.html
Imports System.Security.Cryptography
Imports ClosedXML.Excel
Partial Module listadosgenerales


    ''' <summary>
    ''' vSQL must return rows with Concepto, Importe, iva, IRPF, IRPF_vi, FLConceptosHonorarios1 to
    ''' 5, FLCantidadHonorarios1 to 5, CodColegiado, CodPropietario, NumContrato, NumFact, Fecha,
    ''' liq_tabla, liq_num and fvpformapago. ArchivoPlantilla is a file name joined to
    ''' G_PathReportsNET. FicheroDestino is overwritten. Imprimir decides whether the finished file
    ''' is opened, and it is forced to False when building the PDF throws.
    ''' </summary>
    Public Sub imprimir_factvisados_v1(ByVal vSQL As String, ByVal tablafactura As String, ByVal numfact As Integer, ByVal ArchivoPlantilla As String, ByVal FicheroDestino As String, Optional ByVal Imprimir As Boolean = True)

        Dim TarjetaProfesional = "EMITIDA POR:"
        Dim Facturado = "FACTURADO A:"
        Dim tiporiesgo As String = ""
        Dim emplazamiento As String = ""
        Dim promotor As String = ""
        Dim ya = False
        Dim vfactordesbloqueo As Double = 0
        Dim fpago As String = ""
        Dim secolegio_dercho As String
        Dim retencion_fuentes As Single
        Dim importe_retencion_fuentes As Single
        Dim texto_fuentes As String
        Dim texto_fuentes_imprimir As String
        Dim texto_fuentes_imprimir_2 As String
        Dim ShowColegios As String
        Dim Conceptos As String
        Dim concepto1, Cantidad, Iva, BaseImponible As String
        Dim Tabla As DataTable
        Dim Tabla_DE As DataTable
        Dim Tabla_DE_2 As DataTable
        Dim Command As SqlCommand
        Dim FlujoDestino As FileStream = Nothing
        Try

            Tabla = New DataTable
            Tabla_DE = New DataTable
            Tabla_DE_2 = New DataTable
            texto_fuentes = ""
            texto_fuentes_imprimir = ""
            texto_fuentes_imprimir_2 = ""
            secolegio_dercho = ""
            ShowColegios = ""

            ' The Alava texts are used only by the Alava footer after the totals, where they are
            ' joined with the IRPF amount taken from IRPF_vi.
            If UCase(G_ProvinciaColegio) = "ALAVA" Then
                texto_fuentes = "El colegio de Alava  retiene al colegiado un importe de "
                ShowColegios = ", en concepto de IRPF."

                texto_fuentes_imprimir_2 = ""

                secolegio_dercho = ""
            End If

            Tabla.TableName = "tablalectura"
            Command = New SqlCommand(vSQL, cn)
            ' The query runs on the shared connection cn. With zero rows no PDF is created and
            ' only a message box is shown.
            Tabla.Load(Command.ExecuteReader)
            If Tabla.Rows.Count <> 0 Then

                ' The 72-point margins only affect elements added through Documento.Add;
                ' everything drawn through the direct content below uses absolute page coordinates
                ' in points from the bottom-left corner.
                Dim Documento As New Document(PageSize.LETTER, 72, 72, 72, 72)
                ' FileMode.Create truncates an existing file, and FileShare.None keeps other
                ' programs from opening it until the stream is closed.
                FlujoDestino = New FileStream(FicheroDestino, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim Escritor As PdfWriter = PdfWriter.GetInstance(Documento, FlujoDestino)
                Dim WordText As Paragraph
                Dim nplantilla As Integer
                Dim Imagen As iTextSharp.text.Image
                Documento.Open()

                ' The template is added first as the page background. Text written through
                ' DirectContent is drawn above the document's normal content, so it appears over
                ' the image.
                Imagen = Image.GetInstance(G_PathReportsNET & ArchivoPlantilla)
                Imagen.SetAbsolutePosition(40, 0)
                Imagen.ScalePercent(24.8)
                Documento.Add(Imagen)

                'escribir
                Dim cb As PdfContentByte = Escritor.DirectContent
                ' CP1252 lets the standard Helvetica fonts show accented letters and the euro sign
                ' without embedding a font file.
                Dim tf_arial As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim arial_bold As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

                ' Slots 0 to 6 hold code, name, address, town, postcode, province and DNI/CIF for
                ' whichever party block is being printed; slot 7 is not written.
                Dim CabeceraTabla(7) As String
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    Dim vCabeceraConceptos As String() = {"CONCEPTOS", "IMPORTE", "%IGIC", "IGIC", "TOTAL"}
                Else
                    Dim vCabeceraConceptos As String() = {"CONCEPTOS", "IMPORTE", "%IVA", "IVA", "TOTAL"}
                End If
                Dim CabeceraTabla_d1, CabeceraTabla_d2, CabeceraTabla_d3, CabeceraTabla_d4, CabeceraTabla_d5 As String
                Dim con As ColumnText = New ColumnText(cb)

                ' A text object is opened here, and all SetTextMatrix/ShowText calls must stay
                ' inside it. It is closed and reopened only around the Alava ColumnText footer and
                ' finally closed after the totals.
                cb.BeginText()
                cb.SetFontAndSize(arial_bold, 8)
                cb.SetTextMatrix(60, 673)
                cb.ShowText(TarjetaProfesional)
                cb.SetTextMatrix(330, 673)
                cb.ShowText(Facturado)


                'IDENTIFICAR OBRA
                cb.SetFontAndSize(tf_arial, 8)
                ' Only labels are drawn here. The site address is filled in later at x 125, y 515,
                ' and the contract's ClaseTrabajo text is placed later in a ColumnText whose box
                ' starts at x 125.
                cb.SetTextMatrix(60, 548)
                cb.ShowText("DATOS IDENTIFICATIVOS DE LA OBRA")

                cb.SetTextMatrix(60, 535)
                cb.ShowText("Tipo de Obra:")

                cb.SetTextMatrix(60, 515)
                cb.ShowText("Emplazamiento:")

                cb.SetTextMatrix(60, 505)
                'CABECERA

                cb.SetTextMatrix(60, 460)
                ' The headers are left-aligned at 360, 440, 485 and 530. The values under them are
                ' right-aligned at 390, 460, 505 and 555, so each value ends near the right of its
                ' heading.
                cb.ShowText("CONCEPTOS")
                cb.SetTextMatrix(360, 460)
                cb.ShowText("IMPORTE")
                cb.SetTextMatrix(440, 460)
                ' Prefix TE swaps IVA for IGIC in every tax label, and elsewhere it swaps FACTURA
                ' for RECIBO.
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

                cb.SetFontAndSize(arial_bold, 12)
                cb.SetTextMatrix(60, 200)

                cb.SetTextMatrix(410, 205)
                cb.SetFontAndSize(arial_bold, 8)
                ' Total values are printed later at y 205, 190 and 160, right-aligned at x 555.
                ' The non-Alava branch adds an IRPF line at y 175 between IVA and TOTAL.
                cb.ShowText("SUBTOTAL:")

                cb.SetTextMatrix(410, 190)
                If G_ProvinciaColegio_Prefijo = "TE" Then
                    cb.ShowText("IGIC:")
                Else
                    cb.ShowText("IVA:")
                End If

                cb.SetTextMatrix(410, 160)
                cb.ShowText("TOTAL:")

                cb.SetFontAndSize(tf_arial, 8)

                Dim vIva, vBI As Double
                Dim sdatos, VSeexpide As String
                Dim j As Integer = 505    'Posición inicial de las lineas de conceptos
                ' i is the baseline of the current invoice row's concept text and moves down as
                ' rows and fee lines are printed. It starts 20 points below the column headers at
                ' 460.
                Dim i As Integer = 440    'Posición inicial de las lineas de conceptos
                Dim total_liquidacion, porcen_reten As Double
                Dim descripcion_clavehonorario As String
                Dim vCadConceptos As String()
                Dim factor_rojo_div As Integer
                Dim nombre_c, nombre_c_dni, nombre_c_dnicif As String
                nplantilla = 1
                Dim nPag As Integer = 0
                VSeexpide = "Para su comodidad y facilidad de identificación le rogamos efectúe el pago del siguiente Aviso de Facturación en las oficinas colegiales en horario de Lunes a Viernes, de 9 a 14 horas, bien mediante ingreso/transferencia en la cuenta abierta a nombre del Colegio de Aparejadores, Arquitectos Técnicos e Ingenieros de Edificación."
                VSeexpide = ""

                ''' LINEAS DE CONCEPTOS
                For Each Fila As DataRow In Tabla.Rows
                    ' The remittance lookup uses the method's tablafactura and numfact, not fields
                    ' of the current row, so every invoice row reads the same remittances. A
                    ' Nothing tablafactura is sent as an empty string.
                    vSQL = "SELECT * FROM REMESAS WHERE rlinea=@rlinea and rclavefactura=@rclavefactura order by rclave"

                    Tabla_DE_2.TableName = "tablalecturatemp2"
                    Dim Command2 = New SqlCommand(vSQL, cn)
                    Command2.Parameters.AddWithValue("@rlinea", If(tablafactura, ""))
                    Command2.Parameters.AddWithValue("@rclavefactura", numfact)
                    Tabla_DE_2.Load(Command2.ExecuteReader)

                    Dim iy = 60
                    Dim i_fpago = 150
                    Dim fechagir As String
                    ' Each remittance builds a text of the form date-method-bank:account, and it
                    ' is then passed through CalcularFormaPago. For "Cargo Cuenta Bancaria" the
                    ' date is Rfechacreacion, and for any other method it is Rfechapago. When
                    ' Rformapago is null, neither the date nor the method is added. Only the last
                    ' remittance's result is kept after the loop.
                    For Each Fila2 As DataRow In Tabla_DE_2.Rows
                        fechagir = ""
                        If Not IsDBNull(Fila2("Rformapago")) Then
                            If Fila2("Rformapago") = "Cargo Cuenta Bancaria" Then
                                If Not IsDBNull(Fila2("Rfechacreacion")) Then
                                    fechagir = Fila2("Rfechacreacion")
                                End If

                            Else
                                If Not IsDBNull(Fila2("Rfechapago")) Then
                                    fechagir = Fila2("Rfechapago")
                                End If
                            End If
                            fechagir = fechagir + "-" & Fila2("Rformapago")
                        End If
                        If Not IsDBNull(Fila2("Rbanco")) Then
                            ' The bank code is put into the SQL text with single quotes doubled,
                            ' and gbcuenta is read from the bancos table through the "cn"
                            ' connection name.
                            Dim vcuenta_banco = funcionesGenerales.LanzarSQL_String("select gbcuenta from bancos where gbbanco='" & Replace(Fila2("Rbanco"), "'", "''") & "'", "cn")
                            fechagir = fechagir + "-" & Fila2("Rbanco") & ":" & vcuenta_banco
                        End If

                        fechagir = CalcularFormaPago(fechagir)
                        i_fpago = i_fpago - 10
                    Next
                    ' A blank remittance result falls back to the row's own fvpformapago. fpago is
                    ' overwritten for each invoice row, so the value printed after the loop comes
                    ' from the last row.
                    If Not Trim(fechagir) = "" Then
                        fpago = Trim(fechagir)
                    Else
                        If Not IsDBNull(Fila("fvpformapago")) Then
                            fpago = Fila("fvpformapago")
                        End If
                    End If

                    ' The spacer and the VSeexpide paragraph are added only for the first invoice
                    ' row, because nPag is incremented at the end of every row. The 53 newlines
                    ' move the flowing text position down the page before the paragraph.
                    If nPag = 0 Then
                    WordText = New Paragraph(10, " ", Arial_8)
                    ' Alignment 3 is iText's justified alignment; the negative left indent and
                    ' 150-point right indent widen it to the left and keep it clear of the
                    ' right-hand totals.
                    WordText.Alignment = 3
                    Documento.Add(WordText)

                    For k = 0 To 52
                        Documento.Add(Chunk.NEWLINE)
                    Next

                    WordText = New Paragraph(10, VSeexpide, Arial_8)
                    WordText.Alignment = 3
                    WordText.IndentationLeft = -12
                    WordText.IndentationRight = 150
                    Documento.Add(WordText)
                    End If


                    ' The issuer is printed at x 60 from y 653 down to 603 in 10-point steps.
                    ' These are fixed positions, so every matching row and every invoice row
                    ' writes to the same spot.
                    vSQL = "SELECT CColegiadooficial as Codigo, Nombre, Direccion, Poblacion, CP, Provincia, DNI FROM COLEGIADOS WHERE CColegiado=@CColegiado"
                    Tabla_DE = New DataTable
                    Tabla_DE.TableName = "tablalecturatemp"
                    Command = New SqlCommand(vSQL, cn)
                    Command.Parameters.AddWithValue("@CColegiado", Fila("CodColegiado"))
                    Tabla_DE.Load(Command.ExecuteReader)
                    For Each Fila_DE As DataRow In Tabla_DE.Rows
                        cb.SetFontAndSize(tf_arial, 8)
                        If Not IsDBNull(Fila_DE("Codigo")) Then
                            CabeceraTabla(0) = Fila_DE("Codigo")
                        Else
                            CabeceraTabla(0) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Nombre")) Then
                            CabeceraTabla(1) = Fila_DE("Nombre")
                        Else
                            CabeceraTabla(1) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Direccion")) Then
                            CabeceraTabla(2) = Fila_DE("Direccion")
                        Else
                            CabeceraTabla(2) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Poblacion")) Then
                            CabeceraTabla(3) = Fila_DE("Poblacion")
                        Else
                            CabeceraTabla(3) = ""
                        End If

                        If Not IsDBNull(Fila_DE("CP")) Then
                            CabeceraTabla(4) = Fila_DE("CP")
                        Else
                            CabeceraTabla(4) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Provincia")) Then
                            CabeceraTabla(5) = Fila_DE("Provincia")
                        Else
                            CabeceraTabla(5) = ""
                        End If

                        If Not IsDBNull(Fila_DE("DNI")) Then
                            CabeceraTabla(6) = Fila_DE("DNI")
                        Else
                            CabeceraTabla(6) = ""
                        End If

                        ' The code and name are split on single spaces. Words 0 to 5 go on the
                        ' first line and any further words go on the second. For example, "(12) A
                        ' B C D E F G" prints "(12) A B C D E " and then "F G ". Repeated spaces
                        ' produce empty words that still count toward the six.
                        nombre_c = "(" + CabeceraTabla(0) + ") " + CabeceraTabla(1)

                        nombre_c_dni = ""
                        nombre_c_dnicif = ""

                        Dim vcadena1 As String() = nombre_c.Split(" ".ToCharArray)
                        For r = 0 To vcadena1.Length - 1
                            If r <= 5 Then
                                nombre_c_dni = nombre_c_dni + vcadena1(r) + " "
                            Else
                                nombre_c_dnicif = nombre_c_dnicif + vcadena1(r) + " "
                            End If
                        Next


                        cb.SetFontAndSize(arial_bold, 8)
                        cb.SetTextMatrix(60, 653)
                        cb.ShowText(nombre_c_dni)

                        cb.SetTextMatrix(60, 643)
                        cb.ShowText(nombre_c_dnicif)

                        cb.SetFontAndSize(tf_arial, 8)
                        cb.SetTextMatrix(60, 633)
                        cb.ShowText(CabeceraTabla(2))

                        cb.SetTextMatrix(60, 623)
                        cb.ShowText(CabeceraTabla(3))

                        cb.SetTextMatrix(60, 613)
                        sdatos = "CP (" + CabeceraTabla(4) + ") " + CabeceraTabla(5)
                        cb.ShowText(sdatos)


                        cb.SetTextMatrix(60, 603)
                        sdatos = "DNI/CIF: " + CabeceraTabla(6)
                        cb.ShowText(sdatos)

                    Next

                    'PROPIETARIO

                    vSQL = "SELECT * FROM PROPIETARIOS WHERE CodPropietario=@CodPropietario"
                    Tabla_DE = Nothing
                    Tabla_DE = New DataTable
                    Tabla_DE.TableName = "tablalecturatemp"
                    Command = New SqlCommand(vSQL, cn)
                    Command.Parameters.AddWithValue("@CodPropietario", Fila("CodPropietario"))
                    Tabla_DE.Load(Command.ExecuteReader)
                    For Each Fila_DE As DataRow In Tabla_DE.Rows

                        cb.SetFontAndSize(tf_arial, 8)
                        If Not IsDBNull(Fila_DE("CodPropietario")) Then
                            CabeceraTabla(0) = Fila_DE("CodPropietario")
                        Else
                            CabeceraTabla(0) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Nombre")) Then
                            CabeceraTabla(1) = Fila_DE("Nombre")
                        Else
                            CabeceraTabla(1) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Direccion")) Then
                            CabeceraTabla(2) = Fila_DE("Direccion")
                        Else
                            CabeceraTabla(2) = ""
                        End If

                        If Not IsDBNull(Fila_DE("municipio")) Then
                            CabeceraTabla(3) = Fila_DE("municipio")
                        Else
                            CabeceraTabla(3) = ""
                        End If

                        If Not IsDBNull(Fila_DE("CP")) Then
                            CabeceraTabla(4) = Fila_DE("CP")
                        Else
                            CabeceraTabla(4) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Provincia")) Then
                            CabeceraTabla(5) = Fila_DE("Provincia")
                        Else
                            CabeceraTabla(5) = ""
                        End If

                        If Not IsDBNull(Fila_DE("Cif")) Then
                            CabeceraTabla(6) = Fila_DE("Cif")
                        Else
                            CabeceraTabla(6) = ""
                        End If


                        nombre_c = "(" + CabeceraTabla(0) + ") " + CabeceraTabla(1)

                        nombre_c_dni = ""
                        nombre_c_dnicif = ""

                        Dim vcadena1 As String() = nombre_c.Split(" ".ToCharArray)
                        For r = 0 To vcadena1.Length - 1
                            If r <= 5 Then
                                nombre_c_dni = nombre_c_dni + vcadena1(r) + " "
                            Else
                                nombre_c_dnicif = nombre_c_dnicif + vcadena1(r) + " "
                            End If
                        Next

                        cb.SetFontAndSize(arial_bold, 8)
                        cb.SetTextMatrix(330, 653)
                        cb.ShowText(nombre_c_dni)

                        cb.SetTextMatrix(330, 643)
                        cb.ShowText(nombre_c_dnicif)

                        cb.SetFontAndSize(tf_arial, 8)
                        cb.SetTextMatrix(330, 633)
                        cb.ShowText(CabeceraTabla(2))

                        cb.SetTextMatrix(330, 623)
                        cb.ShowText(CabeceraTabla(3))

                        cb.SetTextMatrix(330, 613)
                        sdatos = "CP (" + CabeceraTabla(4) + ") " + CabeceraTabla(5)
                        cb.ShowText(sdatos)


                        cb.SetTextMatrix(330, 603)
                        sdatos = "DNI/CIF: " + CabeceraTabla(6)
                        cb.ShowText(sdatos)
                    Next

                    cb.SetTextMatrix(60, 560)

                    ' The number line is "FACTURA Nº n", or "RECIBO Nº n" when the prefix is TE.
                    ' It is printed at y 560, with the date at x 220 on the same baseline.
                    sdatos = "FACTURA Nº " & Fila("NumFact")
                    Select Case G_ProvinciaColegio_Prefijo
                        Case "TE"
                            sdatos = "RECIBO Nº " & Fila("NumFact")
                    End Select

                    cb.ShowText(sdatos)
                    cb.SetTextMatrix(220, 560)
                    sdatos = "FECHA: " & Fila("Fecha")
                    cb.ShowText(sdatos)

                    If Not IsDBNull(Fila("liq_tabla")) Then
                        cb.SetTextMatrix(310, 560)
                        ' The reference takes the four characters of liq_tabla starting at
                        ' position 16 (1-based Mid), then liq_num, then the last four characters
                        ' of tablafactura and numfact. With tablafactura "XXXX1234" and numfact 7,
                        ' the end reads "H-1234/7". A liq_tabla shorter than 16 characters gives
                        ' an empty first part.
                        sdatos = "REF. L-(" + Mid(Fila("liq_tabla"), 16, 4) + "/" & Fila("liq_num") & ") - H-" & Right(tablafactura, 4) & "/" & numfact
                        cb.ShowText(sdatos)
                    End If


                    ' Each matching contract prints its expedient code at x 450, y 548.
                    ' ClaseTrabajo is kept in promotor and drawn after the loop. The budget line
                    ' is left out only when the province is BURGOS.
                    vSQL = "SELECT * FROM CONTRATOS WHERE NContrato =@NContrato"
                    Tabla_DE = Nothing
                    Tabla_DE = New DataTable
                    Tabla_DE.TableName = "tablalecturatemp"
                    Command = New SqlCommand(vSQL, cn)
                    Command.Parameters.AddWithValue("@NContrato", Fila("NumContrato"))
                    Tabla_DE.Load(Command.ExecuteReader)
                    For Each Fila_DE As DataRow In Tabla_DE.Rows
                        'Tabla Cod Expediente  y Presupuesto
                        cb.SetTextMatrix(450, 548)
                        sdatos = "Cod Expediente: " & Fila_DE("CodExpediente")
                        cb.ShowText(sdatos)

                        sdatos = Fila_DE("ClaseTrabajo")
                        promotor = sdatos

                        Select Case UCase(G_ProvinciaColegio)
                            Case "BURGOS"

                            Case Else
                                cb.SetTextMatrix(465, 535)
                                sdatos = "Presupuesto: " & Format(Fila_DE("Presupuesto"), "##,##0.00 €")
                                cb.ShowText(sdatos)
                        End Select


                        'Emplazamiento
                        emplazamiento = ""

                        If Not IsDBNull(Fila_DE("cnewvia")) Then
                            emplazamiento = Fila_DE("cnewvia")
                        End If

                        If Not IsDBNull(Fila_DE("cnewdireccion")) Then
                            emplazamiento = emplazamiento + " " & Fila_DE("cnewdireccion")
                        End If

                        If Not IsDBNull(Fila_DE("cnewnumero")) Then
                            emplazamiento = emplazamiento + ", " & Fila_DE("cnewnumero")
                        End If
                        If Not IsDBNull(Fila_DE("cnewpiso")) Then
                            emplazamiento = emplazamiento + " " & Fila_DE("cnewpiso")
                        End If
                        If Not IsDBNull(Fila_DE("cnewpuerta")) Then
                            emplazamiento = emplazamiento + " " & Fila_DE("cnewpuerta")
                        End If
                        If Not IsDBNull(Fila_DE("cnewportal")) Then
                            emplazamiento = emplazamiento + " " & Fila_DE("cnewportal")
                        End If

                        If Not IsDBNull(Fila_DE("cnewescalera")) Then
                            emplazamiento = emplazamiento + " " & Fila_DE("cnewescalera")
                        End If

                        If Not IsDBNull(Fila_DE("Municipio")) Then
                            emplazamiento = emplazamiento + " - " & Fila_DE("Municipio")
                        End If

                        If Not IsDBNull(Fila_DE("codpos")) Then
                            emplazamiento = emplazamiento + " (" & Fila_DE("codpos") & ")"
                        End If

                        If Not emplazamiento = "" Then
                            cb.SetTextMatrix(125, 515)
                            cb.ShowText(emplazamiento)
                        End If
                    Next


                    'RENGLON 1
                    nombre_c = ""
                    nombre_c_dni = ""
                    'CONCEPTOS;IMPORTE;%IGIC;IGIC;TOTAL
                    concepto1 = Fila("Concepto")
                    Dim vcadena As String() = concepto1.Split(" ".ToCharArray)
                    For r = 0 To vcadena.Length - 1
                        Dim longi As Long = Len(nombre_c)
                        If longi <= 50 Then
                            nombre_c = nombre_c + vcadena(r) + " "
                        Else
                            nombre_c_dni = nombre_c_dni + vcadena(r) + " "
                        End If
                    Next

                    cb.SetTextMatrix(60, i)
                    cb.ShowText(nombre_c)

                    If Not nombre_c_dni = "" Then
                        cb.SetTextMatrix(60, i - 10)
                        cb.ShowText(nombre_c_dni)
                    End If

                    ' vIva and vBI add up every row, so the totals block shows the sum of all
                    ' rows. For example, Importe 1000 at 21 % adds 210 to vIva.
                    vIva = vIva + Redondear(Fila("Importe") * Fila("iva") / 100)
                    vBI = vBI + Fila("Importe")
                    ' The IRPF percentage is overwritten by each row, so the totals block uses the
                    ' last row's rate.
                    retencion_fuentes = Fila("IRPF")
                    If Not IsDBNull(Fila("IRPF_vi")) Then
                        ' TOTAL_LIQUIDACION is reused as scratch throughout. Here it is the
                        ' IRPF_vi share of the base summed so far, so for the last row it covers
                        ' every row's Importe. It becomes the amount text printed only in the
                        ' Alava footer.
                        TOTAL_LIQUIDACION = vBI * Fila("IRPF_vi") / 100
                        texto_fuentes_imprimir = Format(TOTAL_LIQUIDACION, "##,#0.00") + " € "
                    End If

                    ya = False
                    ' Up to five fee lines are printed 20 points apart, starting 20 below the
                    ' concept. A pair is skipped when its description or amount is null or the
                    ' amount is zero. Each line shows amount, rate, tax and amount plus tax. For
                    ' example, 500 at 21 shows 500,00, 21 %, 105,00 and 605,00. The totals come
                    ' only from Importe, not from these fee amounts.
                    Dim j_1 As Integer = i - 20
                    For ii = 1 To 5
                        If Not IsDBNull(Fila("FLConceptosHonorarios" & ii)) Then

                            If Not IsDBNull(Fila("FLCantidadHonorarios" & ii)) Then

                                If Not Fila("FLCantidadHonorarios" & ii) = 0 Then
                                    TOTAL_LIQUIDACION = Fila("FLCantidadHonorarios" & ii)
                                    descripcion_clavehonorario = Trim(Fila("FLConceptosHonorarios" & ii))

                                    sdatos = Format(TOTAL_LIQUIDACION, "##,#0.00")

                                    Iva = Fila("iva") & " %"

                                    Cantidad = Format(TOTAL_LIQUIDACION * Fila("iva") / 100, "##,#0.00")

                                    BaseImponible = Format(TOTAL_LIQUIDACION + (TOTAL_LIQUIDACION * Fila("iva") / 100), "##,#0.00")


                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, descripcion_clavehonorario, 60, j_1, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 390, j_1, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Iva, 460, j_1, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Cantidad, 505, j_1, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, BaseImponible, 555, j_1, 0)
                                    ya = True
                                    j_1 = j_1 - 20
                                End If
                            End If
                        End If
                    Next
                    ' The single Importe line is printed only while no fee line has been printed.
                    ' ya is cleared before each row's fee loop and set only inside it, so each
                    ' row decides this fallback on its own fee lines.
                    If Not ya Then

                        ' A zero Importe prints an empty string, so the row shows only its concept
                        ' text.
                        If Fila("Importe") = 0 Then
                            sdatos = ""
                            cb.SetTextMatrix(360, i)
                            cb.ShowText(sdatos)
                        Else
                            sdatos = Format(Fila("Importe"), "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 390, i, 0)
                            sdatos = Fila("iva") & " %"
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 460, i, 0)
                            ' The line total is Importe plus its unrounded tax. For example, 1000
                            ' at 21 % shows 210,00 € and 1.210,00 €.
                            TOTAL_LIQUIDACION = Fila("Importe") * Fila("iva") / 100
                            sdatos = Format(TOTAL_LIQUIDACION, "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 505, i, 0)
                            TOTAL_LIQUIDACION = Fila("Importe") + TOTAL_LIQUIDACION
                            sdatos = Format(TOTAL_LIQUIDACION, "##,#0.00 €")
                            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, i, 0)
                        End If
                    End If

                    ' The next invoice row starts 25 points below this row's last fee line, or 25
                    ' points lower when it has none.
                    i = j_1 - 5
                    nPag += 1
                    ' nplantilla is only written, so it does not affect the layout.
                    nplantilla = 0

                Next
                Dim Total As Double
                Dim Total_irpf As Single
                Total_liquidacion = 0
                ' In Alava the total is base plus tax minus IRPF with no rounding, and no IRPF
                ' line is printed. Elsewhere IRPF is rounded with Redondear and printed at y 175.
                ' For example, a base of 1000, tax of 210 and IRPF of 15 % give IRPF 150,00 € and
                ' a total of 1.060,00 €.
                Select Case UCase(G_ProvinciaColegio)
                    Case "ALAVA"
                        'TOTALES 
                        sdatos = Format(vBI, "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, 205, 0)

                        sdatos = Format(vIva, "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, 190, 0)

                        Total_irpf = vBI * retencion_fuentes / 100
                        TOTAL_LIQUIDACION = vBI + vIva - Total_irpf
                        sdatos = Format(TOTAL_LIQUIDACION, "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, 160, 0)
                    Case Else
                        'TOTALES 
                        sdatos = Format(vBI, "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, 205, 0)

                        sdatos = Format(vIva, "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, 190, 0)

                        Total_irpf = Redondear(vBI * retencion_fuentes / 100)
                        sdatos = Format(Total_irpf, "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, 175, 0)

                        TOTAL_LIQUIDACION = Redondear(vBI + vIva - Total_irpf)
                        sdatos = Format(TOTAL_LIQUIDACION, "##,#0.00 €")
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, sdatos, 555, 160, 0)
                        cb.SetFontAndSize(arial_bold, 8)
                        ' The label is drawn after switching to bold, so it stands out from the
                        ' regular-weight amounts on the same line.
                        sdatos = "IRPF (" & retencion_fuentes & "%):"
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, sdatos, 410, 175, 0)
                End Select
                Select Case UCase(G_ProvinciaColegio)
                    Case "ALAVA"
                        ' ColumnText writes through the same content byte, so the open text object
                        ' is closed first. BeginText afterwards restores the state that the final
                        ' EndText expects.
                        cb.EndText()
                        Dim con_fuentes As ColumnText = New ColumnText(cb)
                        WordText = New Paragraph(12, texto_fuentes + texto_fuentes_imprimir + ShowColegios, Arial_10)
                        WordText.Alignment = 3
                        con_fuentes.AddElement(WordText)
                        ' The retention sentence is set in the box between x 20 and 590 and y 90
                        ' and 110. The two following columns place texto_fuentes_imprimir_2 and
                        ' secolegio_dercho side by side below it.
                        con_fuentes.SetSimpleColumn(590, 110, 20, 90, 10, Element.ALIGN_LEFT)
                        con_fuentes.Go()

                        con_fuentes = New ColumnText(cb)
                        WordText = New Paragraph(12, texto_fuentes_imprimir_2, Arial_8)
                        WordText.Alignment = 3
                        con_fuentes.AddElement(WordText)
                        con_fuentes.SetSimpleColumn(295, 90, 20, 0, 20, Element.ALIGN_BOTTOM)
                        con_fuentes.Go()

                        con_fuentes = New ColumnText(cb)
                        WordText = New Paragraph(12, secolegio_dercho, Arial_8)
                        WordText.Alignment = 3
                        con_fuentes.AddElement(WordText)
                        con_fuentes.SetSimpleColumn(590, 90, 315, 0, 10, Element.ALIGN_BOTTOM)
                        con_fuentes.Go()
                        cb.BeginText()
                    Case Else
                End Select

                cb.EndText()


                ' The work-type text from ClaseTrabajo is cut to 130 characters plus "..." and
                ' flowed in the box from x 125 to 455, starting at y 547. Its first line sits near
                ' the "Tipo de Obra:" label.
                If Not Trim(promotor) = "" Then
                    If Len(promotor) > 130 Then

                        promotor = Left(promotor, 130) + "..."
                    End If

                    ' The same ColumnText is reused: each SetSimpleColumn that is given a phrase
                    ' replaces the content and box, and Go lays it out immediately. Each block
                    ' therefore has to be set and written before the next one.
                    con.SetSimpleColumn(New Phrase(New Chunk(promotor, FontFactory.GetFont("Helvetica", 8, Font.NORMAL))), 125, 547, 455, 170, 10, Element.ALIGN_LEFT)
                    con.Go()
                End If

                If Not Trim(fpago) = "" Then
                    con.SetSimpleColumn(New Phrase(New Chunk("FORMA DE PAGO: " + fpago, FontFactory.GetFont("Helvetica", 8, Font.BOLD))), 45, 220, 380, 170, 10, Element.ALIGN_LEFT)
                    con.Go()
                End If

                Dim notas_pie = ""
                ' The footer text is read by key through FBuscarTexto and justified across the
                ' bottom strip between y 5 and 70. It is skipped when the lookup gives an empty
                ' string.
                notas_pie = FBuscarTexto("RGPD_Factura_Colegio", "cn")
                If Not notas_pie = "" Then
                    con.SetSimpleColumn(New Phrase(New Chunk(notas_pie, FontFactory.GetFont("Helvetica", 8, Font.NORMAL))), 40, 70, 570, 5, 8, Element.ALIGN_JUSTIFIED)
                    con.Go()
                End If

                Escritor.Flush()
                ' Closing the document writes the end of the PDF. With the writer's default
                ' settings this also closes the FileStream, so the file is complete before it is
                ' opened below.
                Documento.Close()
                Escritor.Close()
                Escritor = Nothing
                Documento = Nothing
                cb = Nothing
            Else
                MsgBox("No se han encontrado facturas con esa clave", MsgBoxStyle.Critical, "Facturas Visados")
            End If


        Catch ex As Exception
            ' Any failure while building leaves the document unclosed, stops the file from being
            ' opened, closes the stream if it was created, and logs the message under code
            ' Incidencia-82.
            Imprimir = False
            If FlujoDestino IsNot Nothing Then FlujoDestino.Close()
            AlmacenarERROR("Incidencia-82", ex.Message, "Imprimir_factvisados_v1", False)
        End Try
        If Imprimir = True Then
            Try
                ' Starting a process with the file path opens the PDF in the program the system
                ' associates with it. A failure here is logged separately under Incidencia-83 and
                ' does not undo the file.
                System.Diagnostics.Process.Start(FicheroDestino)
            Catch ex As Exception
                AlmacenarERROR("Incidencia-83", ex.Message, "Imprimir_factvisados_v1", False)

            End Try

        End If
    End Sub

End Module

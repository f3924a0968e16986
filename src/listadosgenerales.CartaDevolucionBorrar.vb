' Builds a PDF letter that asks a member or client to pay back returned receipts, and saves it
' under a folder the caller supplies. The bank account text, the signature and the header image
' are chosen from G_ProvinciaColegio and from the company code. The recipient's address comes from
' the Colegiados or Clientes table, through the shared connection cn. Each row of the TablaDestino
' table becomes one line in the receipt list. The function returns the full path of the file it
' wrote, or an empty string.
Imports System.Data.SqlClient
Imports System.IO

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw
Imports iTextSharp.text.html


Partial Module listadosgenerales


#Region "DevGeneral"
    ''' <summary>
    ''' dataset1 must hold a table named TablaDestino. Its first row picks the recipient and the
    ''' file number, and every row becomes one receipt line. vRuta is put directly in front of the
    ''' file name, so it needs its trailing separator. vEmpresa picks the account, the signature and
    ''' the header.
    ''' </summary>
    Public Function imprimir_CartaDevolucion_borrar(dataset1 As DataSet, vRuta As String, vEmpresa As String) As String
        Dim times As Font
        Dim timesBold As Font
        Dim timesNegro As Font
        ' The font is loaded from arial.ttf in the reports folder with the CP1252 encoding and
        ' embedded in the file, so Spanish accented characters print. If the font file is missing,
        ' CreateFont throws outside the Try block.
        Dim bfVerdana10 As iTextSharp.text.pdf.BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        Dim cb3 As BaseColor = BaseColor.BLACK
        times = New Font(bfVerdana10, 10, Font.NORMAL, cb3)
        timesBold = New Font(bfVerdana10, 12, Font.BOLD, cb3)
        timesNegro = New Font(bfVerdana10, 12, Font.NORMAL, cb3)
        ' A rule 0.5 points thick, spanning 90 percent of the width, drawn 5 points below the
        ' baseline. It underlines the column headings.
        Dim line_sep As LineSeparator = New LineSeparator(0.5F, 90, cb3, Element.ALIGN_CENTER, -5)
        Dim nomfichero As String = ""
        Dim miRow As DataRow
        Dim tabla As New DataTable
        Dim contalibros As Integer = 0
        ' The default account text. It is used as is for any province or company not matched
        ' below.
        Dim Localidad As String = "ES00 0081 0000 00 0000000001 de BANCO SABADELL"
        Dim rutalogo As String = G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg"
        Dim dirEnvio As String = ""
        Dim codigor As String = ""
        Dim num_ser_fac As String = "DEV"
        Dim cadcartas1 As String = ""
        Dim Entidad As String = ""
        Dim fecha_factura As String = ""
        Dim importe_factura As String = ""
        Dim destinatario1ef1 As String = "Estimado compañero: "
        ' cartas1 is built here from the default Localidad. Each province branch rebuilds it after
        ' changing Localidad, because the string does not follow later changes to that variable.
        Dim cartas1 As String = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & Localidad & ", o por el medio que estimes mas oportuno."
        Dim destinatario2ef1 As String = "Concepto                                            Fecha                                             Importe"
        Dim destinatario3ef1 As String = ""
        Dim destinatario4ef1 As String = ""
        Dim destinatario5ef1 As String = ""
        Dim cartas2 As String = "Según consta en nuestros listados de contabilidad, aparece la devolución de uno o varios recibos arriba detallados, cuya suma total ascienda a la cantidad de "
        Dim cartas3 As String = "No obstante, estamos a tu disposición para aclarar cualquier duda sobre este concepto." & vbNewLine & vbNewLine &
        "Recibe un cordial saludo."
        Dim cartas4 As String = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga
        Dim cartas5 As String = "Fdo.: Luis Moreno Vidal" & vbNewLine &
        "TESORERO"
        Dim deci As Double = 0.0
        Dim fs As FileStream = Nothing

        Try
            ' The outer Select picks by province and the inner Select by company. An unmatched
            ' company inside a matched province keeps the default account, but the paragraph and
            ' signature for that province are still applied.
            Select Case UCase(G_ProvinciaColegio)
                Case "ALBACETE"
                    Select Case UCase(vEmpresa)
                        Case "COLEGIO1"
                            Localidad = "ES00 0487 0000 0000 00000002 de CAJA MURCIA"
                        Case "COLEGIO2"
                            Localidad = "ES00 0487 0000 0000 00000003 de CAJA MURCIA"
                    End Select
                    ' Rebuilt so that the letter shows the account chosen just above.
                    cartas1 = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & Localidad & ", o por el medio que estimes mas oportuno."
                    cartas5 = "Fdo.: Luis Moreno Vidal" & vbNewLine &
                        "TESORERO"
                Case "GRANADA"
                    Select Case UCase(vEmpresa)
                        Case "COLEGIO1"
                            Localidad = "ES00 0081 0000 0000 00000004 de SABADELL ATLÁNTICO"
                            ' For this province the signature block is cleared only for the two
                            ' listed companies. Any other company keeps the default signature.
                            cartas5 = ""
                        Case "COLEGIO2"
                            Localidad = "ES00 0081 0000 0000 00000005 de SABADELL ATLÁNTICO"
                            cartas5 = ""
                    End Select
                    ' This province's version adds two more sentences, about bank charges and
                    ' about ignoring the notice if already paid.
                    cartas1 = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & Localidad & ", o por el medio que estimes mas oportuno." & "Le informamos, que las entidades bancarias nos están repercutiendo los gastos y comisiones que estos procesos conllevan." & vbNewLine & "Si al recibir la presente notificación se encontrase al corriente de pago, se ruega no tenerla en cuenta."
                Case "HUESCA"
                    Select Case UCase(vEmpresa)
                        Case "COLEGIO1"
                            Localidad = "ES00 2085 0000 0000 00000006 de IBERCAJA"
                        Case "COLEGIO2"
                            Localidad = "ES00 2085 0000 0000 00000007  de IBERCAJA"
                    End Select
                    cartas1 = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & Localidad & ", o por el medio que estimes mas oportuno."
                    cartas5 = "Fdo.: Pedro Ruiz Soler" & vbNewLine &
                      "SECRETARIO"
                Case "ALICANTE"
                    Select Case UCase(vEmpresa)
                        Case "COLEGIO1"
                            Localidad = "ES00 0081 0000 0000 00000008 de SABADELL ATLÁNTICO"
                        Case "COLEGIO2"
                            Localidad = "ES00 0081 0000 0000 00000009 de SABADELL ATLÁNTICO"
                    End Select
                    cartas1 = "Una vez que hemos comprobado que el recibo ha sido correctamente emitido, te ruego regularices esta situación, a la mayor brevedad posible, mediante el pago del mismo en la cuenta bancaria " & Localidad & ", o por el medio que estimes mas oportuno."
                    cartas5 = "Fdo.: Carlos Ortega Gil" & vbNewLine &
                       "ADMINISTRACIÓN"
            End Select

            ' Selects the header image by company. Other values keep the default set at
            ' declaration.
            Select Case UCase(vEmpresa)
                Case "COLEGIO1"
                    rutalogo = G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg"
                Case "COLEGIO2"
                    rutalogo = G_PathReportsNET & "EncabezadoGeneralAgencia_v1.jpg"
            End Select

            ' With no rows, no file is created and the function returns the initial empty
            ' nomfichero.
            If dataset1.Tables("TablaDestino").Rows.Count > 0 Then
                miRow = dataset1.Tables("TablaDestino").Rows(0)
                Dim consulta As String
                Dim codigoBusqueda As Object
                ' The first row alone decides the recipient type. A non-zero NumIntger2 means a
                ' member code, looked up in Colegiados. Otherwise NumIntger3 is looked up in
                ' Clientes. Both queries alias their columns to the same names, so the loop below
                ' reads either result the same way.
                If miRow.Item("NumIntger2") <> 0 Then
                    consulta = "SELECT CColegiadoOficial as COD, nombre, direccion, cp, poblacion as MUNICIPIO,provincia FROM Colegiados WHERE ccolegiado=@codigo"
                    codigoBusqueda = miRow.Item("NumIntger2")
                Else
                    consulta = "SELECT ccliente as COD, nombre, direccion, cp, localidad as MUNICIPIO,provincia FROM Clientes WHERE ccliente=@codigo"
                    codigoBusqueda = miRow.Item("NumIntger3")
                End If
                ' ExecuteReader needs cn to be open already. The code is passed as a parameter
                ' rather than joined into the SQL text.
                Dim micomando As New SqlCommand(consulta, cn)
                micomando.Parameters.AddWithValue("@codigo", codigoBusqueda)
                tabla = New DataTable
                tabla.Load(micomando.ExecuteReader)
                tabla.TableName = "TABLALECTURA"
                ' If the query returns several rows, the last one sets the address and file name.
                ' If it returns none, nomfichero stays empty, the FileStream constructor then
                ' throws on the empty path, and the Catch returns an empty string.
                For Each mirowlec As DataRow In tabla.Rows
                    If miRow.Item("NumIntger2") <> 0 Then
                        dirEnvio = "Nº Colegiado: " & mirowlec("COD") & vbNewLine & mirowlec("nombre") & vbNewLine & mirowlec("direccion") & vbNewLine & mirowlec("cp") & " " & mirowlec("MUNICIPIO") & vbNewLine & mirowlec("provincia")
                        codigor = PonerrellenocadIzq(mirowlec("COD"), 8, "0")
                        ' The file name is vRuta, then "C" for a member or "L" for a client, then
                        ' the result of PonerrellenocadIzq on the code, then "DEV", then
                        ' NumIntger1 of the first row, then ".pdf".
                        nomfichero = vRuta & "C" & codigor & num_ser_fac & miRow.Item("NumIntger1") & ".pdf"
                    Else
                        dirEnvio = mirowlec("nombre") & vbNewLine & mirowlec("direccion") & vbNewLine & mirowlec("cp") & " " & mirowlec("MUNICIPIO") & vbNewLine & mirowlec("provincia")
                        codigor = PonerrellenocadIzq(mirowlec("COD"), 8, "0")
                        nomfichero = vRuta & "L" & codigor & num_ser_fac & miRow.Item("NumIntger1") & ".pdf"
                    End If
                Next
                tabla = Nothing
                micomando = Nothing
                Dim documento As Document = New Document(PageSize.A4, 36, 36, 36, 36)
                ' FileMode.Create overwrites an existing letter of the same name. FileShare.None
                ' fails if another process has the file open.
                fs = New FileStream(nomfichero, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim writer As PdfWriter = PdfWriter.GetInstance(documento, fs)
                documento.Open()
                Dim jpg1 As Image = Image.GetInstance(rutalogo)
                ' The image is placed 710 points up from the bottom of a 842-point A4 page and
                ' scaled to 24.8 percent. Absolute placement takes no space in the text flow,
                ' which is why the seven blank lines below push the body under the header.
                jpg1.SetAbsolutePosition(0, 710)
                jpg1.ScalePercent(24.8)
                documento.Add(jpg1)
                Dim espacio As Paragraph
                Dim ef As Integer = 0
                espacio = New Paragraph(15, "")
                espacio.Alignment = Element.ALIGN_JUSTIFIED
                documento.Add(espacio)
                For ef = 0 To 6
                    documento.Add(Chunk.NEWLINE)
                Next

                ' The recipient block is right-aligned in the bold 12-point font, one line per
                ' address field.
                espacio = New Paragraph(15, dirEnvio, timesBold)
                espacio.Alignment = Element.ALIGN_RIGHT
                documento.Add(espacio)
                documento.Add(Chunk.NEWLINE)

                espacio = New Paragraph(15, destinatario1ef1)
                espacio.Alignment = Element.ALIGN_JUSTIFIED
                espacio.FirstLineIndent = 20
                documento.Add(espacio)
                documento.Add(Chunk.NEWLINE)

                espacio = New Paragraph(15, cartas1)
                espacio.Alignment = Element.ALIGN_JUSTIFIED
                espacio.FirstLineIndent = 20
                documento.Add(espacio)
                documento.Add(Chunk.NEWLINE)

                ' The heading sits at indent 40, in line with the concept column of the rows
                ' below. The rule is drawn under it.
                espacio = New Paragraph(15, destinatario2ef1, timesBold)
                espacio.Alignment = Element.ALIGN_JUSTIFIED
                espacio.IndentationLeft = 40
                documento.Add(espacio)
                documento.Add(line_sep)
                documento.Add(Chunk.NEWLINE)

                Dim adcad1 As Integer = 0
                ' Each row prints three paragraphs that share one line. The date and amount
                ' paragraphs use SpacingBefore -15, equal to the 15-point leading, to move back up
                ' onto the line of the concept. Concept is at indent 40, date at indent 200, and
                ' the amount is right-aligned 50 points from the margin.
                For Each miRowd As DataRow In dataset1.Tables("TablaDestino").Rows
                    If Not IsDBNull(miRowd.Item("Texto2")) Then
                        destinatario3ef1 = miRowd.Item("texto2")
                    Else
                        destinatario3ef1 = " "
                    End If
                    If Not IsDBNull(miRowd.Item("fecha1")) Then
                        ' The backslashes make "d" a literal, so "de" prints between day, month
                        ' and year. The month name follows the current culture.
                        destinatario4ef1 = Format(miRowd.Item("fecha1"), "dd \de MMMM \de yyyy")
                    Else
                        destinatario4ef1 = " "
                    End If
                    If Not IsDBNull(miRowd.Item("numerico1")) Then
                        destinatario5ef1 = Format(miRowd.Item("numerico1"), "##,##0.00 €")
                        ' deci sums only the amounts that are not null. A null amount prints a
                        ' blank but is still counted in adcad1.
                        deci = deci + miRowd.Item("numerico1")
                    Else
                        destinatario5ef1 = " "
                    End If
                    espacio = New Paragraph(15, destinatario3ef1)
                    espacio.Alignment = Element.ALIGN_LEFT
                    espacio.IndentationLeft = 40
                    documento.Add(espacio)
                    espacio = New Paragraph(15, destinatario4ef1)
                    espacio.Alignment = Element.ALIGN_LEFT
                    espacio.IndentationLeft = 200
                    espacio.SpacingBefore = -15
                    documento.Add(espacio)
                    espacio = New Paragraph(15, destinatario5ef1)
                    espacio.Alignment = Element.ALIGN_RIGHT
                    espacio.IndentationRight = 50
                    espacio.SpacingBefore = -15
                    documento.Add(espacio)
                    adcad1 = adcad1 + 1
                Next
                documento.Add(Chunk.NEWLINE)
                ' Only this province adds a return-fees line and the total sentence. Other
                ' provinces go straight to the closing text, so cartas2 and the total are never
                ' printed for them.
                Select Case UCase(G_ProvinciaColegio)
                    Case "HUESCA"
                        espacio = New Paragraph(15, "GASTOS DEVOLUCIÓN")
                        espacio.Alignment = Element.ALIGN_LEFT
                        espacio.IndentationLeft = 200
                        espacio.SpacingBefore = -15
                        documento.Add(espacio)
                        ' The fee is charged once per row. For example, 3 rows with
                        ' G_GastosDevolucion of 2.5 give 7.50.
                        espacio = New Paragraph(15, Format(G_GastosDevolucion * adcad1, "##,##0.00 €"))
                        espacio.Alignment = Element.ALIGN_RIGHT
                        espacio.IndentationRight = 50
                        espacio.SpacingBefore = -15
                        documento.Add(espacio)
                        documento.Add(Chunk.NEWLINE)

                        documento.Add(Chunk.NEWLINE)
                        espacio = New Paragraph(15, cartas2)
                        espacio.Alignment = Element.ALIGN_JUSTIFIED
                        espacio.FirstLineIndent = 20
                        documento.Add(espacio)
                        ' The total is fees plus amounts. With the 3 rows above and amounts adding
                        ' to 100, it prints 107.50. The negative spacing places it on the last
                        ' line of the cartas2 paragraph, at indent 370.
                        espacio = New Paragraph(15, Format(G_GastosDevolucion * adcad1 + deci, "##,##0.00 €"), timesBold)
                        espacio.Alignment = Element.ALIGN_JUSTIFIED
                        espacio.IndentationLeft = 370
                        espacio.SpacingBefore = -15
                        documento.Add(espacio)
                End Select
                documento.Add(Chunk.NEWLINE)

                espacio = New Paragraph(15, cartas3)
                espacio.Alignment = Element.ALIGN_JUSTIFIED
                espacio.IndentationLeft = 20
                documento.Add(espacio)

                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)
                espacio = New Paragraph(15, cartas4)
                espacio.Alignment = Element.ALIGN_CENTER
                documento.Add(espacio)
                For ef = 0 To 4
                    documento.Add(Chunk.NEWLINE)
                Next
                ' For the Granada companies whose signature was cleared, this paragraph is empty
                ' and only the spacing before it shows.
                espacio = New Paragraph(15, cartas5)
                espacio.Alignment = Element.ALIGN_CENTER
                documento.Add(espacio)

                documento.Add(Chunk.NEWLINE)

                writer.Flush()
                ' Closing the Document writes the rest of the PDF. The file is not a valid PDF
                ' until this step has run.
                documento.Close()
                writer.Close()
                writer = Nothing
                documento = Nothing
            End If
        Catch ex As Exception
            ' Errors are shown to the user. The caller receives an empty string, as no file
            ' was finished.
            If fs IsNot Nothing Then fs.Close()
            nomfichero = ""
            MsgBox(ex.Message)
        End Try
        ' Returns the path of the letter written, or an empty string when there were no rows or an
        ' error was caught.
        Return nomfichero
    End Function
#End Region


End Module

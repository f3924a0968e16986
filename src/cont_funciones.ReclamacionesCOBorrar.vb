' Builds a payment-claim letter as a PDF for one AvisosCartas record and returns the path of the
' written file, or an empty string when anything throws. The notice row is read by id, and its
' keys are used to look up the owner in propietarios, the member in colegiados and the job in
' contratos. Address blocks, amounts and paragraph texts are assembled into local strings, and
' ACModelo chooses the wording. Only after every lookup finishes does it open an A4 iTextSharp
' document, lay down a background image and a stamp, add the paragraphs in a fixed order and close
' the file. It depends on the shared open connection cn and on global path, province and date
' values.
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Module cont_funciones
    ''' <summary>
    ''' vID selects the AvisosCartas row and also ends the file name. vRuta is the output folder,
    ''' joined with a backslash.
    ''' </summary>
    Public Function GenerarReclamacionesCO_borrar(ByVal vID As Long, ByVal vRuta As String) As String

        Dim miletra, tresletra As Font
        Dim colorletra As BaseColor
        ' The font is created from a TrueType file under G_PathReportsNET with Cp1252 encoding and
        ' embedded in the PDF. The regular and bold fonts below share it and differ only in style.
        Dim fuente As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", "Cp1252", True)
        colorletra = BaseColor.BLACK
        miletra = New Font(fuente, 10, Font.NORMAL, colorletra)
        tresletra = New Font(fuente, 10, Font.BOLD, colorletra)

        Dim ts1, ts2 As DataTable
        Dim cmd1, cmd2 As SqlClient.SqlCommand
        Dim Q As String

        Dim nombre As String
        Dim NumColegiado As String

        Dim DirFactura As String
        Dim vposfactura As String

        Dim nombreclienteenvio As String
        Dim DirPropietario As String

        Dim text1 As String
        Dim text2 As String
        Dim text3 As String

        Dim vhonorarios As String
        Dim virpf As String
        Dim viva As String

        Dim sumasbi As Double

        Dim vFechaFactura As String
        Dim Fvencimiento As Date
        Dim Fcaducidad As DateTime

        Dim text4 As String
        Dim text5 As String
        Dim text6 As String
        Dim text7 As String
        Dim text8 As String
        Dim text9 As String
        Dim text10 As String
        Dim text11 As String

        Dim aux5 As Integer

        Dim EstadoFraRabida As String
        Dim client_global As String

        ' This goes into the file name between the member number and vID, marking the PDF as a
        ' claim letter.
        Dim pie As String = "REC"
        Dim destino As String = ""
        ' The stream is declared outside the Try so that the Catch block can still close it if a
        ' later step fails.
        Dim fs As System.IO.FileStream = Nothing

        ts1 = New DataTable
        ts2 = New DataTable

        Try
            Q = "SELECT * FROM AvisosCartas WHERE id=@id"

            cmd1 = New SqlClient.SqlCommand(Q, cn)
            cmd1.Parameters.AddWithValue("@id", vID)
            ts1 = New DataTable
            ts1.Load(cmd1.ExecuteReader)

            ts1.TableName = "TABLALECTURA"

            ' The PDF is written once, after this loop ends. It uses whatever values the loop left
            ' in the local strings.
            For Each row As DataRow In ts1.Rows

                Q = "SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario"
                cmd2 = New SqlClient.SqlCommand(Q, cn)
                cmd2.Parameters.AddWithValue("@codpropietario", row("ACCodPropietario"))
                ts2 = New DataTable
                ts2.Load(cmd2.ExecuteReader)

                ts2.TableName = "TABLALECTURAAUX"

                For Each rowaux As DataRow In ts2.Rows

                    ' The owner's name starts the address block. Each later non-null field is
                    ' appended to it: for example name, then a new line with the street, a new
                    ' line with "cp - municipio", and a new line with the province.
                    If Not IsDBNull(rowaux("nombre")) Then
                        DirPropietario = rowaux("nombre")
                        nombre = rowaux("nombre")
                    End If
                    If Not IsDBNull(rowaux("direccion")) Then DirPropietario = DirPropietario & vbCrLf & Trim(rowaux("direccion"))

                    If Not IsDBNull(rowaux("cp")) Then DirPropietario = DirPropietario & vbCrLf & Trim(rowaux("cp"))
                    If Not IsDBNull(rowaux("municipio")) Then DirPropietario = DirPropietario & " - " & Trim(rowaux("municipio"))
                    If Not IsDBNull(rowaux("provincia")) Then DirPropietario = DirPropietario & vbCrLf & Trim(rowaux("provincia"))

                Next
                ts2 = Nothing
                cmd2 = Nothing

                'COLEGIADOS
                Q = "SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia,SEXO FROM colegiados WHERE ccolegiado=@ccolegiado"
                cmd2 = New SqlClient.SqlCommand(Q, cn)
                cmd2.Parameters.AddWithValue("@ccolegiado", row("ACCColegiado"))
                ts2 = New DataTable
                ts2.Load(cmd2.ExecuteReader)

                ts2.TableName = "TABLALECTURAAUX"

                ' DirFactura is cleared before the member lookup, so an empty result leaves an
                ' empty string rather than text from an earlier row.
                DirFactura = ""

                For Each rowaux As DataRow In ts2.Rows

                    If Not IsDBNull(rowaux("nombre")) Then
                        nombreclienteenvio = SacarNombre(rowaux("nombre"))
                        nombreclienteenvio = nombreclienteenvio & " " & SacarApellidos(rowaux("nombre"))

                    End If

                    If Not IsDBNull(rowaux("SEXO")) Then

                        ' The comparison is case-insensitive. Any value other than MUJER,
                        ' including an unexpected one, gets the masculine salutation.
                        If UCase(rowaux("SEXO")) = "MUJER" Then
                            text4 = "Estimada Colegiada"
                        Else
                            text4 = "Estimado Colegiado"
                        End If

                    End If

                    If Not IsDBNull(rowaux("ccolegiadooficial")) Then
                        NumColegiado = rowaux("ccolegiadooficial")
                    End If

                    ' The member address is rebuilt from the composed name, so the fields below
                    ' are appended to the name in the same layout as the owner block.
                    DirFactura = nombreclienteenvio

                    If Not IsDBNull(rowaux("direccion")) Then DirFactura = DirFactura & vbCrLf & Trim(rowaux("direccion"))
                    If Not IsDBNull(rowaux("CP")) Then DirFactura = DirFactura & vbCrLf & Trim(rowaux("CP"))
                    If Not IsDBNull(rowaux("poblacion")) Then DirFactura = DirFactura & " - " & Trim(rowaux("poblacion"))
                    If Not IsDBNull(rowaux("provincia")) Then DirFactura = DirFactura & vbCrLf & Trim(rowaux("provincia"))


                Next
                ts2 = Nothing
                cmd2 = Nothing

                ' The result of PonerrellenocadIzq becomes part of the file name built on the next
                ' line.
                NumColegiado = PonerrellenocadIzq(NumColegiado, 8, "0")

                ' For example, vRuta "D:\out", a padded number X and vID 42 give "D:\out\C"
                ' followed by X and "REC42.pdf".
                destino = vRuta & "\C" & NumColegiado & pie & vID & ".pdf"

                Q = "SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera ,codpos, Municipio " & " FROM contratos WHERE ncontrato=@ncontrato"
                cmd2 = New SqlClient.SqlCommand(Q, cn)
                cmd2.Parameters.AddWithValue("@ncontrato", row("ACNContrato"))
                ts2 = New DataTable
                ts2.Load(cmd2.ExecuteReader)

                ts2.TableName = "TABLALECTURAAUX"

                For Each rowaux As DataRow In ts2.Rows
                    If Not IsDBNull(rowaux("codexpediente")) Then EstadoFraRabida = rowaux("codexpediente")

                    If Not IsDBNull(rowaux("clasetrabajo")) Then
                        client_global = Trim(rowaux("clasetrabajo"))
                    End If

                    ' The job address comes from the contract's new-address columns. Via "C/",
                    ' direccion "Mayor", numero 5, piso 2, puerta B, municipio Town and codpos
                    ' 12345 give "C/ Mayor, 5 2 B - Town (12345)".
                    If Not IsDBNull(rowaux("cnewvia")) Then vposfactura = rowaux("cnewvia")
                    If Not IsDBNull(rowaux("cnewdireccion")) Then vposfactura = vposfactura & " " & rowaux("cnewdireccion")
                    If Not IsDBNull(rowaux("cnewnumero")) Then vposfactura = vposfactura & ", " & rowaux("cnewnumero")

                    If Not IsDBNull(rowaux("cnewpiso")) Then vposfactura = vposfactura & " " & rowaux("cnewpiso")
                    If Not IsDBNull(rowaux("cnewpuerta")) Then vposfactura = vposfactura & " " & rowaux("cnewpuerta")
                    If Not IsDBNull(rowaux("cnewportal")) Then vposfactura = vposfactura & " " & rowaux("cnewportal")
                    If Not IsDBNull(rowaux("cnewescalera")) Then vposfactura = vposfactura & " " & rowaux("cnewescalera")

                    If Not IsDBNull(rowaux("Municipio")) Then vposfactura = vposfactura & " - " & rowaux("Municipio")
                    If Not IsDBNull(rowaux("codpos")) Then vposfactura = vposfactura & " (" & rowaux("codpos") & ")"

                Next
                ts2 = Nothing
                cmd2 = Nothing

                If Not IsDBNull(row("ACImporte")) Then
                    ' The amount uses the format pattern with two decimals and a trailing euro
                    ' sign. Separators follow the current culture, and this string is reused as
                    ' the total in every letter variant.
                    text3 = Format(row("ACImporte"), "##,##0.00 €")
                End If

                If Not IsDBNull(row("ACFechaAnterior")) Then

                    Fvencimiento = CDate(row("ACFechaAnterior"))
                    ' This value is derived 20 days before the previous date; for example, a
                    ' previous date on the 30th of a month yields the 10th.
                    Fcaducidad = Fvencimiento.AddDays(-20)

                    ' The date is rendered with the es-ES culture as a two-digit day, the Spanish
                    ' month name and a four-digit year joined by "de". The backslash keeps the d
                    ' of "de" from being read as a day specifier.
                    vFechaFactura = Fvencimiento.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))

                End If

                If Not IsDBNull(row("ACIVA")) Then

                    ' VAT is the fee times the rate over 100, rounded to cents. A fee of 100 at 21
                    ' gives 21, shown as "IVA (21 %): " followed by 21 with two decimals.
                    sumasbi = Math.Round((row("ACCantidadHonorarios1") * row("ACIVA")) / 100, 2)

                    viva = "IVA (" & row("ACIVA") & " %): " & Format(CDbl(sumasbi), "##,##0.00 €")

                End If

                If Not IsDBNull(row("ACIrpf")) Then

                    ' The same sumasbi variable is reused for the withholding. A fee of 100 at 15
                    ' gives 15, and the leading line break puts this line under the VAT line in
                    ' the fee detail.
                    sumasbi = Math.Round((row("ACCantidadHonorarios1") * row("ACIrpf")) / 100, 2)

                    virpf = vbCrLf & "IRPF (" & row("ACIrpf") & " %): " & Format(CDbl(sumasbi), "##,##0.00 €")

                End If

                If Not IsDBNull(row("ACCantidadHonorarios1")) Then
                    vhonorarios = Format(row("ACCantidadHonorarios1"), "##,##0.00 €")

                End If

                If Not IsDBNull(row("ACModelo")) Then

                    ' Model 0 is a plain invoice notice, 1 a first payment request and 2 a second
                    ' request that adds a bold 30-day warning. Models 0 to 2 address the owner
                    ' block and blank text4, so the colegiados salutation is not printed.
                    Select Case row("ACModelo")
                        Case 0
                            aux5 = 0
                            text5 = DirPropietario
                            text4 = ""

                            text6 = "Nos complace comunicarle que, según notificación de " & nombreclienteenvio & " adjuntamos factura por un importe de " & text3 & " IVA incluido, correspondientes al encargo profesional: "

                            text7 = "EXPEDIENTE Nº: " & EstadoFraRabida & vbCrLf & client_global & vbCrLf & vposfactura
                            text8 = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & vhonorarios & vbCrLf & viva & virpf & vbCrLf & "TOTAL MINUTA A PAGAR: " & text3

                            text10 = ""
                            text11 = vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        Case 1
                            aux5 = 1
                            text5 = DirPropietario
                            text4 = ""

                            text6 = "Este GREMIO PROFESIONAL VALLEVERDE, le ha " & "requerido el pago de la cantidad de " & text3 & "  con el fin de formalizar el expediente suscrito con: " & nombreclienteenvio & ", correspondientes al encargo profesional: "

                            text7 = "EXPEDIENTE Nº: " & EstadoFraRabida & vbCrLf & client_global & vbCrLf & vposfactura
                            text8 = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & vhonorarios & vbCrLf & viva & virpf & vbCrLf & "TOTAL MINUTA A PAGAR: " & text3

                            text10 = ""
                            text11 = vbCrLf & G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        Case 2
                            aux5 = 2
                            text5 = DirPropietario
                            text4 = ""

                            text6 = "Este GREMIO PROFESIONAL VALLEVERDE, le ha " & "requerido en dos ocasiones el pago de la cantidad de " & text3 & "  con el fin de formalizar el expediente suscrito con: " & nombreclienteenvio & ", correspondientes al encargo profesional: "

                            text7 = "EXPEDIENTE Nº: " & EstadoFraRabida & vbCrLf & client_global & vbCrLf & vposfactura
                            text8 = "DETALLE DE LA MINUTA" & vbCrLf & "HONORARIOS: " & vhonorarios & vbCrLf & viva & virpf & vbCrLf & "TOTAL MINUTA A PAGAR: " & text3

                            ' Only model 2 assigns text9. That is what makes the bold warning
                            ' paragraph appear later in the document.
                            text9 = "A la vista de la demora que se ha producido, sin que hayamos recibido ningún tipo de respuesta a nuestros ANTERIORES REQUERIMIENTOS, nos vemos en la necesidad de informarle,  que si TRANSCURRIDO UN PLAZO DE 30 DÍAS a partir de la fecha de la presente comunicación, no ha satisfecho la referida cantidad, PROCEDEREMOS AL TRASLADO de su expediente a la ASESORÍA JURÍDICA  de este colegio, para que actúe en conscuencia."

                            text10 = ""
                            text11 = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"

                        Case 3
                    End Select

                    ' The payment instructions are built for any non-null ACModelo. The transfer
                    ' reference combines the expediente code with ACFacturaOrigen.
                    text1 = "El pago de la cantidad indicada, deberá efectuarlo por cualquiera de los procedimientos siguientes:"
                    text2 = "a). En nuestras oficinas, de Lunes a Viernes, de 9:00 a 13:00 horas, mediante la entrega de cheque debidamente conformado y la presentación de este escrito."
                    text2 = text2 & vbCrLf & "b). Ingresando dicha cantidad, haciendo constar la referencia: " & EstadoFraRabida & " y nº minuta: " & row("ACFacturaOrigen") & ", en cualquiera de nuestras oficinas con IBAN:"

                    text2 = text2 & vbCrLf & vbCrLf & "         ES00-1234-5678-9012-3456-7890 de BBK Bank Cajasur S.A.U. de Valleverde"
                    text2 = text2 & vbCrLf & "         ES00-9876-5432-1098-7654-3210 de Banco Popular Español, S.A. de Valleverde"

                    text2 = text2 & vbCrLf & vbCrLf & " Le recordamos que, si está obligado a practicar la retención del IRPF, deberá acompañar al efectuar el pago, el certificado de dicha retención."

                End If

            Next
            ts1 = Nothing
            cmd1 = Nothing

            ' The margins, in points, are 60 left, 35 right, and 36 top and bottom. The wide left
            ' margin leaves room for the background letterhead.
            Dim doc As New Document(PageSize.A4, 60, 35, 36, 36)

            ' FileMode.Create replaces any existing file with the same name, and FileShare.None
            ' blocks other access while the PDF is written.
            fs = New System.IO.FileStream(destino, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
            Dim wri As PdfWriter = PdfWriter.GetInstance(doc, fs)

            doc.Open()

            ' The letterhead image is anchored at the page's bottom-left corner and scaled to 24
            ' percent, so it acts as a full-page background behind the text.
            Dim fileImage As Image = Image.GetInstance(G_PathReportsNET & "ModeloCarta_v1.png")
            fileImage.SetAbsolutePosition(0, 0)
            fileImage.ScalePercent(24.0F)
            doc.Add(fileImage)

            Dim sello As Image = Image.GetInstance(G_PathReportsNET & "sello.jpg")
            ' aux5 is an Integer that starts at 0 when no case assigns it, so this position
            ' applies in every path the code can reach.
            Select Case aux5
                Case 0, 1, 2
                    sello.SetAbsolutePosition(390, 60)

            End Select

            sello.ScalePercent(21.0F)
            doc.Add(sello)

            ' This empty paragraph adds one leading of vertical space before the address block.
            Dim p As Paragraph = New Paragraph(15, "")

            p.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(p)

            ' An indentation of 300 points pushes the recipient address to the right side of the
            ' page, the usual window position for a letter.
            p = New Paragraph(15, text5, miletra)
            p.Alignment = Element.ALIGN_LEFT
            p.SpacingBefore = 10
            p.IndentationLeft = 300
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(15, text4, miletra)
            p.Alignment = Element.ALIGN_LEFT
            doc.Add(p)

            p = New Paragraph(15, text6, miletra)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.FirstLineIndent = 30
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(15, text7, miletra)
            p.Alignment = Element.ALIGN_LEFT
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(15, text8, miletra)
            p.Alignment = Element.ALIGN_LEFT
            ' A negative first-line indent with a matching left indent gives a hanging indent: the
            ' heading sits at the margin and the detail lines are inset 30 points.
            p.FirstLineIndent = -30
            p.IndentationLeft = 30
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            ' In Visual Basic, a string that was never assigned compares equal to "", so this bold
            ' paragraph is skipped for every model except 2.
            If text9 <> "" Then
                p = New Paragraph(15, text9, tresletra)
                p.Alignment = Element.ALIGN_JUSTIFIED
                p.FirstLineIndent = 30
                doc.Add(p)
                doc.Add(Chunk.NEWLINE)
            End If

            p = New Paragraph(15, text1, miletra)
            p.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(15, text2, miletra)
            p.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)

            p = New Paragraph(15, text10, miletra)
            p.Alignment = Element.ALIGN_JUSTIFIED
            p.FirstLineIndent = 30
            doc.Add(p)
            doc.Add(Chunk.NEWLINE)
            doc.Add(Chunk.NEWLINE)

            ' The closing place, date and signature line are centred within a region that starts
            ' 220 points in, placing them toward the right above the stamp.
            p = New Paragraph(15, text11, miletra)
            p.Alignment = Element.ALIGN_CENTER
            p.IndentationLeft = 220
            doc.Add(p)

            ' doc.Close finalizes the PDF structure, so it must follow every Add call. The writer
            ' is flushed first and closed last.
            wri.Flush()
            doc.Close()
            wri.Close()

            wri = Nothing
            doc = Nothing

        Catch ex As Exception
            ' On any failure the stream is closed, the message is shown to the user and the path
            ' is cleared, so callers see an empty string instead of a half-written file's path.
            If fs IsNot Nothing Then fs.Close()
            MsgBox(ex.Message)

            destino = ""

        End Try

        ' On success this is the full path of the new PDF; after a caught exception it is an empty
        ' string.
        Return destino

    End Function

End Module

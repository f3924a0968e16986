' Builds one payment-claim letter as a PDF for a single notice record and returns the path of the
' file it wrote, or an empty string when the work inside the Try fails. The notice row is read
' first, and its owner, member and contract keys drive three further lookups. Their results are
' folded into local strings: the recipient block, the member block, the site address, the amounts
' and the dates. The ACModelo value then picks one of four letter texts, and only after every row
' has been read is the page laid out with iTextSharp, with a reply form page added for the fourth
' letter. All queries use the shared connection cn, which must already be open.
Imports System.Data.SqlClient
Imports System.IO
Imports Newtonsoft.Json
Imports System.Web
Imports ClosedXML.Excel
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Microsoft.VisualBasic.Interaction
Partial Module cont_funciones


#Region "Facturacion de contratos"

    ''' <summary>
    ''' Returns the full path vRuta\C + padded member number + REC + vID + .pdf. Inside the Try, any
    ''' exception removes the partial file, shows a message box and returns the empty string, so a
    ''' caller sees failure only as an empty result.
    ''' </summary>
    Function GenerarReclamacionesAS(ByVal vID As Long, ByVal vRuta As String) As String

        ' This runs before the Try, so a missing or unreadable font file raises to the caller
        ' instead of giving the empty result. Windows-1252 covers the Spanish accented letters, Nº
        ' and the euro sign used in the texts.
        Dim arialbase As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        Dim coloraux As BaseColor = BaseColor.BLACK
        Dim ArialNegro10 As Font = New Font(arialbase, 10, Font.NORMAL, coloraux)
        Dim ArialNegroSuBra10 As Font = New Font(arialbase, 10, Font.BOLD, coloraux)
        ' A regular-weight 12-point font, used only for the two heading lines on the reply form
        ' page.
        Dim Arial12Bold As Font = New Font(arialbase, 12, Font.NORMAL, coloraux)

        Dim G_Letra, G_Tipo As String
        Dim comando, comando1 As SqlCommand
        ' Stays at its default 0 unless a model case sets it; only the value 3 is read later, to
        ' add the second page.
        Dim switchCont As Integer
        Dim dt, dt1 As DataTable
        Dim dr As DataRow
        Dim EXPEDIENTE, Ncolegiado, destinatario, direccion1 As String
        Dim destinatario1, DATOSDIRECCION, NombreColegiado As String
        Dim DesCargo, Fecha, FechaCargo As String
        Dim lineatotal, lineaIva, lineaIRPF, Importe As String
        ' Scratch value holding the rounded tax amount, first for IVA and then for IRPF.
        Dim N_Registros As Double
        Dim txtTop, txtTexto3, txtTexto4, txtTexto5, txtTexto6 As String
        Dim txtIntermedio, txtRemarcado, txtFinal As String
        Dim clasecontrato As String
        Dim docPdf As Document = Nothing
        Dim fsPdf As FileStream = Nothing

        ' REC is placed between the member number and the notice id in the file name.
        G_Tipo = "REC"
        G_Letra = ""
        dt = New DataTable
        dt1 = New DataTable

        Try
            ' Every value used in the layout comes from rows of this table. The PDF is written
            ' once after the loop, so only the values left by the last row read reach the
            ' document.
            comando = New SqlCommand("SELECT * FROM AvisosCartas WHERE id=" & vID, cn)
            dt = New DataTable
            dt.Load(comando.ExecuteReader)
            dt.TableName = "TABLALECTURA"

            ' Each pass overwrites the same locals, so with several rows the letter reflects the
            ' final one. With no rows the file name is never built, and opening the file stream
            ' fails, which ends in the catch.
            For Each dr In dt.Rows


                ''busqueda de los datos del cliente
                comando1 = New SqlCommand("SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario", cn)
                comando1.Parameters.AddWithValue("@codpropietario", dr.Item("ACCodPropietario"))
                dt1 = New DataTable

                dt1.Load(comando1.ExecuteReader)
                dt1.TableName = "TABLALECTURAAUX"
                ' Builds the recipient block as name, then street, then postcode followed by " -
                ' town", then province, each on its own line. A null column simply drops its part.
                ' For example, Mayor 5, 28001, Getafe and Madrid give the lines "Mayor 5", "28001
                ' - Getafe" and "Madrid" below the name.
                For Each dr1 As DataRow In dt1.Rows
                    If Not IsDBNull(dr1.Item("nombre")) Then
                        destinatario = dr1.Item("nombre")
                        ' Keeps the bare owner name, which the fourth letter quotes inside its
                        ' text.
                        destinatario1 = dr1.Item("nombre")
                    End If

                    ' When nombre is null, concatenating onto Nothing yields an empty start, so
                    ' the block begins with a blank line.
                    If Not IsDBNull(dr1.Item("direccion")) Then
                        destinatario = destinatario & vbNewLine & Trim(dr1.Item("direccion").ToString)
                    End If
                    If Not IsDBNull(dr1.Item("cp")) Then
                        destinatario = destinatario & vbNewLine & Trim(dr1.Item("cp").ToString)
                    End If

                    If Not IsDBNull(dr1.Item("municipio")) Then
                        destinatario = destinatario & " - " & Trim(dr1.Item("municipio").ToString)
                    End If
                    If Not IsDBNull(dr1.Item("provincia")) Then
                        destinatario = destinatario & vbNewLine & Trim(dr1.Item("provincia").ToString)
                    End If
                Next
                dt1 = Nothing
                comando1 = Nothing


                ''busqueda de los datos del colegiado
                comando1 = New SqlCommand("SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia,SEXO FROM colegiados WHERE ccolegiado=@ccolegiado", cn)
                comando1.Parameters.AddWithValue("@ccolegiado", dr.Item("ACCColegiado"))
                dt1 = New DataTable
                dt1.Load(comando1.ExecuteReader)
                dt1.TableName = "TABLALECTURAAUX"
                direccion1 = ""
                For Each dr1 As DataRow In dt1.Rows
                    If Not IsDBNull(dr1.Item("nombre")) Then
                        ' The printed member name is the result of SacarNombre, a space, and the
                        ' result of SacarApellidos, both applied to the stored nombre.
                        NombreColegiado = funcionesAgentes.SacarNombre(dr1.Item("nombre"))
                        NombreColegiado = NombreColegiado & " " & funcionesAgentes.SacarApellidos(dr1.Item("nombre"))
                    End If
                    If Not IsDBNull(dr1.Item("SEXO")) Then
                        ' UCase makes the test case-insensitive, so any capitalisation of MUJER
                        ' selects the feminine greeting, and every other non-null value gets the
                        ' masculine one. The letter branch below assigns txtTop again, replacing
                        ' this greeting.
                        Select Case UCase(dr1.Item("SEXO"))
                            Case "MUJER"
                                txtTop = "Estimada Colegiada"
                            Case Else
                                txtTop = "Estimado Colegiado"
                        End Select
                    End If
                    If Not IsDBNull(dr1.Item("ccolegiadooficial")) Then
                        ' If the column is null the number keeps its earlier value, which is
                        ' Nothing on the first row, before it is padded.
                        Ncolegiado = dr1.Item("ccolegiadooficial")
                    End If
                    ' Reset to the member's name for each row. As in the owner block, the
                    ' town goes on the postcode line and the province on the next line.
                    direccion1 = NombreColegiado
                    If Not IsDBNull(dr1.Item("direccion")) Then
                        direccion1 = direccion1 & vbNewLine & Trim(dr1.Item("direccion").ToString)
                    End If
                    If Not IsDBNull(dr1.Item("CP")) Then
                        direccion1 = direccion1 & vbNewLine & Trim(dr1.Item("CP").ToString)
                    End If
                    If Not IsDBNull(dr1.Item("poblacion")) Then
                        direccion1 = direccion1 & " - " & Trim(dr1.Item("poblacion").ToString)
                    End If
                    If Not IsDBNull(dr1.Item("provincia")) Then
                        direccion1 = direccion1 & vbNewLine & Trim(dr1.Item("provincia").ToString)
                    End If
                Next
                dt1 = Nothing
                comando1 = Nothing

                ''llamada a la funcion que rellena de ceros
                Ncolegiado = PonerrellenocadIzq(Ncolegiado, 8, "0")

                ' For example, vRuta D:\Cartas, a padded number 00004512 and vID 57 give
                ' D:\Cartas\C00004512REC57.pdf. The same path is deleted on failure and returned
                ' on success.
                G_Letra = vRuta & "\C" & Ncolegiado & G_Tipo & vID & ".pdf"
                ''busqueda de los datos del contrato
                comando1 = New SqlCommand("SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera ,codpos, Municipio  FROM contratos WHERE ncontrato=@ncontrato", cn)
                comando1.Parameters.AddWithValue("@ncontrato", dr.Item("ACNContrato"))
                dt1 = New DataTable
                dt1.Load(comando1.ExecuteReader)
                dt1.TableName = "TABLALECTURAAUX"
                ' Builds the site address as via and street, then ", number", then floor, door,
                ' portal and staircase each after a space, then " - town" and " (postcode)". For
                ' example, C/, Mayor, 5, 2, B, Getafe and 28001 give "C/ Mayor, 5 2 B - Getafe
                ' (28001)".
                For Each dr1 As DataRow In dt1.Rows
                    If Not IsDBNull(dr1.Item("codexpediente")) Then
                        EXPEDIENTE = dr1.Item("codexpediente")
                    End If

                    If Not IsDBNull(dr1.Item("clasetrabajo")) Then
                        ' The trimmed value is printed as the work type and is the value tested by
                        ' the Select Case below.
                        clasecontrato = Trim(dr1.Item("clasetrabajo"))
                    End If

                    If Not IsDBNull(dr1.Item("cnewvia")) Then
                        ' DesCargo is not reset here. When cnewvia is null, the following parts
                        ' append to whatever it already held, which is Nothing on the first row.
                        DesCargo = dr1.Item("cnewvia")
                    End If

                    If Not IsDBNull(dr1.Item("cnewdireccion")) Then
                        DesCargo = DesCargo & " " & dr1.Item("cnewdireccion")
                    End If
                    If Not IsDBNull(dr1.Item("cnewnumero")) Then
                        DesCargo = DesCargo & ", " & dr1.Item("cnewnumero")
                    End If

                    If Not IsDBNull(dr1.Item("cnewpiso")) Then
                        DesCargo = DesCargo & " " & dr1.Item("cnewpiso")
                    End If

                    If Not IsDBNull(dr1.Item("cnewpuerta")) Then
                        DesCargo = DesCargo & " " & dr1.Item("cnewpuerta")
                    End If

                    If Not IsDBNull(dr1.Item("cnewportal")) Then
                        DesCargo = DesCargo & " " & dr1.Item("cnewportal")
                    End If

                    If Not IsDBNull(dr1.Item("cnewescalera")) Then
                        DesCargo = DesCargo & " " & dr1.Item("cnewescalera")
                    End If

                    If Not IsDBNull(dr1.Item("Municipio")) Then
                        DesCargo = DesCargo & " - " & dr1.Item("Municipio")
                    End If

                    If Not IsDBNull(dr1.Item("codpos")) Then
                        DesCargo = DesCargo & " (" & dr1.Item("codpos") & ")"
                    End If


                Next
                dt1 = Nothing
                comando1 = Nothing

                If Not IsDBNull(dr.Item("ACImporte")) Then
                    ' Format with a custom pattern uses the current culture's separators, and the
                    ' euro sign is a literal. For example, 1234.5 prints as "1.234,50 €" under
                    ' es-ES and "1,234.50 €" under en-US.
                    Importe = Format(dr.Item("ACImporte"), "##,##0.00 €")
                End If

                If Not IsDBNull(dr.Item("ACFechaAnterior")) Then
                    Dim vFechaAnterior As Date
                    Dim vFechaLimite As Date

                    vFechaAnterior = dr.Item("ACFechaAnterior")
                    vFechaLimite = vFechaAnterior.AddDays(-20)


                    ' The escaped \d and \e keep "de" literal. The result is a two-digit day, the
                    ' Spanish month name and the four-digit year joined by "de". Fecha is read
                    ' only by the second letter.
                    Fecha = vFechaAnterior.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))

                End If

                If Not IsDBNull(dr.Item("ACFechaEmision")) Then
                    Dim vFechaEmision As Date
                    vFechaEmision = dr.Item("ACFechaEmision")
                    ' FechaCargo follows the place name at the head of every letter.
                    FechaCargo = vFechaEmision.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                End If

                If Not IsDBNull(dr.Item("ACIVA")) Then
                    ' The tax is worked out on the fee base ACCantidadHonorarios1, not on
                    ' ACImporte, and rounded to cents. For example, fees of 1000 with IVA 21 give
                    ' 210.00.
                    N_Registros = Math.Round((dr.Item("ACCantidadHonorarios1") * dr.Item("ACIVA")) / 100, 2)
                    lineaIva = "IVA (" & dr.Item("ACIVA") & " %): " & Format(N_Registros, "##,##0.00 €")
                End If


                If Not IsDBNull(dr.Item("ACIrpf")) Then
                    N_Registros = Math.Round((dr.Item("ACCantidadHonorarios1") * dr.Item("ACIrpf")) / 100, 2)
                    ' The leading newline puts the IRPF line under the IVA line in the fee detail.
                    ' For example, IRPF 15 on fees of 1000 shows 150.00.
                    lineaIRPF = vbNewLine & "IRPF (" & dr.Item("ACIrpf") & " %): " & Format(N_Registros, "##,##0.00 €")
                End If
                If Not IsDBNull(dr.Item("ACCantidadHonorarios1")) Then
                    ' The fee base is printed as HONORARIOS. The total to pay is the stored
                    ' ACImporte and is not recomputed from these lines.
                    lineatotal = Format(dr.Item("ACCantidadHonorarios1"), "##,##0.00 €")
                End If

                ''cargo las variables que componen el texto del informe
                Select Case clasecontrato
                    ' Only a Case Else exists, so every work class takes this branch, and the
                    ' class changes nothing but the printed TIPO TRABAJO line.
                    Case Else
                        ''cargo las variables que componen el texto del informe
                        DATOSDIRECCION = destinatario
                        ' The heading block for letters 0 to 2 is place and date, notice id, file
                        ' number, work class, site and member name, one per line.
                        txtTop = G_ProvinciaColegio & ", a " & FechaCargo & vbNewLine & _
                        "AVISO Nº: " & dr.Item("ID") & vbNewLine & _
                        "EXPEDIENTE Nº: " & EXPEDIENTE & vbNewLine & _
                        "TIPO TRABAJO: " & clasecontrato & vbNewLine & _
                        "EMPLAZAMIENTO: " & DesCargo & vbNewLine & _
                        "COLEGIADO(s): " & NombreColegiado
                        txtIntermedio = "Muy Atentamente, le saluda" & vbNewLine & " E L   P R E S I D E N T E  " & vbNewLine & vbNewLine & vbNewLine & "Fdo. JUAN PÉREZ EJEMPLO"
                        txtFinal = "Dicho importe lo puede hacer efectivo mediante transferencia bancaria, mencionando nuestro Nº de Contrato, en las siguientes cuentas:"
                        txtRemarcado = "Banco Ejemplo A: ES00-0000-0000-0000-0000-0001 " & vbNewLine & _
                                       "Banco Ejemplo B: ES00-0000-0000-0000-0000-0002 " & vbNewLine & _
                                       "Banco Ejemplo C: ES00-0000-0000-0000-0000-0003"

                        ' When ACModelo is null, or holds a value other than 0 to 3, no case runs
                        ' and txtTexto3 to txtTexto6 get no text from this branch.
                        If Not IsDBNull(dr.Item("ACModelo")) Then
                            ' ACModelo selects the step in the claim sequence. Steps 0 to 2 are
                            ' addressed to the owner and step 3 to the member.
                            Select Case dr.Item("ACModelo")
                                Case 0
                                    ''Si es la primera carta
                                    switchCont = 0
                                    ' The first letter asks for payment and shows the fee
                                    ' breakdown, with the total in the bold paragraph.
                                    txtTexto3 = "De acuerdo con lo dispuesto en el Contrato suscrito por Vd., y según notificación del Colegiado, le anunciamos que por este Colegio se está diligenciando el Visado de la documentación que referenciamos, por lo que le rogamos abone la cantidad indicada como trámite previo a poner a su disposición la mencionada documentación."
                                    txtTexto4 = "DETALLE DE LA MINUTA" & vbNewLine & "HONORARIOS: " & lineatotal & vbNewLine & lineaIva & lineaIRPF
                                    txtTexto5 = "TOTAL MINUTA A PAGAR: " & Importe

                                Case 1
                                    ''Si es la segunda carta
                                    switchCont = 1
                                    ' The second letter quotes the earlier request date. If
                                    ' ACFechaAnterior was null, nothing follows "Con fecha".
                                    txtTexto3 = "Con fecha " & Fecha & ", le solicitábamos el abono de la cantidad de: *" & Importe & "* con el fin de proceder al visado de la documentación de referencia."
                                    txtTexto4 = "Le recordamos que la cantidad indicada deberá satisfacerla antes de iniciar las obras, siendo de su responsabilidad las acciones que puedan derivarse de las anomalías originadas por el incumplimiento  de la Normativa Legal aplicable, hasta el momento en que se regularice esta situación."
                                    ' An empty txtTexto5 still adds a blank bold paragraph, so
                                    ' every model keeps the same vertical layout.
                                    txtTexto5 = ""

                                Case 2
                                    ''Tercera carta
                                    switchCont = 2
                                    txtTexto3 = "Reiteradamente le hemos solicitado el abono de  la cantidad de: *" & Importe & "*, preceptivas para proceder al visado de la documentación de referencia."
                                    txtTexto4 = "Teniendo en cuenta que no ha cumplido con nuestros anteriores requerimientos, nos vemos en la necesidad de recordarle que será de su responsabilidad cualquier incidencia que pudiera producirse por el incumplimiento de la requerida formalidad, especialmente en el caso de que las obras hayan dado comienzo."
                                    txtTexto5 = ""

                                Case 3
                                    ''Cuarta carta
                                    switchCont = 3

                                    ' The fourth letter goes to the member. The address block
                                    ' switches to the member's, and the heading carries the
                                    ' owner's full block instead of the work class, site and
                                    ' member lines.
                                    DATOSDIRECCION = direccion1
                                    txtTop = G_ProvinciaColegio & ", a " & FechaCargo & vbNewLine & _
                                    "AVISO Nº: " & dr.Item("ID") & vbNewLine & _
                                    "EXPEDIENTE Nº: " & EXPEDIENTE & vbNewLine & _
                                    destinatario

                                    txtTexto3 = "Estimado compañero: Respecto a la documentación referenciada, cursada a nombre de " & _
                                                destinatario1 & _
                                                " por un importe de *" & Importe & _
                                                "*, que fue remitida en su día al interesado y cuyo importe ha sido reclamado en gestión ordinaria de  cobro, sin resultados positivos hasta la fecha, por lo que de acuerdo con la Normativa de cobro de honorarios profesionales nos obliga a dirigirte esta carta para que señales el modo de proceder en este asunto."

                                    txtTexto4 = "Con objeto de que quede constancia en este Colegio de tu deseo, te rogamos nos lo comuniques utilizando el impreso adjunto, que nos debes devolver en un plazo máximo de: "

                                    txtTexto5 = "DIEZ DIAS."
                                    txtIntermedio = "En espera de tus noticias, te saluda atentamente, " & vbNewLine & " E L   P R E S I D E N T E  " & vbNewLine & vbNewLine & vbNewLine & "Fdo. JUAN PÉREZ EJEMPLO"

                                    ' Clearing these leaves the bank paragraphs on page one empty.
                                    txtFinal = ""
                                    txtRemarcado = ""

                                    ' txtTexto6 is printed only on the second page, which exists
                                    ' only for this case.
                                    txtTexto6 = "Estimado Compañero: " & vbNewLine & _
                                                "En relación con la documentación en gestión de cobro, extendida a nombre de " & _
                                                destinatario1 & _
                                                " por un importe de *" & Importe & _
                                                "* Euros, te ruego se proceda de la forma indicada a continuación:"

                            End Select
                        End If

                End Select

            Next
            dt = Nothing
            comando = Nothing

            ''Imprimimos los datos
            Dim doc As New Document(PageSize.A4, 60, 35, 36, 36)
            ' docPdf mirrors doc so the catch, which cannot see the Try-scoped doc, can close it.
            docPdf = doc
            Dim writerpdf As PdfWriter
            ' FileMode.Create overwrites an existing letter with the same name. FileShare.None
            ' makes the open fail if another process holds the file, which ends in the catch.
            fsPdf = New FileStream(G_Letra, FileMode.Create, FileAccess.Write, FileShare.None)
            ' GetInstance binds the writer to the document and the stream, and doc.Open must come
            ' before any Add.
            writerpdf = PdfWriter.GetInstance(doc, fsPdf)
            Dim paragraph As Paragraph
            doc.Open()

            ''metemos la cabecera
            Dim imagejpg1 As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            ' The absolute position is measured in points from the lower-left corner. On A4, which
            ' is 842 points high, y 710 puts the image near the top. An absolutely placed image
            ' takes no space in the text flow.
            imagejpg1.SetAbsolutePosition(0, 710)
            imagejpg1.ScalePercent(24.8) '24.8 % del tamaño original, 93mm
            doc.Add(imagejpg1)

            paragraph = New Paragraph(15, "")
            paragraph.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(paragraph)

            ' These seven blank lines are what push the body below the header image, so the count
            ' is tied to the image's height and position.
            For i = 0 To 6
                doc.Add(Chunk.NEWLINE)
            Next

            paragraph = New Paragraph(15, DATOSDIRECCION, ArialNegro10)
            paragraph.Alignment = Element.ALIGN_LEFT
            paragraph.SpacingBefore = 10
            ' A4 is 595 points wide, so margins of 60 and 35 leave a text width of 500. The
            ' 305-point indent then leaves a column of about 195 points at the right for the
            ' address.
            paragraph.IndentationLeft = 305
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, txtTop, ArialNegro10)
            paragraph.Alignment = Element.ALIGN_LEFT
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, txtTexto3, ArialNegro10)
            paragraph.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, txtTexto4, ArialNegro10)
            paragraph.Alignment = Element.ALIGN_LEFT
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, txtTexto5, ArialNegroSuBra10)
            paragraph.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(paragraph)

            doc.Add(Chunk.NEWLINE)


            paragraph = New Paragraph(15, txtFinal, ArialNegro10)
            paragraph.Alignment = Element.ALIGN_JUSTIFIED
            doc.Add(paragraph)

            paragraph = New Paragraph(15, txtRemarcado, ArialNegro10)
            paragraph.Alignment = Element.ALIGN_JUSTIFIED
            paragraph.IndentationLeft = 30
            doc.Add(paragraph)
            doc.Add(Chunk.NEWLINE)
            doc.Add(Chunk.NEWLINE)


            ' No font is given, so this signature block uses iTextSharp's default font rather than
            ' the embedded Arial.
            paragraph = New Paragraph(15, txtIntermedio)
            paragraph.Alignment = Element.ALIGN_CENTER
            ' The text is centred within the width left after the 220-point indent, which puts the
            ' signature in the right part of the page.
            paragraph.IndentationLeft = 220
            doc.Add(paragraph)

            ' Only the fourth letter gets the reply form. The form repeats the heading block and
            ' ends with the member's number and name for signing.
            If (switchCont = 3) Then
                'Página 2
                ''''Si es la 4º carta
                doc.NewPage()
                paragraph = New Paragraph(15, "SR. SECRETARIO DE LA CORPORACION PROFESIONAL EJEMPLAR", Arial12Bold)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)

                paragraph = New Paragraph(15, "DE LA REGION DE MUESTRA", Arial12Bold)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)
                paragraph = New Paragraph(15, "Calle Ejemplo 1, 1º Izda.", ArialNegroSuBra10)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)
                paragraph = New Paragraph(15, "00000 - Villaejemplo", ArialNegroSuBra10)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)
                doc.Add(Chunk.NEWLINE)

                paragraph = New Paragraph(15, txtTop, ArialNegro10)
                paragraph.Alignment = Element.ALIGN_LEFT
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)
                doc.Add(Chunk.NEWLINE)

                paragraph = New Paragraph(15, txtTexto6, ArialNegro10)
                paragraph.Alignment = Element.ALIGN_LEFT
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)


                paragraph = New Paragraph(15, "( ) Sea gestionado su cobro, sin más espera, por Vía Judicial.", ArialNegro10)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)

                paragraph = New Paragraph(15, "( ) Se dé un nuevo plazo, hasta nueva orden, para realizar gestiones personales.", ArialNegro10)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)

                paragraph = New Paragraph(15, "( ) Otras Observaciones:", ArialNegro10)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)
                doc.Add(Chunk.NEWLINE)

                paragraph = New Paragraph(15, "Por este motivo te saluda atentamente, " & vbNewLine & " E L   C O L E G I A D O", ArialNegro10)
                paragraph.Alignment = Element.ALIGN_CENTER
                paragraph.IndentationLeft = 220
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)
                doc.Add(Chunk.NEWLINE)


                ' Ncolegiado here is the padded form that also appears in the file name.
                paragraph = New Paragraph(15, "Colegiado Número: " & Ncolegiado & " Fdo.: " & NombreColegiado, ArialNegro10)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)
                doc.Add(Chunk.NEWLINE)

                ' The spaces leave room for the member to write the place and date by hand.
                paragraph = New Paragraph(15, "                            , a                     de                   de", ArialNegro10)
                paragraph.Alignment = Element.ALIGN_JUSTIFIED
                doc.Add(paragraph)

            End If
            ' The PDF is complete only after doc.Close, so the file must not be read before this
            ' point.
            writerpdf.Flush()
            doc.Close()
            writerpdf.Close()

            writerpdf = Nothing
            doc = Nothing

        Catch ex As Exception
            ' The document is closed before its stream so it does not write into a stream that is
            ' already closed. Errors while closing are ignored because the file is deleted next.
            If docPdf IsNot Nothing AndAlso docPdf.IsOpen() Then
                Try
                    docPdf.Close()
                Catch
                End Try
            End If
            If fsPdf IsNot Nothing Then
                Try
                    fsPdf.Close()
                    ' Deleting the partial file means a failed run does not leave a truncated PDF
                    ' at the target path.
                    File.Delete(G_Letra)
                Catch
                End Try
            End If
            ' The error is reported only through this message box and the empty return value.
            MsgBox(ex.Message)
            ' The empty string tells the caller that generation failed.
            G_Letra = ""
        End Try


        GenerarReclamacionesAS = G_Letra

    End Function



#End Region


End Module

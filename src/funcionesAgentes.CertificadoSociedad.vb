' Fills a PDF form template with one company's registry data and opens the result. The rows come
' from the caller's SQL query; a second query, built from each row's key, lists the company's
' members and their shares. Every value is written into named fields of the template's AcroFields.
' With vMasObservaciones set, the notes go on an extra page inserted as page 2 rather than into a
' form field. The stamper is then flattened and closed before the temporary file is opened, and
' the reader and output stream are handed to CerrarSello on both success and failure.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Partial Module funcionesAgentes
    ''' <summary>
    ''' Expects the query to return the company columns read below, such as CColegiado, Nombre, the
    ''' vu* fields, ConMusat, SRC1 and Observaciones; a missing column raises an error and ends in
    ''' the catch block. Every row writes into the same form, so if several rows come back, the last
    ''' row's values are the ones left.
    ''' </summary>
    Public Sub Imprimir_CertificadoSociedad(ByVal query As String, ByVal vMasObservaciones As Boolean)

        Dim reader As PdfReader = Nothing
        Dim fsSalida As FileStream = Nothing
        Try
            Dim vParticipacion As Integer

            ' Uses the shared report folder and the shared connection cn, so both must be set
            ' before this runs.
            Dim G_Path_Modelo As String = G_PathReportsNET + "FichaSociedad_v2.pdf"
            ' Writes to a new temporary .pdf file, so each run opens its own copy instead of
            ' overwriting the template.
            Dim vFichero = funcionesGenerales.NuevoFicheroTemporal("pdf")
            Dim G_Path_Salida As String

            G_Path_Salida = vFichero


            ' The template is only read; all output goes through the stamper into fsSalida.
            reader = New PdfReader(G_Path_Modelo)
            fsSalida = New FileStream(G_Path_Salida, FileMode.Create)
            Dim stamper As New PdfStamper(reader, fsSalida)
            Dim form As AcroFields = stamper.AcroFields
            ' These non-embedded Helvetica fonts are used only for the text drawn on the inserted
            ' observations page.
            Dim bf As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            Dim bfBold As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            Dim G_RsFichero As New DataTable
            Dim cmd As SqlCommand
            Dim cmd2 As New SqlCommand
            Dim G_RsTemporal As New DataTable
            Dim vTemp1 As String
            Dim vEscrito As Boolean
            Dim vIdSociedad As Int64
            Dim vTextoBuffer As String
            Dim vTextoBuffer2 As String
            Dim vTextoBuffer3 As String
            Dim vCCAbonos As String = ""
            Dim vCCCargos As String = ""
            G_RsFichero.TableName = "tablalectura"

            cmd = New SqlCommand(query, cn)
            G_RsFichero.Load(cmd.ExecuteReader)


            ' An empty result only shows a message; no PDF is opened, though the temporary file
            ' has already been created.
            If G_RsFichero.Rows.Count = 0 Then
                MsgBox("La Sociedad introducida no existe")
            Else

                For Each vrow As DataRow In G_RsFichero.Rows

                    vTextoBuffer = ""
                    ' The company's internal key, used below to look up its members.
                    vIdSociedad = vrow("CColegiado")


                    form.SetField("Nombre", vrow("Nombre"))
                    form.SetField("Codigo", vrow("CColegiadoOficial"))
                    form.SetField("CIF", vrow("DNI"))

                    ' Builds a line such as "phone | Fax: number"; with only a fax, the line
                    ' starts with " | ".
                    If Not IsDBNull(vrow("Oficina")) Then
                        vTextoBuffer = vTextoBuffer & vrow("Oficina")
                    End If
                    If Not IsDBNull(vrow("Fax")) Then
                        vTextoBuffer = vTextoBuffer & " | " & "Fax: " & vrow("Fax")
                    End If
                    form.SetField("Telefono", vTextoBuffer)

                    vTextoBuffer = ""
                    ' Each present contact field goes on its own line; linkedin is last and gets
                    ' no trailing newline.
                    If Not IsDBNull(vrow("e-mail")) Then
                        vTextoBuffer = vTextoBuffer & vrow("e-mail") & vbNewLine
                    End If
                    If Not IsDBNull(vrow("Paginaweb")) Then
                        vTextoBuffer = vTextoBuffer & vrow("Paginaweb") & vbNewLine
                    End If
                    If Not IsDBNull(vrow("facebook")) Then
                        vTextoBuffer = vTextoBuffer & vrow("facebook") & vbNewLine
                    End If
                    If Not IsDBNull(vrow("twitter")) Then
                        vTextoBuffer = vTextoBuffer & vrow("twitter") & vbNewLine
                    End If
                    If Not IsDBNull(vrow("linkedin")) Then
                        vTextoBuffer = vTextoBuffer & vrow("linkedin")
                    End If
                    form.SetField("Emails", vTextoBuffer)


                    'Direccion
                    vTextoBuffer = ""
                    ' vEscrito records whether any address part exists, so the Direccion field is
                    ' left untouched when all four are null. Example: Direccion "Calle 1", no
                    ' Poblacion, CP "28001", Provincia "Madrid" gives "Calle 1 (28001) Madrid".
                    vEscrito = False
                    If Not IsDBNull(vrow("Direccion")) Then
                        vTextoBuffer = vTextoBuffer & vrow("Direccion")
                        vEscrito = True
                    End If
                    If Not IsDBNull(vrow("Poblacion")) Then
                        vTextoBuffer = vTextoBuffer & " - " & vrow("Poblacion")
                        vEscrito = True
                    End If

                    If Not IsDBNull(vrow("CP")) Then
                        vTextoBuffer = vTextoBuffer & " (" & vrow("CP") & ")"
                        vEscrito = True
                    End If

                    If Not IsDBNull(vrow("Provincia")) Then
                        vTextoBuffer = vTextoBuffer & " " & vrow("Provincia")
                        vEscrito = True
                    End If


                    If vEscrito Then
                        form.SetField("Direccion", vTextoBuffer)
                    End If

                    'COn esta sentencia cogemos TODOS los datos de las Sociedades colegiados
                    vTemp1 = "SELECT COLEGIADOS.CColegiadoOficial, COLEGIADOS.Nombre, COLEGIADOS.DNI, participacion " _
        & "FROM SOCIEDADCOLEGIADOS, COLEGIADOS " _
        & "WHERE SOCIEDADCOLEGIADOS.codcolegiado=COLEGIADOS.ccolegiado AND SOCIEDADCOLEGIADOS.CodSociedad =" & vIdSociedad

                    ' A fresh table for each row, so members from an earlier row are not carried
                    ' over.
                    G_RsTemporal = Nothing : G_RsTemporal = New DataTable
                    G_RsTemporal.TableName = "tablalecturatemp"

                    cmd2 = New SqlCommand(vTemp1, cn)
                    G_RsTemporal.Load(cmd2.ExecuteReader)


                    vTextoBuffer2 = ""
                    ' Inside this branch the outer table has rows, so Colegiados is always set, to
                    ' an empty string when the company has no members.
                    If G_RsFichero.Rows.Count <> 0 Then

                        For Each vrow2 As DataRow In G_RsTemporal.Rows

                            ' A null share is printed as 0.
                            vParticipacion = 0
                            If Not IsDBNull(vrow2("participacion")) Then vParticipacion = vrow2("participacion")

                            ' One line per member. Example: share 25, code "123", name "  X "
                            ' gives "25% (123) - X - " followed by the DNI.
                            vTextoBuffer2 = vTextoBuffer2 & vParticipacion & "% (" & vrow2("CColegiadoOficial") & ") - " & Trim(vrow2("Nombre")) & " - " & vrow2("DNI") & vbNewLine

                        Next
                        form.SetField("Colegiados", vTextoBuffer2)
                    End If

                    form.SetField("NColegiado", vrow("CColegiadoOficial"))
                    If Not IsDBNull(vrow("NumConsejo")) Then
                        form.SetField("NConsejo", vrow("NumConsejo"))
                    End If


                    ' Funcionario and Contratado are printed in upper case; Otro and null both
                    ' print LIBRE; any other value leaves the field unset.
                    If Not IsDBNull(vrow("NaturalezaJuridica")) Then
                        Select Case vrow("NaturalezaJuridica")
                            Case "Funcionario"
                                form.SetField("Situacion", UCase(vrow("NaturalezaJuridica")))
                            Case "Contratado"
                                form.SetField("Situacion", UCase(vrow("NaturalezaJuridica")))
                            Case "Otro"
                                form.SetField("Situacion", UCase("Libre"))
                        End Select
                    Else
                        form.SetField("Situacion", UCase("Libre"))
                    End If

                    ' Only the exact value "Alta" ticks the checkbox and prints the registration
                    ' date; any other status prints the leaving date instead, when it exists.
                    If vrow("Situacion") = "Alta" Then
                        form.SetField("ChkAlta", "Sí")
                        If Not IsDBNull(vrow("FechaColegiado")) Then
                            form.SetField("Fecha Alta", Format((vrow("FechaColegiado")), "dd/MM/yyyy"))
                        End If
                    Else
                        If Not IsDBNull(vrow("FechaBaja")) Then
                            form.SetField("Fecha Baja", Format((vrow("FechaBaja")), "dd/MM/yyyy"))
                        End If
                    End If

                    If Not IsDBNull(vrow("cFechaPrimeraColegiacion")) Then
                        form.SetField("Fecha Colegiacion", Format((vrow("cFechaPrimeraColegiacion")), "dd/MM/yyyy"))
                    End If


                    ' G_ProvinciaColegio is shared state and is printed for every row, whatever
                    ' its data.
                    form.SetField("Colegio", UCase(G_ProvinciaColegio))
                    If Not IsDBNull(vrow("cDemarcacion")) Then
                        form.SetField("Demarcacion", UCase(vrow("cDemarcacion")))
                    End If


                    If Not IsDBNull(vrow("vuFormaJuridica")) Then
                        form.SetField("FormaJuridica", UCase(vrow("vuFormaJuridica")))
                    End If

                    If Not IsDBNull(vrow("vuNumRegMercantil")) Then
                        form.SetField("RegMercantil", UCase(vrow("vuNumRegMercantil")))
                    End If

                    If Not IsDBNull(vrow("vuFechaEscritura")) Then
                        form.SetField("Fecha Constitucion", UCase(vrow("vuFechaEscritura")))
                    End If

                    If Not IsDBNull(vrow("vuReseniaEscritura")) Then
                        form.SetField("Resenia", UCase(vrow("vuReseniaEscritura")))
                    End If

                    If Not IsDBNull(vrow("vuOrdenProtocolo")) Then
                        form.SetField("Protocolo", UCase(vrow("vuOrdenProtocolo")))
                    End If

                    If Not IsDBNull(vrow("vuDuracionSociedad")) Then
                        form.SetField("Duracion Sociedad", UCase(vrow("vuDuracionSociedad")))
                    End If

                    If Not IsDBNull(vrow("vuNotarioAutorizante")) Then
                        form.SetField("Notario", UCase(vrow("vuNotarioAutorizante")))
                    End If

                    If Not IsDBNull(vrow("vuActividad")) Then
                        form.SetField("Actividad", UCase(vrow("vuActividad")))
                    End If

                    ' Up to two administrators. Only the first DNI ends with a newline, so the
                    ' second administrator starts on a new line only when that DNI is present.
                    vTextoBuffer = ""
                    If Not IsDBNull(vrow("vuAdministrador1")) Then
                        vTextoBuffer = vTextoBuffer & vrow("vuAdministrador1")
                    End If
                    If Not IsDBNull(vrow("vuAdministrador1dni")) Then
                        vTextoBuffer = vTextoBuffer & " - " & vrow("vuAdministrador1dni") & vbNewLine
                    End If

                    If Not IsDBNull(vrow("vuAdministrador2")) Then
                        vTextoBuffer = vTextoBuffer & vrow("vuAdministrador2")
                    End If
                    If Not IsDBNull(vrow("vuAdministrador2dni")) Then
                        vTextoBuffer = vTextoBuffer & " - " & vrow("vuAdministrador2dni")
                    End If

                    form.SetField("Administradores", vTextoBuffer)

                    vTextoBuffer = ""
                    If Not IsDBNull(vrow("CCAbonos")) Then
                        ' Splits the account into groups of 4, 4, 4, 2 and 10 characters. Example:
                        ' "123456789012345678901234" becomes "1234 5678 9012 34 5678901234".
                        vCCAbonos = Mid(vrow("CCAbonos"), 1, 4) & " " & Mid(vrow("CCAbonos"), 5, 4) & " " & Mid(vrow("CCAbonos"), 9, 4) & " " & Mid(vrow("CCAbonos"), 13, 2) & " " & Mid(vrow("CCAbonos"), 15, 10)
                        vTextoBuffer = vTextoBuffer & "Abonos: " & vCCAbonos
                    End If

                    If Not IsDBNull(vrow("CCCargos")) Then
                        vCCCargos = Mid(vrow("CCCargos"), 1, 4) & " " & Mid(vrow("CCCargos"), 5, 4) & " " & Mid(vrow("CCCargos"), 9, 4) & " " & Mid(vrow("CCCargos"), 13, 2) & " " & Mid(vrow("CCCargos"), 15, 10)
                        vTextoBuffer = vTextoBuffer & " | " & "Cargos: " & vCCCargos
                    End If


                    ' Only when this flag is true are the insurance checkbox, policy data, cover
                    ' amounts and premium lines filled in.
                    If vrow("ConMusat") = True Then
                        form.SetField("ChkAltaSRC", "Sí")

                        If Not IsDBNull(vrow("musaatPlus")) Then
                            ' "Básica" and "Plus" get a fixed prefix added; any other value is
                            ' printed as it is.
                            Select Case vrow("musaatPlus")
                                Case "Básica"
                                    vTextoBuffer3 = "MUSAAT-" & vrow("musaatPlus")
                                Case "Plus"
                                    vTextoBuffer3 = "MUSAAT-" & vrow("musaatPlus")
                                Case Else
                                    vTextoBuffer3 = vrow("musaatPlus")
                            End Select


                            form.SetField("Compania", vTextoBuffer3)
                        End If

                        If Not IsDBNull(vrow("ctipopoliza")) Then
                            form.SetField("Tipo Poliza", vrow("ctipopoliza"))
                        End If

                        If Not IsDBNull(vrow("NPoliza")) Then
                            form.SetField("NPoliza", vrow("NPoliza"))
                        End If
                        If Not IsDBNull(vrow("NMusaat")) Then
                            form.SetField("NAsegurado", vrow("NMusaat"))
                        End If

                        ' Amounts print with digit grouping and two decimals. The separators come
                        ' from the current culture.
                        form.SetField("Cobertura", Format(vrow("ImporteCobertura"), "##,##0.00 €"))
                        form.SetField("Coef Personal", Format(vrow("ResponsabilidadCivil"), "##,##0.00"))

                        vTextoBuffer = ""

                        ' Only non-zero premiums are listed, one per line; the second is also
                        ' skipped when null.
                        If vrow("SRC1") <> 0 Then
                            vTextoBuffer = vTextoBuffer & "SRC Primera Cuota: " & Format(vrow("SRC1"), "##,##0.00 €") & vbNewLine
                        End If
                        If Not IsDBNull(vrow("SRC2")) AndAlso vrow("SRC2") <> 0 Then
                            vTextoBuffer = vTextoBuffer & "SRC Segunda Cuota: " & Format(vrow("SRC2"), "##,##0.00 €") & vbNewLine
                        End If

                        form.SetField("Detalles SRC", vTextoBuffer)
                    Else
                        If Not IsDBNull(vrow("musaatPlus")) Then
                            form.SetField("Compania", vrow("musaatPlus"))
                        End If

                        form.SetField("Detalles SRC", "Actualmente no posee seguro de responsabilidad civil")
                    End If


                    ' The insert goes inside the row loop, so each returned row adds its own page
                    ' at position 2.
                    If vMasObservaciones Then
                        ' pagina de observaciones
                        ' inserta una pagina en la 2º posicion (para todos los certificados es el 2º modelo), y conserva el tamaño de la pagina 1
                        stamper.InsertPage(2, stamper.Reader.GetPageSize(1))
                        ' indicamos que vamos a trabajar con la pagina 2 del documento
                        Dim content As PdfContentByte = stamper.GetOverContent(2)

                        ' The column writes into page 2's over-content, the same layer as the
                        ' heading drawn below.
                        Dim columns As ColumnText = New ColumnText(content)

                        content.BeginText()
                        content.SetFontAndSize(bfBold, 12)
                        ' Text coordinates are in PDF points from the page's lower-left corner, so
                        ' the heading sits near the top of the new page.
                        content.SetTextMatrix(50, 773)
                        content.ShowText("OBSERVACIONES:")

                        content.SetFontAndSize(bf, 8)
                        content.EndText()

                        ' ToString turns a null note into an empty string, so the page still gets
                        ' the heading with no body text.
                        vTextoBuffer = vrow("Observaciones").ToString()
                        ' The text wraps inside a box from x 50 to 560, running down from just
                        ' under the heading to near the bottom edge, with a leading of 10.
                        columns.SetSimpleColumn(New Phrase(New Chunk(vTextoBuffer, FontFactory.GetFont("Helvetica", 8))), 50, 763, 560, 3, 10, Element.ALIGN_LEFT)
                        columns.Go()

                    Else
                        If Not IsDBNull(vrow("Observaciones")) Then
                            form.SetField("Observaciones", vrow("Observaciones"))
                        End If
                    End If


                Next

                ' Flattening turns the fields into fixed page content. Closing the stamper writes
                ' the file, which must happen before it is opened.
                stamper.FormFlattening = True
                stamper.Close()

                ' Opens the finished file with whatever application the system links to .pdf.
                System.Diagnostics.Process.Start(vFichero)
            End If


        Catch ex As Exception
            ' Any error in the query, the template or the file ends here: the user gets a generic
            ' message and the exception text is passed to the error log.
            MessageBox.Show("No se pudo generar el pdf")
            funcionesGenerales.AlmacenarERROR("Incidencia-26", ex.Message, "Imprimir_CertificadoPersonal", False)
        Finally
            ' Runs on success and on failure, so reader and fsSalida are always handed over, even
            ' when the stamper was never created.
            CerrarSello(reader, Nothing, fsSalida)
        End Try

    End Sub
End Module

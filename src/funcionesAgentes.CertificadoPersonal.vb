' Fills a PDF form template with one person's record, taken from a caller-supplied SQL query, and
' then opens the result. The record covers identity, contact details, address, registration
' status, liability insurance, mutual-society payments and a footer that depends on the province.
' The single method reads the query into a DataTable on the shared connection `cn`. For each row
' it writes AcroForm fields through a PdfStamper into a new temporary file, and it may query
' `premaatApuntes` for the latest monthly payments. The global `G_ProvinciaColegio` decides which
' fields are written. Any exception is routed to `CerrarSello`, a message box and an error log.
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient

Partial Module funcionesAgentes
    ''' <summary>
    ''' The query must return every column read below, such as Nombre, DNI, Situacion, ConMusat and
    ''' CColegiado. Each row writes into the same form fields, so with several rows the last row
    ''' wins for fields it sets. A field the last row skips keeps an earlier row's value.
    ''' </summary>
    Public Sub Imprimir_CertificadoPersonal(ByVal query As String)
        ' Both objects are declared outside the Try so that the Catch block can still hand them to
        ' `CerrarSello`.
        Dim pdfStamper As PdfStamper = Nothing
        Dim fsSalida As System.IO.FileStream = Nothing
        Try
            Dim pdfTemplate As String = [G_PathReportsNET] + "FichaColegiado_v2.pdf"
            ' The filled copy goes to this new temporary path, and the template at
            ' `G_PathReportsNET` is only read.
            Dim newFile As String = NuevoFicheroTemporal("pdf")
            Dim pdfTemplate_ As String

            pdfTemplate_ = newFile
            Dim pdfReader As PdfReader = New PdfReader(pdfTemplate)
            ' FileMode.Create replaces any file already at the temporary path.
            fsSalida = New System.IO.FileStream(pdfTemplate_, System.IO.FileMode.Create)
            ' The stamper copies the template plus every field change into `fsSalida`, and the
            ' output is complete only after `Close`.
            pdfStamper = New PdfStamper(pdfReader, fsSalida)

            Dim pdfFormFields As AcroFields = pdfStamper.AcroFields
            Dim tabla, tablapagos, tabladietas As DataTable
            tabla = New DataTable
            Dim comando, comandopago, comandodieta As SqlCommand
            comandopago = New SqlCommand
            comandodieta = New SqlCommand
            tablapagos = New DataTable
            tabladietas = New DataTable


            tabla.TableName = "tablalectura"

            comando = New SqlCommand(query, cn)

            tabla.Load(comando.ExecuteReader())

            ' Several of these strings are reused for unrelated purposes. `textoAbonos` holds the
            ' latest payment month, `direccion` and `detalletasas` serve as scratch buffers, and
            ' `Mutua` holds the bank-account text.
            Dim textoAbonos, numeroseguro, cargos, textobotonseleccion, mespago, Mutua, MasDatos As String
            Dim consultapagos, detalletasas, direccion, destinatariodatos, tipodestinatariomoroso As String
            Dim importemutua_ As Double

            textoAbonos = ""
            numeroseguro = ""
            cargos = ""
            textobotonseleccion = ""
            mespago = ""
            importemutua_ = 0
            Mutua = ""
            MasDatos = ""


            ' When the query returns no rows, the method shows a message, closes the stamper and
            ' leaves without opening any file.
            If tabla.Rows.Count = 0 Then
                MsgBox("El Colegiado introducido no existe")
                pdfStamper.Close()
                Exit Sub
            Else
                Dim fila As DataRow

                For Each fila In tabla.Rows
                    direccion = ""

                    ' Row values are Objects converted to strings on the way into `SetField`. A
                    ' DBNull in a column without an `IsDBNull` guard raises an exception that ends
                    ' in the Catch block.
                    pdfFormFields.SetField("Nombre", fila("Nombre"))
                    pdfFormFields.SetField("Acreditado", UCase(fila("Acreditado")))
                    pdfFormFields.SetField("Codigo", fila("CColegiadoOficial"))
                    pdfFormFields.SetField("NIF", fila("DNI"))


                    If Not IsDBNull(fila("FechaNacimiento")) Then pdfFormFields.SetField("Fecha Nacimiento", fila("FechaNacimiento"))

                    ' For Burgos and Ciudad Real the private phone is left out of the phone line.
                    Select Case UCase([G_ProvinciaColegio])
                        Case "BURGOS", "CIUDAD REAL"
                        Case Else
                            If Not IsDBNull(fila("Particular")) Then direccion = direccion & fila("Particular")
                    End Select

                    ' With Particular "P", Oficina null, Movil "M" and Fax null, the phone field
                    ' becomes "P | M | ".
                    If Not IsDBNull(fila("Oficina")) Then direccion = direccion & " | " & fila("Oficina")
                    If Not IsDBNull(fila("Movil")) Then direccion = direccion & " | " & fila("Movil") & " | "
                    If Not IsDBNull(fila("Fax")) Then direccion = direccion & " | " & "Fax: " & fila("Fax")

                    ' The buffer is emptied right after writing so that it can collect the online
                    ' contacts.
                    pdfFormFields.SetField("telefono", direccion) : direccion = ""

                    ' Each online contact goes on its own line, and linkedin is appended last
                    ' without a trailing newline.
                    If Not IsDBNull(fila("e-mail")) Then direccion = direccion & fila("e-mail") & vbNewLine
                    If Not IsDBNull(fila("Paginaweb")) Then direccion = direccion & fila("Paginaweb") & vbNewLine
                    If Not IsDBNull(fila("facebook")) Then direccion = direccion & fila("facebook") & vbNewLine
                    If Not IsDBNull(fila("twitter")) Then direccion = direccion & fila("twitter") & vbNewLine
                    If Not IsDBNull(fila("linkedin")) Then direccion = direccion & fila("linkedin")

                    pdfFormFields.SetField("Emails", direccion)

                    ' The flag ensures Direccion is written only when at least one address part
                    ' exists. Otherwise the field is left untouched.
                    detalletasas = "" : Dim existedireccion As Boolean = False

                    ' With all four parts present, Direccion "D", Poblacion "P", CP "C" and
                    ' Provincia "V" become "D - P (C) V".
                    If Not IsDBNull(fila("Direccion")) Then
                        detalletasas = detalletasas & fila("Direccion") : existedireccion = True
                    End If
                    If Not IsDBNull(fila("Poblacion")) Then
                        detalletasas = detalletasas & " - " & fila("Poblacion") : existedireccion = True
                    End If
                    If Not IsDBNull(fila("CP")) Then
                        detalletasas = detalletasas & " (" & fila("CP") & ")" : existedireccion = True
                    End If
                    If Not IsDBNull(fila("Provincia")) Then
                        detalletasas = detalletasas & " " & fila("Provincia") : existedireccion = True
                    End If

                    If existedireccion Then
                        pdfFormFields.SetField("Direccion", detalletasas)
                    End If

                    direccion = f_TitulacionColegiado(fila("CCOLEGIADO"), False)

                    pdfFormFields.SetField("Tratamiento", direccion)

                    pdfFormFields.SetField("NColegiado", fila("CColegiadoOficial"))
                    If Not IsDBNull(fila("NumConsejo")) Then pdfFormFields.SetField("NConsejo", fila("NumConsejo"))

                    ' Only a Situacion of exactly "Alta" ticks ChkAlta and fills Colegio and the
                    ' start date. Any other value fills only the end date, when one exists.
                    If fila("Situacion") = "Alta" Then
                        pdfFormFields.SetField("ChkAlta", "Sí")
                        pdfFormFields.SetField("Colegio", UCase([G_ProvinciaColegio]))
                        ' The "dd/MM/yyyy" pattern writes day, month and year as two, two and four
                        ' digits.
                        If Not IsDBNull(fila("FechaColegiado")) Then pdfFormFields.SetField("Fecha Alta", Format(fila("FechaColegiado"), "dd/MM/yyyy"))

                    Else
                        If Not IsDBNull(fila("FechaBaja")) Then pdfFormFields.SetField("Fecha Baja", Format(fila("FechaBaja"), "dd/MM/yyyy"))

                    End If

                    detalletasas = ""

                    ' `estapoblacion` is the separator: empty before the first flag and ", " after
                    ' it. With only CASALARIADO and CLIBERAL true, the result is "Asalariado,
                    ' Liberal".
                    Dim estapoblacion As String = ""
                    If Not IsDBNull(fila("CFUNCIONARIO")) Then
                        If (fila("CFUNCIONARIO")) Then detalletasas = estapoblacion & "Org. Público" : estapoblacion = ", "
                    End If

                    If Not IsDBNull(fila("CASALARIADO")) Then
                        If (fila("CASALARIADO")) Then detalletasas = detalletasas & estapoblacion & "Asalariado" : estapoblacion = ", "
                    End If

                    If Not IsDBNull(fila("CLIBERAL")) Then
                        If (fila("CLIBERAL")) Then detalletasas = detalletasas & estapoblacion & "Liberal" : estapoblacion = ", "
                    End If

                    If Not IsDBNull(fila("COTROS")) Then
                        If (fila("COTROS")) Then detalletasas = detalletasas & estapoblacion & "Otro" : estapoblacion = ", "
                    End If

                    ' If no flag is set, the Situacion field is left unchanged.
                    If detalletasas <> "" Then pdfFormFields.SetField("Situacion", detalletasas)

                    If Not IsDBNull(fila("cDemarcacion")) Then
                        pdfFormFields.SetField("Demarcacion", UCase(fila("cDemarcacion")))
                    End If

                    pdfFormFields.SetField("Colegiado", UCase(fila("Acreditado")))

                    If Not IsDBNull(fila("cFECHAPrimeraColegiacion")) Then pdfFormFields.SetField("Fecha Colegiacion", fila("cFECHAPrimeraColegiacion"))

                    ' `detalletasas` is reused here, and whatever `TitulacionColegiado_Detalle`
                    ' returns for this row goes into "Cuota Colegiado".
                    detalletasas = TitulacionColegiado_Detalle((fila("ccolegiado")), 1)

                    pdfFormFields.SetField("Cuota Colegiado", detalletasas)

                    direccion = ""

                    If Not IsDBNull(fila("CCAbonos")) Then
                        ' Mid is 1-based and returns shorter or empty pieces past the end of the
                        ' text. A 24-character value "AAAABBBBCCCCDDEEEEEEEEEE" becomes "AAAA BBBB
                        ' CCCC DD EEEEEEEEEE".
                        numeroseguro = Mid(fila("CCAbonos"), 1, 4) & " " & Mid(fila("CCAbonos"), 5, 4) & " " & Mid(fila("CCAbonos"), 9, 4) & " " & Mid(fila("CCAbonos"), 13, 2) & " " & Mid(fila("CCAbonos"), 15, 10)
                        direccion = direccion & "Abonos: " & numeroseguro
                    End If

                    If Not IsDBNull(fila("CCCargos")) Then
                        cargos = Mid(fila("CCCargos"), 1, 4) & " " & Mid(fila("CCCargos"), 5, 4) & " " & Mid(fila("CCCargos"), 9, 4) & " " & Mid(fila("CCCargos"), 13, 2) & " " & Mid(fila("CCCargos"), 15, 10)
                        direccion = direccion & " | Cargos: " & cargos
                    End If

                    ' The combined account text is kept in `Mutua` because `direccion` is
                    ' overwritten further on. It is written to the form only in the Burgos branch
                    ' of the footer.
                    Mutua = direccion

                    ' When Procedencia is null, the province of `G_ProvinciaColegio` is used, but
                    ' only for the Acreditado values "Residente" and "No Residente".
                    If Not IsDBNull(fila("Procedencia")) Then
                        pdfFormFields.SetField("Procedencia", UCase(fila("Procedencia")))
                    Else
                        If fila("Acreditado") = "Residente" Or fila("Acreditado") = "No Residente" Then
                            pdfFormFields.SetField("Procedencia", UCase([G_ProvinciaColegio]))
                        End If
                    End If

                    If fila("ConMusat") = True Then

                        pdfFormFields.SetField("ChkAltaSRC", "Sí")
                        If Not IsDBNull(fila("musaatPlus")) Then
                            ' The values "Básica" and "Plus" are prefixed, so "Plus" becomes
                            ' "MUSAAT-Plus". Any other company text is shown as stored.
                            Select Case fila("musaatPlus")

                                Case "Básica"
                                    detalletasas = "MUSAAT-" & fila("musaatPlus")
                                Case "Plus"
                                    detalletasas = "MUSAAT-" & fila("musaatPlus")
                                Case Else

                                    detalletasas = fila("musaatPlus")
                            End Select
                            pdfFormFields.SetField("Compania", detalletasas)
                        End If

                        If Not IsDBNull(fila("ctipopoliza")) Then pdfFormFields.SetField("Tipo Poliza", fila("ctipopoliza"))
                        If Not IsDBNull(fila("NPoliza")) Then pdfFormFields.SetField("NPoliza", fila("NPoliza"))
                        If Not IsDBNull(fila("NMusaat")) Then pdfFormFields.SetField("NAsegurado", fila("NMusaat"))


                        ' The format pattern takes its group and decimal separators from the
                        ' current culture. In an English-style culture, 1234.5 becomes "1,234.50
                        ' €".
                        pdfFormFields.SetField("Cobertura", Format(fila("ImporteCobertura"), "##,##0.00 €"))
                        pdfFormFields.SetField("Coef Personal", Format(fila("ResponsabilidadCivil"), "##,##0.00"))
                        direccion = ""
                        ' Only instalments with a non-zero amount are listed, one per line.
                        If fila("SRC1") <> 0 Then direccion = direccion & "SRC Primera Cuota: " & Format(fila("SRC1"), "##,##0.00 €") & vbNewLine
                        If fila("SRC2") <> 0 Then direccion = direccion & "SRC Segunda Cuota: " & Format(fila("SRC2"), "##,##0.00 €") & vbNewLine

                        ' Burgos leaves "Detalles SRC" unfilled, while every other province gets
                        ' the instalment list, which can be empty.
                        Dim provincias As String = UCase([G_ProvinciaColegio])
                        Select Case provincias
                            Case "BURGOS"
                            Case Else
                                pdfFormFields.SetField("Detalles SRC", direccion)
                        End Select
                    Else

                        ' Without this insurance the company name is still shown unformatted,
                        ' together with a fixed notice.
                        If Not IsDBNull(fila("musaatPlus")) Then pdfFormFields.SetField("Compania", fila("musaatPlus"))

                        pdfFormFields.SetField("Detalles SRC", "Actualmente no posee seguro de responsabilidad civil")
                    End If


                    ' The mutual-society block runs only when NPremaat is present and non-zero.
                    If Not IsDBNull(fila("NPremaat")) Then
                        If fila("NPremaat") <> 0 Then
                            pdfFormFields.SetField("NMutualista", fila("NPremaat"))
                            pdfFormFields.SetField("Compania Mutua", "PREMAAT")

                            ' `CLng` forces the id to a number before it is concatenated into the
                            ' SQL. The code treats the returned text "NULL" as meaning no month
                            ' exists.
                            consultapagos = "SELECT MAX(MES) FROM premaatApuntes WHERE ccolegiado=" & CLng(fila("CColegiado"))
                            textoAbonos = LanzarSQL_String(consultapagos, "cn")
                            If textoAbonos <> "NULL" Then
                                ' The second query is parameterised and fetches every row of that
                                ' latest month for this person.
                                consultapagos = "SELECT * FROM premaatApuntes WHERE MES=@mes AND ccolegiado=@ccolegiado"
                                tablapagos = Nothing
                                tablapagos = New DataTable
                                tablapagos.TableName = "tablalecturatemp"


                                comandopago = New SqlCommand(consultapagos, cn)
                                comandopago.Parameters.AddWithValue("@mes", textoAbonos)
                                comandopago.Parameters.AddWithValue("@ccolegiado", fila("CColegiado"))
                                tablapagos.Load(comandopago.ExecuteReader())
                                Dim filapago As DataRow
                                textobotonseleccion = "" : importemutua_ = 0
                                ' GRUPO values are joined one per line and IMPORTE values are
                                ' summed. `mespago` ends up holding the MES of the last row read,
                                ' and every row shares that month.
                                For Each filapago In tablapagos.Rows
                                    textobotonseleccion = textobotonseleccion & filapago("GRUPO") & vbNewLine
                                    mespago = filapago("MES")
                                    importemutua_ = importemutua_ + filapago("IMPORTE")
                                Next

                                ' MES is read as text. Its first four characters are the year and
                                ' characters five and six are the month number, so a value ending
                                ' in "07" yields "JULIO - " followed by the year.
                                destinatariodatos = Mid(mespago, 1, 4) : tipodestinatariomoroso = Mid(mespago, 5, 2)

                                ' A month code outside 01–12 is kept as it is.
                                Select Case tipodestinatariomoroso
                                    Case "01"
                                        tipodestinatariomoroso = "ENERO"
                                    Case "02"
                                        tipodestinatariomoroso = "FEBRERO"
                                    Case "03"
                                        tipodestinatariomoroso = "MARZO"
                                    Case "04"
                                        tipodestinatariomoroso = "ABRIL"
                                    Case "05"
                                        tipodestinatariomoroso = "MAYO"
                                    Case "06"
                                        tipodestinatariomoroso = "JUNIO"
                                    Case "07"
                                        tipodestinatariomoroso = "JULIO"
                                    Case "08"
                                        tipodestinatariomoroso = "AGOSTO"
                                    Case "09"
                                        tipodestinatariomoroso = "SEPTIEMBRE"
                                    Case "10"
                                        tipodestinatariomoroso = "OCTUBRE"
                                    Case "11"
                                        tipodestinatariomoroso = "NOVIEMBRE"
                                    Case "12"
                                        tipodestinatariomoroso = "DICIEMBRE"

                                End Select
                                mespago = tipodestinatariomoroso & " - " & destinatariodatos

                                pdfFormFields.SetField("Concepto", textobotonseleccion)
                                pdfFormFields.SetField("Cuota", mespago)

                                ' Burgos omits the total amount, while the other provinces show
                                ' the sum formatted as currency.
                                Select Case UCase([G_ProvinciaColegio])
                                    Case "BURGOS"
                                    Case Else
                                        pdfFormFields.SetField("Importe", Format(importemutua_, "##,##0.00 €"))
                                End Select

                            End If

                            ' These dates are written only inside the non-zero NPremaat branch,
                            ' whether or not any payment month was found.
                            If Not IsDBNull(fila("FechaAltaMutua1")) Then pdfFormFields.SetField("Fecha Alta Mutua", fila("FechaAltaMutua1"))
                            If Not IsDBNull(fila("FechaMutualpas2")) Then pdfFormFields.SetField("Fecha Baja Mutua", fila("FechaMutualpas2"))

                        End If
                    End If

                    direccion = ""
                    If Not IsDBNull(fila("Complementog1")) Then
                        direccion = direccion & "Otro Seguros: " & UCase(fila("Complementog1")) & vbNewLine
                        If Not IsDBNull(fila("ClaveSeguridadSocial")) Then direccion = direccion & "Clave S.S.: " & UCase(fila("ClaveSeguridadSocial"))
                    End If

                    pdfFormFields.SetField("Detalles Mutua", direccion)


                    ' The footer depends on the province, and provinces not listed get none.
                    Select Case UCase([G_ProvinciaColegio])
                        Case "CORDOBA"
                            ' The prompt appears once for every row. If it is cancelled or left
                            ' empty, only the validity sentence remains, preceded by a blank line.
                            direccion = InputBox("Colegio de destino")
                            If direccion <> "" Then direccion = "Este Certificado es válido para el Colegio: " & direccion
                            MasDatos = direccion & vbNewLine & "Este Certificado tiene un mes de validez desde la fecha: " & G_FechaServidor_S_larga

                            pdfFormFields.SetField("MasDatos", MasDatos)
                        Case "ALBACETE", "CIUDAD REAL"

                            MasDatos = "Este Certificado tiene un mes de validez desde la fecha: " & G_FechaServidor_S_larga

                            pdfFormFields.SetField("MasDatos", MasDatos)
                        ' Burgos shows the bank accounts gathered earlier instead of a validity
                        ' notice.
                        Case "BURGOS"
                            'ESTE SIN el vencimiento del certificado
                            pdfFormFields.SetField("Cuentas Bancarias", Mutua)
                    End Select
                Next

                ' Flattening must be set before `Close`. It turns the fields into fixed page
                ' content, so the saved PDF no longer has editable fields.
                pdfStamper.FormFlattening = True
                pdfStamper.Close()

                ' The finished file is opened with whatever application the system associates with
                ' PDF files.
                System.Diagnostics.Process.Start(newFile)
            End If

        Catch ex As Exception
            ' If the failure happened before they were created, the stamper or stream may still be
            ' Nothing when passed to `CerrarSello`.
            CerrarSello(Nothing, pdfStamper, fsSalida)
            MessageBox.Show("No se pudo generar el pdf")
            ' The exception message is logged under the code "Incidencia-25" together with this
            ' method's name.
            AlmacenarERROR("Incidencia-25", ex.Message, "Imprimir_CertificadoPersonal", False)
            Exit Sub
        End Try
    End Sub

End Module

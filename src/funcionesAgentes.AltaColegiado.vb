' Fills a PDF form template with a member's registration data and opens the result. The routine
' runs a caller-supplied query on the shared connection cn. It copies each returned row's columns
' into named AcroFields of the template through one PdfStamper, and runs a second lookup for the
' member's latest monthly entries. Several outputs depend on the global G_ProvinciaColegio, which
' turns fields on or off for specific provinces. The stamper and output stream are declared before
' the Try so the error path can pass them to CerrarSello.
Partial Module funcionesAgentes

    ''' <summary>
    ''' The query must return every column read below, such as Nombre, Acreditado,
    ''' CColegiadoOficial, DNI, Situacion, ConMusat, SRC1 and SRC2. A missing column throws, and the
    ''' Catch then shows a message and logs the incident instead of opening a file.
    ''' </summary>
    Public Sub Imprimir_ALTA_Colegiado(ByVal query As String)
        Dim pdfStamper As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim fsSalida As System.IO.FileStream = Nothing
        Try

            ' The form is written field by field by name, so the field names in this template must
            ' match the strings passed to SetField. A name the template lacks leaves that text off
            ' the output without raising an error.
            Dim pdftemplate As String = G_PathReportsNET + "FichaAltaColegiado_v1.pdf"
            Dim newFile As String = NuevoFicheroTemporal("pdf")
            Dim tabla As DataTable
            Dim cmd As SqlClient.SqlCommand
            Dim pdfformfields As iTextSharp.text.pdf.AcroFields
            Dim pdfReader As iTextSharp.text.pdf.PdfReader = New iTextSharp.text.pdf.PdfReader(pdftemplate)
            ' The stamper writes into this stream, and the file is not a complete PDF until Close
            ' runs at the end.
            fsSalida = New System.IO.FileStream(newFile, IO.FileMode.Create)
            pdfStamper = New iTextSharp.text.pdf.PdfStamper(pdfReader, fsSalida)
            Dim Direccion As String
            Dim musaatplus As String
            Dim cuentasbancarias As String
            Dim ob As Boolean
            pdfformfields = pdfStamper.AcroFields
            Dim contador As Integer
            Dim pro_cte As String

            tabla = New DataTable
            cmd = New SqlClient.SqlCommand
            Dim tempTabla As DataTable
            Dim tempCmd As SqlClient.SqlCommand

            tempTabla = New DataTable
            tempCmd = New SqlClient.SqlCommand

            tempTabla = New DataTable

            tabla.TableName = "tablalectura"
            ' The query runs exactly as given on the shared connection cn. The whole result is
            ' loaded into memory before any field is written.
            cmd = New SqlClient.SqlCommand(query, cn)
            tabla.Load(cmd.ExecuteReader)

            Dim nprimeracuota As String = ""
            Dim nsegundacuota As String = ""
            Dim cabono As String
            Dim ccargo As String

            Dim buscodato As String

            Dim mutualista As String = ""
            Dim concepto As String = ""
            Dim mes As String = ""
            Dim presentacion As String
            Dim impor As Double = 0
            Dim asegurador As Boolean
            Dim NconsejoInsert As String
            Dim nColegiado As String


            Dim Cbancarias As String = ""
            Dim mas_Datos As String = ""

            ' An empty result closes the stamper, which finishes writing the file. The method then
            ' returns before Process.Start, so the user sees only the message.
            If tabla.Rows.Count = 0 Then
                MsgBox("El Colegiado introducido no existe")
                pdfStamper.Close()
                Exit Sub
            End If

            ' Every row writes to the same field names. When the query returns several rows, the
            ' last row's values win for fields written every time, while fields written only under
            ' a condition may keep an earlier row's value.
            For Each aRow As DataRow In tabla.Rows


                Direccion = ""

                'Cargar Contenido

                'NOMBRE COLEGIADO (SIN TITULACION)
                pdfformfields.SetField("Nombre", aRow("Nombre"))

                'ACREDITACIPN
                pdfformfields.SetField("Acreditado", UCase(aRow("Acreditado")))
                'NUMERO COLEGIADO
                pdfformfields.SetField("Codigo", aRow("CColegiadoOficial"))
                'NIF
                pdfformfields.SetField("NIF", aRow("DNI"))

                If Not IsDBNull(aRow("FechaNacimiento")) Then 'FechaNacimiento
                    pdfformfields.SetField("Fecha Nacimiento", aRow("FechaNacimiento"))
                End If

                ' For Burgos the private phone (Particular) is left out of the phone line, and the
                ' other numbers still follow.
                If UCase(G_ProvinciaColegio) = "BURGOS" Then

                Else
                    If Not IsDBNull(aRow("Particular")) Then 'Telefono
                        Direccion = Direccion & aRow("Particular")

                    End If
                End If
                If Not IsDBNull(aRow("Oficina")) Then 'Telefono Oficina
                    Direccion = Direccion & " | " & aRow("Oficina")

                End If

                If Not IsDBNull(aRow("Movil")) Then 'Telefono movil
                    ' Separators go both before and after the mobile number. For example,
                    ' Particular 111, no Oficina, Movil 222 and Fax 333 give "111 | 222 |  | Fax:
                    ' 333".
                    Direccion = Direccion & " | " & aRow("Movil") & " | "

                End If

                If Not IsDBNull(aRow("Fax")) Then 'Fax
                    Direccion = Direccion & " | " & "Fax: " & aRow("Fax")

                End If
                pdfformfields.SetField("telefono", Direccion)

                'EMAIL
                Direccion = ""
                If Not IsDBNull(aRow("e-mail")) Then 'Email
                    ' Each contact value that is present goes on its own line of the Emails field.
                    ' linkedin comes last and gets no trailing line break.
                    Direccion = Direccion & aRow("e-mail") & vbCrLf
                End If

                If Not IsDBNull(aRow("Paginaweb")) Then 'Pagina Web
                    Direccion = Direccion & aRow("Paginaweb") & vbCrLf
                End If

                If Not IsDBNull(aRow("facebook")) Then 'Facebook
                    Direccion = Direccion & aRow("facebook") & vbCrLf
                End If

                If Not IsDBNull(aRow("twitter")) Then 'Twitter
                    Direccion = Direccion & aRow("twitter") & vbCrLf
                End If

                If Not IsDBNull(aRow("linkedin")) Then ' Linkedin
                    Direccion = Direccion & aRow("linkedin")
                End If

                pdfformfields.SetField("Emails", Direccion)

                'DIRECCION
                Direccion = ""
                ' ob records whether any address part was found. The Direccion field is written
                ' only in that case, so an all-null address leaves the field untouched.
                ob = False
                If Not IsDBNull(aRow("Direccion")) Then 'Direccion
                    Direccion = Direccion & aRow("Direccion")
                    ob = True
                End If
                If Not IsDBNull(aRow("Poblacion")) Then 'Poblacion
                    Direccion = Direccion & " - " & aRow("Poblacion")
                    ob = True
                End If

                If Not IsDBNull(aRow("CP")) Then 'cp
                    Direccion = Direccion & " (" & aRow("CP") & ")"
                    ob = True
                End If

                If Not IsDBNull(aRow("Provincia")) Then 'Provincia
                    Direccion = Direccion & " " & aRow("Provincia")
                    ob = True
                End If

                If ob = True Then
                    pdfformfields.SetField("Direccion", Direccion)
                End If

                'TRATAMIENTO
                mutualista = f_TitulacionColegiado(aRow("CCOLEGIADO"), False)
                ' mutualista is reused here for the title text and later holds the latest month.
                pdfformfields.SetField("Tratamiento", mutualista)


                'NUMERO COLEGIADO
                pdfformfields.SetField("NColegiado", aRow("CColegiadoOficial"))

                'NUMERO CONSEJO
                If Not IsDBNull(aRow("NumConsejo")) Then
                    pdfformfields.SetField("NConsejo", aRow("NumConsejo"))
                End If


                Select Case aRow("Situacion")
                    Case "Alta"
                        ' "Sí" is the value sent to the checkbox, and it has to match the checked
                        ' state defined for that field in the template for the box to appear
                        ' ticked.
                        pdfformfields.SetField("ChkAlta", "Sí")
                        pdfformfields.SetField("Colegio", UCase(G_ProvinciaColegio))
                        If Not IsDBNull(aRow("FechaColegiado")) Then 'Fecha Alta
                            pdfformfields.SetField("Fecha Alta", Format(aRow("FechaColegiado"), "dd/MM/yyyy"))
                        End If

                    ' Any situation other than exactly "Alta" fills only the leaving date. The
                    ' Colegio and Fecha Alta fields stay unwritten.
                    Case Else
                        If Not IsDBNull(aRow("FechaBaja")) Then 'Fecha Baja
                            pdfformfields.SetField("Fecha Baja", Format(aRow("FechaBaja"), "dd/MM/yyyy"))
                        End If

                End Select

                If Not IsDBNull(aRow("NaturalezaJuridica")) Then
                    ' Only the three listed values set Situacion, and any other non-null value
                    ' leaves it unset. A null value prints LIBRE, the same as "Otro".
                    Select Case aRow("NaturalezaJuridica")
                        Case "Funcionario"
                            pdfformfields.SetField("Situacion", UCase(aRow("NaturalezaJuridica")))
                        Case "Contratado"
                            pdfformfields.SetField("Situacion", UCase(aRow("NaturalezaJuridica")))
                        Case "Otro"
                            pdfformfields.SetField("Situacion", UCase("Libre"))
                    End Select
                Else
                    pdfformfields.SetField("Situacion", UCase("Libre"))
                End If

                'FechaTitulacion
                If Not IsDBNull(aRow("FechaTerminoCarrera")) Then
                    pdfformfields.SetField("Fecha Titulacion", aRow("FechaTerminoCarrera"))
                End If


                'DEMARCACION
                If Not IsDBNull(aRow("cDemarcacion")) Then
                    pdfformfields.SetField("Demarcacion", UCase(aRow("cDemarcacion")))
                End If


                'TITULACION
                pdfformfields.SetField("Colegiado", UCase(aRow("Acreditado")))

                'FECHA INGRESO COLEGIO
                If Not IsDBNull(aRow("cFechaPrimeraColegiacion")) Then 'Fecha Colegiacion
                    pdfformfields.SetField("Fecha Colegiacion", Format(aRow("cFechaPrimeraColegiacion"), "dd/MM/yyyy"))

                End If

                'CCAbonos / CCCargos 
                Direccion = ""
                If Not IsDBNull(aRow("CCAbonos")) Then 'Abonos
                    ' The account text is split by position into groups of 4, 4, 4, 2 and 10
                    ' characters (1-4, 5-8, 9-12, 13-14, 15-24), joined by spaces. Characters past
                    ' 24 are dropped, and shorter values give shorter or empty groups because Mid
                    ' returns an empty string past the end.
                    nprimeracuota = Mid(aRow("CCAbonos"), 1, 4) & " " & Mid(aRow("CCAbonos"), 5, 4) & " " & Mid(aRow("CCAbonos"), 9, 4) & " " & Mid(aRow("CCAbonos"), 13, 2) & " " & Mid(aRow("CCAbonos"), 15, 10)
                    Direccion = Direccion & "Abonos: " & nprimeracuota
                End If

                If Not IsDBNull(aRow("CCCargos")) Then 'Cargos
                    nsegundacuota = Mid(aRow("CCCargos"), 1, 4) & " " & Mid(aRow("CCCargos"), 5, 4) & " " & Mid(aRow("CCCargos"), 9, 4) & " " & Mid(aRow("CCCargos"), 13, 2) & " " & Mid(aRow("CCCargos"), 15, 10)
                    ' When only CCCargos is present, the text starts with " | Cargos:".
                    Direccion = Direccion & " | Cargos: " & nsegundacuota
                End If
                ' Direccion is reused below, so the account text is kept in Cbancarias. It is
                ' written to the form only in the Burgos branch at the end of the loop.
                Cbancarias = Direccion


                If Not IsDBNull(aRow("cEscuelaUniversitaria")) Then 'Escuela
                    pdfformfields.SetField("Escuela", UCase(aRow("cEscuelaUniversitaria")))

                End If

                If Not IsDBNull(aRow("Procedencia")) Then 'Procedencia
                    pdfformfields.SetField("Procedencia", UCase(aRow("Procedencia")))
                Else
                    ' Without a Procedencia value, members accredited as Residente or No Residente
                    ' get the college's province as their origin. Anyone else leaves the field
                    ' empty.
                    If aRow("Acreditado") = "Residente" Or aRow("Acreditado") = "No Residente" Then
                        pdfformfields.SetField("Procedencia", UCase(G_ProvinciaColegio))
                    End If
                End If


                'SEGURO SOCIAL
                If aRow("ConMusat") = True Then

                    ' This branch is reached only when ConMusat is true. The checkbox is ticked
                    ' and the policy fields below are filled when their columns have values.
                    pdfformfields.SetField("ChkAltaSRC", "Sí")
                    If Not IsDBNull(aRow("musaatPlus")) Then 'Compañia
                        ' The two named plan values get a fixed prefix in front, and any other
                        ' value is printed as stored.
                        Select Case aRow("musaatPlus")
                            Case "Básica"
                                Direccion = "MUSAAT-" & aRow("musaatPlus")
                            Case "Plus"
                                Direccion = "MUSAAT-" & aRow("musaatPlus")
                            Case Else
                                Direccion = aRow("musaatPlus")
                        End Select
                        pdfformfields.SetField("Compania", Direccion)
                    End If

                    If Not IsDBNull(aRow("ctipopoliza")) Then 'Tipo Poliza
                        pdfformfields.SetField("Tipo Poliza", aRow("ctipopoliza"))

                    End If


                    If Not IsDBNull(aRow("NPoliza")) Then 'NPoliza
                        pdfformfields.SetField("NPoliza", aRow("NPoliza"))

                    End If

                    If Not IsDBNull(aRow("NMusaat")) Then 'NAsegurado
                        pdfformfields.SetField("NAsegurado", aRow("NMusaat"))

                    End If

                    ' ImporteCobertura and ResponsabilidadCivil are formatted without a null
                    ' check. The separators follow the current culture, so 150000 becomes
                    ' "150.000,00 €" or "150,000.00 €".
                    pdfformfields.SetField("Cobertura", Format(aRow("ImporteCobertura"), "##,##0.00 €"))
                    pdfformfields.SetField("Coef Personal", Format(aRow("ResponsabilidadCivil"), "##,##0.00"))

                    Direccion = ""
                    ' Zero instalments are left out. For example, SRC1 120 and SRC2 0 give the
                    ' single line "SRC Primera Cuota: 120,00 €", with a dot decimal under a
                    ' dot-decimal culture.
                    If aRow("SRC1") <> 0 Then
                        Direccion = Direccion & "SRC Primera Cuota: " & Format(aRow("SRC1"), "##,##0.00 €") & vbCrLf
                    End If
                    If aRow("SRC2") <> 0 Then
                        Direccion = Direccion & "SRC Segunda Cuota: " & Format(aRow("SRC2"), "##,##0.00 €") & vbCrLf
                    End If

                    ' For Burgos the instalment text is built but never written to the form.
                    Select Case UCase(G_ProvinciaColegio)
                        Case "BURGOS"

                        Case Else
                            pdfformfields.SetField("Detalles SRC", Direccion)
                    End Select
                Else
                    ' Seguro
                    If Not IsDBNull(aRow("musaatPlus")) Then 'Compañia
                        pdfformfields.SetField("Compania", aRow("musaatPlus"))
                    End If
                    ' Without cover, the company is still shown if one is recorded, and the
                    ' details field gets a fixed notice.
                    pdfformfields.SetField("Detalles SRC", "Actualmente no posee seguro de responsabilidad civil")
                End If

                ' SEGURO MUTUAL
                If Not IsDBNull(aRow("NPremaat")) Then
                    ' The mutual section runs only for a non-null, non-zero NPremaat.
                    If aRow("NPremaat") <> 0 Then
                        pdfformfields.SetField("NMutualista", aRow("NPremaat"))  '(Premaat)
                        pdfformfields.SetField("Compania Mutua", "PREMAAT") '(Premaat)

                        ' Finds the latest MES recorded for this member in premaatApuntes, and the
                        ' result comes back as text.
                        buscodato = "SELECT MAX(MES) FROM premaatApuntes WHERE ccolegiado=" & aRow("CColegiado")
                        mutualista = LanzarSQL_String(buscodato, "cn")
                        ' The code treats the text "NULL" from LanzarSQL_String as no month found.
                        ' In that case it skips the Concepto, Cuota and Importe fields.
                        If mutualista <> "NULL" Then
                            'PROVEEDOR CORRECTO
                            buscodato = "SELECT * FROM premaatApuntes WHERE MES=@mes AND ccolegiado=@ccolegiado"


                            ' A fresh table for each row keeps one member's entries from mixing
                            ' with the previous row's.
                            tempTabla = Nothing
                            tempTabla = New DataTable


                            tempTabla.TableName = "tablalecturatemp"
                            cmd = New SqlClient.SqlCommand(buscodato, cn)
                            cmd.Parameters.AddWithValue("@mes", mutualista)
                            cmd.Parameters.AddWithValue("@ccolegiado", aRow("CColegiado"))
                            tempTabla.Load(cmd.ExecuteReader)

                            'Crear Contenido

                            'PROVEEDOR
                            concepto = ""
                            impor = 0
                            For Each temprow As DataRow In tempTabla.Rows
                                ' concepto and impor are cleared just before this loop. Each GRUPO
                                ' line and IMPORTE from this month's entries is added for the
                                ' current row only.
                                concepto = concepto & temprow("GRUPO") & vbCrLf
                                ' Every returned row carries the MES chosen by the query, so mes
                                ' ends holding that value. An empty result keeps whatever mes held
                                ' before, which is the empty initial value on the first row.
                                mes = temprow("MES")
                                impor = impor + temprow("IMPORTE")
                            Next

                            ' MES is read as text: its first four characters become presentacion,
                            ' and characters 5-6 pick the month name. So "202403" gives "MARZO -
                            ' 2024".
                            presentacion = Mid(mes, 1, 4)
                            mes = Mid(mes, 5, 2)

                            ' A month part outside 01-12 stays as the two raw characters.
                            Select Case mes
                                Case "01"
                                    mes = "ENERO"
                                Case "02"
                                    mes = "FEBRERO"
                                Case "03"
                                    mes = "MARZO"
                                Case "04"
                                    mes = "ABRIL"
                                Case "05"
                                    mes = "MAYO"
                                Case "06"
                                    mes = "JUNIO"
                                Case "07"
                                    mes = "JULIO"
                                Case "08"
                                    mes = "AGOSTO"
                                Case "09"
                                    mes = "SEPTIEMBRE"
                                Case "10"
                                    mes = "OCTUBRE"
                                Case "11"
                                    mes = "NOVIEMBRE"
                                Case "12"
                                    mes = "DICIEMBRE"
                            End Select

                            mes = mes & " - " & presentacion

                            pdfformfields.SetField("Concepto", concepto)
                            pdfformfields.SetField("Cuota", mes)

                            ' Burgos again skips the amount, which is the sum of every IMPORTE for
                            ' that month.
                            Select Case UCase(G_ProvinciaColegio)
                                Case "BURGOS"

                                Case Else
                                    pdfformfields.SetField("Importe", Format(impor, "##,##0.00 €"))
                            End Select

                        End If


                        If Not IsDBNull(aRow("FechaAltaMutua1")) Then
                            ' The mutual dates are copied as stored, without the dd/MM/yyyy
                            ' formatting used for the other dates.
                            pdfformfields.SetField("Fecha Alta Mutua", aRow("FechaAltaMutua1"))
                        End If

                        If Not IsDBNull(aRow("FechaMutualpas2")) Then
                            pdfformfields.SetField("Fecha Baja Mutua", aRow("FechaMutualpas2"))
                        End If

                    End If
                End If


                'PROVEEDOR
                Direccion = ""
                ' Detalles Mutua is always written, and it is an empty string when Complementog1
                ' is null. The social security key appears only alongside Complementog1.
                If Not IsDBNull(aRow("Complementog1")) Then
                    Direccion = Direccion & "Otro Seguros: " & UCase(aRow("Complementog1")) & vbCrLf
                    If Not IsDBNull(aRow("ClaveSeguridadSocial")) Then
                        Direccion = Direccion & "Clave S.S.: " & UCase(aRow("ClaveSeguridadSocial"))
                    End If
                End If

                pdfformfields.SetField("Detalles Mutua", Direccion)

                ' Each province gets its own extras here. Albacete gets a validity notice built
                ' from G_FechaServidor_S_larga, Burgos gets the saved account text, and every
                ' other province gets neither.
                Select Case UCase(G_ProvinciaColegio)
                    Case "ALBACETE"
                        mas_Datos = "Este Certificado tiene un mes de validez desde la fecha: " & G_FechaServidor_S_larga
                        pdfformfields.SetField("MasDatos", mas_Datos)

                    Case "BURGOS"
                        pdfformfields.SetField("Cuentas Bancarias", Cbancarias)

                    Case Else

                End Select

            Next

            ' Flattening turns the filled fields into fixed page content, so the opened document
            ' can't be edited. Close then finishes writing the file, which must happen before it
            ' is opened.
            pdfStamper.FormFlattening = True
            pdfStamper.Close()


            ' Opens the finished file with whatever program the system associates with .pdf.
            Process.Start(newFile)

        Catch ex As Exception
            ' The stamper and stream go to CerrarSello, and either may still be Nothing if the
            ' failure came early. The user sees a generic message, and the exception text is
            ' logged under Incidencia-25.
            CerrarSello(Nothing, pdfStamper, fsSalida)
            MessageBox.Show("No se pudo generar el pdf")
            AlmacenarERROR("Incidencia-25", ex.Message, "Imprimir_CertificadoPersonal", False)
        End Try
    End Sub

End Module

' Builds an A4 transfer certificate PDF for one member, found in the COLEGIADOS table by official
' number, using iTextSharp. The document has a header image, a block naming the signatory, and the
' certifying paragraphs. A sworn-declaration section follows with personal, bank, academic,
' professional and observation data. The signatory text, the header offset, the signature image
' and the validity wording depend on the global province name, while the academic-title wording
' depends on the province prefix. After the document is closed, the file is handed to
' ProtegerDocumentoPDF and the path it returns is opened with its associated program.
Imports System.IO  'libreria de gestion de archivos
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML.Excel
Imports System.Web.Mail
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Web

Partial Module funcionesAgentes


    ''' <summary>
    ''' vCol names the receiving corporation and is printed in upper case, vNumCol is both the
    ''' lookup key and the number printed in the text, vObserva is printed verbatim under
    ''' observations, and tieneSRC chooses between the insurance block and a fixed "No tiene S.R.C."
    ''' line.
    ''' </summary>
    Public Sub CartaTraslado_v1(ByVal vCol As String, ByVal vNumCol As String, vObserva As String, tieneSRC As Boolean)

        ' The temporary path is chosen once, before the row loop, so every pass writes to this
        ' same file.
        Dim miRuta As String = NuevoFicheroTemporal("pdf")
        Dim Nombre As String
        Dim Apellidos As String
        ' The backslash escapes the d, so "\de" prints the literal word "de" between the day, the
        ' culture's month name and the year.
        Dim Fecha As String = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "dd \de MMMM \de yyyy")
        Dim Firma1 As String
        Dim Para0 As String
        Dim Para0_b As String
        Dim Para1 As String
        Dim Para2 As String
        Dim Para3 As String
        Dim Para3_1 As String
        Dim Para4 As String
        ' This is the default notice, and only the Granada branch below replaces it with a longer
        ' version.
        Dim Para5 As String = "Importante: Este certificado tendrá una validez de treinta días naturales."
        Dim Para6 As String
        Dim Para7 As String
        Dim Titulo As String
        Dim TituloAcademico As String
        Dim Sexo As String
        Dim Situacion As String
        Dim SRC As String
        Dim FechaColegio As String
        Dim Dni As String
        Dim Firma2 As String = ""

        ' Provincia
        Select Case UCase(G_ProvinciaColegio)
            ' Each case sets both halves of the header sentence: Para0 holds the signatory's name
            ' and Para0_b the title that follows it. Some cases build the corporation name from
            ' the province itself and others hard-code it. The Else case leaves a blank name line.
            Case "ALICANTE" : Para0 = "DÑA. ELENA RUIZ PASCUAL" : Para0_b = ", SECRETARIA DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE ALICANTE"
            Case "ALBACETE" : Para0 = "DÑA. LUCÍA CAMPOS REY" : Para0_b = ", ARQUITECTA TÉCNICO, E INGENIERA DE EDIFICACIÓN, SECRETARIA DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE " & UCase(G_ProvinciaColegio) & ","
            Case "BURGOS" : Para0 = "D. PEDRO MARÍN VEGA" : Para0_b = ", SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE BURGOS"
            Case "GRANADA" : Para5 = "Importante: Este certificado tendrá una validez de treinta días naturales. Si en el periodo de vigencia del presente certificado, las condiciones de colegiación variaran respecto de las que existen en el momento de la emisión, este certificado quedará sin validez." : Para0 = "D. ANDRÉS GIL ROMERO" : Para0_b = ", ARQUITECTO TÉCNICO, SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE " & UCase(G_ProvinciaColegio) & ", DEL QUE ES PRESIDENTE D. TOMÁS PEÑA SOLER,"
            Case "NAVARRA" : Para0 = "DON FERNANDO OLIVER CASAS" : Para0_b = ", SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE NAVARRA, DEL QUE ES PRESIDENTE DON RAFAEL BLANCO DIEZ"
            Case "CORDOBA" : Para0 = "DON ALBERTO MORA GARRIDO" : Para0_b = ", ARQUITECTO TÉCNICO, SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE " & UCase(G_ProvinciaColegio)
            Case "LEON" : Para0 = "Dª. CARMEN SANZ RÍOS" : Para0_b = ", SECRETARIA DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITÉCTOS TÉCNICOS DE LEÓN"
            Case Else : Para0 = "D. ____________" : Para0_b = ", ARQUITECTO TÉCNICO, SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE " & UCase(G_ProvinciaColegio) & ","
        End Select

        ' Definciones de variables del fichero
        Para1 = "CERTIFICA: "
        ' Para3 is set here with the masculine wording and then overwritten for each row once the
        ' member's sex is known.
        Para2 = "Que "
        Para3 = ", colegiado número " : Para3_1 = " de esta corporación, figura en situación de " : Para4 = ", y se halla al corriente en el pago de sus obligaciones colegiales y ha cumplido en todo momento con sus deberes profesionales, citándose a continuación los datos de la Declaración Jurada suscrita por el interesado a los efectos del Art. 37 de los vigentes Estatutos (R.D. 532/2001, del 18 de Mayo)." : Para7 = "Y para que así conste a efectos de su colegiación en el Colegio Oficial de Aparejadores y Arquitectos Técnicos de " : Para6 = " como " : Titulo = ", expido el presente en " : Firma1 = "Fdo.: " & Para0 & vbCrLf & "- SECRETARIO -"

        ' A parameterised query is used, so the member number is passed as a parameter value and
        ' is never concatenated into the SQL text.
        Dim cadena As String = "SELECT * FROM COLEGIADOS WHERE CColegiadoOficial=@CColegiadoOficial"

        Dim dt As New DataTable
        Dim da As SqlClient.SqlCommand

        dt.TableName = "tablalectura"
        da = New SqlClient.SqlCommand(cadena, cn)
        ' A null member number is sent as an empty string, which matches no real number and leaves
        ' the loop below with nothing to do.
        da.Parameters.AddWithValue("@CColegiadoOficial", If(vNumCol, ""))
        ' The query runs outside the Try block, so a database error here is not caught by the
        ' message box handler at the end.
        dt.Load(da.ExecuteReader)

        Dim dw As DataRow
        Dim sCuenta As String
        Dim Parrafo As Paragraph

        Try
            For Each dw In dt.Rows
                ' The title comes back wrapped in parentheses and in upper case, for example "
                ' (TITLE TEXT)". The result is appended directly after the surname.
                TituloAcademico = f_TitulacionColegiado(dw("ccolegiado"), False)
                TituloAcademico = UCase(" (" & TituloAcademico & ")")
                Select Case G_ProvinciaColegio_Prefijo
                    ' For these two prefixes the looked-up title is discarded and replaced by a
                    ' fixed gendered title in mixed case.
                    Case "GR", "CO"
                        If dw("sexo") = "Hombre" Then TituloAcademico = " (Arquitecto Técnico)" Else TituloAcademico = " (Arquitecta Técnica)"
                End Select

                ' Only the exact value "Hombre" selects the masculine forms. Any other value gets
                ' "Dña." and "colegiada".
                If dw("sexo") = "Hombre" Then Sexo = "D. " : Para3 = ", colegiado número " Else Sexo = "Dña. " : Para3 = ", colegiada número "
                Nombre = SacarNombre(dw("Nombre"))
                Apellidos = SacarApellidos(dw("Nombre"))
                Dni = UCase(dw("DNI"))
                ' These three fields are assigned only when the column holds a value.
                If Not IsDBNull(dw("Situacion")) Then Situacion = UCase(dw("Situacion"))
                If Not IsDBNull(dw("Acreditado")) Then SRC = UCase(dw("Acreditado"))
                If Not IsDBNull(dw("FechaColegiado")) Then FechaColegio = UCase(Format(dw("FechaColegiado"), "dd \de MMMM \de yyyy"))

                ' The margins are 36 points, which is half an inch, on each side of the A4 page.
                Dim document As Document = New Document(PageSize.A4, 36, 36, 36, 36)   ' Formato del Documento DIN A4
                ' FileMode.Create truncates any file already at miRuta, so a later pass replaces
                ' what an earlier one wrote.
                Dim fsPdf As New FileStream(miRuta, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim writer As PdfWriter = PdfWriter.GetInstance(document, fsPdf)

                document.Open()    'abrimos el contenido	

                ' Both images are loaded from the reports folder held in G_PathReportsNET, so that
                ' folder must contain these two file names or GetInstance throws and the catch
                ' shows the message.
                Dim imagen2 As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "ModeloCarta_v1.png")
                Dim imagen As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "firmas1.png")

                Select Case UCase(G_ProvinciaColegio)
                    ' Absolute positions are in points from the bottom-left corner. On an
                    ' 842-point-high A4 page, y = 715 puts the header near the top, while
                    ' Córdoba's 0,0 anchors the image at the bottom-left corner.
                    Case "CORDOBA" : imagen2.SetAbsolutePosition(0, 0)
                    Case "NAVARRA" : imagen2.SetAbsolutePosition(30, 715)
                    Case Else : imagen2.SetAbsolutePosition(0, 715)
                End Select

                ' Scaling to 24 percent shrinks the stored bitmap to its printed size. The
                ' signature image below uses the same factor.
                imagen2.ScalePercent(24.0!)
                document.Add(imagen2)


                Select Case UCase(G_ProvinciaColegio)
                    ' Córdoba adds no signature image here.
                    Case "CORDOBA" ' Cordoba tiene la firma abajo a la derecha
                    Case Else
                        imagen.SetAbsolutePosition(60, 260)
                        imagen.ScalePercent(24.0!)
                        document.Add(imagen)
                End Select

                ' The empty paragraph only starts the flowing text. The eight newlines that follow
                ' push the header block below the absolutely positioned header image.
                Parrafo = New Paragraph(15, "", Arial_12)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)

                For x As Integer = 0 To 7
                    document.Add(Chunk.NEWLINE)
                Next x
                ' Every body paragraph uses a leading of 15 points and is indented 40 points left
                ' and 10 right, so the text lines up consistently.
                Parrafo = New Paragraph(15, Para0 & Para0_b, Arial_12b)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                Parrafo.IndentationLeft = 40
                Parrafo.IndentationRight = 10
                document.Add(Parrafo)

                document.Add(Chunk.NEWLINE)
                Parrafo = New Paragraph(15, Para1, Arial_12b)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                Parrafo.IndentationLeft = 40
                Parrafo.IndentationRight = 10
                document.Add(Parrafo)
                document.Add(Chunk.NEWLINE)

                ' The main certifying sentence is assembled here: "Que", then the courtesy title,
                ' the name and surname, the academic title, the gendered "colegiado/colegiada
                ' número", the member number, "de esta corporación, figura en situación de", the
                ' situation, and the standing clause.
                Parrafo = New Paragraph(15, Para2 & Sexo & Nombre & " " & Apellidos & TituloAcademico & Para3 & vNumCol & Para3_1 & Situacion & Para4, Arial_12)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                Parrafo.IndentationLeft = 40
                Parrafo.IndentationRight = 10
                document.Add(Parrafo)
                document.Add(Chunk.NEWLINE)
                ' Here the destination corporation, the accreditation value from the row, the
                ' province and today's date complete the closing "Y para que así conste" sentence.
                Parrafo = New Paragraph(15, Para7 & UCase(vCol) & Para6 & SRC & Titulo & Fecha, Arial_12)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                Parrafo.IndentationLeft = 40
                Parrafo.IndentationRight = 10
                document.Add(Parrafo)
                document.Add(Chunk.NEWLINE)

                '-----------------------------------------------------------------------------------------
                '                           DECLARACION JURADA
                '-----------------------------------------------------------------------------------------
                For x As Integer = 0 To 30
                    ' Thirty-one empty lines are used as spacing, so the declaration heading
                    ' starts well below the certificate text.
                    document.Add(Chunk.NEWLINE)
                Next x
                Parrafo = New Paragraph(15, "DATOS DE LA DECLARACION JURADA", Arial_12ub)
                Parrafo.Alignment = Element.ALIGN_CENTER
                document.Add(Parrafo)

                For x As Integer = 1 To 2
                    document.Add(Chunk.NEWLINE)
                Next x
                Parrafo = New Paragraph(15, "DATOS PERSONALES", Arial_12ub)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)

                Dim Telefonos As String = ""
                ' The mobile number is kept separately only to decide, further down, whether the
                ' phone line is printed.
                If Not IsDBNull(dw("movil")) Then Telefonos = dw("movil")

                Dim Domicilio As String = ""
                ' Each line is added only when its column is not null, so missing fields simply
                ' drop out of the block instead of printing an empty label.
                If Not IsDBNull(dw("Direccion")) Then Domicilio = Domicilio & "Domicilio: " & dw("Direccion") & vbCrLf
                If Not IsDBNull(dw("Poblacion")) Then Domicilio = Domicilio & "Población: " & dw("Poblacion") & vbCrLf
                If Not IsDBNull(dw("Provincia")) Then Domicilio = Domicilio & "Provincia: " & dw("Provincia") & vbCrLf
                If Not IsDBNull(dw("CP")) Then Domicilio = Domicilio & "Código Postal: " & dw("CP") & vbCrLf
                If Not Telefonos = "" Then Domicilio = Domicilio & "Teléfonos: " & dw("movil") & vbCrLf
                If Not IsDBNull(dw("e-mail")) Then Domicilio = Domicilio & "E-mail: " & dw("e-mail") & vbCrLf
                If Not IsDBNull(dw("FechaNacimiento")) Then Domicilio = Domicilio & "Fecha Nacimiento: " & dw("FechaNacimiento") & vbCrLf
                ' The DNI is the last entry and has no trailing line break.
                If Not IsDBNull(dw("DNI")) Then Domicilio = Domicilio & "DNI: " & dw("DNI")

                Parrafo = New Paragraph(15, vbCrLf & Domicilio, Arial_12)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)

                If Not IsDBNull(dw("cccargos")) Then
                    ' Only a value exactly 24 characters long is formatted. Anything else prints
                    ' no bank data.
                    If Len(dw("cccargos")) = 24 Then
                        sCuenta = dw("cccargos")
                        ' The 24 characters are split into six groups of four. For example,
                        ' AAAABBBBCCCCDDDDEEEEFFFF becomes AAAA-BBBB-CCCC-DDDD-EEEE-FFFF.
                        sCuenta = Mid(sCuenta, 1, 4) & "-" & Mid(sCuenta, 5, 4) & "-" & Mid(sCuenta, 9, 4) & "-" & Mid(sCuenta, 13, 4) & "-" & Mid(sCuenta, 17, 4) & "-" & Mid(sCuenta, 21, 4)

                        Select Case UCase(G_ProvinciaColegio)
                            ' Only Burgos prints the bank section. For every other province the
                            ' formatted account is computed but not shown.
                            Case "BURGOS"
                                For x As Integer = 1 To 2
                                    document.Add(Chunk.NEWLINE)
                                Next x
                                Parrafo = New Paragraph(15, "DATOS BANCARIOS", Arial_12ub)
                                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                                document.Add(Parrafo)
                                Parrafo = New Paragraph(15, vbCrLf & "Nº de Cuenta: " & sCuenta, Arial_12)
                                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                                document.Add(Parrafo)
                        End Select
                    End If
                End If

                For x As Integer = 1 To 2
                    document.Add(Chunk.NEWLINE)
                Next x
                '-----------------------------------------------------------------------------------------
                '                           DATOS ACADÉMICOS
                '-----------------------------------------------------------------------------------------
                Parrafo = New Paragraph(15, "DATOS ACADÉMICOS", Arial_12ub)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)

                ' The academic detail text comes from TitulacionColegiado_Detalle with option 2
                ' and is printed as returned.
                Dim Academicos As String = TitulacionColegiado_Detalle(dw("CCOLEGIADO"), 2)
                Parrafo = New Paragraph(15, Academicos, Arial_12) ' Lista de Titulaciones Oficiales
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)

                '-----------------------------------------------------------------------------------------
                '                           DATOS PROFESIONALES
                '-----------------------------------------------------------------------------------------
                For x As Integer = 1 To 2
                    document.Add(Chunk.NEWLINE)
                Next x
                Parrafo = New Paragraph(15, "DATOS PROFESIONALES", Arial_12ub)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)


                Dim SRC_Datos As String = ""
                If tieneSRC = True Then

                    ' PRIMERA LINEA SRC
                    ' ---------------------------------------------------------------------------------
                    If Not IsDBNull(dw("musaatPlus")) Then SRC_Datos = SRC_Datos & "Compañia SRC: " & dw("musaatPlus") & vbCrLf
                    ' The coverage amount is formatted with thousands separators, two decimals and
                    ' a euro sign, so 150000 prints as 150,000.00 € under a culture with those
                    ' separators.
                    If Not IsDBNull(dw("ImporteCobertura")) Then SRC_Datos = SRC_Datos & "Cobertura: " & Format(dw("ImporteCobertura"), "##,##0.00 €") & vbCrLf
                    If Not IsDBNull(dw("ResponsabilidadCivil")) Then SRC_Datos = SRC_Datos & "Coef. Siniestralidad: " & Format(dw("ResponsabilidadCivil"), "##,##0.00") & vbCrLf

                    If Not IsDBNull(dw("NMusaat")) Then SRC_Datos = SRC_Datos & "Nº Asegurado: " & dw("NMusaat") & vbCrLf
                    If Not IsDBNull(dw("NPoliza")) Then SRC_Datos = SRC_Datos & "Nº Poliza: " & dw("NPoliza") & vbCrLf
                Else
                    ' Without insurance, the block starts with this fixed line, and the national
                    ' number and pension fields below are still appended.
                    SRC_Datos = "No tiene S.R.C." & vbCrLf
                End If

                If Not IsDBNull(dw("NumConsejo")) Then SRC_Datos = SRC_Datos & "Nº Nacional: " & dw("NumConsejo") & vbCrLf
                ' AndAlso keeps a null flag from being converted to Boolean, and the second number
                ' prints only when the flag is true and the number is present.
                If Not IsDBNull(dw("CONPREMAAT")) AndAlso dw("CONPREMAAT") Then
                    If Not IsDBNull(dw("NPremaat")) Then SRC_Datos = SRC_Datos & "Nº Premaat: " & dw("NPremaat")
                End If
                Parrafo = New Paragraph(15, vbCrLf & SRC_Datos, Arial_12)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)


                For x As Integer = 1 To 2
                    document.Add(Chunk.NEWLINE)
                Next x
                Parrafo = New Paragraph(15, "OBSERVACIONES", Arial_12ub)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)
                ' The observations text is printed exactly as passed in, after a blank line.
                Parrafo = New Paragraph(15, vbCrLf & vObserva, Arial_12)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)

                ' Three line breaks separate the validity notice from the observations, and the
                ' notice is printed in bold.
                Parrafo = New Paragraph(15, vbCrLf & vbCrLf & vbCrLf & Para5, Arial_12b)
                Parrafo.Alignment = Element.ALIGN_JUSTIFIED
                document.Add(Parrafo)
                '-----------------------------------------------------------------------------------------


                writer.Flush()
                ' Closing the document finishes the PDF structure, and this must happen before the
                ' file is protected and opened below.
                document.Close()
                ' The PDF package's writer leaves the file stream open; it is closed here.
                fsPdf.Close()
                ' Clearing these references lets each pass start with a new document and writer.
                writer = Nothing
                document = Nothing  'libera memoria     
            Next


            ' Añadir clave al documento
            ' -----------------------------------------------
            Dim pathClave As String = ProtegerDocumentoPDF(miRuta)
            ' The protected copy, not miRuta, is the file that gets opened. Process.Start uses the
            ' program associated with that file's type.
            Process.Start(pathClave)


        Catch ex As Exception
            ' Any failure while building, protecting or opening the PDF is only shown to the user,
            ' and no file is opened.
            MsgBox(ex.Message)
        End Try

    End Sub


End Module

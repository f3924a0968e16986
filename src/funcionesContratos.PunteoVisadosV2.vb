' Builds a PDF listing of the visados whose visa date falls between two given dates, then opens
' that PDF with the system's default viewer. A main query joins contratos with estadistica, and
' for each row the routine writes an information block. It then runs one query for that contract's
' owners and one for its collegiates, and for each collegiate up to five more lookups of linked
' collegiates. Every query runs on the shared connection cn, which must already be open, and all
' output goes through one iTextSharp Document. Any exception closes the output stream and is
' logged instead of being raised.
Imports System.IO
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Web

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML
Imports ClosedXML.Excel
Partial Module funcionesContratos

    ''' <summary>
    ''' Both dates reach SQL as strings inside a BETWEEN, so both ends of the range are included.
    ''' The subtitle repeats the strings exactly as they were received.
    ''' </summary>
    Public Sub imprimir_PunteoVisados_v2(ByVal vFecha1 As String, ByVal vFecha2 As String)
        Dim dtLectura As New DataTable
        Dim dtLecturaAux As New DataTable
        Dim dtLecturaAux2 As New DataTable
        Dim ordSQL As String = ""
        Dim Titulo As String
        Dim SubTitulo As String
        Dim Info As String = ""
        Dim lblPoblacion As String = ""
        Dim CodigoPostal As String

        Dim CadenaPropietario As String = ""
        Dim CadenaColeg As String
        Dim CadenaSocied As String = ""
        Dim cadenaComa As String = ""

        Dim PorcCalculoS As Double = 0
        Dim PorcCalculoS2 As Double = 0

        Dim PorcentajeSocio As Double = 0
        Dim pasa As Boolean = False

        Dim ConMusat As Boolean = False

        Dim sNewVia As String = ""
        Dim sNewDireccion As String = ""
        Dim sNewNumero As String = ""
        Dim sNewPortal As String = ""
        Dim sNewEscalera As String = ""
        Dim sNewPiso As String = ""
        Dim sNewPuerta As String = ""

        Dim Emplazamiento As String = ""
        Dim Estado As String

        Dim sTipoLetra As String

        Dim NumVis As Integer

        '    ' ====================================================================================================================
        '    ' TOMAMOS EL TÍTULO Y EL SUBTÍTULO
        '    ' ====================================================================================================================

        Titulo = "LISTADO DE PUNTEO DE VISADO"
        ' Only this subtitle shows the requested range; the rows below never repeat it.
        SubTitulo = "Fecha Visado desde: " & vFecha1 & " hasta " & vFecha2

        sTipoLetra = ""

        Dim Salida As String

        Dim Resultado As Boolean

        Dim cmdLecturaAux As SqlClient.SqlCommand
        Dim cmdLecturaAux1 As SqlClient.SqlCommand
        ' Kept outside the Try so the Catch block can close the file if PDF generation fails
        ' partway.
        Dim flujo As FileStream = Nothing


        Try

            '    ' ====================================================================================================================
            '    ' CREAMOS EL ESQUEMA SQL
            '    ' ====================================================================================================================

            ordSQL = "SELECT ncontrato,CodExpediente,CodVisado,fechavisado,codpos,presupuesto,supertotal,volumen,nviviendas,clasetrabajo,tipointervencionprofesional,tipoobra,  CnewVia, CnewDireccion, CnewNumero, CnewPortal, CnewEscalera, CnewPiso, CnewPuerta, Municipio,  usoedificio, cestadodigital, fechacertificado,cncontratoexportacion,DestinoPrincipal  FROM contratos, estadistica  WHERE ncontrato=encontrato and fechavisado between @Fecha1 and @Fecha2 ORDER BY CodVisado DESC"

            '    ' ====================================================================================================================
            '    ' ABRIMOS EL COMANDO SQL PARA LISTAR LOS VISADOS
            '    ' ====================================================================================================================

            Dim cmdLectura As New SqlClient.SqlCommand(ordSQL, cn)
            ' A Nothing date becomes an empty string, so AddWithValue never receives a null
            ' parameter value.
            cmdLectura.Parameters.AddWithValue("@Fecha1", If(vFecha1, ""))
            cmdLectura.Parameters.AddWithValue("@Fecha2", If(vFecha2, ""))
            dtLectura = New DataTable

            '    ' ====================================================================================================================
            '    ' CARGAMOS EL DATATABLE CON LOS DATOS DE LECTURA DE VISADOS DE LA CONEXIÓN BASE DE DATOS
            '    ' ====================================================================================================================

            dtLectura.Load(cmdLectura.ExecuteReader)
            dtLectura.TableName = "TABLALECTURA"

            ' The PDF is written to a new temporary path, and that same path is opened at the end.
            Salida = funcionesGenerales.NuevoFicheroTemporal("pdf")
            ' A4 page with 36-point margins on every side, which is half an inch.
            Dim documento As New Document(PageSize.A4, 36, 36, 36, 36)
            ' FileShare.None locks the file while it is being written, so nothing can open it
            ' before the document is closed.
            flujo = New FileStream(Salida, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim archivo As PdfWriter = PdfWriter.GetInstance(documento, flujo)

            ' Agregamos el Manejador del evento
            Dim PageEventHandler As New Encabezado_Pie
            ' The handler must be attached before documento.Open(), so that the page events reach
            ' every page, including the first.
            archivo.PageEvent = PageEventHandler
            documento.Open()

            ' An empty paragraph with leading 15, followed by a newline, pushes the title down
            ' from the top margin.
            Dim paragraph As Paragraph = New Paragraph(15, "")
            paragraph.Alignment = Element.ALIGN_LEFT
            documento.Add(paragraph)

            documento.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, Titulo, Arial_15b)
            paragraph.Alignment = Element.ALIGN_CENTER
            documento.Add(paragraph)

            documento.Add(Chunk.NEWLINE)

            paragraph = New Paragraph(15, SubTitulo, Arial_12b)
            paragraph.Alignment = Element.ALIGN_CENTER
            documento.Add(paragraph)

            documento.Add(Chunk.NEWLINE)

            ' A solid rule 0.5 points thick spanning 100% of the width, drawn 15 units below the
            ' baseline; it is added only once, under the heading.
            Dim line As _
                    New iTextSharp.text.pdf.draw.LineSeparator(0.5F, 100.0F, ColorNegro, Element.ALIGN_CENTER, -15)

            ' A dotted separator is added after each visado block, so consecutive visados are
            ' visibly divided.
            Dim separator As New iTextSharp.text.pdf.draw.DottedLineSeparator

            ' Añadimos la linea
            documento.Add(line)
            documento.Add(Chunk.NEWLINE)


            ' Each row produces one Info paragraph, one PROPIETARIO paragraph and at least one
            ' COLEGIADO paragraph per collegiate row.
            For Each drLectura As DataRow In dtLectura.Rows

                ' Every per-row value is reset at the start of each row, so a NULL column cannot
                ' carry a value over from the previous visado.
                Emplazamiento = ""
                Estado = ""

                'LOCALIZACIÓN
                sNewVia = ""
                sNewDireccion = ""
                sNewNumero = ""
                sNewPortal = ""
                sNewEscalera = ""
                sNewPiso = ""
                sNewPuerta = ""

                CodigoPostal = ""
                lblPoblacion = ""

                ' Each address part stays empty when its column is NULL, and that empty value is
                ' what F_Emplazamiento receives.
                If Not IsDBNull(drLectura.Item("cnewvia")) Then sNewVia = drLectura.Item("cnewvia")
                If Not IsDBNull(drLectura.Item("cnewdireccion")) Then sNewDireccion = drLectura.Item("cnewdireccion")
                If Not IsDBNull(drLectura.Item("cnewnumero")) Then sNewNumero = drLectura.Item("cnewnumero")
                If Not IsDBNull(drLectura.Item("cnewportal")) Then sNewPortal = drLectura.Item("cnewportal")
                If Not IsDBNull(drLectura.Item("cnewescalera")) Then sNewEscalera = drLectura.Item("cnewescalera")
                If Not IsDBNull(drLectura.Item("cnewpiso")) Then sNewPiso = drLectura.Item("cnewpiso")
                If Not IsDBNull(drLectura.Item("cnewpuerta")) Then sNewPuerta = drLectura.Item("cnewpuerta")

                ' The address parts are passed in fixed order, with three empty trailing
                ' arguments.
                Emplazamiento = F_Emplazamiento(sNewVia, sNewDireccion, sNewNumero, sNewPortal, sNewEscalera, sNewPiso, sNewPuerta, "", "", "")

                If Not IsDBNull(drLectura.Item("codpos")) Then CodigoPostal = drLectura.Item("codpos")
                If Not IsDBNull(drLectura.Item("municipio")) Then lblPoblacion = drLectura.Item("municipio")

                Info = ""

                ' The first line is built as "VISADO: x FECHA VISADO: y EXPEDIENTE: z", with each
                ' piece omitted when its column is NULL.
                If Not IsDBNull(drLectura.Item("codvisado")) Then
                    Info = "VISADO: " & drLectura.Item("codvisado")
                End If

                If Not IsDBNull(drLectura.Item("fechavisado")) Then
                    Info = Info & " FECHA VISADO: " & drLectura.Item("fechavisado")
                End If

                If Not IsDBNull(drLectura.Item("codexpediente")) Then
                    Info = Info & " EXPEDIENTE: " & drLectura.Item("codexpediente")
                End If

                ' Si existe la fecha de Certificado de FInal de OBra
                If IsDate(drLectura.Item("fechacertificado")) Then
                    ' IsDate returns False for DBNull and for values that cannot be read as dates,
                    ' so this single check covers both cases.
                    Info = Info & " FECHA C.F.O: " & Format(drLectura.Item("fechacertificado"), "dd/MM/yyyy")
                End If

                If Not IsDBNull(drLectura.Item("cestadodigital")) Then
                    Estado = F_EstadoContrato_1(drLectura.Item("cestadodigital"))
                    Info = Info & " ESTADO: " & Estado
                End If

                ' Defaults to PRESENCIAL and switches to DIGITAL only when cncontratoexportacion
                ' is non-null and greater than zero, for example 7 gives DIGITAL while 0 or NULL
                ' gives PRESENCIAL.
                sTipoLetra = " - PRESENCIAL"
                If Not IsDBNull(drLectura.Item("cncontratoexportacion")) Then
                    If drLectura.Item("cncontratoexportacion") > 0 Then
                        sTipoLetra = " - DIGITAL"
                    End If
                End If

                Info = Info & sTipoLetra

                If Not IsDBNull(drLectura.Item("clasetrabajo")) Then
                    Info = Info & vbCrLf & "TIPO INTERVENCIÓN: " & drLectura.Item("clasetrabajo")
                End If

                ' The location line depends only on the postcode, so an address without codpos is
                ' not printed even though Emplazamiento was built.
                If CodigoPostal <> "" Then
                    Info = Info & vbCrLf & "EMPLAZAMIENTO: " & Emplazamiento & " COD.POBLA.: " & CodigoPostal & " MUNICIPIO: " & lblPoblacion
                End If

                If Not IsDBNull(drLectura.Item("presupuesto")) Then
                    ' VB Format uses the current culture's separators; for example 1234.5 becomes
                    ' "1,234.50 €" under an English culture.
                    Info = Info & vbCrLf & "P.E.M.: " & Format(drLectura.Item("presupuesto"), "##,##0.00 €")
                End If

                If Not IsDBNull(drLectura.Item("supertotal")) Then
                    Info = Info & " SUPERFICIE: " & Format(drLectura.Item("supertotal"), "##,##0.00")
                End If

                If Not IsDBNull(drLectura.Item("volumen")) Then
                    Info = Info & " VOLUMEN: " & Format(drLectura.Item("volumen"), "##,##0.00")
                End If

                If Not IsDBNull(drLectura.Item("nviviendas")) Then
                    Info = Info & " Nº VIV.: " & drLectura.Item("nviviendas")
                End If

                If Not IsDBNull(drLectura.Item("tipointervencionprofesional")) Then
                    Info = Info & " TI.: " & drLectura.Item("tipointervencionprofesional")
                End If

                If Not IsDBNull(drLectura.Item("tipoobra")) Then
                    Info = Info & " TO.: " & drLectura.Item("tipoobra")
                End If

                If Not IsDBNull(drLectura.Item("DestinoPrincipal")) Then
                    Info = Info & vbCrLf & "DESTINO PRINCIPAL: " & UCase(drLectura.Item("DestinoPrincipal"))
                End If

                '    ' =========================================================
                '    ' ABRIMOS TABLAlECTURAAUX PARA LEER LOS TITULARES
                '    ' =========================================================
                ordSQL = "SELECT nombre, cif FROM propietarios, contratadopor WHERE cporpropietario=codpropietario AND cporcontrato=" & drLectura.Item("ncontrato")

                ' Each visado runs its own owners query, keyed on the contract number taken from
                ' the main row.
                cmdLecturaAux = New SqlClient.SqlCommand(ordSQL, cn)
                dtLecturaAux = New DataTable
                dtLecturaAux.Load(cmdLecturaAux.ExecuteReader)
                dtLecturaAux.TableName = "TABLALECTURAaux"

                CadenaPropietario = ""
                cadenaComa = ""
                ' Owners are joined into one string such as "ANA (X1) - LUIS (Y2)".
                For Each drLecturaAux As DataRow In dtLecturaAux.Rows
                    If Not IsDBNull(drLecturaAux.Item("nombre")) Then CadenaPropietario = CadenaPropietario & cadenaComa & Trim(drLecturaAux.Item("nombre"))
                    If Not IsDBNull(drLecturaAux.Item("cif")) Then CadenaPropietario = CadenaPropietario & " (" & Trim(drLecturaAux.Item("cif")) & ")"

                    ' cadenaComa is empty for the first owner and " - " afterwards, so the
                    ' separator appears only between names.
                    cadenaComa = " - "
                Next

                cmdLecturaAux = Nothing
                dtLecturaAux = Nothing

                ' Info holds vbCrLf breaks, so this single paragraph spans several lines, each
                ' with leading 15.
                paragraph = New Paragraph(15, Info, Arial_8)
                paragraph.Alignment = Element.ALIGN_LEFT
                documento.Add(paragraph)

                paragraph = New Paragraph(15, "PROPIETARIO: " & CadenaPropietario, Arial_8)
                paragraph.Alignment = Element.ALIGN_LEFT
                documento.Add(paragraph)


                '    ' ====================================================================================================================
                '    ' TOMAMOS LOS COLEGIADO, AUTOR O DIRECTOR DE EJECUCIÓN DE OBRA
                '    ' ====================================================================================================================
                ordSQL = "Select ccolegiadooficial,nombre,conmusat,musaatplus,porcentage,ccolegiado1,ccolegiado2,ccolegiado3,ccolegiado4,ccolegiado5,cPorcentaje1,cPorcentaje2,cPorcentaje3,cPorcentaje4,cPorcentaje5 from COLEGIADOS, CONTRATOSCOLEGIADOS WHERE ccolegiado=cccolegiado and cncontrato=" & drLectura.Item("ncontrato")

                ' Each joined row pairs a collegiate with that contract's share data, including up
                ' to five linked collegiate codes and their percentages.
                cmdLecturaAux = New SqlClient.SqlCommand(ordSQL, cn)
                dtLecturaAux = New DataTable

                dtLecturaAux.Load(cmdLecturaAux.ExecuteReader)
                dtLecturaAux.TableName = "TABLALECTURAaux"

                For Each drLecturaAux As DataRow In dtLecturaAux.Rows

                    ' pasa records whether any linked collegiate line was printed; it decides
                    ' whether this collegiate is printed on its own afterwards.
                    pasa = False
                    ConMusat = False
                    PorcentajeSocio = 0

                    CadenaSocied = ""

                    If IsNumeric(drLecturaAux.Item("porcentage")) Then PorcentajeSocio = drLecturaAux.Item("porcentage")

                    If Not IsDBNull(drLecturaAux.Item("ccolegiadooficial")) Then CadenaSocied = "(" & drLecturaAux.Item("ccolegiadooficial") & ") "
                    If Not IsDBNull(drLecturaAux.Item("nombre")) Then CadenaSocied = CadenaSocied & Trim(drLecturaAux.Item("nombre"))

                    ' The line reads like "(123) NAME 50 %". The share shown here is 0 unless
                    ' porcentage is numeric.
                    CadenaSocied = CadenaSocied & " " & PorcentajeSocio & " %"

                    ' The " - CON SRC" suffix is added only when conmusat is non-null and true.
                    If Not IsDBNull(drLecturaAux.Item("conmusat")) Then
                        If drLecturaAux.Item("conmusat") Then
                            CadenaSocied = CadenaSocied & " - CON SRC"
                        End If
                    End If

                    '        ' =========================================================
                    '        ' ABRIMOS TABLALECTURAAUX2 PARA LEER LOS COLEGIADO SOCIEDADES
                    '        ' =========================================================
                    For NumVis = 1 To 5
                        ' Resultado becomes True only when the lookup below returns at least one
                        ' row, so codes with no matching colegiados row print nothing.
                        Resultado = False
                        ' The column names are built at run time, from ccolegiado1 to ccolegiado5;
                        ' a NULL or zero code is skipped.
                        If Not IsDBNull(drLecturaAux.Item("ccolegiado" & NumVis)) Then
                            If drLecturaAux.Item("ccolegiado" & NumVis) <> 0 Then

                                ordSQL = "SELECT ccolegiadooficial,nombre,conmusat,musaatplus FROM colegiados WHERE ccolegiado=" & drLecturaAux.Item("ccolegiado" & NumVis)

                                cmdLecturaAux1 = New SqlClient.SqlCommand(ordSQL, cn)
                                dtLecturaAux2 = New DataTable

                                dtLecturaAux2.Load(cmdLecturaAux1.ExecuteReader)
                                dtLecturaAux2.TableName = "TABLALECTURAaux2"

                                ' PorcCalculoS2 is reset for each slot, so a non-numeric
                                ' cporcentajeN shows 0 % rather than the previous slot's value.
                                PorcCalculoS2 = 0
                                CadenaColeg = ""
                                For Each drLecturaAux2 As DataRow In dtLecturaAux2.Rows
                                    ' The linked collegiate's share is a percentage of the
                                    ' parent's share, rounded to two decimals; for example a
                                    ' parent at 50 with cPorcentaje2 at 40 gives 50*40/100 = 20.
                                    If IsNumeric(drLecturaAux.Item("cporcentaje" & NumVis)) Then PorcCalculoS2 = Math.Round(PorcentajeSocio * drLecturaAux.Item("cporcentaje" & NumVis) / 100, 2)

                                    If Not IsDBNull(drLecturaAux2.Item("ccolegiadooficial")) Then CadenaColeg = "(" & drLecturaAux2.Item("ccolegiadooficial") & ") "
                                    If Not IsDBNull(drLecturaAux2.Item("nombre")) Then CadenaColeg = CadenaColeg & Trim(drLecturaAux2.Item("nombre"))

                                    ' This produces a line such as "(456) NAME 20 %".
                                    CadenaColeg = CadenaColeg & " " & PorcCalculoS2 & " %"

                                    Resultado = True
                                    If Not IsDBNull(drLecturaAux2.Item("conmusat")) Then
                                        If drLecturaAux2.Item("conmusat") Then
                                            CadenaColeg = CadenaColeg & " - CON SRC"
                                        End If
                                    End If

                                Next

                                cmdLecturaAux1 = Nothing
                                dtLecturaAux2 = Nothing

                                ' Appends the parent's full line, so the printed text reads
                                ' "COLEGIADO: (456) NAME 20 % - SOCIEDAD: (123) NAME 50 %".
                                CadenaColeg = CadenaColeg & " - SOCIEDAD: " & CadenaSocied

                                ' Only a successful lookup prints a line, and each printed linked
                                ' collegiate becomes a separate paragraph with 5 points of space
                                ' after it.
                                If Resultado = True Then

                                    paragraph = New Paragraph(15, "COLEGIADO: " & CadenaColeg, Arial_8)
                                    paragraph.Alignment = Element.ALIGN_LEFT
                                    paragraph.SpacingAfter = 5
                                    documento.Add(paragraph)

                                    ' A single printed linked line is enough to suppress the
                                    ' fallback line below.
                                    pasa = True
                                End If

                            End If
                        End If
                    Next

                    '    ' =========================================================
                    '    ' SI NO HAY COLEGIADOS DE LA SOCIEDAD
                    '    ' =========================================================

                    If Not pasa Then

                        ' With no linked collegiates printed, the collegiate's own line is
                        ' printed, without a SOCIEDAD suffix.
                        paragraph = New Paragraph(15, "COLEGIADO: " & CadenaSocied, Arial_8)
                        paragraph.Alignment = Element.ALIGN_LEFT
                        paragraph.SpacingAfter = 5
                        documento.Add(paragraph)

                    End If

                Next

                ' These references are cleared here, after all collegiates of the visado are done.
                cmdLecturaAux = Nothing
                dtLecturaAux = Nothing


                ' Añadimos la linea
                documento.Add(separator)

            Next

            ' All rows are written by now; the remaining steps finish the PDF.
            dtLectura = Nothing
            cmdLectura = Nothing

            ' The writer is flushed before the document is closed, so all buffered content is
            ' written before the PDF is finalised.
            archivo.Flush()
            documento.Close()
            archivo = Nothing

            documento = Nothing


            ' Starting a file path uses the shell's association for .pdf, so the default viewer
            ' opens the finished listing.
            Process.Start(Salida)

        Catch ex As Exception
            ' On failure, closing the stream releases the lock that FileShare.None placed on the
            ' temporary file.
            If flujo IsNot Nothing Then flujo.Close()
            ' The error is stored with the code "Incidencia-185.1" and never re-thrown, so callers
            ' see no exception and no PDF opens.
            funcionesGenerales.AlmacenarERROR("Incidencia-185.1", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
        End Try


    End Sub

End Module

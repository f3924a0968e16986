' Builds and opens a PDF that lists contracts visaed between two dates, limited to the
' professionals whose coverage is marked MUSAAT. One query reads the contracts joined with their
' statistics. For each contract, a second query collects the owners, and a third reads each
' professional on the contract with up to five collaborator slots, each looked up separately. An
' entry (file data, owners, professional) is written for each collaborator with MUSAAT. If none
' was written, the main professional's entry is written when the main professional has MUSAAT.
' Failures are logged and the output stream is closed.
Imports System.Math
Imports System.Data.SqlClient
Imports System.IO

Imports Newtonsoft.Json
Imports ClosedXML.Excel

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw
Imports iTextSharp.text.html
Imports System
Imports System.Web

Partial Module funcionesContratos

#Region "Incidencia 2018.02.21.- parVisados"

    ''' <summary>
    ''' Uses the shared connection cn, which must already be open. The two dates go to SQL as string
    ''' parameters and appear verbatim in the subtitle, and BETWEEN includes both ends.
    ''' </summary>
    Public Sub imprimir_PunteoVisados(ByVal vFecha1 As String, ByVal vFecha2 As String)

        Dim rsAux As New DataTable
        Dim rsAux2 As New DataTable
        Dim rsAux3 As New DataTable

        Dim sSQL As String = ""

        Dim Titulo As String = "LISTADO DE PUNTEO DE VISADO"
        Dim Subtitulo As String = "Fecha Visado desde: " & vFecha1 & " hasta " & vFecha2

        Dim expediente As String = ""
        Dim vPropietario As String = ""
        Dim mc1 As String = ""

        Dim vCP As String = ""

        Dim vArgumento As String = ""
        Dim vPorcentajeColaborador As Double = 0.0
        Dim vPorcentajeColegio As Double = 0.0

        Dim hayMusaat As Boolean = False
        Dim cabeceraEscrita As Boolean = False

        Dim pdfDoc As Document = Nothing
        Dim fsPdf As FileStream = Nothing

        Try

            ' Contracts are matched to statistics through ncontrato=encontrato, and ordering by
            ' CodExpediente fixes the order of the entries in the report.
            sSQL = "SELECT ncontrato,CodExpediente,fechavisado,codpos,presupuesto,supertotal,nviviendas,tipointervencionprofesional,tipoobra FROM contratos, estadistica WHERE ncontrato=encontrato and fechavisado between @fecha1 and @fecha2 " & "ORDER BY CodExpediente"
            Dim comando As New SqlCommand(sSQL, cn)
            comando.Parameters.AddWithValue("@fecha1", vFecha1)
            comando.Parameters.AddWithValue("@fecha2", vFecha2)
            rsAux = New DataTable
            rsAux.Load(comando.ExecuteReader)
            rsAux.TableName = "TABLALECTURA"

            Dim fichero As String = NuevoFicheroTemporal("pdf")

            ' A4 page with 36-point margins on every side.
            pdfDoc = New Document(PageSize.A4, 36, 36, 36, 36)
            fsPdf = New FileStream(fichero, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim pdfWrite As PdfWriter = PdfWriter.GetInstance(pdfDoc, fsPdf)
            Dim event_Encabezado_Pie As New Encabezado_Pie()
            ' The page event is attached before Open so it applies from the first page onwards.
            pdfWrite.PageEvent = event_Encabezado_Pie
            pdfDoc.Open()

            ' An empty paragraph plus a newline only adds vertical space above the title.
            Dim parrafo As Paragraph = New Paragraph(15, "")
            parrafo.Alignment = Element.ALIGN_LEFT
            pdfDoc.Add(parrafo)
            pdfDoc.Add(Chunk.NEWLINE)

            parrafo = New Paragraph(15, Titulo, Arial_15b)
            parrafo.Alignment = Element.ALIGN_CENTER
            pdfDoc.Add(parrafo)
            pdfDoc.Add(Chunk.NEWLINE)

            parrafo = New Paragraph(15, Subtitulo, Arial_12b)
            parrafo.Alignment = Element.ALIGN_CENTER
            pdfDoc.Add(parrafo)
            pdfDoc.Add(Chunk.NEWLINE)

            ' Solid rule with thickness 0.5, full width and offset -15. The dotted separator is
            ' reused after every entry.
            Dim lineSeparator As New LineSeparator(0.5, 100.0, ColorNegro, Element.ALIGN_CENTER, -15)
            Dim lineSeparatorPunteado As New DottedLineSeparator()
            pdfDoc.Add(lineSeparator)
            pdfDoc.Add(Chunk.NEWLINE)

            For Each row As DataRow In rsAux.Rows

                ' Single quotes in the postal code are doubled so the value stays inside the SQL
                ' string literal.
                vCP = LanzarSQL_String("SELECT cp FROM pueblos WHERE cp='" & Replace(row("codpos").ToString(), "'", "''") & "'", "cn")

                ' expediente is rebuilt from empty for each contract, and every null column just
                ' leaves its label out.
                expediente = ""
                If Not IsDBNull(row("codexpediente")) Then
                    expediente = "EXPEDIENTE: " & row("codexpediente")
                End If

                If Not IsDBNull(row("fechavisado")) Then
                    expediente = expediente & " FECHA VISADO: " & row("fechavisado")
                End If

                ' The population line is skipped only when the lookup returns the literal text
                ' "NULL".
                If vCP <> "NULL" Then
                    expediente = expediente & vbCrLf & "COD.POBLA.: " & vCP
                End If

                If Not IsDBNull(row("presupuesto")) Then
                    ' Group and decimal separators follow the current culture; for example, 1234.5
                    ' becomes 1,234.50 € with comma grouping.
                    expediente = expediente & " P.E.M.: " & Format(row("presupuesto"), "##,##0.00 €")
                End If

                If Not IsDBNull(row("supertotal")) Then
                    expediente = expediente & " SUPERFICIE: " & Format(row("supertotal"), "##,##0.00")
                End If

                If Not IsDBNull(row("nviviendas")) Then
                    expediente = expediente & " Nº VIV.: " & row("nviviendas")
                End If

                If Not IsDBNull(row("tipointervencionprofesional")) Then
                    expediente = expediente & " TI.: " & row("tipointervencionprofesional")
                End If

                If Not IsDBNull(row("tipoobra")) Then
                    expediente = expediente & " TO.: " & row("tipoobra")
                End If

                sSQL = "SELECT nombre, cif FROM propietarios, contratadopor WHERE cporpropietario=codpropietario AND cporcontrato=@ncontrato"
                Dim comando2 As New SqlCommand(sSQL, cn)
                comando2.Parameters.AddWithValue("@ncontrato", row("ncontrato"))
                rsAux2 = New DataTable
                rsAux2.Load(comando2.ExecuteReader)
                rsAux2.TableName = "TABLALECTURAaux"

                ' mc1 starts empty and becomes " - " after the first owner, so two owners come out
                ' as "NAME1 (CIF1) - NAME2". A CIF is appended even when its name is null.
                vPropietario = ""
                mc1 = ""

                For Each row2 As DataRow In rsAux2.Rows

                    If Not IsDBNull(row2("nombre")) Then
                        vPropietario = vPropietario & mc1 & Trim(row2("nombre"))
                    End If
                    If Not IsDBNull(row2("cif")) Then
                        vPropietario = vPropietario & " (" & Trim(row2("cif")) & ")"
                    End If

                    mc1 = " - "

                Next

                rsAux2 = Nothing
                comando2 = Nothing

                ' One row per professional on the contract, each carrying the main percentage and
                ' five collaborator code/percentage slot pairs.
                sSQL = "Select ccolegiadooficial,nombre,conmusat,musaatplus,porcentage,ccolegiado1,ccolegiado2,ccolegiado3,ccolegiado4,ccolegiado5,cPorcentaje1,cPorcentaje2,cPorcentaje3,cPorcentaje4,cPorcentaje5 from COLEGIADOS, CONTRATOSCOLEGIADOS WHERE ccolegiado=cccolegiado and cncontrato=@ncontrato"
                comando2 = New SqlCommand(sSQL, cn)
                comando2.Parameters.AddWithValue("@ncontrato", row("ncontrato"))
                rsAux2 = New DataTable
                rsAux2.Load(comando2.ExecuteReader)
                rsAux2.TableName = "TABLALECTURAaux"

                For Each row2 As DataRow In rsAux2.Rows

                    ' Both flags are reset per professional, so a collaborator entry written for
                    ' one professional does not suppress another's fallback.
                    cabeceraEscrita = False

                    hayMusaat = False
                    vPorcentajeColegio = 0

                    ' A non-numeric or null percentage leaves the main share at 0.
                    If IsNumeric(row2("porcentage")) Then

                        vPorcentajeColegio = row2("porcentage")

                    End If

                    vArgumento = ""
                    If Not IsDBNull(row2("ccolegiadooficial")) Then
                        vArgumento = "(" & row2("ccolegiadooficial") & ") "
                    End If

                    If Not IsDBNull(row2("nombre")) Then
                        vArgumento = vArgumento & Trim(row2("nombre"))
                    End If


                    ' Produces text like "(123) NAME 50 %", where the percentage prints in its
                    ' plain numeric form.
                    vArgumento = vArgumento & " " & vPorcentajeColegio & " %"

                    If Not IsDBNull(row2("conmusat")) Then
                        ' conmusat is converted implicitly to Boolean. The musaatplus comparison
                        ' is case-insensitive because UCase is applied first.
                        If row2("conmusat") Then
                            If Not IsDBNull(row2("musaatplus")) Then
                                If UCase(row2("musaatplus")) = "MUSAAT" Then
                                    hayMusaat = True
                                End If
                            End If
                        End If
                    End If

                    ' The collaborator loop overwrites hayMusaat and vArgumento, so the main
                    ' professional's values are saved here and restored after the loop.
                    Dim hayMusaatColegio As Boolean = hayMusaat
                    Dim vArgumentoColegio As String = vArgumento

                    For k As Integer = 1 To 5

                        If Not IsDBNull(row2("ccolegiado" & k)) Then
                            ' A slot code of 0 marks an empty slot and is skipped without a query.
                            If row2("ccolegiado" & k) <> 0 Then

                                sSQL = "SELECT ccolegiadooficial,nombre,conmusat,musaatplus FROM colegiados WHERE ccolegiado=@ccolegiado"
                                Dim comando4 As New SqlCommand(sSQL, cn)
                                comando4.Parameters.AddWithValue("@ccolegiado", row2("ccolegiado" & k))
                                rsAux3 = New DataTable
                                rsAux3.Load(comando4.ExecuteReader)
                                rsAux3.TableName = "TABLALECTURAaux2"

                                For Each row3 As DataRow In rsAux3.Rows

                                    vPorcentajeColaborador = 0
                                    ' A collaborator's share is a percentage of the main share.
                                    ' For example, a main share of 60 with a slot percentage of 25
                                    ' gives Round(60*25/100, 2) = 15. A non-numeric slot
                                    ' percentage gives 0.
                                    If IsNumeric(row2("cporcentaje" & k)) Then

                                        vPorcentajeColaborador = Round(vPorcentajeColegio * row2("cporcentaje" & k) / 100, 2)

                                    End If

                                    vArgumento = ""
                                    If Not IsDBNull(row3("ccolegiadooficial")) Then
                                        vArgumento = "(" & row3("ccolegiadooficial") & ") "
                                    End If

                                    If Not IsDBNull(row3("nombre")) Then
                                        vArgumento = vArgumento & Trim(row3("nombre"))
                                    End If

                                    vArgumento = vArgumento & " " & vPorcentajeColaborador & " %"

                                    ' The flag is reset for each row read, so the last row
                                    ' returned for this collaborator code decides it.
                                    hayMusaat = False

                                    If Not IsDBNull(row3("conmusat")) Then
                                        If row3("conmusat") Then
                                            If Not IsDBNull(row3("musaatplus")) Then
                                                If UCase(row3("musaatplus")) = "MUSAAT" Then
                                                    hayMusaat = True
                                                End If
                                            End If
                                        End If
                                    End If

                                Next

                                rsAux3 = Nothing
                                comando4 = Nothing

                                ' The collaborator's own MUSAAT flag decides this entry, which
                                ' repeats the contract and owner lines with the collaborator's
                                ' text and share.
                                If hayMusaat Then
                                    parrafo = New Paragraph(15, expediente, Arial_8)
                                    parrafo.Alignment = Element.ALIGN_LEFT
                                    pdfDoc.Add(parrafo)

                                    parrafo = New Paragraph(15, "PROPIETARIO: " & vPropietario, Arial_8)
                                    parrafo.Alignment = Element.ALIGN_LEFT
                                    pdfDoc.Add(parrafo)

                                    parrafo = New Paragraph(15, "COLEGIADO: " & vArgumento, Arial_8)
                                    parrafo.Alignment = Element.ALIGN_LEFT
                                    parrafo.SpacingAfter = 5
                                    pdfDoc.Add(parrafo)

                                    pdfDoc.Add(lineSeparatorPunteado)
                                    ' Marks that at least one collaborator entry exists for this
                                    ' professional, which suppresses the fallback below.
                                    cabeceraEscrita = True

                                End If

                            End If
                        End If

                    Next

                    hayMusaat = hayMusaatColegio
                    vArgumento = vArgumentoColegio

                    ' Fallback entry for when no collaborator entry was written for this row; it
                    ' uses the main professional's coverage and text.
                    If Not cabeceraEscrita Then
                        ' Uses the restored main flag, so a professional without MUSAAT and
                        ' without qualifying collaborators writes nothing.
                        If hayMusaat Then
                            parrafo = New Paragraph(15, expediente, Arial_8)
                            parrafo.Alignment = Element.ALIGN_LEFT
                            pdfDoc.Add(parrafo)

                            parrafo = New Paragraph(15, "PROPIETARIO: " & vPropietario, Arial_8)
                            parrafo.Alignment = Element.ALIGN_LEFT
                            pdfDoc.Add(parrafo)

                            parrafo = New Paragraph(15, "COLEGIADO: " & vArgumento, Arial_8)
                            parrafo.Alignment = Element.ALIGN_LEFT
                            parrafo.SpacingAfter = 5
                            pdfDoc.Add(parrafo)

                            pdfDoc.Add(lineSeparatorPunteado)
                        End If
                    End If


                Next

                rsAux2 = Nothing
                comando2 = Nothing

            Next


            rsAux = Nothing
            comando = Nothing

            ' Closing the document writes the final PDF structure to the file, which must happen
            ' before the file is opened.
            pdfWrite.Flush()
            pdfDoc.Close()

            pdfWrite = Nothing
            pdfDoc = Nothing

            ' Opens the finished file with the program associated with PDF files.
            Process.Start(fichero)

        Catch ex As Exception
            ' The error is logged under a fixed code, and the stream is closed if it was created.
            ' The report is not opened in this case.
            AlmacenarERROR("Incidencia-XX", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
            If fsPdf IsNot Nothing Then fsPdf.Close()
        End Try

    End Sub

#End Region

End Module

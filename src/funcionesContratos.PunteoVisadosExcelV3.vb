' Builds an Excel listing of contracts whose fechavisado falls between two dates and leaves it
' open in a visible Excel instance for the user. A main query joins contratos with estadistica.
' For each contract, a second query gathers its owners, and a third gathers its colegiados. For
' each colegiado, up to five linked codes are looked up one by one in colegiados. All rows go to
' one sheet through a single counter, i, which each section advances before the next one writes.
' Any exception is logged and swallowed, and a still-hidden Excel instance is shut down.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports ClosedXML.Excel
Imports System.Deployment.Application
Imports Newtonsoft.Json
Imports System.Math
Imports iTextSharp.text.html

Partial Module funcionesContratos
    Public Sub imprimir_PunteoVisados_Excel_v3(ByVal vFecha1 As String, ByVal vFecha2 As String)
        AlmacenarERROR("Incidencia-no se usa", "", "fbusquedacon - imprimir_ListadosPunteo", False)
        ' Declared outside the Try so the Catch block can still reach the Excel instance and quit
        ' it if it is still hidden.
        Dim objetoExcel As Object = Nothing
        Try

            Dim vfilaActual As Integer
            Dim vrs As DataTable
            Dim vrs1 As DataTable
            Dim vrs2 As DataTable

            Dim vcmdAux As SqlCommand
            Dim vcmdAux2 As SqlCommand
            Dim vcmdAux3 As SqlCommand

            ' libro and hoja are late-bound COM objects, so every member call on them is resolved
            ' at run time and misspellings only fail when executed.
            Dim libro As Object
            Dim hoja As Object

            Dim i As Integer
            Dim j As Integer
            Dim cestado As Boolean
            Dim cestado2 As Boolean
            Dim vSQL As String
            Dim vSQL2 As String
            Dim vSQL3 As String

            vfilaActual = 0

            ' Data starts at row 6. Row 3 holds the title, and rows 1 to 5 are otherwise left as
            ' the template has them.
            i = 6

            Dim vNVia As String = ""
            Dim vNDireccion As String = ""
            Dim vNNumero As String = ""
            Dim vNPortal As String = ""
            Dim vNEscalera As String = ""
            Dim vNPiso As String = ""
            Dim vNPuerta As String = ""

            Dim cEmplazamiento As String = ""
            Dim cCodpostal As String = ""
            Dim cMunicipio As String = ""
            Dim cPropietarios As String = ""
            Dim cSeparador As String = ""

            Dim cTipoEntrada As String
            Dim cColegiadosSoc As String
            Dim cColegiadosPorcentages As String = ""

            Dim cPorcent As Double = 0
            Dim cColegiado As String = ""

            vrs = New DataTable
            vrs1 = New DataTable

            objetoExcel = CreateObject("Excel.Application")

            ' Workbooks.Add with a file path creates a new unsaved workbook based on that file, so
            ' the template file itself is never written to.
            libro = objetoExcel.Workbooks.Add(G_PathReportsNET + "listado3.xls")

            hoja = libro.ActiveSheet

            hoja.Cells(3, 1).Font.Bold = True
            hoja.Cells(3, 1) = "LISTADO DE PUNTEO DE VISADO ENTRE LAS FECHAS " & vFecha1 & " - " & vFecha2

            ' BETWEEN includes both end dates. Ordering by CodVisado descending puts the highest
            ' visado codes at the top of the sheet.
            vSQL = "SELECT ncontrato,CodExpediente,CodVisado,fechavisado,codpos,presupuesto,supertotal,volumen,nviviendas,clasetrabajo,tipointervencionprofesional,tipoobra, " & _
                " CnewVia, CnewDireccion, CnewNumero, CnewPortal, CnewEscalera, CnewPiso, CnewPuerta, Municipio, " & _
                " usoedificio, cestadodigital, fechacertificado,cncontratoexportacion,DestinoPrincipal " & _
            " FROM contratos, estadistica " & _
        " WHERE ncontrato=encontrato and fechavisado between @fecha1 and @fecha2 ORDER BY CodVisado DESC"

            vcmdAux = New SqlCommand(vSQL, cn)
            ' AddWithValue with Nothing leaves the parameter without a value and the command
            ' fails, so a missing date is sent as an empty string instead.
            vcmdAux.Parameters.AddWithValue("@fecha1", If(vFecha1, ""))
            vcmdAux.Parameters.AddWithValue("@fecha2", If(vFecha2, ""))

            vrs = New DataTable
            vrs.Load(vcmdAux.ExecuteReader)
            vrs.TableName = "TABLALECTURA"

            For Each row As DataRow In vrs.Rows
                ' The address and location variables outlive the loop, so they are reset for each
                ' contract. Otherwise a null column would keep the previous contract's value.
                vNVia = ""
                vNDireccion = ""
                vNNumero = ""
                vNPortal = ""
                vNEscalera = ""
                vNPiso = ""
                vNPuerta = ""
                cCodpostal = ""
                cMunicipio = ""

                If IsDBNull(row.Item("codexpediente")) = False Then
                    hoja.Cells(i, 1).value = row.Item("codexpediente")
                End If
                If IsDBNull(row.Item("codVISADO")) = False Then
                    hoja.Cells(i, 2).value = row.Item("codVISADO")
                End If
                ' IsDate also rejects DBNull, so a missing or non-date value leaves the column
                ' blank instead of raising an error.
                If IsDate(row.Item("fechavisado")) = True Then
                    hoja.Cells(i, 3).value = Format(row.Item("fechavisado"), "dd/MM/yyyy")
                End If
                If IsDate(row.Item("fechacertificado")) = True Then
                    hoja.Cells(i, 4).value = Format(row.Item("fechacertificado"), "dd/MM/yyyy")
                End If

                If IsDBNull(row.Item("cestadodigital")) = False Then
                    hoja.Cells(i, 5).value = F_EstadoContrato_1(row.Item("cestadodigital"))
                End If
                ' Entry type defaults to PRESENCIAL. Only a non-null cncontratoexportacion greater
                ' than zero turns it into DIGITAL, so zero or a negative value stays PRESENCIAL.
                cTipoEntrada = "PRESENCIAL"
                If IsDBNull(row.Item("cncontratoexportacion")) = False Then
                    If row.Item("cncontratoexportacion") > 0 Then
                        cTipoEntrada = "DIGITAL"
                    End If
                End If
                hoja.Cells(i, 6).Value = cTipoEntrada


                If IsDBNull(row.Item("cnewvia")) = False Then
                    vNVia = row.Item("cnewvia")
                End If
                If IsDBNull(row.Item("cnewDireccion")) = False Then
                    vNDireccion = row.Item("cnewDireccion")
                End If
                If IsDBNull(row.Item("cnewnumero")) = False Then
                    vNNumero = row.Item("cnewnumero")
                End If
                If IsDBNull(row.Item("cnewportal")) = False Then
                    vNPortal = row.Item("cnewportal")
                End If
                If IsDBNull(row.Item("cnewescalera")) = False Then
                    vNEscalera = row.Item("cnewescalera")
                End If
                If IsDBNull(row.Item("cnewpiso")) = False Then
                    vNPiso = row.Item("cnewpiso")
                End If
                If IsDBNull(row.Item("cnewpuerta")) = False Then
                    vNPuerta = row.Item("cnewpuerta")
                End If

                ' The seven address parts go to F_Emplazamiento, and its three remaining arguments
                ' are passed as empty strings.
                cEmplazamiento = F_Emplazamiento(vNVia, vNDireccion, vNNumero, vNPortal, vNEscalera, vNPiso, vNPuerta, "", "", "")
                If IsDBNull(row.Item("codpos")) = False Then
                    cCodpostal = row.Item("codpos")
                End If
                If IsDBNull(row.Item("municipio")) = False Then
                    cMunicipio = row.Item("municipio")
                End If

                ' Columns 7 to 9 are filled only when a postal code exists. A contract with a
                ' municipality but no postal code gets no address, postal code or municipality at
                ' all.
                If cCodpostal <> "" Then
                    hoja.Cells(i, 7).value = cEmplazamiento
                    hoja.Cells(i, 8).value = cCodpostal
                    hoja.Cells(i, 9).value = cMunicipio
                End If

                If IsDBNull(row.Item("presupuesto")) = False Then
                    ' Format returns text using the current culture's separators. For example,
                    ' 1234.5 becomes "1,234.50 €" or "1.234,50 €", so the cell may hold a string
                    ' rather than a number.
                    hoja.Cells(i, 10).value = Format(row.Item("presupuesto"), "##,##0.00 €")
                End If
                If IsDBNull(row.Item("supertotal")) = False Then
                    hoja.Cells(i, 11).value = Format(row.Item("supertotal"), "##,##0.00")
                End If
                If IsDBNull(row.Item("volumen")) = False Then
                    hoja.Cells(i, 12).value = Format(row.Item("volumen"), "##,##0.00")
                End If
                If IsDBNull(row.Item("nviviendas")) = False Then
                    hoja.Cells(i, 13).value = row.Item("nviviendas")
                End If
                If IsDBNull(row.Item("tipointervencionprofesional")) = False Then
                    hoja.Cells(i, 14).value = row.Item("tipointervencionprofesional")
                End If
                If IsDBNull(row.Item("tipoobra")) = False Then
                    hoja.Cells(i, 15).value = row.Item("tipoobra")
                End If
                If IsDBNull(row.Item("DestinoPrincipal")) = False Then
                    hoja.Cells(i, 16).value = UCase(row.Item("DestinoPrincipal"))
                End If
                If IsDBNull(row.Item("clasetrabajo")) = False Then
                    hoja.Cells(i, 17).value = row.Item("clasetrabajo")
                End If
                ' Each contract takes the details row, the owners row and one or more member
                ' rows.
                i = i + 1


                ' The owners query runs once per contract, with ncontrato passed as a parameter.
                vSQL2 = "SELECT nombre, cif" & _
            " FROM propietarios, contratadopor" & _
        " WHERE cporpropietario=codpropietario AND cporcontrato=@ncontrato"
                vcmdAux2 = New SqlCommand(vSQL2, cn)
                vcmdAux2.Parameters.AddWithValue("@ncontrato", row.Item("ncontrato"))

                vrs1 = New DataTable
                vrs1.Load(vcmdAux2.ExecuteReader)
                vrs1.TableName = "TABLALECTURAaux"
                cPropietarios = ""
                cSeparador = ""
                ' Owners are joined with " - ", and each CIF is added in brackets after its name.
                ' For example, A with CIF X followed by B with no CIF gives "A (X) - B". The
                ' separator is set even when nombre is null, so the text can begin with " (X)".
                For Each row1 As DataRow In vrs1.Rows
                    If IsDBNull(row1.Item("nombre")) = False Then
                        cPropietarios = cPropietarios & cSeparador & Trim(row1.Item("nombre"))
                    End If
                    If IsDBNull(row1.Item("cif")) = False Then
                        cPropietarios = cPropietarios & " (" & Trim(row1.Item("cif")) & ")"
                    End If

                    cSeparador = " - "

                Next
                vrs1 = Nothing
                vcmdAux2 = Nothing


                ' The owners row is written for every contract, even when no owners were found, in
                ' which case column 3 holds an empty string.
                hoja.Cells(i, 2).Font.Bold = True
                hoja.Cells(i, 2).Value = "PROPIETARIO: "
                hoja.Cells(i, 3).Value = cPropietarios
                i = i + 1


                ' Each colegiado row carries its own percentage and up to five linked codes
                ' (ccolegiado1 to 5), each with a matching share (cPorcentaje1 to 5).
                vSQL2 = "Select ccolegiadooficial,nombre,conmusat,musaatplus,porcentage,ccolegiado1,ccolegiado2,ccolegiado3,ccolegiado4,ccolegiado5," & _
             "cPorcentaje1,cPorcentaje2,cPorcentaje3,cPorcentaje4,cPorcentaje5" & _
             " from COLEGIADOS, CONTRATOSCOLEGIADOS" & _
             " WHERE ccolegiado=cccolegiado and cncontrato=@ncontrato"

                vcmdAux2 = New SqlCommand(vSQL2, cn)
                vcmdAux2.Parameters.AddWithValue("@ncontrato", row.Item("ncontrato"))

                vrs1 = New DataTable
                vrs1.Load(vcmdAux2.ExecuteReader)
                vrs1.TableName = "TABLALECTURAaux"
                ' vHayFila tells whether this contract already has a COLEGIADO row. The first one
                ' is written at the current i, and later ones move down first, so i ends on the
                ' last row written.
                Dim vHayFila As Boolean = False
                For Each row1 As DataRow In vrs1.Rows
                    cestado = False
                    cestado2 = False
                    cColegiadosSoc = ""
                    cColegiadosPorcentages = ""
                    ' A non-numeric or null porcentage leaves the text empty, so the label shows
                    ' just " %".
                    If IsNumeric(row1.Item("porcentage")) = True Then
                        cColegiadosPorcentages = row1.Item("porcentage")
                    End If

                    If IsDBNull(row1.Item("ccolegiadooficial")) = False Then
                        cColegiadosSoc = "(" & row1.Item("ccolegiadooficial") & ") "
                    End If
                    If IsDBNull(row1.Item("nombre")) = False Then
                        cColegiadosSoc = cColegiadosSoc & Trim(row1.Item("nombre"))
                    End If
                    ' Example: code 123, name PEREZ and 50 give "(123) PEREZ 50 %".
                    cColegiadosSoc = cColegiadosSoc & " " & cColegiadosPorcentages & " %"
                    If IsDBNull(row1.Item("conmusat")) = False Then
                        If row1.Item("conmusat") = True Then
                            cColegiadosSoc = cColegiadosSoc & " - CON SRC"
                        End If
                    End If
                    ' Slots 1 to 5 are checked in turn, and a null or zero code is skipped without
                    ' a query.
                    For j = 1 To 5

                        If IsDBNull(row1.Item("ccolegiado" & j)) = False Then
                            If row1.Item("ccolegiado" & j) <> 0 Then


                                vSQL3 = "SELECT ccolegiadooficial,nombre,conmusat,musaatplus " & _
                                 "FROM colegiados " & _
             "WHERE ccolegiado=@ccolegiado"

                                vcmdAux3 = New SqlCommand(vSQL3, cn)
                                vcmdAux3.Parameters.AddWithValue("@ccolegiado", row1.Item("ccolegiado" & j))

                                vrs2 = New DataTable
                                vrs2.Load(vcmdAux3.ExecuteReader)
                                vrs2.TableName = "TABLALECTURAaux2"
                                cPorcent = 0
                                cColegiado = ""
                                cestado2 = False
                                For Each row2 As DataRow In vrs2.Rows
                                    ' The linked share is the colegiado's percentage times the
                                    ' slot percentage divided by 100, rounded to 2 places. For
                                    ' example, 50 and 40 give 20. If either value is non-numeric,
                                    ' it stays 0.
                                    If IsNumeric(row1.Item("cporcentaje" & j)) = True AndAlso IsNumeric(cColegiadosPorcentages) Then
                                        cPorcent = Math.Round(cColegiadosPorcentages * row1.Item("cporcentaje" & j) / 100, 2)
                                    End If
                                    If IsDBNull(row2.Item("ccolegiadooficial")) = False Then
                                        cColegiado = "(" & row2.Item("ccolegiadooficial") & ") "
                                    End If
                                    If IsDBNull(row2.Item("nombre")) = False Then
                                        cColegiado = cColegiado & Trim(row2.Item("nombre"))
                                    End If
                                    cColegiado = cColegiado & " " & cPorcent & " %"
                                    cestado = True
                                    cestado2 = True
                                    If IsDBNull(row2.Item("conmusat")) = False Then
                                        If row2.Item("conmusat") = True Then
                                            cColegiado = cColegiado & " - CON SRC"
                                        End If
                                    End If
                                Next
                                ' The colegiado's own text is appended after " - SOCIEDAD: ", but
                                ' the result is written only if the lookup returned at least one
                                ' row.
                                cColegiado = cColegiado & " - SOCIEDAD: " & cColegiadosSoc
                                vrs2 = Nothing
                                vcmdAux3 = Nothing
                                ' Every resolved individual gets its own row.
                                If cestado2 = True Then
                                    If vHayFila Then i = i + 1
                                    hoja.Cells(i, 2).Font.Bold = True
                                    hoja.Cells(i, 2).Value = "COLEGIADO: "
                                    hoja.Cells(i, 3).Value = cColegiado
                                    cestado = True
                                    vHayFila = True
                                End If
                            End If
                        End If

                    Next
                    ' When no linked code resolved to a row, the colegiado's own text is written
                    ' as the member row instead.
                    If Not cestado Then

                        If vHayFila Then i = i + 1
                        hoja.Cells(i, 2).Font.Bold = True
                        hoja.Cells(i, 2).Value = "COLEGIADO: "
                        hoja.Cells(i, 3).Value = cColegiadosSoc
                        vHayFila = True
                    End If

                Next
                vrs1 = Nothing
                vcmdAux2 = Nothing
                ' This moves i past the last member row. A contract with no colegiados at all
                ' leaves one empty row, because i already pointed past the owners row.
                i = i + 1

            Next

            vrs = Nothing
            vcmdAux = Nothing

            ' This clears the formatting from the first unused row down to row 3000 across columns
            ' A to Q. Rows below 3000 keep whatever the template had.
            hoja.Range("A" & i & ":Q3000").ClearFormats()

            objetoExcel.Columns("G:G").AutoFit()
            objetoExcel.Columns("I:Q").AutoFit()
            ' Once Excel is visible, the Catch block no longer quits it, so an error after this
            ' point leaves the workbook open.
            objetoExcel.Visible = True

            ' The references are dropped without calling Quit, so Excel stays open and in the
            ' user's hands.
            libro = Nothing
            objetoExcel = Nothing


        Catch ex As System.Exception

            ' Errors are logged but not rethrown, so the caller gets no failure signal. A hidden
            ' Excel instance created before the error is quit.
            AlmacenarERROR("Incidencia-185.2", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
            If objetoExcel IsNot Nothing Then
                Try
                    ' DisplayAlerts is turned off so Quit does not stop to ask about saving the
                    ' new workbook. The empty inner Catch ignores failures from an instance that
                    ' is already unusable.
                    If Not objetoExcel.Visible Then
                        objetoExcel.DisplayAlerts = False
                        objetoExcel.Quit()
                    End If
                Catch
                End Try
                objetoExcel = Nothing
            End If

        End Try

    End Sub


End Module

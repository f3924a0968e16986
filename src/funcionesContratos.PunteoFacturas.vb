' Builds an Excel report of invoice and credit-note totals for a date range, one line per invoice.
' A single SQL query unions, for each year in the range, a per-year invoice table and its
' credit-note table, grouping line amounts by invoice. Each resulting row is then enriched through
' separate queries on the shared connection cn: the colegiado or client name, the contract's work
' type and file codes, and the paid flag from remesas. The sheet is formatted, saved to a
' temporary .xls file and left open in a visible Excel. Lookup failures are logged per row, and
' any other failure aborts the report.
Partial Module funcionesContratos

    Public Sub imprimir_PunteoFacturas_v1(vFecha1 As String, vFecha2 As String)
        Dim dtLista As New DataTable
        Dim dtColegiados As New DataTable
        Dim rL As DataRow
        Dim rLLinea As DataRow
        Dim i As Integer
        Dim sInstruccion As String
        Dim sCli As String

        Dim sqCommand As SqlClient.SqlCommand
        Dim sqCommand1 As SqlClient.SqlCommand

        Dim vVentana, titulo, NewFile, ssql As String

        'ROW 1

        titulo = "LISTADO DE PUNTEO DE FACTURACIÓN (LINEAS F Y FR) DESDE: " & vFecha1 & " HASTA " & vFecha2
        ' Holds the invoice table name for the year being added to the query.
        Dim vTable As String

        ' Each year from that of vFecha1 to that of vFecha2 has its own invoice and credit-note table.
        Dim vTableAb As String

        i = 0
        Dim appEXCEL As Object = Nothing

        Try

            ' The literal tablaOrigen column tags each row with its source table. It feeds the
            ' section break and the remesas lookup. ORDER BY tablaOrigen puts invoice rows before
            ' credit-note rows, because after FACTVARIOSCUOTA the year's digits sort before
            ' ABONOS.
            sInstruccion = ""
            ' Both end years are included, so a range spanning two consecutive years gives four
            ' SELECTs. If vFecha2 is in an earlier year than vFecha1, the loop adds nothing and
            ' the text is only the ORDER BY clause, so execution fails into the outer Catch.
            For anio As Integer = Year(CDate(vFecha1)) To Year(CDate(vFecha2))
                vTable = "FACTVARIOSCUOTA" & anio
                vTableAb = "FACTVARIOSCUOTAABONOS" & anio
                sInstruccion = sInstruccion & If(sInstruccion = "", "", "UNION ") & "SELECT '" & vTable & "' as tablaOrigen, NUMFACT, fecha, CODCOLEGIADO,[FVCCliente], sum(IMPORTE) AS TOTAL,  pagado, FVCcontabilizada,FVCformapago,numcontrato " &
                " FROM  " & vTable &
                " WHERE   fecha between @fecha1 and @fecha2" &
                " GROUP BY NUMFACT,fecha,CODCOLEGIADO,[FVCCliente],  pagado, FVCcontabilizada,FVCformapago,numcontrato " &
            "UNION " &
            "SELECT '" & vTableAb & "' as tablaOrigen, NUMFACT, fecha, CODCOLEGIADO,[FVCCliente], sum(IMPORTE) AS TOTAL,  pagado, FVCcontabilizada,FVCformapago,numcontrato " &
                " FROM  " & vTableAb &
                " WHERE   fecha between @fecha1 and @fecha2" &
                " GROUP BY NUMFACT,fecha,CODCOLEGIADO,[FVCCliente],  pagado, FVCcontabilizada,FVCformapago,numcontrato "
            Next
            ' UNION drops duplicate rows, but rows from different tables never match because
            ' tablaOrigen differs.
            sInstruccion = sInstruccion & "ORDER BY tablaOrigen, numfact asc"

            Dim vL As Boolean
            Dim sLinea As String

            sqCommand = New SqlClient.SqlCommand(sInstruccion, cn)
            ' The dates are passed as strings, so SQL Server converts them when comparing with
            ' fecha. A Nothing argument becomes an empty string.
            sqCommand.Parameters.AddWithValue("@fecha1", If(vFecha1, ""))
            sqCommand.Parameters.AddWithValue("@fecha2", If(vFecha2, ""))

            dtLista = New DataTable
            ' ExecuteReader needs cn to be open already. The whole result is copied into dtLista
            ' before any Excel work starts.
            dtLista.Load(sqCommand.ExecuteReader)
            dtLista.TableName = "TABLALECTURA"

            'definir archivo Excel

            NewFile = NuevoFicheroTemporal("xls")


            Dim libro, Hoja As Object
            ' Excel is late-bound through COM, so the members called on appEXCEL, libro and Hoja
            ' are resolved at run time.
            appEXCEL = CreateObject("Excel.Application")
            libro = appEXCEL.Workbooks.Add()
            Hoja = libro.ActiveSheet
            With Hoja
                .Cells(1, 1) = titulo
                .Cells(2, 1) = "Nº Factura"
                .Cells(2, 2) = "Fecha"
                .Cells(2, 3) = "Nº col."
                .Cells(2, 4) = "Nombre colegiado"
                .Cells(2, 5) = "Trabajo"
                .Cells(2, 6) = "Importe"
                .Cells(2, 7) = "Pagado"
                .Cells(2, 8) = "Contabilizado"
                .Cells(2, 9) = "Forma de Pago"

                .Cells(2, 10) = "Contrato"
                .Cells(2, 11) = "Visado"

            End With
            Dim nFila As Integer
            ' Rows 1 and 2 hold the title and the column headings, so data starts at row 3. nFila
            ' advances once per invoice, plus once for the credit-note heading.
            nFila = 3

            For Each rL In dtLista.Rows
                ' The heading row goes in once, when the rows pass from invoices to credit notes
                ' after the first data row. If only credit notes fall in the range, they start at
                ' row 3 with no heading.
                If nFila > 3 And InStr(sLinea, "ABONOS") = 0 And InStr(rL("tablaOrigen"), "ABONOS") > 0 Then
                    Hoja.Cells(nFila, 1).value = "FACTURACION ABONOS"
                    Hoja.Cells(nFila, 1).font.bold = True
                    nFila = nFila + 1
                End If

                Hoja.Cells(nFila, 1).value = rL("Numfact")
                Hoja.Cells(nFila, 2).value = rL("fecha")

                Dim vImporte As Double
                vImporte = 0
                ' A non-numeric or null total is written as 0.
                If IsNumeric(rL.Item("total")) Then vImporte = rL.Item("total")

                ' Adds VAT at the percentage G_IVA, so a total of 100 with G_IVA of 21 gives 121.
                ' The cell gets the raw Double, which the column number format displays later.
                vImporte = vImporte + (vImporte * G_IVA / 100)

                Dim sImpor As String

                sImpor = Format(vImporte, "##,##0.00")


                Hoja.Cells(nFila, 6).value = vImporte

                vL = False
                ' A nonzero numeric FVCCliente overwrites the colegiado query, so when both codes
                ' are present the row shows the client. For a colegiado, the code shown is
                ' ccolegiadooficial, aliased as codigo.
                If IsNumeric(rL.Item("CODCOLEGIADO")) Then
                    sInstruccion = "Select ccolegiado,ccolegiadooficial as codigo, nombre from colegiados where ccolegiado = " & rL.Item("CODCOLEGIADO")
                End If
                If IsNumeric(rL.Item("FVCCliente")) Then
                    If rL.Item("FVCCliente") <> 0 Then
                        sInstruccion = "Select  ccliente as codigo, nombre from clientes where ccliente = " & rL.Item("FVCCliente")
                        vL = True
                    End If
                End If

                Dim snombre, sCodi As String
                snombre = ""
                sCodi = ""
                Try
                    sqCommand = New SqlClient.SqlCommand(sInstruccion, cn)
                    dtColegiados = New DataTable
                    dtColegiados.Load(sqCommand.ExecuteReader)
                    ' If several rows match, the last one's code and name are kept. If none match,
                    ' both stay blank.
                    For Each r As DataRow In dtColegiados.Rows
                        sCodi = r.Item("codigo")
                        snombre = r.Item("nombre")
                    Next
                    dtColegiados = Nothing
                    sqCommand1 = Nothing
                Catch ex As Exception
                    AlmacenarERROR("Incidencia-272-2", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
                End Try
                ' vL marks that the code came from clientes, so it can be told apart from a
                ' colegiado number.
                If vL Then
                    sCodi = "Cliente: " & sCodi
                End If
                Hoja.Cells(nFila, 3).value = sCodi
                Hoja.Cells(nFila, 4).value = snombre

                ' Only a positive numeric contract number is looked up. Otherwise columns 5, 10
                ' and 11 stay empty.
                If IsNumeric(rL.Item("numcontrato")) Then
                    If rL.Item("numcontrato") > 0 Then
                        Try

                            sInstruccion = "Select clasetrabajo, codexpediente,codvisado,cctp,cchkredap from contratos where ncontrato = " & rL.Item("numcontrato")
                            sqCommand1 = New SqlClient.SqlCommand(sInstruccion, cn)
                            dtColegiados = New DataTable
                            dtColegiados.Load(sqCommand1.ExecuteReader)
                            For Each r As DataRow In dtColegiados.Rows
                                sImpor = ""
                                ' sImpor is reset for each contract row, so no prefix carries
                                ' over. The cctp check runs second and therefore wins: a contract
                                ' with both cchkredap and cctp true shows "VISADO: " before its
                                ' work class.
                                If Not IsDBNull(r.Item("cchkredap")) Then
                                    If r.Item("cchkredap") Then sImpor = "REGISTRO: "
                                End If
                                If Not IsDBNull(r.Item("cctp")) Then
                                    If r.Item("cctp") Then sImpor = "VISADO: "
                                End If
                                Hoja.Cells(nFila, 5).value = sImpor & r.Item("clasetrabajo")
                                Hoja.Cells(nFila, 10).value = r.Item("codexpediente")
                                Hoja.Cells(nFila, 11).value = r.Item("codvisado")
                            Next

                            dtColegiados = Nothing
                            sqCommand1 = Nothing
                        Catch ex As Exception
                            AlmacenarERROR("Incidencia-272-3", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
                        End Try
                    End If
                End If

                'Vemos la ficha rs de receptor

                Dim vRpagado As String
                vRpagado = "No"
                Try
                    ' The payment is matched by source table name plus invoice number, so equal
                    ' NUMFACT values in different yearly tables stay apart.
                    sInstruccion = "Select rpagado from remesas where rlinea=@rlinea and rclavefactura=@rclavefactura"

                    sqCommand1 = New SqlClient.SqlCommand(sInstruccion, cn)
                    sqCommand1.Parameters.AddWithValue("@rlinea", rL.Item("tablaOrigen"))
                    sqCommand1.Parameters.AddWithValue("@rclavefactura", rL.Item("Numfact"))
                    dtColegiados = New DataTable
                    dtColegiados.Load(sqCommand1.ExecuteReader)
                    ' Any matching remesa with rpagado true marks the invoice "Sí". No match, or
                    ' only false or null values, leaves "No". This column comes from remesas, not
                    ' from the invoice's own pagado column.
                    For Each r As DataRow In dtColegiados.Rows
                        If Not IsDBNull(r.Item("rpagado")) Then
                            If r.Item("rpagado") Then
                                vRpagado = "Sí"
                            End If
                        End If
                    Next
                    dtColegiados = Nothing
                    sqCommand1 = Nothing
                Catch ex As Exception
                    AlmacenarERROR("Incidencia-272-4", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
                End Try

                Hoja.Cells(nFila, 7).value = vRpagado
                Dim vCon As String
                vCon = "No"
                ' A null FVCcontabilizada counts as not posted.
                If Not IsDBNull(rL.Item("FVCcontabilizada")) Then
                    If rL.Item("FVCcontabilizada") Then
                        vCon = "Si"
                    End If
                End If
                Hoja.Cells(nFila, 8).value = vCon
                Hoja.Cells(nFila, 9).value = rL.Item("FVCformapago")

                ' Remembers this row's source table so the next row can detect the change from
                ' invoices to credit notes.
                sLinea = rL("tablaOrigen")

                nFila = nFila + 1
            Next

            dtLista = Nothing
            sqCommand = Nothing

            Dim cont As Integer

            ' Column 1 is left out of autofit and fixed at width 10, so the long title in A1 does
            ' not widen it.
            For cont = 2 To 11
                Hoja.columns(cont).autofit()
            Next
            Hoja.Range("A1:K2").font.bold = True
            Hoja.columns(1).columnwidth = 10
            Hoja.columns(3).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
            Hoja.columns(6).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
            ' Displays the VAT-inclusive amounts with a thousands separator and two decimals.
            Hoja.columns(6).numberformat = "#,##0.00"

            ' Suppresses Excel prompts, such as an overwrite confirmation, that could otherwise
            ' stop SaveAs waiting on a dialog.
            appEXCEL.Application.DisplayAlerts = False
            libro.SaveAs(NewFile, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)
            ' Excel is left running and visible so the user gets the saved workbook. Only the
            ' local references are released.
            appEXCEL.Visible = True

            libro = Nothing
            appEXCEL = Nothing

        Catch ex As Exception
            MsgBox("Incidencia, no se pudo generar el listado", MsgBoxStyle.Exclamation)
            AlmacenarERROR("Incidencia-272-1", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
            ' appEXCEL is still Nothing here if the failure happened before Excel was created.
            CerrarExcel(appEXCEL)
            Exit Sub
        End Try


    End Sub

End Module

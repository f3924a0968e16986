' Builds a yearly Excel listing from the informacion_347.xls template and returns the path of the
' template copy. It lists colegiados and clientes whose combined MUSAATGG and MUSAATGR amounts for
' the year typed in finicio are above 3005.06. imprimirlistadoAGENCIA fills sheet 347_VENTAS
' through late-bound Excel automation in two passes, first colegiados and then clientes. Both
' passes share the row counter contador and the accumulators base1T, base2T and totalT. For each
' record the annual sum of importe plus its iva percentage decides whether it gets a row, and each
' such row holds the annual total and four quarterly totals. The year must be four digits before
' any query runs, and any failure is caught, Excel is closed and the error is logged.
Partial Public Class econ_mod347
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns NOMFILE, the template copy's path, whether or not the sheet gets filled. Each record
    ''' costs two queries for the annual check, and eight more when it qualifies (one per quarter
    ''' and table), so run time grows with the number of colegiados and clientes.
    ''' </summary>
    Private Function imprimirlistadoAGENCIA() As String
        Dim NOMFILE, nomfichero As String
        Dim appExcel As Object
        Dim libro As Object
        Dim hoja As Object
        Dim sql, ssql As String
        Dim miComando As SqlClient.SqlCommand
        Dim dt, dtClientes As DataTable
        Dim dr As DataRow
        Dim fechainicio, fechafin As Date
        ' base1T accumulates MUSAATGG amounts and base2T MUSAATGR amounts for the record and
        ' period being worked on, and totalT holds their sum. All three are reset between periods
        ' because every quarter reuses them.
        Dim base1T, iva1T, total1T, base2T, iva2T, total2T, totalT As Double 'Totales
        Dim base1, iva1, total1, base2, iva2, total2, total As Double
        ' drCli walks the colegiados table and later the clientes table, drFac reads MUSAATGG rows
        ' and drRec reads MUSAATGR rows.
        Dim drFac, drRec, drCli As DataRow
        ' Next sheet row to write. It is set to 11 inside the Try and advanced only when a record
        ' is written, so client rows follow the last colegiado row with no gap.
        Dim contador As Integer = 0

        ' The wait cursor stays on until either the end of the Try or the Catch, and both of those
        ' restore the default.
        Me.Cursor = Cursors.WaitCursor

        ' The template name is concatenated directly onto G_PathReportsNET with no separator added
        ' here. The path CopiaPlantilla returns is what Excel opens below and what the function
        ' returns.
        NOMFILE = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "informacion_347.xls", "xls")

        ' Assigned before the Try so the caller receives the path even when the Catch runs.
        imprimirlistadoAGENCIA = NOMFILE

        Try

            dtClientes = New DataTable
            dt = New DataTable
            ' Row 11 is the first row written with record data, while rows 4 and 5 of column 2
            ' take the company and year headers.
            contador = 11

            ' Excel is driven late-bound through COM, so members such as Workbooks.add and Cells
            ' are resolved only at run time and any mismatch surfaces as an exception caught
            ' below. It stays hidden while cells are filled and is shown at the end; on success
            ' this method does not close it.
            appExcel = CreateObject("Excel.Application")
            ' Workbooks.Add with a file path creates a new workbook based on that file, so the
            ' filled workbook is a new, unsaved one rather than the copy itself.
            libro = appExcel.Workbooks.add(NOMFILE)
            ' Worksheets is read from the application, so it resolves against the workbook just
            ' added, which is the active one. A template without a 347_VENTAS sheet throws here.
            hoja = appExcel.Worksheets("347_VENTAS")
            appExcel.Visible = False

            ' Header cells: the selected company text goes in row 4 and the year text in row 5,
            ' both in column 2.
            hoja.Cells(4, 2) = cmbEmpresa.Text
            hoja.Cells(5, 2) = finicio.Text

            ' Only exactly four digits pass; two digits or surrounding spaces fail. The year text
            ' is concatenated into table names (MUSAATGG or MUSAATGR followed by the four digits)
            ' and into every date bound below. A failure throws ArgumentException, which the Catch
            ' handles.
            If Not System.Text.RegularExpressions.Regex.IsMatch(finicio.Text, "^\d{4}$") Then
                Throw New ArgumentException("Año no válido: " & finicio.Text)
            End If

            '------------------COLEGIADOS----------------------------------------


            sql = " SELECT  CCOLEGIADO, NOMBRE, DNI, CCOLEGIADOOFICIAL,CP" _
            & " from colegiados  ORDER BY CCOLEGIADO"

            ' Reads every colegiado in code order and loads all rows into dt before the loop
            ' starts issuing its own per-record commands.
            miComando = New SqlClient.SqlCommand(sql, cn)
            dt = New DataTable
            dt.Load(miComando.ExecuteReader())
            dt.TableName = "TABLALECTURA"

            ' With no colegiados the whole pass is skipped, and contador stays at 11 for the
            ' client pass.
            If dt.Rows.Count > 0 Then
                For Each drCli In dt.Rows
                    ' Per-record reset so one colegiado's amounts never carry into the next.
                    base1T = 0
                    base1 = 0
                    base2T = 0
                    base2 = 0
                    totalT = 0


                    ' Records with code 0 are skipped; the comparison is late-bound against the
                    ' field value.
                    If drCli("ccolegiado") <> 0 Then

                        ' Annual MUSAATGG amount for this colegiado, counting only rows whose
                        ' fvccliente is 0. Rows carrying a client code are picked up in the client
                        ' pass, which filters on fvccliente alone.
                        ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " And fvccliente=0"
                        miComando = New SqlClient.SqlCommand(ssql, cn)
                        dtClientes = New DataTable
                        dtClientes.Load(miComando.ExecuteReader())
                        dtClientes.TableName = "TABLALECTURA"

                        ' An empty result leaves base1T at 0, so a colegiado with no rows can only
                        ' qualify through MUSAATGR.
                        If dtClientes.Rows.Count > 0 Then
                            For Each drFac In dtClientes.Rows
                                ' Rows with a null importe contribute nothing.
                                If Not IsDBNull(drFac("importe1")) Then
                                    ' Each row contributes importe plus its iva percentage of
                                    ' importe, and only the tax part is rounded to two decimals by
                                    ' Format before being added back as a number. Example: importe
                                    ' 100 with iva 21 gives 100 + 21.00 = 121. Importe 10.005 with
                                    ' iva 21 gives 10.005 + 2.10 = 12.105, which is rounded only
                                    ' when the sum is formatted after the loop.
                                    base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                    base1T += base1
                                End If
                            Next
                        End If
                        ' The running sum is rounded to two decimals by formatting it as text and
                        ' assigning it back to the Double, e.g. a sum of 250.123 is stored as
                        ' 250.12.
                        base1T = Format((base1T), "0.00")
                        ' Dropping both references lets the same variables be reused for the
                        ' MUSAATGR query that follows.
                        dtClientes = Nothing
                        miComando = Nothing

                        ' Same calculation over the year's MUSAATGR table, with the same
                        ' fvccliente = 0 filter, summed into base2T.
                        ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " And fvccliente=0"
                        miComando = New SqlClient.SqlCommand(ssql, cn)
                        dtClientes = New DataTable
                        dtClientes.Load(miComando.ExecuteReader())
                        dtClientes.TableName = "TABLALECTURA"

                        If dtClientes.Rows.Count > 0 Then
                            For Each drRec In dtClientes.Rows
                                If Not IsDBNull(drRec("importe2")) Then
                                    base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                    base2T += base2
                                End If
                            Next
                        End If
                        base2T = Format((base2T), "0.00")
                        dtClientes = Nothing
                        miComando = Nothing

                        ' Annual total across both tables, rounded once more. For example, base1T
                        ' 2000.00 and base2T 1005.07 give 3005.07.
                        totalT = base1T + base2T
                        totalT = Format((totalT), "0.00")

                        ' Only records whose rounded annual total is strictly above 3005.06 get a
                        ' row: 3005.07 from the example qualifies, while exactly 3005.06 does not.
                        ' Records at or below the threshold cost only the two annual queries.
                        If totalT > 3005.06 Then

                            ' Row layout: column 1 official colegiado code, 2 name, 3 DNI, 4 CP, 5
                            ' annual total, 6 to 9 the quarterly totals, 10 the letter B. The
                            ' order in which cells are written within the row does not matter.
                            hoja.Cells(contador, 1) = drCli("CCOLEGIADOOFICIAL")
                            hoja.Cells(contador, 3) = drCli("DNI") ' CampoAdaptado
                            hoja.Cells(contador, 2) = drCli("NOMBRE")
                            hoja.Cells(contador, 4) = drCli("CP")
                            hoja.Cells(contador, 5) = totalT

                            ' The annual total is already in column 5, so the accumulators restart
                            ' at zero before the first quarter; without this reset the first
                            ' quarter would include the whole year.
                            base1T = 0
                            base2T = 0
                            totalT = 0

                            '---ENERO - FEBRERO - MARZO--
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"
                            ' The query just built adds inclusive fecha bounds from the first of
                            ' January to the last of March of the chosen year. They are written as
                            ' day/month/year text literals that the server converts to dates.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ' MUSAATGR counterpart for the same first quarter and the same
                            ' colegiado filter.
                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")

                            ' First-quarter total goes to column 6. The quarterly columns come
                            ' from their own queries and roundings, separately from the annual
                            ' figure in column 5.
                            hoja.Cells(contador, 6) = totalT

                            ' Reset before the second quarter; the same reset separates every pair
                            ' of quarters.
                            base1T = 0
                            base2T = 0
                            totalT = 0

                            '-----ABRIL - MAYO - JUNIO
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " " _
                            & " And fvccliente=0 and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"
                            ' The query just built covers April to June inclusive from MUSAATGG,
                            ' for column 7.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ' MUSAATGR counterpart for April to June.
                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " " _
                            & " And fvccliente=0 and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")

                            ' Second-quarter total to column 7.
                            hoja.Cells(contador, 7) = totalT

                            base1T = 0
                            base2T = 0
                            totalT = 0

                            '----JULIO - AGOSTO - SEPTIEMBRE
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " " _
                            & " And fvccliente=0 and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"
                            ' The query just built covers July to September inclusive from
                            ' MUSAATGG, for column 8.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " " _
                            & " And fvccliente=0 and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")


                            ' Third-quarter total to column 8.
                            hoja.Cells(contador, 8) = totalT

                            base1T = 0
                            base2T = 0
                            totalT = 0

                            '---OCTUBRE - NOVIEMBRE - DICIEMBRE
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " " _
                            & "  And fvccliente=0 and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"
                            ' The query just built covers October to December inclusive from
                            ' MUSAATGG, for column 9.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where CODCOLEGIADO=" & drCli("CCOLEGIADO") & " " _
                            & " And fvccliente=0 and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")

                            ' Fourth-quarter total to column 9.
                            hoja.Cells(contador, 9) = totalT

                            ' Column 10 gets the constant B on every written row, for colegiados
                            ' and clientes alike.
                            hoja.Cells(contador, 10) = "B"

                            ' Advanced only after a full row is written, so the next qualifying
                            ' record of either pass lands on the next sheet row.
                            contador = contador + 1
                        End If

                    End If

                Next
            End If
            ' Releases the colegiados table; dt and miComando are reused for the client pass.
            dt = Nothing
            miComando = Nothing

            '-------------CLIENTES------------------------------------------


            sql = "SELECT  ccliente, NOMBRE, DNI, CP" _
                  & " from clientes ORDER BY ccliente"

            ' Client pass: reads every client in code order and applies the same annual check and
            ' quarterly breakdown, continuing at the current contador.
            miComando = New SqlClient.SqlCommand(sql, cn)
            dt = New DataTable
            dt.Load(miComando.ExecuteReader())
            dt.TableName = "TABLALECTURA"

            If dt.Rows.Count > 0 Then
                For Each drCli In dt.Rows
                    ' Per-client reset so no amounts carry over from the previous client or from
                    ' the colegiado pass.
                    base1T = 0
                    base1 = 0
                    base2 = 0
                    iva1 = 0
                    iva2 = 0
                    base2T = 0
                    total = 0
                    iva1T = 0
                    iva2T = 0
                    total1 = 0
                    total2 = 0
                    totalT = 0

                    ' Clients with code 0 are skipped, which also keeps the fvccliente = 0 rows
                    ' already counted under colegiados out of the client totals.
                    If drCli("ccliente") <> 0 Then

                        ' Unlike the colegiado pass there is no CODCOLEGIADO filter: every
                        ' MUSAATGG row of the year tagged with this client code counts, whichever
                        ' colegiado it belongs to.
                        ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where fvccliente=" & drCli("ccliente")
                        miComando = New SqlClient.SqlCommand(ssql, cn)
                        dtClientes = New DataTable
                        dtClientes.Load(miComando.ExecuteReader())
                        dtClientes.TableName = "TABLALECTURA"

                        If dtClientes.Rows.Count > 0 Then
                            For Each drFac In dtClientes.Rows
                                If Not IsDBNull(drFac("importe1")) Then
                                    base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                    base1T += base1
                                End If
                            Next
                        End If
                        base1T = Format((base1T), "0.00")
                        dtClientes = Nothing
                        miComando = Nothing

                        ' MUSAATGR amounts tagged with the same client code.
                        ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where fvccliente=" & drCli("ccliente")
                        miComando = New SqlClient.SqlCommand(ssql, cn)
                        dtClientes = New DataTable
                        dtClientes.Load(miComando.ExecuteReader())
                        dtClientes.TableName = "TABLALECTURA"

                        If dtClientes.Rows.Count > 0 Then
                            For Each drRec In dtClientes.Rows
                                If Not IsDBNull(drRec("importe2")) Then
                                    base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                    base2T += base2
                                End If
                            Next
                        End If
                        base2T = Format((base2T), "0.00")
                        dtClientes = Nothing
                        miComando = Nothing

                        ' For example, base1T 3000.00 and base2T 0 give 3000.00, which stays below
                        ' the threshold and writes nothing for this client.
                        totalT = base1T + base2T
                        totalT = Format((totalT), "0.00")

                        ' Same strict threshold as the colegiado pass.
                        If totalT > 3005.06 Then

                            ' Column 1 gets the client code prefixed with CL-, e.g. client 57
                            ' shows as CL-57, so client rows can be told apart from colegiado rows
                            ' in the same column.
                            hoja.Cells(contador, 1) = "CL-" & drCli("ccliente") 'CAMPOADAPTADO
                            hoja.Cells(contador, 3) = drCli("DNI")
                            hoja.Cells(contador, 2) = drCli("NOMBRE")
                            hoja.Cells(contador, 4) = drCli("CP")
                            hoja.Cells(contador, 5) = totalT

                            ' The annual total is already written, so everything is reset before
                            ' the quarters.
                            base1T = 0
                            base2T = 0
                            total = 0
                            iva1T = 0
                            iva2T = 0
                            base1 = 0
                            base2 = 0
                            iva1 = 0
                            iva2 = 0
                            totalT = 0

                            '---ENERO - FEBRERO - MARZO--
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where fvccliente=" & drCli("ccliente") & " and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"
                            ' January to March for this client, filtered only by fvccliente and
                            ' the inclusive date bounds.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where fvccliente=" & drCli("ccliente") & " and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")

                            ' First-quarter client total to column 6.
                            hoja.Cells(contador, 6) = totalT

                            ' Reset between quarters. totalT is not zeroed here, but it is
                            ' overwritten before its next use.
                            base1T = 0
                            base2T = 0
                            total = 0
                            iva1T = 0
                            iva2T = 0
                            base1 = 0
                            base2 = 0
                            iva1 = 0
                            iva2 = 0

                            '-----ABRIL - MAYO - JUNIO
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where fvccliente=" & drCli("ccliente") _
                            & " and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"
                            ' April to June for this client from MUSAATGG, for column 7.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where fvccliente=" & drCli("ccliente") _
                            & " and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")

                            ' Second-quarter client total to column 7.
                            hoja.Cells(contador, 7) = totalT

                            base1T = 0
                            base2T = 0
                            total = 0
                            iva1T = 0
                            iva2T = 0
                            base1 = 0
                            base2 = 0
                            iva1 = 0
                            iva2 = 0

                            '----JULIO - AGOSTO - SEPTIEMBRE
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where fvccliente=" & drCli("ccliente") _
                            & " and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"
                            ' July to September for this client from MUSAATGG, for column 8.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where fvccliente=" & drCli("ccliente") _
                            & " and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")


                            ' Third-quarter client total to column 8.
                            hoja.Cells(contador, 8) = totalT

                            base1T = 0
                            base2T = 0
                            total = 0
                            iva1T = 0
                            iva2T = 0
                            base1 = 0
                            base2 = 0
                            iva1 = 0
                            iva2 = 0

                            '---OCTUBRE - NOVIEMBRE - DICIEMBRE
                            ssql = "Select importe as importe1,iva from MUSAATGG" & finicio.Text & "  where fvccliente=" & drCli("ccliente") _
                            & " and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"
                            ' October to December for this client from MUSAATGG, for column 9.
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drFac In dtClientes.Rows
                                    If Not IsDBNull(drFac("importe1")) Then
                                        base1 = drFac("importe1") + Format((drFac("importe1") * drFac("iva") / 100), "0.00")
                                        base1T += base1
                                    End If
                                Next
                            End If
                            base1T = Format((base1T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            ssql = "Select importe as importe2,iva from MUSAATGR" & finicio.Text & "  where fvccliente=" & drCli("ccliente") _
                            & " and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"
                            miComando = New SqlClient.SqlCommand(ssql, cn)
                            dtClientes = New DataTable
                            dtClientes.Load(miComando.ExecuteReader())
                            dtClientes.TableName = "TABLALECTURA"

                            If dtClientes.Rows.Count > 0 Then
                                For Each drRec In dtClientes.Rows
                                    If Not IsDBNull(drRec("importe2")) Then
                                        base2 = drRec("importe2") + Format((drRec("importe2") * drRec("iva") / 100), "0.00")
                                        base2T += base2
                                    End If
                                Next
                            End If
                            base2T = Format((base2T), "0.00")
                            dtClientes = Nothing
                            miComando = Nothing

                            totalT = base1T + base2T
                            totalT = Format((totalT), "0.00")

                            ' Fourth-quarter client total to column 9.
                            hoja.Cells(contador, 9) = totalT

                            ' Same constant B as the colegiado rows.
                            hoja.Cells(contador, 10) = "B"

                            ' Moves to the next sheet row only for qualifying clients.
                            contador = contador + 1
                        End If

                    End If

                Next
            End If
            ' Releases the clientes table and the last command.
            dt = Nothing
            miComando = Nothing

            '--------------------FIN----------------------------------

            appExcel.Visible = True

            ' Reached only when both passes finish. Excel has just been made visible with the
            ' filled, unsaved workbook, and it is left open for the user.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Any failure lands here, whether the year check, a query, a conversion or Excel
            ' automation. Excel is closed through CerrarExcel before the user is told.
            CerrarExcel(appExcel)
            Me.Cursor = Cursors.Default
            ' The message always names NOMFILE, whatever actually failed.
            MsgBox("No puede abrirse el fichero: " & NOMFILE)
            ' Records ex.Message with the fixed code and location text. The function still returns
            ' NOMFILE, assigned before the Try.
            funcionesGenerales.AlmacenarERROR("Incidencia-cc2", ex.Message, "econ_mod347 - CmdImprimir_Click", False)
        End Try

    End Function


End Class

Imports System.Text.RegularExpressions

Partial Public Class econ_mod347
    Inherits Form

    ''' <summary>
    ''' Fills the model 347 sheet from the FUNDACIOND and FUNDACIONDR tables for the year typed in
    ''' finicio. Members come first, then clients, and each is listed only when the yearly total
    ''' with VAT exceeds 3005.06. Column 5 holds the yearly figure and columns 6 to 9 hold the four
    ''' quarters. The return value is the path of the copied template.
    ''' </summary>
    Private Function imprimirlistadoFUNDACION() As String
        ' Libro, hoja and ap are assigned only inside the Try. The Catch hands ap to CerrarExcel
        ' whatever point the failure was reached at.
        Dim Libro As Object
        Dim hoja As Object
        Dim ap As Object
        ' fila is the next sheet row to write. It is shared by the member pass and the client
        ' pass, so clients continue from wherever the members stopped.
        Dim fila As Integer
        Dim dsresultados As DataTable
        Dim dtresultados As DataTable
        Dim nombrearchivo As String
        ' The unsuffixed amounts belong to the member pass. importe1 and total1 collect FUNDACIOND
        ' lines, importe2 and total2 collect FUNDACIONDR lines, and totales holds their rounded
        ' sum for the year or for one quarter.
        Dim importe1 As Double
        Dim importe2 As Double
        Dim total1 As Double
        Dim total2 As Double
        Dim totales As Double
        ' cmdinsert runs the two list queries (members, then clients), and cmdlectura runs each
        ' per-table sum query. Both are rebuilt for every query rather than reused with new
        ' parameters.
        Dim cmdinsert As SqlClient.SqlCommand
        Dim cmdlectura As SqlClient.SqlCommand
        ' wsql holds a list query and wsql2 the current sum query. Both are plain text with the
        ' year and the code joined in.
        Dim wsql As String
        Dim wsql2 As String
        ' linea walks the members, lineaproveedor walks the clients, and lineacomunidad walks the
        ' invoice lines of every member sum query.
        Dim linea As DataRow
        Dim lineacomunidad As DataRow
        Dim lineaproveedor As DataRow
        ' The b-suffixed amounts belong to the client pass. importe1b and total1b collect
        ' FUNDACIOND lines, importe2b and total2b collect FUNDACIONDR lines, and totalesb holds
        ' their rounded sum.
        Dim importe1b As Double
        Dim importe2b As Double
        Dim importe3b As Double
        Dim importe4b As Double
        Dim total1b As Double
        Dim total2b As Double
        Dim total3b As Double
        Dim total4b As Double
        Dim total5b As Double
        Dim total6b As Double
        Dim total7b As Double
        Dim totalesb As Double
        ' linea1 to linea10 are each the loop variable of exactly one client sum query, in this
        ' order: year normal, year R, then Q1 to Q4, with the normal table before the R table.
        Dim linea1 As DataRow
        Dim linea2 As DataRow
        Dim linea3 As DataRow
        Dim linea4 As DataRow
        Dim linea5 As DataRow
        Dim linea6 As DataRow
        Dim linea7 As DataRow
        Dim linea8 As DataRow
        Dim linea9 As DataRow
        Dim linea10 As DataRow

        ' The cursor is restored on each of the three exits: the invalid-year return, the end of
        ' the Try and the Catch.
        Me.Cursor = Cursors.WaitCursor

        ' The template is copied before the year is checked, so a copy exists on disk even when
        ' the listing stops at once.
        nombrearchivo = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "informacion_347.xls", "xls")

        ' The copied path is the return value on every exit, including the invalid-year and
        ' exception paths.
        imprimirlistadoFUNDACION = nombrearchivo

        ' The year is spliced straight into table names and date literals below, so only digits
        ' are accepted. Anything else stops here, before Excel is started. The return value is
        ' already set, so the caller still gets the copied template path.
        If Not Regex.IsMatch(finicio.Text, "^\d+$") Then
            ' The message repeats the rejected text as typed. An empty field also fails "^\d+$"
            ' and is reported the same way.
            MsgBox("Ejercicio no válido: " & finicio.Text)
            Me.Cursor = Cursors.Default
            Exit Function
        End If

        ' From here on, a failure in any query or Excel call stops the whole listing. Nothing
        ' recovers per member, per client or per table, so rows already written stay only in the
        ' hidden workbook.
        Try

            ' These empty tables are placeholders. Every query below loads into a fresh DataTable
            ' of its own.
            dtresultados = New DataTable
            dsresultados = New DataTable

            ' Data rows start at row 11. fila is not reset between the member and client passes,
            ' so client rows follow directly after the last member row.
            fila = 11

            ' Excel is late bound, so every call on ap, Libro and hoja is resolved at run time.
            ' That needs Option Strict Off and an installed Excel. If Excel cannot be created, the
            ' failure lands in the Catch.
            ap = CreateObject("Excel.Application")

            ' Workbooks.Add with a file path opens a new, unsaved workbook based on that file, so
            ' the filling below does not write to the copy on disk.
            Libro = ap.Workbooks.add(nombrearchivo)

            ' The template must contain a sheet with this exact name, or this line throws.
            hoja = ap.Worksheets("347_VENTAS")

            ' Excel stays hidden while the cells are filled.
            ap.Visible = False

            ' Rows 4 and 5 of column 2 take the company and the year as typed.
            hoja.Cells(4, 2) = cmbEmpresa.Text
            hoja.Cells(5, 2) = finicio.Text

            ' Every member is read and tested one by one. The ORDER BY fixes the order in which
            ' listed members appear on the sheet.
            wsql = " SELECT  CCOLEGIADO, NOMBRE, DNI, CCOLEGIADOOFICIAL,CP from colegiados  ORDER BY CCOLEGIADO"

            ' The member list has no WHERE clause. Code 0 is filtered out inside the loop, not in
            ' SQL, so such rows are read and then ignored.
            cmdinsert = New SqlClient.SqlCommand(wsql, cn)

            dsresultados = New DataTable
            ' Load reads every member into memory first, so this reader is finished before the
            ' nested sum queries run on the same cn.
            dsresultados.Load(cmdinsert.ExecuteReader)
            dsresultados.TableName = "TABLALECTURA"

            ' With no members, the whole pass is skipped and fila stays at 11 for the first
            ' client.
            If dsresultados.Rows.Count > 0 Then
                For Each linea In dsresultados.Rows
                    ' All member accumulators are cleared for each member, so one member's sums
                    ' never carry into the next member's threshold test.
                    total1 = 0
                    importe1 = 0
                    total2 = 0
                    importe2 = 0
                    totales = 0

                    ' Members with code 0 are not processed at all, and no row is written for
                    ' them.
                    If linea("ccolegiado") <> 0 Then

                        ' FUNDACION y FUNDACION_R FACTURAS NORMALES
                        If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                            ' Member invoices are the rows whose fvccliente is 0. Client invoices
                            ' are selected by a non-zero fvccliente in the second pass, so no
                            ' invoice counts for both a member and a client.
                            wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & " And fvccliente=0"

                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            'FUNDACION
                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                            ' A fresh DataTable for each query keeps rows from the previous table
                            ' or member out of this sum.
                            dtresultados = New DataTable
                            dtresultados.Load(cmdlectura.ExecuteReader)
                            dtresultados.TableName = "TABLALECTURA"

                            ' An empty result leaves this total at 0, which can never pass the
                            ' threshold on its own.
                            If dtresultados.Rows.Count > 0 Then
                                For Each lineacomunidad In dtresultados.Rows
                                    ' Lines with a null importe are skipped and add nothing to the
                                    ' total.
                                    If Not IsDBNull(lineacomunidad("importe1")) Then
                                        ' VAT is worked out per invoice line and rounded to cents
                                        ' before it is added to the base. Format returns a String,
                                        ' but VB adds it as a number because the other operand is
                                        ' numeric. Example: importe 10.05 at iva 21 gives 2.1105,
                                        ' which rounds to "2.11", so the line counts as 12.16.
                                        importe1 = lineacomunidad("importe1") + Format((lineacomunidad("importe1") * lineacomunidad("iva")) / 100, "0.00")
                                        ' Each line is added with its rounded VAT already
                                        ' included. For example, three lines of 100 at iva 21 give
                                        ' total1 = 363.
                                        total1 = total1 + importe1
                                    End If
                                Next

                            End If
                            ' Rounds the running sum to cents. Assigning the Format string back to
                            ' a Double uses implicit conversion under the current culture, which
                            ' is the same culture Format used for the separator. This removes
                            ' binary drift before the comparison with 3005.06.
                            total1 = Format(total1, "0.00")

                            ' Clearing these references only drops the finished query objects. The
                            ' next query builds new ones.
                            dtresultados = Nothing
                            cmdlectura = Nothing
                        End If

                        ' The R table is summed into its own total and added to the normal
                        ' invoices at step 157. A year that has only one of the two tables still
                        ' produces figures.
                        If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then
                            ' The R table is read with the same member filter as the normal table,
                            ' against FUNDACIONDR for the same year. Its column is aliased
                            ' importe2 so the loop below reads it by that name.
                            wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & " And fvccliente=0"

                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            'FUNDACION R
                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                            ' As with the normal table, the R rows load into a new DataTable so
                            ' nothing from FUNDACIOND is mixed in.
                            dtresultados = New DataTable
                            dtresultados.Load(cmdlectura.ExecuteReader)
                            dtresultados.TableName = "TABLALECTURA"

                            If dtresultados.Rows.Count > 0 Then
                                For Each lineacomunidad In dtresultados.Rows
                                    ' Null importe lines in the R table are skipped, just as in
                                    ' the normal table.
                                    If Not IsDBNull(lineacomunidad("importe2")) Then
                                        importe2 = lineacomunidad("importe2") + Format((lineacomunidad("importe2") * lineacomunidad("iva")) / 100, "0.00")
                                        total2 = total2 + importe2
                                    End If
                                Next
                            End If
                            ' The R sum is rounded to cents on its own. An R table with no
                            ' matching rows leaves total2 at 0.
                            total2 = Format(total2, "0.00")

                            dtresultados = Nothing
                            cmdlectura = Nothing
                        End If

                        ' If neither table exists for the year, both halves stay 0 and the member
                        ' can never be listed.
                        totales = total1 + total2

                        ' Rounding again after the sum keeps the compared value in whole cents.
                        ' Example: 1500.10 plus 1505.00 gives 3005.10, which is listed.
                        totales = Format(totales, "0.00")

                        ' The test is strictly greater, so a total of exactly 3005.06 is not
                        ' listed. The compared figure is the rounded yearly sum of both tables,
                        ' VAT included.
                        If totales > 3005.06 Then
                            ' Columns 1 to 4 take the official code, name, DNI and CP. The cells
                            ' are set out of column order, which does not change what ends up in
                            ' each cell.
                            hoja.Cells(fila, 1) = linea("CCOLEGIADOOFICIAL")
                            hoja.Cells(fila, 3) = linea("DNI")
                            hoja.Cells(fila, 2) = linea("NOMBRE")
                            hoja.Cells(fila, 4) = linea("CP")
                            hoja.Cells(fila, 5) = totales

                            ' These totals are reset because the quarter queries reuse total1 and
                            ' total2. Without the reset, Q1 would include the yearly sum.
                            total1 = 0
                            total2 = 0
                            totales = 0

                            ' The quarter queries repeat the existence check, so a missing table
                            ' adds 0 to every quarter just as it did to the yearly sum.
                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Quarter ranges include both end dates and are written day first.
                                ' SQL Server reads such literals by the session date format, so
                                ' these queries depend on day-month-year order. Column 5 comes
                                ' from the unfiltered yearly query, while columns 6 to 9 count
                                ' only rows whose fecha falls inside a quarter.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T1
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                ' A fresh table holds only this member's Q1 lines from the normal
                                ' table.
                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe1")) Then
                                            ' The per-line VAT rounding is the same as in the
                                            ' yearly sum, so a line counts identically in column 5
                                            ' and in its quarter.
                                            importe1 = lineacomunidad("importe1") + Format((lineacomunidad("importe1") * lineacomunidad("iva")) / 100, "0.00")
                                            total1 = total1 + importe1
                                        End If
                                    Next

                                End If
                                ' The Q1 normal sum is rounded to cents before the R half is
                                ' added, the same order of steps as for the yearly figure.
                                total1 = Format(total1, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q1 query uses the same date literals as the normal
                                ' table, so both halves cover the same days.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"

                                'FUNDACION R T1
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe2")) Then
                                            ' The R lines for Q1 accumulate into total2, which was
                                            ' cleared after the yearly figure was written.
                                            importe2 = lineacomunidad("importe2") + Format((lineacomunidad("importe2") * lineacomunidad("iva")) / 100, "0.00")
                                            total2 = total2 + importe2
                                        End If
                                    Next

                                End If
                                ' The R half of Q1 is rounded on its own before it is combined.
                                total2 = Format(total2, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            ' The Q1 total, normal plus R, goes to column 6. Q2 to Q4 follow in
                            ' columns 7 to 9, and each quarter is rounded on its own.
                            totales = total1 + total2

                            ' Rounding after the two halves are added keeps the written figure in
                            ' whole cents. For example, 100.10 plus 200.20 is written as 300.30.
                            totales = Format(totales, "0.00")
                            hoja.Cells(fila, 6) = totales

                            ' The accumulators are cleared before Q2. Without this, Q2 would start
                            ' from the Q1 sums.
                            total1 = 0
                            total2 = 0
                            totales = 0

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Q2 covers 01/04 to 30/06, both days included, with the same
                                ' member code and fvccliente=0 conditions.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T2
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe1")) Then
                                            ' The Q2 normal-table lines are summed exactly like Q1
                                            ' lines, with VAT rounded per line.
                                            importe1 = lineacomunidad("importe1") + Format((lineacomunidad("importe1") * lineacomunidad("iva")) / 100, "0.00")
                                            total1 = total1 + importe1
                                        End If
                                    Next

                                End If
                                ' The Q2 normal sum is rounded to cents before the R half is
                                ' added.
                                total1 = Format(total1, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q2 query covers 01/04 to 30/06, the same range as
                                ' the normal half.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"

                                'FUNDACION R T2
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe2")) Then
                                            importe2 = lineacomunidad("importe2") + Format((lineacomunidad("importe2") * lineacomunidad("iva")) / 100, "0.00")
                                            total2 = total2 + importe2
                                        End If
                                    Next

                                End If
                                ' The R half of Q2 is rounded alone. It is 0 when FUNDACIONDR is
                                ' missing or has no lines in the quarter.
                                total2 = Format(total2, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            ' The Q2 figure is the sum of both halves, rounded again on the next
                            ' line.
                            totales = total1 + total2

                            totales = Format(totales, "0.00")
                            ' Q2 is written to column 7, next to Q1 in column 6.
                            hoja.Cells(fila, 7) = totales

                            ' The accumulators are cleared before Q3 so the Q2 sums do not leak
                            ' into it.
                            total1 = 0
                            total2 = 0
                            totales = 0

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Q3 covers 01/07 to 30/09, both days included.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T3
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe1")) Then
                                            ' The Q3 normal-table lines are summed with the same
                                            ' per-line VAT rounding.
                                            importe1 = lineacomunidad("importe1") + Format((lineacomunidad("importe1") * lineacomunidad("iva")) / 100, "0.00")
                                            total1 = total1 + importe1
                                        End If
                                    Next

                                End If
                                total1 = Format(total1, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q3 query uses the same 01/07 to 30/09 range as the
                                ' normal half.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"

                                'FUNDACION R T3
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe2")) Then
                                            importe2 = lineacomunidad("importe2") + Format((lineacomunidad("importe2") * lineacomunidad("iva")) / 100, "0.00")
                                            total2 = total2 + importe2
                                        End If
                                    Next

                                End If
                                ' The R half of Q3 is rounded on its own before it is combined.
                                total2 = Format(total2, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            totales = total1 + total2

                            totales = Format(totales, "0.00")
                            ' Q3 is written to column 8.
                            hoja.Cells(fila, 8) = totales

                            ' The accumulators are cleared before Q4, the last quarter for this
                            ' member.
                            total1 = 0
                            total2 = 0
                            totales = 0

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Q4 covers 01/10 to 31/12. Together the four ranges cover every
                                ' day of the calendar year typed in finicio.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "   And fvccliente=0 and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T4
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe1")) Then
                                            importe1 = lineacomunidad("importe1") + Format((lineacomunidad("importe1") * lineacomunidad("iva")) / 100, "0.00")
                                            total1 = total1 + importe1
                                        End If
                                    Next

                                End If
                                total1 = Format(total1, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q4 query uses the same 01/10 to 31/12 range as the
                                ' normal half.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where CODCOLEGIADO=" & linea("CCOLEGIADO") & "  And fvccliente=0 and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"

                                'FUNDACION R T4
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each lineacomunidad In dtresultados.Rows
                                        If Not IsDBNull(lineacomunidad("importe2")) Then
                                            importe2 = lineacomunidad("importe2") + Format((lineacomunidad("importe2") * lineacomunidad("iva")) / 100, "0.00")
                                            total2 = total2 + importe2
                                        End If
                                    Next

                                End If
                                ' The R half of Q4 is rounded alone. An empty result leaves it at
                                ' 0.
                                total2 = Format(total2, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            ' The Q4 figure is the sum of both halves and goes to column 9 after
                            ' rounding.
                            totales = total1 + total2

                            totales = Format(totales, "0.00")
                            hoja.Cells(fila, 9) = totales

                            ' Every row this function writes gets "B" in column 10, for members
                            ' and clients alike.
                            hoja.Cells(fila, 10) = "B"

                            ' Only listed entries move fila on, so no blank rows are left between
                            ' entries.
                            fila = fila + 1
                        End If

                    End If

                Next

            End If

            ' The member list is released before the client list replaces dsresultados.
            dsresultados = Nothing
            cmdinsert = Nothing

            ' FUNDACION FACTURAS COBRADAS

            wsql = "SELECT  ccliente, NOMBRE, DNI, CP from clientes ORDER BY ccliente"

            ' Every client is read in ccliente order, which fixes the order of the listed clients
            ' after all members.
            cmdinsert = New SqlClient.SqlCommand(wsql, cn)

            dsresultados = New DataTable
            ' Load finishes the client reader before any nested sum query runs on cn.
            dsresultados.Load(cmdinsert.ExecuteReader)
            dsresultados.TableName = "TABLALECTURA"

            ' With no clients, nothing more is written, and the sheet ends after the last member
            ' row.
            If dsresultados.Rows.Count > 0 Then
                For Each lineaproveedor In dsresultados.Rows
                    ' All client accumulators are cleared for each client, so one client's sums
                    ' never reach the next client's test.
                    total1b = 0
                    importe1b = 0
                    importe2b = 0
                    importe3b = 0
                    importe4b = 0
                    total2b = 0
                    total3b = 0
                    total4b = 0
                    total5b = 0
                    total6b = 0
                    total7b = 0
                    totalesb = 0

                    ' Client 0 must be skipped. fvccliente=0 is the value that marks member
                    ' invoices, so querying it here would count every member invoice as if it
                    ' belonged to one client.
                    If lineaproveedor("ccliente") <> 0 Then

                        'fundacion y fundacion_r facturas normales
                        If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then
                            ' Client lines are selected only by fvccliente, with no CODCOLEGIADO
                            ' condition, so every line for that client counts whatever member code
                            ' it carries.
                            wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente")

                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            'FUNDACION
                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                            ' A fresh table holds only this client's lines from FUNDACIOND.
                            dtresultados = New DataTable
                            dtresultados.Load(cmdlectura.ExecuteReader)
                            dtresultados.TableName = "TABLALECTURA"

                            If dtresultados.Rows.Count > 0 Then
                                For Each linea1 In dtresultados.Rows
                                    If Not IsDBNull(linea1("importe1")) Then
                                        ' VAT is rounded per line as in the member pass. For
                                        ' example, 200 at iva 10 counts as 220.
                                        importe1b = linea1("importe1") + Format((linea1("importe1") * linea1("iva")) / 100, "0.00")
                                        total1b = total1b + importe1b
                                    End If
                                Next

                            End If
                            ' The client's normal-table yearly sum is rounded to cents before the
                            ' R half is added.
                            total1b = Format(total1b, "0.00")

                            dtresultados = Nothing
                            cmdlectura = Nothing
                        End If

                        If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then
                            ' The R table is filtered by the same client code for the same year,
                            ' aliased importe2.
                            wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente")

                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            'FUNDACION R
                            ''''''''''''''''''''''''''''''''''''''''''''''''
                            cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                            dtresultados = New DataTable
                            dtresultados.Load(cmdlectura.ExecuteReader)
                            dtresultados.TableName = "TABLALECTURA"

                            If dtresultados.Rows.Count > 0 Then
                                For Each linea2 In dtresultados.Rows
                                    If Not IsDBNull(linea2("importe2")) Then
                                        ' The R lines for the client are summed with the same
                                        ' per-line VAT rounding.
                                        importe2b = linea2("importe2") + Format((linea2("importe2") * linea2("iva")) / 100, "0.00")
                                        total2b = total2b + importe2b
                                    End If
                                Next

                            End If
                            ' The R half is rounded alone. If the R table is missing, total2b
                            ' keeps the 0 set at the top of the loop.
                            total2b = Format(total2b, "0.00")

                            dtresultados = Nothing
                            cmdlectura = Nothing
                        End If

                        ' The client's yearly figure adds both halves, the same way as for
                        ' members.
                        totalesb = total1b + total2b

                        totalesb = Format(totalesb, "0.00")

                        ' The threshold is the same strict test as for members, so 3005.07 is
                        ' listed and 3005.06 is not.
                        If totalesb > 3005.06 Then
                            ' The clientes query has no official code column, so column 1 gets the
                            ' client code with a CL- prefix. This keeps client codes apart from
                            ' member codes in the same column.
                            hoja.Cells(fila, 1) = "CL-" & lineaproveedor("ccliente")
                            ' Columns 2 to 5 follow the member layout: name, DNI, CP and the
                            ' yearly total.
                            hoja.Cells(fila, 3) = lineaproveedor("DNI")
                            hoja.Cells(fila, 2) = lineaproveedor("NOMBRE")
                            hoja.Cells(fila, 4) = lineaproveedor("CP")
                            hoja.Cells(fila, 5) = totalesb

                            ' The accumulators are cleared before the quarter sums, for the same
                            ' reason as in the member pass.
                            total1b = 0
                            total2b = 0
                            total3b = 0
                            total4b = 0
                            total5b = 0
                            importe1b = 0
                            importe2b = 0
                            importe3b = 0
                            importe4b = 0
                            totalesb = 0

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Client Q1 covers 01/01 to 31/03, filtered only by fvccliente
                                ' like the yearly query.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T1
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea3 In dtresultados.Rows
                                        If Not IsDBNull(linea3("importe1")) Then
                                            ' The Q1 client lines are summed with VAT rounded per
                                            ' line.
                                            importe1b = linea3("importe1") + Format((linea3("importe1") * linea3("iva")) / 100, "0.00")
                                            total1b = total1b + importe1b
                                        End If
                                    Next

                                End If
                                ' The Q1 normal half for the client is rounded before the R half
                                ' is added.
                                total1b = Format(total1b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q1 query for the client uses the same date range as
                                ' the normal half.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/01/" & finicio.Text & "' and fecha<='31/03/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION R T1
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea4 In dtresultados.Rows
                                        If Not IsDBNull(linea4("importe2")) Then
                                            importe2b = linea4("importe2") + Format((linea4("importe2") * linea4("iva")) / 100, "0.00")
                                            total2b = total2b + importe2b
                                        End If
                                    Next

                                End If
                                ' The R half of client Q1 is rounded on its own.
                                total2b = Format(total2b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            ' The Q1 client figure adds both halves and is rounded again on the
                            ' next line.
                            totalesb = total1b + total2b

                            totalesb = Format(totalesb, "0.00")
                            ' The Q1 client total goes to column 6. Q2 to Q4 follow in columns 7
                            ' to 9, each rounded separately.
                            hoja.Cells(fila, 6) = totalesb

                            ' The accumulators are cleared before Q2. totalesb is not cleared
                            ' here, but the next sum overwrites it.
                            total1b = 0
                            total2b = 0
                            total3b = 0
                            total4b = 0
                            total5b = 0
                            importe1b = 0
                            importe2b = 0
                            importe3b = 0
                            importe4b = 0

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Client Q2 covers 01/04 to 30/06.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T2
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea5 In dtresultados.Rows
                                        If Not IsDBNull(linea5("importe1")) Then
                                            ' The Q2 client lines from the normal table are summed
                                            ' with the same rounding.
                                            importe1b = linea5("importe1") + Format((linea5("importe1") * linea5("iva")) / 100, "0.00")
                                            total1b = total1b + importe1b
                                        End If
                                    Next

                                End If
                                total1b = Format(total1b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q2 query for the client uses the same range as the
                                ' normal half.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/04/" & finicio.Text & "' and fecha<='30/06/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION R T2
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea6 In dtresultados.Rows
                                        If Not IsDBNull(linea6("importe2")) Then
                                            importe2b = linea6("importe2") + Format((linea6("importe2") * linea6("iva")) / 100, "0.00")
                                            total2b = total2b + importe2b
                                        End If
                                    Next

                                End If
                                ' The R half of client Q2 is rounded before it is combined.
                                total2b = Format(total2b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            ' The Q2 client figure adds both halves and goes to column 7 after
                            ' rounding.
                            totalesb = total1b + total2b

                            totalesb = Format(totalesb, "0.00")
                            hoja.Cells(fila, 7) = totalesb

                            ' The accumulators are cleared before Q3 so the Q2 sums do not carry
                            ' over.
                            total1b = 0
                            total2b = 0
                            total3b = 0
                            total4b = 0
                            total5b = 0
                            importe1b = 0
                            importe2b = 0
                            importe3b = 0
                            importe4b = 0

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Client Q3 covers 01/07 to 30/09.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T3
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea7 In dtresultados.Rows
                                        If Not IsDBNull(linea7("importe1")) Then
                                            ' The Q3 client lines from the normal table are summed
                                            ' with VAT rounded per line.
                                            importe1b = linea7("importe1") + Format((linea7("importe1") * linea7("iva")) / 100, "0.00")
                                            total1b = total1b + importe1b
                                        End If
                                    Next

                                End If
                                total1b = Format(total1b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q3 query for the client uses the same range as the
                                ' normal half.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/07/" & finicio.Text & "' and fecha<='30/09/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION R T3
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea8 In dtresultados.Rows
                                        If Not IsDBNull(linea8("importe2")) Then
                                            importe2b = linea8("importe2") + Format((linea8("importe2") * linea8("iva")) / 100, "0.00")
                                            total2b = total2b + importe2b
                                        End If
                                    Next

                                End If
                                ' The R half of client Q3 is rounded on its own.
                                total2b = Format(total2b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            ' The Q3 client figure adds both halves and goes to column 8 after
                            ' rounding.
                            totalesb = total1b + total2b

                            totalesb = Format(totalesb, "0.00")
                            hoja.Cells(fila, 8) = totalesb

                            ' The accumulators are cleared before Q4, the last quarter for this
                            ' client.
                            total1b = 0
                            total2b = 0
                            total3b = 0
                            total4b = 0
                            total5b = 0
                            importe1b = 0
                            importe2b = 0
                            importe3b = 0
                            importe4b = 0

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIOND" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' Client Q4 covers 01/10 to 31/12, which ends the year.
                                wsql2 = "Select importe as importe1,iva from FUNDACIOND" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION T4
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea9 In dtresultados.Rows
                                        If Not IsDBNull(linea9("importe1")) Then
                                            ' The Q4 client lines from the normal table are summed
                                            ' with the same per-line rounding.
                                            importe1b = linea9("importe1") + Format((linea9("importe1") * linea9("iva")) / 100, "0.00")
                                            total1b = total1b + importe1b
                                        End If
                                    Next

                                End If
                                total1b = Format(total1b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            If LanzarSQL_String("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = 'FUNDACIONDR" & finicio.Text & "'", "cn") <> ("NULL") Then

                                ' The R table Q4 query for the client uses the same range as the
                                ' normal half.
                                wsql2 = "Select importe as importe2,iva from FUNDACIONDR" & finicio.Text & "  where fvccliente=" & lineaproveedor("ccliente") & " and fecha>='01/10/" & finicio.Text & "' and fecha<='31/12/" & finicio.Text & "'"

                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                'FUNDACION R T4
                                ''''''''''''''''''''''''''''''''''''''''''''''''
                                cmdlectura = New SqlClient.SqlCommand(wsql2, cn)

                                dtresultados = New DataTable
                                dtresultados.Load(cmdlectura.ExecuteReader)
                                dtresultados.TableName = "TABLALECTURA"

                                If dtresultados.Rows.Count > 0 Then
                                    For Each linea10 In dtresultados.Rows
                                        If Not IsDBNull(linea10("importe2")) Then
                                            importe2b = linea10("importe2") + Format((linea10("importe2") * linea10("iva")) / 100, "0.00")
                                            total2b = total2b + importe2b
                                        End If
                                    Next

                                End If
                                ' The R half of client Q4 is rounded before it is combined.
                                total2b = Format(total2b, "0.00")

                                dtresultados = Nothing
                                cmdlectura = Nothing
                            End If

                            ' The Q4 client figure adds both halves and goes to column 9 after
                            ' rounding.
                            totalesb = total1b + total2b

                            totalesb = Format(totalesb, "0.00")
                            hoja.Cells(fila, 9) = totalesb

                            hoja.Cells(fila, 10) = "B"

                            fila = fila + 1
                        End If

                    End If

                Next

            End If

            ' The client list is released once every client has been tested.
            dsresultados = Nothing
            cmdinsert = Nothing

            ' Excel is shown only here, after both passes have run without an exception. The
            ' workbook is left open and unsaved for the user.
            ap.Visible = True

            ' On success the cursor is restored, and the function returns the template path
            ' assigned at the start.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Any exception inside the Try ends here with this same message, whether it came from
            ' a failed query, a missing sheet or Excel itself. The exception text is logged under
            ' the "Incidencia-cc2" key.
            CerrarExcel(ap)
            ' The cursor is restored before the message box, so the wait cursor is not shown while
            ' the dialog is open.
            Me.Cursor = Cursors.Default
            ' The message names the copied template path, not the cause. The cause reaches only
            ' the log on the next line.
            MsgBox("No puede abrirse el fichero: " & nombrearchivo)
            ' The location text passed with the entry is "econ_mod347 - CmdImprimir_Click", so
            ' failures here are logged under that label rather than under this function's name.
            Call funcionesGenerales.AlmacenarERROR("Incidencia-cc2", ex.Message, "econ_mod347 - CmdImprimir_Click", False)
        End Try
    End Function

End Class

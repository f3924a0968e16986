Imports System.Data.SqlClient
''' <summary>
''' Builds a quota and remittance summary workbook in Excel from SQL Server data, driven by the
''' values typed into the form. A year, up to three comma-separated lists of remittance numbers and
''' a date range come from the form. They are spliced into SQL text that runs through
''' funcionesGenerales helpers or the shared connection cn. The results are written into a copy of
''' the resumen_cuotas.xls template through late-bound Excel automation. The flow runs in this
''' order: validate the input, build each remittance filter, fill the "Resumen" sheet, append one
''' detail sheet per non-empty list, then fill "Metálico" and its detail sheet when both dates are
''' valid. All working state lives in locals of imprimirlistado, so each click starts from scratch.
''' </summary>
Public Class econ_informe_cuotas_TE

#Region "COMBOS"

#End Region

#Region "METODOS PROPIOS DEL FORMULARIO"

    ''' <summary>
    ''' Pressing cmdgenerar runs the whole report. Nothing carries over between clicks, because
    ''' every variable used lives inside imprimirlistado.
    ''' </summary>
    Private Sub CmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdgenerar.Click
        imprimirlistado()
    End Sub

#End Region

#Region "IMPRIMIR EN EXCEL"

    ''' <summary>
    ''' Produces the report in one pass. The remittance filters must be built before any query uses
    ''' them, and the Resumen sheet is filled before any extra sheet is appended, so the new sheets
    ''' land after the template's own sheets.
    ''' </summary>
    Private Sub imprimirlistado()
        ' Like "*[!0-9]*" matches any text holding at least one character outside the class. The
        ' year must therefore be only digits, and the remittance boxes only digits, commas and
        ' spaces. "12, 15" passes, while "12;15" or "2024a" stop here. An empty box matches
        ' nothing, so it also passes.
        If ano.Text Like "*[!0-9]*" Or remesa_c.Text Like "*[!0-9, ]*" Or remesa_r.Text Like "*[!0-9, ]*" Or remesa_b.Text Like "*[!0-9, ]*" Then
            MsgBox("El año y los números de remesa solo pueden contener cifras separadas por comas.")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim pathPlantilla As String
        ' The path returned here is the workbook Workbooks.add opens below, and it is the path
        ' shown in the error message.
        pathPlantilla = funcionesGenerales.CopiaPlantilla(variables.G_PathReportsNET & "resumen_cuotas.xls", "xls")

        Dim importe_metalico As Double = 0
        Dim importe_tarjeta As Double = 0
        Dim importe_cuota_jd As Double = 0
        ' Reused by every detail-sheet loop as the zero-based index of the last result column. A
        ' sheet whose query returns no rows keeps the value left by the previous sheet.
        Dim cantidad_camposcc As Integer = 0
        Dim SQL_SCC As String
        Dim SQL_SCC_2017 As String
        Dim SQL_SCR As String
        Dim SQL_SCB As String
        Dim SQL_metalico As String
        Dim remesasSeparadasC As String()
        Dim remesasSeparadasR As String()
        Dim remesasSeparadasB As String()
        Dim remesasSeparadasC_Filter As String
        Dim remesasSeparadasR_Filter As String
        Dim remesasSeparadasB_Filter As String
        Dim remesa As String
        Dim totImporteRemesa As String

        Dim oExcel As Object
        Dim oBooks As Object
        Dim oSheet As Object
        Dim oSheet2 As Object
        Dim oSheet3 As Object
        Dim oRango As Object

        Dim cadena_sql As Object
        Dim cadena_sql2 As Object
        Dim cadena_sql3 As Object
        Dim eRecC As SqlConnection
        Dim RsRecC As DataTable
        Dim cRecC As SqlCommand
        Dim contador1 As Integer
        Dim datfila As DataRow
        Dim vcolumna As String
        Dim cont As Integer
        Dim letracol As String

        Dim eRecB As SqlConnection
        Dim RsRecB As DataTable
        Dim cRecB As SqlCommand
        Dim contador2 As Integer

        Dim eRecR As SqlConnection
        Dim RsRecR As DataTable
        Dim cRecR As SqlCommand
        Dim contador3 As Integer

        ' Any failure from Excel or from a query lands in the Catch block. There the cursor is
        ' restored, the error is shown and logged, and Excel is closed.
        Try

            'ABRIMOS LIBRO EXCEL
            oExcel = CreateObject("Excel.Application")
            ' Adding a workbook with a file path creates a new workbook based on that file. The
            ' template must contain sheets named "Resumen" and "Metálico"; otherwise the lookups
            ' throw and end in the Catch block.
            oBooks = oExcel.Workbooks.add(pathPlantilla)
            oSheet = oExcel.Worksheets("Resumen")
            ' Excel stays hidden while the cells are filled and is shown only after every step
            ' succeeds.
            oExcel.Visible = False


            ' The bimestre text goes to B2 as the sheet's period label. The Metálico sheet gets
            ' the same value later.
            oSheet.Cells(2, 2) = bimestre.Text

            'RECIBOS_COLEGIO, COAATICC, COAATIBB
            If remesa_c.Text <> "" Then
                ' Builds an OR filter on rnumremesa from the comma list. "12, 15,,20" splits into
                ' "12", " 15", "" and "20". The empty piece is skipped, giving " or rnumremesa=12
                ' or rnumremesa= 15 or rnumremesa=20". The filter variable starts as Nothing,
                ' which & treats as an empty string.
                remesasSeparadasC = Split(remesa_c.Text, ",")
                Dim cont_and As Integer = -1
                For i = 0 To remesasSeparadasC.Length - 1
                    If remesasSeparadasC(i) <> "" Then
                        cont_and = cont_and + 1
                        remesasSeparadasC(cont_and) = remesasSeparadasC(i)
                        remesasSeparadasC_Filter = remesasSeparadasC_Filter & " or rnumremesa=" & remesasSeparadasC(i)
                    End If
                Next
                ' Drops the leading " or" by taking the text from its fourth character, then wraps
                ' the rest in parentheses. The example becomes "( rnumremesa=12 or rnumremesa= 15
                ' or rnumremesa=20)". That lets it sit between the other AND conditions without
                ' changing their grouping.
                If Mid(remesasSeparadasC_Filter, 1, 3) = " or" Then
                    remesasSeparadasC_Filter = "( " & Mid(remesasSeparadasC_Filter, 4, remesasSeparadasC_Filter.Length) & ")"
                End If
            End If


            ' Same filter building for the remesa_r list, whose filter is used only by the queries
            ' on colegiados.
            If remesa_r.Text <> "" Then
                remesasSeparadasR = Split(remesa_r.Text, ",")

                Dim cont_and As Integer = -1
                For i = 0 To remesasSeparadasR.Length - 1
                    If remesasSeparadasR(i) <> "" Then
                        cont_and = cont_and + 1
                        remesasSeparadasR(cont_and) = remesasSeparadasR(i)
                        remesasSeparadasR_Filter = remesasSeparadasR_Filter & " or rnumremesa=" & remesasSeparadasR(i)
                    End If
                Next
                If Mid(remesasSeparadasR_Filter, 1, 3) = " or" Then
                    remesasSeparadasR_Filter = "( " & Mid(remesasSeparadasR_Filter, 4, remesasSeparadasR_Filter.Length) & ")"
                End If
            End If
            ' Same filter building for the remesa_b list, whose filter is used only by the
            ' COAATIBB queries.
            If remesa_b.Text <> "" Then
                remesasSeparadasB = Split(remesa_b.Text, ",")

                Dim cont_and As Integer = -1
                For i = 0 To remesasSeparadasB.Length - 1
                    If remesasSeparadasB(i) <> "" Then
                        cont_and = cont_and + 1
                        remesasSeparadasB(cont_and) = remesasSeparadasB(i)
                        remesasSeparadasB_Filter = remesasSeparadasB_Filter & " or rnumremesa=" & remesasSeparadasB(i)
                    End If
                Next
                If Mid(remesasSeparadasB_Filter, 1, 3) = " or" Then
                    remesasSeparadasB_Filter = "( " & Mid(remesasSeparadasB_Filter, 4, remesasSeparadasB_Filter.Length) & ")"
                End If

            End If

            ' Column G echoes the typed remittance list next to each amount in column F. The rows
            ' follow the layout filled below: department 01 starts at row 6 and each later
            ' department 9 rows lower (15, 24, 33). Within each block, rows +0 to +2 belong to
            ' remesa_c and rows +3 and +4 to remesa_r.
            oSheet.Cells(6, 7) = remesa_c.Text
            oSheet.Cells(7, 7) = remesa_c.Text
            oSheet.Cells(8, 7) = remesa_c.Text
            oSheet.Cells(15, 7) = remesa_c.Text
            oSheet.Cells(16, 7) = remesa_c.Text
            oSheet.Cells(17, 7) = remesa_c.Text
            oSheet.Cells(24, 7) = remesa_c.Text
            oSheet.Cells(25, 7) = remesa_c.Text
            oSheet.Cells(26, 7) = remesa_c.Text
            oSheet.Cells(33, 7) = remesa_c.Text
            oSheet.Cells(34, 7) = remesa_c.Text
            oSheet.Cells(35, 7) = remesa_c.Text

            oSheet.Cells(9, 7) = remesa_r.Text
            oSheet.Cells(10, 7) = remesa_r.Text
            oSheet.Cells(18, 7) = remesa_r.Text
            oSheet.Cells(19, 7) = remesa_r.Text
            oSheet.Cells(27, 7) = remesa_r.Text
            oSheet.Cells(28, 7) = remesa_r.Text
            oSheet.Cells(36, 7) = remesa_r.Text
            oSheet.Cells(37, 7) = remesa_r.Text

            ' The remesa_b amounts are not split by department, so they occupy only rows 11 and
            ' 12.
            oSheet.Cells(11, 7) = remesa_b.Text

            oSheet.Cells(12, 7) = remesa_b.Text

            ' Three cells per department for remesa_c. The year table is chosen by suffix, so a
            ' year of 2024 reads COAATICC2024. Row +0 sums non-"bis" lines whose account has '1'
            ' as its tenth character, and row +1 sums those with '2'. Row +2 holds the "bis"
            ' lines. Each query already filters one department, so its GROUP BY yields at most one
            ' row.
            If remesa_c.Text <> "" Then

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='01'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='1' group by departamento ORDER BY departamento"
                oSheet.Cells(6, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)
                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='01'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(7, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='01' and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 LIKE '%bis%' " & " group by departamento ORDER BY departamento"
                SQL_SCC_2017 = "select  sum(importe) from remesas, COAATICC2017 where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and rlinea='COAATICC2017' and coaaticc2017.departamento='01'   group by departamento ORDER BY departamento"
                ' The "bis" cell adds two separate results: the year table's "bis" lines plus
                ' every matching line of COAATICC2017 for the same department, with no "bis" or
                ' account test on the latter.
                oSheet.Cells(8, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC) + funcionesGenerales.LanzarSQL_Double(SQL_SCC_2017)

                ' Department 02 repeats the same three queries, nine rows lower at rows 15, 16 and
                ' 17.
                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='02'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='1' group by departamento ORDER BY departamento"
                oSheet.Cells(15, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='02'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(16, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='02'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1  LIKE '%bis%' group by departamento ORDER BY departamento"
                SQL_SCC_2017 = "select  sum(importe) from remesas, COAATICC2017 where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and rlinea='COAATICC2017' and coaaticc2017.departamento='02'   group by departamento ORDER BY departamento"
                oSheet.Cells(17, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC) + funcionesGenerales.LanzarSQL_Double(SQL_SCC_2017)

                ' Department 03 fills rows 24 to 26.
                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='03'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='1' group by departamento ORDER BY departamento"
                oSheet.Cells(24, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='03'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(25, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='03'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 LIKE '%bis%' " & " group by departamento ORDER BY departamento"
                SQL_SCC_2017 = "select  sum(importe) from remesas, COAATICC2017 where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and rlinea='COAATICC2017' and coaaticc2017.departamento='03'   group by departamento ORDER BY departamento"
                oSheet.Cells(26, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC) + funcionesGenerales.LanzarSQL_Double(SQL_SCC_2017)

                ' Department 04 fills rows 33 to 35.
                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='04'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='1' group by departamento ORDER BY departamento"
                oSheet.Cells(33, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='04'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 not LIKE '%bis%' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(34, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC)

                SQL_SCC = "select  sum(importe) from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and coaaticc" & ano.Text & ".departamento='04'  and rlinea='COAATICC" & ano.Text & "'  and   REMESAS.rCONCEPTO1 LIKE '%bis%' " & " group by departamento ORDER BY departamento"
                SQL_SCC_2017 = "select  sum(importe) from remesas, COAATICC2017 where rclavefactura=numfact and " & remesasSeparadasC_Filter & " and rlinea='COAATICC2017' and coaaticc2017.departamento='04'   group by departamento ORDER BY departamento"
                oSheet.Cells(35, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCC) + funcionesGenerales.LanzarSQL_Double(SQL_SCC_2017)

            End If


            ' The remesa_r amounts come from remesas joined to colegiados by rorigen. The
            ' department is the first two characters of DELEGACION, and the sum is over rimporte.
            ' Each department gets a non-"bis" cell and a "bis" cell at block rows +3 and +4, for
            ' example rows 9 and 10 for department 01.
            If remesa_r.Text <> "" Then

                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='01' and  remesas.rCONCEPTO1 not LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(9, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='01' and  remesas.rCONCEPTO1  LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(10, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

                ' Department 02 goes to rows 18 and 19.
                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='02' and  remesas.rCONCEPTO1 not LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(18, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='02' and  remesas.rCONCEPTO1  LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(19, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

                ' Department 03 goes to rows 27 and 28.
                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='03' and  remesas.rCONCEPTO1 not LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(27, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='03' and  remesas.rCONCEPTO1  LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(28, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

                ' Department 04 goes to rows 36 and 37.
                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='04' and  remesas.rCONCEPTO1 not LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(36, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

                SQL_SCR = "select  sum(remesas.rimporte) from remesas, colegiados where rorigen=ccolegiado and " & remesasSeparadasR_Filter & "  and substring(COLEGIADOS.DELEGACION,1,2)='04' and  remesas.rCONCEPTO1  LIKE '%bis%' group by colegiados.delegacion ORDER BY colegiados.delegacion"
                oSheet.Cells(37, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCR)

            End If

            ' The remesa_b totals cover all departments together. Row 11 takes the non-"bis" lines
            ' of the year table.
            If remesa_b.Text <> "" Then
                SQL_SCB = "select  sum(remesas.rimporte) from remesas, COAATIBB" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasB_Filter & "  and   rlinea='COAATIBB" & ano.Text & "' and REMESAS.rCONCEPTO1 not LIKE '%bis%' "
                oSheet.Cells(11, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCB)

                'AÑADIENDO IMPORTE BIS
                SQL_SCB = "select  sum(remesas.rimporte) from remesas, COAATIBB" & ano.Text & " where rclavefactura=numfact and " & remesasSeparadasB_Filter & "   and   rlinea='COAATIBB" & ano.Text & "' and   REMESAS.rCONCEPTO1 LIKE '%bis%'"
                ' Row 12 adds the year table's "bis" lines and every line of COAATIBB2017 that
                ' matches the remittance filter.
                totImporteRemesa = "select sum(remesas.rimporte)  from remesas, COAATIBB2017 where rclavefactura=numfact and " & remesasSeparadasB_Filter & " and rlinea='COAATIBB2017'"

                oSheet.Cells(12, 6) = funcionesGenerales.LanzarSQL_Double(SQL_SCB) + funcionesGenerales.LanzarSQL_Double(totImporteRemesa)

            End If

            ' Appends a detail sheet after the current last sheet. The title in A1 stays only when
            ' the query returns no rows; otherwise the header row written below replaces it.
            If remesa_c.Text <> "" Then
                oSheet2 = oBooks.worksheets.add(After:=oExcel.Worksheets(oExcel.Worksheets.Count))
                NombrarHoja(oSheet2, "Remesa N. " & remesa_c.Text)
                oSheet2.Cells(1, 1) = "Remesa N. " & remesa_c.Text
                ' The year table and COAATICC2017 are stacked with UNION, which also drops
                ' identical rows. The aliases become the sheet's column headers, and lines with a
                ' zero importe are left out.
                cadena_sql = "select  numfact, CONCEPTO, rorigenoficial as COD_COLEGIADO, importe as IMPORTE, fvccuentacontable as CUENTA_CONTABLE, COAATICC" & ano.Text & ".departamento AS DELEGACIÓN from remesas, COAATICC" & ano.Text & " where rclavefactura=numfact and rlinea= 'COAATICC" & ano.Text & "' and importe<>0 and " & remesasSeparadasC_Filter
                cadena_sql = cadena_sql & " UNION select  numfact, CONCEPTO, rorigenoficial as COD_COLEGIADO, importe as IMPORTE, fvccuentacontable as CUENTA_CONTABLE, COAATICC2017.departamento AS DELEGACIÓN from remesas, COAATICC2017 where rclavefactura=numfact and rlinea='COAATICC2017' and importe<>0 and " & remesasSeparadasC_Filter

                ' ExecuteReader needs cn to be open already. Nothing in this method opens or
                ' closes it.
                eRecC = cn
                cRecC = New SqlClient.SqlCommand(cadena_sql, eRecC)
                RsRecC = New DataTable

                RsRecC.Load(cRecC.ExecuteReader())

                contador1 = 1

                ' Only the first row writes the bold headers into row 1 from the table's column
                ' names. The counter starts at 1 and is raised before each write, so three result
                ' rows land in rows 2, 3 and 4. Six result columns give cantidad_camposcc = 5 and
                ' fill columns A to F.
                For Each datfila In RsRecC.Rows   ' recorremos tantas veces como registros obtengamos en la consulta
                    If contador1 = 1 Then
                        cantidad_camposcc = datfila.Table.Columns.Count - 1
                        For ccam = 0 To cantidad_camposcc
                            oSheet2.Cells(1, ccam + 1).Font.Bold = True
                            vcolumna = datfila.Table.Columns(ccam).ColumnName
                            oSheet2.Cells(1, ccam + 1).Value = vcolumna
                        Next
                    End If

                    contador1 = contador1 + 1
                    For f = 0 To cantidad_camposcc
                        oSheet2.Cells(contador1, f + 1).Value = datfila(f)
                    Next
                Next

                ' Picks the letter of the last used column: 6 columns give 5 + 1 = 6, which is
                ' "F". Past 26 columns Mid returns an empty string and the code falls back to "Z".
                letracol = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", cantidad_camposcc + 1, 1)
                If letracol = "" Then letracol = "Z"
                oRango = oSheet2.Range("A1", letracol & "1")
                ' Widens every column of the sheet to fit the values just written.
                oSheet2.Cells.EntireColumn.AutoFit()
            End If
            ' The remesa_b detail sheet follows the same pattern. It takes rimporte as IMPORTE
            ' from the year's COAATIBB table and from COAATIBB2017.
            If remesa_b.Text <> "" Then
                oSheet3 = oBooks.worksheets.add(After:=oExcel.Worksheets(oExcel.Worksheets.Count))
                NombrarHoja(oSheet3, "Remesa N. " & remesa_b.Text)
                oSheet3.Cells(1, 1) = "Remesa N. " & remesa_b.Text
                cadena_sql2 = "select NUMFACT, CONCEPTO, rorigenoficial as COD_COLEGIADO, rimporte as IMPORTE, fvccuentacontable as CUENTA_CONTABLE, COAATIBB" & ano.Text & ".departamento AS DELEGACIÓN from remesas, COAATIBB" & ano.Text & " where rclavefactura=numfact and rlinea= 'COAATIBB" & ano.Text & "' and importe<>0 and " & remesasSeparadasB_Filter
                cadena_sql2 = cadena_sql2 & " UNION select  NUMFACT,CONCEPTO, rorigenoficial as COD_COLEGIADO, rimporte as IMPORTE, fvccuentacontable as CUENTA_CONTABLE, COAATIBB2017.departamento AS DELEGACIÓN from remesas, COAATIBB2017 where rclavefactura=numfact and rlinea='COAATIBB2017' and importe<>0 and " & remesasSeparadasB_Filter

                eRecB = cn
                cRecB = New SqlClient.SqlCommand(cadena_sql2, eRecB)
                RsRecB = New DataTable

                RsRecB.Load(cRecB.ExecuteReader())

                contador2 = 1

                For Each datfila In RsRecB.Rows   ' recorremos tantas veces como registros obtengamos en la consulta
                    If contador2 = 1 Then
                        cantidad_camposcc = datfila.Table.Columns.Count - 1
                        For ccam = 0 To cantidad_camposcc
                            oSheet3.Cells(1, ccam + 1).Font.Bold = True
                            vcolumna = datfila.Table.Columns(ccam).ColumnName
                            oSheet3.Cells(1, ccam + 1).Value = vcolumna
                        Next
                    End If

                    contador2 = contador2 + 1
                    For f = 0 To cantidad_camposcc
                        oSheet3.Cells(contador2, f + 1).Value = datfila(f)
                    Next
                Next

                letracol = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", cantidad_camposcc + 1, 1)
                If letracol = "" Then letracol = "Z"
                oRango = oSheet3.Range("A1", letracol & "1")
                oSheet3.Cells.EntireColumn.AutoFit()
            End If

            ' The remesa_r detail sheet reuses the oSheet2 variable, because the remesa_c sheet is
            ' already complete. Its single query lists every line of the selected remittances,
            ' with "bis" and non-"bis" lines together and the raw delegacion value.
            If remesa_r.Text <> "" Then
                oSheet2 = oBooks.worksheets.add(After:=oExcel.Worksheets(oExcel.Worksheets.Count))
                NombrarHoja(oSheet2, "Remesa N. " & remesa_r.Text)
                oSheet2.Cells(1, 1) = "Remesa N. " & remesa_r.Text
                cadena_sql3 = "select  rconcepto1 as concepto, rorigenoficial as COD_COLEGIADO, rimporte as IMPORTE, colegiados.delegacion from remesas, colegiados where rorigen=ccolegiado AND " & remesasSeparadasR_Filter

                eRecR = cn
                cRecR = New SqlClient.SqlCommand(cadena_sql3, eRecR)
                RsRecR = New DataTable

                RsRecR.Load(cRecR.ExecuteReader())

                contador3 = 1

                ' Same header-then-rows filling as the other detail sheets, this time with the
                ' four columns of this query.
                For Each datfila In RsRecR.Rows   ' recorremos tantas veces como registros obtengamos en la consulta
                    If contador3 = 1 Then
                        cantidad_camposcc = datfila.Table.Columns.Count - 1
                        For ccam = 0 To cantidad_camposcc
                            oSheet2.Cells(1, ccam + 1).Font.Bold = True
                            vcolumna = datfila.Table.Columns(ccam).ColumnName
                            oSheet2.Cells(1, ccam + 1).Value = vcolumna
                        Next
                    End If

                    contador3 = contador3 + 1
                    For f = 0 To cantidad_camposcc
                        oSheet2.Cells(contador3, f + 1).Value = datfila(f)
                    Next
                Next

                letracol = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", cantidad_camposcc + 1, 1)
                If letracol = "" Then letracol = "Z"
                oRango = oSheet2.Range("A1", letracol & "1")
                oSheet2.Cells.EntireColumn.AutoFit()

            End If

            'FECHAS
            oSheet = oExcel.Worksheets("Metálico")
            ' The Metálico sheet always gets the period label, but its amounts are filled only
            ' when both date boxes parse as dates. Otherwise the remaining cells keep whatever the
            ' template holds.
            oSheet.Cells(2, 2) = bimestre.Text
            If IsDate(finicio.Text) And IsDate(ffin.Text) Then
                ' Sums direct payments in the date range, both ends included. A payment counts
                ' when fvcformapago does not contain "cargo". The dates are inserted as quoted
                ' text, so SQL Server parses them itself. Here the account test is <>'2', not
                ' ='1': an account whose tenth character is '3' counts in row 6, while on Resumen
                ' it appears in neither row 6 nor row 7.
                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='01' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)<>'2' group by departamento ORDER BY departamento"
                oSheet.Cells(6, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                ' Row 7 takes the same department's payments whose account has '2' as its tenth
                ' character, so rows 6 and 7 together cover every account.
                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='01' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(7, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                ' The Metálico blocks are six rows apart. Department 02 fills rows 12 and 13, 03
                ' fills rows 18 and 19, and 04 fills rows 24 and 25.
                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='02' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)<>'2' group by departamento ORDER BY departamento"
                oSheet.Cells(12, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='02' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(13, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='03' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)<>'2' group by departamento ORDER BY departamento"
                oSheet.Cells(18, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='03' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(19, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='04' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)<>'2' group by departamento ORDER BY departamento"
                oSheet.Cells(24, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from COAATICC" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='04' and  SUBSTRING(FVCCUENTACONTABLE, 10, 1)='2' group by departamento ORDER BY departamento"
                oSheet.Cells(25, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                ' The third row of each block (8, 14, 20, 26) sums the year's RECIBOS_COLEGIO
                ' table for that department, with no account test.
                SQL_metalico = "select  sum(importe) from RECIBOS_COLEGIO" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='01' group by departamento ORDER BY departamento"
                oSheet.Cells(8, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from RECIBOS_COLEGIO" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='02' group by departamento ORDER BY departamento"
                oSheet.Cells(14, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from RECIBOS_COLEGIO" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='03' group by departamento ORDER BY departamento"
                oSheet.Cells(20, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                SQL_metalico = "select  sum(importe) from RECIBOS_COLEGIO" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'  and departamento='04' group by departamento ORDER BY departamento"
                oSheet.Cells(26, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                'Recibos  
                SQL_metalico = "select  sum(importe) from COAATIBB" & ano.Text & " where fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%'"

                ' Row 9 holds the year's COAATIBB direct payments for all departments in one
                ' figure.
                oSheet.Cells(9, 6) = funcionesGenerales.LanzarSQL_Double(SQL_metalico)

                ' This sheet is named directly rather than through NombrarHoja. If a sheet of that
                ' name already exists, Excel refuses the name and the error ends in the Catch
                ' block. The sheet is then fetched back by that name.
                oBooks.worksheets.add(After:=oExcel.Worksheets(oExcel.Worksheets.Count)).name = "DETALLE METÁLICO"
                oSheet2 = oExcel.Worksheets("DETALLE METÁLICO")
                oSheet2.Cells(1, 1) = "DETALLE METÁLICO DESDE " & finicio.Text & " A " & ffin.Text
                'ESTOS INCLUYEN BIS
                Dim cadena_sql_m1, cadena_sql_m2, cadena_sql_m3 As String
                ' Each of the three tables is joined to COLEGIADOS by CODCOLEGIADO to show the
                ' official member code. The final ORDER BY sorts the whole UNION by departamento,
                ' not just the last part.
                cadena_sql_m1 = "select  concepto, ccolegiadooficial, importe, departamento, fvccuentacontable from COAATICC" & ano.Text & ", COLEGIADOS where CODCOLEGIADO=CCOLEGIADO AND fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%' AND IMPORTE<>0"
                cadena_sql_m2 = cadena_sql_m1 & " UNION select  concepto, ccolegiadooficial, importe, departamento, fvccuentacontable from RECIBOS_COLEGIO" & ano.Text & ", COLEGIADOS where CODCOLEGIADO=CCOLEGIADO AND fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%' AND IMPORTE<>0"
                cadena_sql_m3 = cadena_sql_m2 & " UNION select  concepto, ccolegiadooficial, importe, departamento, fvccuentacontable from COAATIBB" & ano.Text & ", COLEGIADOS where CODCOLEGIADO=CCOLEGIADO AND fecha>='" & finicio.Text & "' and fecha<='" & ffin.Text & "' and fvcformapago not like '%cargo%' AND IMPORTE<>0 ORDER BY departamento"

                Dim eRecM As SqlConnection
                Dim RsRecM As DataTable
                Dim cRecM As SqlCommand
                Dim contador4 As Integer
                Dim datfila4 As DataRow
                Dim vcolumna4 As String
                Dim letracol4 As String

                ' This query runs on the same shared connection as the detail sheets above.
                eRecM = cn
                cRecM = New SqlClient.SqlCommand(cadena_sql_m3, eRecM)
                RsRecM = New DataTable

                RsRecM.Load(cRecM.ExecuteReader())

                contador4 = 1

                ' Same header-then-rows filling as the earlier detail sheets, writing the five
                ' columns of the UNION.
                For Each datfila4 In RsRecM.Rows   ' recorremos tantas veces como registros obtengamos en la consulta
                    If contador4 = 1 Then
                        cantidad_camposcc = datfila4.Table.Columns.Count - 1
                        For ccam = 0 To cantidad_camposcc
                            oSheet2.Cells(1, ccam + 1).Font.Bold = True
                            vcolumna4 = datfila4.Table.Columns(ccam).ColumnName
                            oSheet2.Cells(1, ccam + 1).Value = vcolumna4
                        Next
                    End If

                    contador4 = contador4 + 1
                    For f = 0 To cantidad_camposcc
                        oSheet2.Cells(contador4, f + 1).Value = datfila4(f)
                    Next
                Next

                ' Same last-column letter derivation: five columns give "E".
                letracol4 = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", cantidad_camposcc + 1, 1)
                If letracol4 = "" Then letracol4 = "Z"
                oRango = oSheet2.Range("A1", letracol4 & "1")
                oSheet2.Cells.EntireColumn.AutoFit()

            End If
            ' On success Excel is left running and visible with the unsaved workbook, and the user
            ' takes over from there.
            Me.Cursor = Cursors.Default
            oExcel.Visible = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The message joins the template copy's path and the exception text. The same text is
            ' then passed to AlmacenarERROR under a fixed incident code and label.
            MsgBox("No puede abrirse el fichero: " & pathPlantilla & ex.Message)
            funcionesGenerales.AlmacenarERROR("Incidencia-cc1", CStr(ex.Message), "econ_cuadre_Caja - CmdImprimir_Click", False)
            ' Excel is handed to CerrarExcel so a failed run does not leave the hidden instance
            ' behind.
            CerrarExcel(oExcel)
        End Try

    End Sub

    ''' <summary>
    ''' Sets a sheet name cut to its first 31 characters, the longest name Excel accepts. "Remesa N.
    ''' " leaves 21 characters for the remittance list.
    ''' </summary>
    Private Sub NombrarHoja(hoja As Object, nombre As String)
        Try
            ' If Excel still rejects the name, for instance because another sheet already has it,
            ' the error is swallowed and the sheet keeps its default name, so report generation
            ' goes on.
            hoja.Name = Mid(nombre, 1, 31)
        Catch
            ' se conserva el nombre asignado por Excel
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Nothing needs preparing when the form loads; all the work starts from the cmdgenerar button.
    ''' </summary>
    Private Sub econ_cuadre_caja_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class

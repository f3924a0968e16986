' Builds a spreadsheet of the net amounts to pay out between the two dates chosen on the form,
' using the yearly liquidation tables and six kinds of yearly credit-note tables, and opens it in
' Excel. FuncionAEjecutar picks a report from the text in Funcion_aEjecutar. The liquidation
' report reads each source with a parameterised query and turns each row or invoice into one row
' of the in-memory table TablaTemporal, which has the shape of _temp_Generica. It then writes
' those rows to a worksheet in the order they were added. The flag correcto decides between
' building the workbook and telling the user there is nothing to list.
Imports System.Data.SqlClient

Partial Public Class fListadosEntreFechas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on the text in Funcion_aEjecutar; a value that matches no Case does nothing.
    ''' </summary>
    Private Sub FuncionAEjecutar()
        Select Case Funcion_aEjecutar
            Case "Liquidaciones_Abonos_EntreFecha"
                F_Liquidaciones_Abonos_EntreFecha_V2()
            Case "Listado_NumFechaRemesa"
                F_Listado_NumFechaRemesa()
            Case "Certificado_x_codcontrato"
                ' The certificate report runs only when a code is typed in PGtxtParametro1; an
                ' empty box skips it without a message.
                If PGtxtParametro1.Text <> "" Then
                    F_Certificado_x_codcontrato(PGtxtParametro1.Text, "")
                End If
            Case "Historico_Consejo"
                F_Historico_Consejo()
            Case "Movimientos_Colegiales"
                F_Movimientos_Colegiales_v2()
        End Select
    End Sub

    ''' <summary>
    ''' Lists liquidations and credit notes dated between dtpFichaInicial and dtpFichaFinal, giving
    ''' one net total for each invoice.
    ''' </summary>
    Private Sub F_Liquidaciones_Abonos_EntreFecha_V2()
        Dim dataset_liquidaciones As New DataSet
        Dim comandosql6 As SqlClient.SqlCommand
        Dim tablaSelec As New DataTable
        Dim correcto As Boolean = False
        Dim nodo As DataRow
        Dim resultado1 As Long = 0
        Dim sColegia As String
        Dim m_colegiosql As String
        Dim strTablas As String
        Dim total As Double = 0
        Dim NumFacturas As Long = 0
        Dim cambio As Boolean
        Dim sTitulo As String
        Dim sTituloAbonos As String
        Dim sNickPie As String
        Dim sFact As String
        Dim sCeldaInicialRemesa As String
        Dim NumColegiados As Long = 0
        Dim NumColegiadosRemesados As Long = 0
        Dim COLOr_celdaExcel As Long
        Dim sCel As String
        Dim oExcel As Microsoft.Office.Interop.Excel.Application
        Dim oHoja As Microsoft.Office.Interop.Excel.Worksheet
        Dim oBooK As Microsoft.Office.Interop.Excel.Workbook
        Dim adaptador_liquidaciones As System.Data.SqlClient.SqlDataAdapter
        Dim comandbuilder_liquidaciones As System.Data.SqlClient.SqlCommandBuilder
        Dim NomTablaRemesa As String = "FACTVARIOSCUOTAABONOS"

        ' tablas de honorarios
        Dim aFecha As Integer
        Dim ConsultaUnion As String
        Dim total_hono As Double = 0
        Dim Conta_Hono As Long = 0
        Dim actualizarlaCONTA As Boolean
        Dim sumimportes As Double
        Dim totalRemesado As Double = 0

        Dim tiporemesa As Integer
        ' The wait cursor stays until the last line restores it, and every path reaches that line
        ' because each stage catches its own errors.
        Cursor = Cursors.WaitCursor
        'Vaciar tabla temporal
        LanzarSQL("DELETE FROM _temp_Generica", "cn")

        ' _temp_Generica was just emptied, so Fill creates TablaTemporal with that table's
        ' columns, including the Texto1 to Texto7 and Numerico1 used below, and no rows.
        ConsultaUnion = "Select * from _temp_Generica"

        'Para almacenar en la tabla
        adaptador_liquidaciones = New System.Data.SqlClient.SqlDataAdapter(ConsultaUnion, cn)
        'RELLENO EL ADAPTADOR CON LA INFORMACIÓN OBTENIDA
        adaptador_liquidaciones.Fill(dataset_liquidaciones, "TablaTemporal")
        'CREO LA ORDEN DE INSERT DEL ADAPTADOR A PARTIR DE LA TABLA.
        comandbuilder_liquidaciones = New SqlCommandBuilder(adaptador_liquidaciones)
        adaptador_liquidaciones.InsertCommand = comandbuilder_liquidaciones.GetInsertCommand

        '--------------------- LIQUIDACIONES 
        Try
            ' One factliquidacion table is read for each year from the initial date to the final
            ' date. The FLFECHA filter limits which rows come back.
            For aFechas As Integer = Year(dtpFichaInicial.Value) To Year(dtpFichaFinal.Value)

                ' sTitulo is reused in the credit-note titles below; it does not depend on the
                ' year, so all liquidation rows share one Texto1 and get a single heading in the
                ' sheet.
                sTitulo = " entre el " & dtpFichaInicial.Value & " y el " & dtpFichaFinal.Value

                ' Only invoices with flcontabilizada = 1 are listed; the year is joined into the
                ' table name, while the dates go in as parameters.
                ConsultaUnion = "select [FLNumFact], CColegiadoOficial, Nombre, [FLhonorarios], [FLCantidad1] ,[FLCantidad2] ,[FLCantidad3] ,[FLCantidad4],[FLCantidad5], [FLiva] , [FLPorcentajeIRPF],CCAbonos,[e-mail] as email from factliquidacion" & aFechas & ",colegiados where FLCodColegiado=CColegiado and  flcontabilizada = 1 AND FLFECHA >= @FechaInicial AND FLFECHA <= @FechaFinal"

                'Rellenamos la tabla
                tablaSelec = New DataTable
                tablaSelec.TableName = "TablaLectura"

                comandosql6 = New SqlClient.SqlCommand(ConsultaUnion, cn)
                comandosql6.Parameters.AddWithValue("@FechaInicial", dtpFichaInicial.Value)
                comandosql6.Parameters.AddWithValue("@FechaFinal", dtpFichaFinal.Value)
                ' An error here, such as a table missing for one year, jumps to the Catch and
                ' skips the remaining years of this section.
                tablaSelec.Load(comandosql6.ExecuteReader())

                For Each fila As System.Data.DataRow In tablaSelec.Rows
                    'AÑADIMOS UNA FILA NUEVA
                    nodo = dataset_liquidaciones.Tables("TablaTemporal").Rows.Add()


                    ' Texto1 carries the section title, and the Excel loop starts a new heading
                    ' each time it changes between consecutive rows.
                    nodo.Item("Texto1") = "LIQUIDACIONES" & sTitulo
                    nodo.Item("Texto2") = "L-" & fila.Item("FLNumFact")
                    nodo.Item("Texto3") = fila.Item("CColegiadoOficial")
                    nodo.Item("Texto4") = fila.Item("Nombre")
                    If Not (IsDBNull(fila.Item("CCAbonos"))) Then
                        ' Splits the account into six space-separated groups of four characters;
                        ' characters past the 24th are dropped, and a shorter value leaves empty
                        ' groups at the end.
                        nodo.Item("Texto5") = Mid(fila.Item("CCAbonos"), 1, 4) & " " & Mid(fila.Item("CCAbonos"), 5, 4) & " " & Mid(fila.Item("CCAbonos"), 9, 4) & " " & Mid(fila.Item("CCAbonos"), 13, 4) & " " & Mid(fila.Item("CCAbonos"), 17, 4) & " " & Mid(fila.Item("CCAbonos"), 21, 4)
                    Else
                        nodo.Item("Texto5") = "No tiene Cuenta Abonos"
                    End If
                    nodo.Item("Texto6") = fila.Item("email")
                    nodo.Item("Texto7") = G_nickColegio
                    ' total is reused three times, and here it first holds the VAT on the fees.
                    total = fila.Item("FLhonorarios") * fila.Item("flIVA") / 100
                    Dim desc As Double = (fila.Item("FLhonorarios") * fila.Item("FLPorcentajeIRPF") / 100)
                    Dim liquido As Double = fila.Item("FLhonorarios") + total - desc

                    ' total now holds the untaxed sum of quantities 1 to 4; VAT at the same rate
                    ' is added on the next line.
                    total = fila.Item("FLCantidad1") + fila.Item("FLCantidad2") + fila.Item("FLCantidad3") + fila.Item("FLCantidad4")

                    Dim suple As Double = total + (total * fila.Item("flIVA") / 100)
                    total = fila.Item("FLCantidad5")
                    ' Net = fees + VAT on fees − IRPF on fees − (quantities 1 to 4 plus VAT) −
                    ' quantity 5. With fees 1000, IVA 21 and IRPF 15 this gives 1000 + 210 − 150 =
                    ' 1060; quantities 1 to 4 summing 100 give 121, and a quantity 5 of 50 leaves
                    ' 1060 − 171 = 889.
                    nodo.Item("Numerico1") = liquido - (suple + total)

                    NumColegiados = NumColegiados + 1
                    ' A single row is enough to go on to build the workbook.
                    correcto = True
                Next

                tablaSelec = Nothing
                comandosql6 = Nothing

            Next
            'TERMINO
        Catch ex As Exception
            ' NomTablaRemesa still holds its initial value here, because only the credit-note
            ' section changes it.
            MsgBox("Incidencia-336 en FACTURAS " & NomTablaRemesa)
            AlmacenarERROR("Incidencia-336-1", ex.Message, "F_Liquidaciones_Abonos_EntreFecha_V2", False)
            correcto = False
        End Try

        '---------------------- ABONOS
        '****************************************
        '   Factura VARIOS cuota (Linea C Y FACTVARIOSCUOTAABONOS)
        '****************************************
        Try
            ' Years form the outer loop and the six kinds the inner one, so the rows come out year
            ' by year. With two years, each kind's title appears twice and gets two headings in
            ' the sheet.
            For aFecha = Year(dtpFichaInicial.Value) To Year(dtpFichaFinal.Value)
            For aFechas As Integer = 1 To 6
                Select Case aFechas
                    Case 1
                        ' Every table name takes the year being read, from the year of the
                        ' initial date to the year of the final date.
                        NomTablaRemesa = "FACTVARIOSCUOTAABONOS" & aFecha
                        ' sNickPie fills the Empresa column; kinds 1, 3 and 4 use G_nickColegio,
                        ' and kinds 2, 5 and 6 use G_nickColegio2.
                        sNickPie = G_nickColegio
                        sTituloAbonos = "Abonos NORRAVIA" & sTitulo
                    Case 2
                        NomTablaRemesa = "FACTMUSAATABONOS" & aFecha
                        sNickPie = G_nickColegio2
                        sTituloAbonos = "Abonos MUSAAT" & sTitulo
                    Case 3
                        NomTablaRemesa = "COAATICR" & aFecha
                        sNickPie = G_nickColegio
                        sTituloAbonos = "Abonos Linea C" & sTitulo
                    Case 4
                        NomTablaRemesa = "COAATISR" & aFecha
                        sNickPie = G_nickColegio
                        sTituloAbonos = "Abonos Linea S" & sTitulo
                    Case 5
                        NomTablaRemesa = "MUSAATGR" & aFecha
                        sNickPie = G_nickColegio2
                        sTituloAbonos = "Abonos Linea G" & sTitulo
                    Case 6
                        NomTablaRemesa = "MUSAATPR" & aFecha
                        sNickPie = G_nickColegio2
                        sTituloAbonos = "Abonos Linea P" & sTitulo
                End Select

                ' The first half lists members (FVCCLIENTE = 0, code from CColegiadoOficial), and
                ' the second lists clients with FVCCLIENTE as the code. UNION ALL keeps rows that
                ' are identical in every column, and rows are ordered by NumFact.
                ConsultaUnion = "select NumFact, CColegiadoOficial as codigo, Nombre, IMPORTE,IVA,IRPF,CCAbonos,[e-mail] as email,NumFactCompleto from " & NomTablaRemesa & ",COLEGIADOS where codcolegiado=CColegiado AND FVCCLIENTE=0 AND FECHA >= @FechaInicial AND FECHA <= @FechaFinal"
                ConsultaUnion = ConsultaUnion & " UNION ALL select NumFact, FVCCLIENTE as codigo, Nombre, IMPORTE,IVA,IRPF,CCAbonos,[e-mail] as email,NumFactCompleto from " & NomTablaRemesa & ",CLIENTES where FVCCLIENTE=CCLIENTE AND FECHA >= @FechaInicial AND FECHA <= @FechaFinal"
                ' The loop below compares each NumFact only with the one before, so this ordering
                ' is what brings the lines of one invoice together.
                ConsultaUnion = ConsultaUnion & " ORDER BY NumFact"

                'Rellenamos la tabla
                tablaSelec = New DataTable
                tablaSelec.TableName = "TablaLectura"

                comandosql6 = New SqlClient.SqlCommand(ConsultaUnion, cn)
                comandosql6.Parameters.AddWithValue("@FechaInicial", dtpFichaInicial.Value)
                comandosql6.Parameters.AddWithValue("@FechaFinal", dtpFichaFinal.Value)
                tablaSelec.Load(comandosql6.ExecuteReader())
                ' Reset for each table, so the grouping below starts again with every table.
                resultado1 = 0
                For Each fila As System.Data.DataRow In tablaSelec.Rows

                    ' Consecutive source rows with the same NumFact become one output row, and
                    ' nodo keeps pointing at that row while the following lines add to it.
                    If resultado1 <> fila.Item("NumFact") Then
                        resultado1 = fila.Item("NumFact")
                        'AÑADIMOS UNA FILA NUEVA
                        nodo = dataset_liquidaciones.Tables("TablaTemporal").Rows.Add()
                        nodo.Item("Texto1") = sTituloAbonos
                        ' Texto2 is NumFactCompleto followed directly by NumFact, with no
                        ' separator.
                        nodo.Item("Texto2") = fila.Item("NumFactCompleto") & fila.Item("NumFact")
                        nodo.Item("Texto3") = fila.Item("codigo")
                        nodo.Item("Texto4") = fila.Item("Nombre")
                        If Not (IsDBNull(fila.Item("CCAbonos"))) Then
                            nodo.Item("Texto5") = Mid(fila.Item("CCAbonos"), 1, 4) & " " & Mid(fila.Item("CCAbonos"), 5, 4) & " " & Mid(fila.Item("CCAbonos"), 9, 4) & " " & Mid(fila.Item("CCAbonos"), 13, 4) & " " & Mid(fila.Item("CCAbonos"), 17, 4) & " " & Mid(fila.Item("CCAbonos"), 21, 4)
                        Else
                            nodo.Item("Texto5") = "No tiene Cuenta Abonos"
                        End If
                        nodo.Item("Texto6") = fila.Item("email")
                        nodo.Item("Texto7") = sNickPie
                    End If

                    ' Each line adds importe + VAT − IRPF to its invoice row. For example, a line
                    ' of 100 at 21% VAT and 0% IRPF, then a line of 50 at 21% and 15%, give 121
                    ' and then 121 + 50 + 10.5 − 7.5 = 174.
                    total_hono = (fila.Item("importe") * fila.Item("IVA")) / 100
                    sumimportes = (fila.Item("importe") * fila.Item("irpf")) / 100
                    ' A newly added row has Numerico1 as DBNull, so the first line sets it instead
                    ' of adding to it.
                    If Not (IsDBNull(nodo.Item("Numerico1"))) Then
                        nodo.Item("Numerico1") = nodo.Item("Numerico1") + fila.Item("importe") + total_hono - sumimportes
                    Else
                        nodo.Item("Numerico1") = fila.Item("importe") + total_hono - sumimportes
                    End If
                    sColegia = nodo.Item("Texto2")
                    sColegia = nodo.Item("Numerico1")

                    ' NumFacturas counts source lines, not output rows, because it grows for every
                    ' line of an invoice.
                    NumFacturas = NumFacturas + 1
                    correcto = True
                Next

                tablaSelec = Nothing
                comandosql6 = Nothing

            Next
            Next
        Catch ex As Exception
            ' Here NomTablaRemesa names the table being read when the error happened; the tables
            ' not yet read are skipped.
            MsgBox("Incidencia-336 en FACTURAS " & NomTablaRemesa)
            AlmacenarERROR("Incidencia-336-2", ex.Message, "F_Liquidaciones_Abonos_EntreFecha_V2", False)
            ' An error in this section leaves correcto False even when earlier rows were gathered,
            ' so the no-records message shows instead of a workbook. An error in the liquidation
            ' section is overridden if any credit-note row is read afterwards.
            correcto = False
        End Try

        ' correcto is True here only if some row was read after the last error.
        If correcto = True Then

            Dim cambiocolor As Boolean = False
            Try


                ' Excel is started through late binding, so it must be installed on the machine
                ' that runs the form.
                oExcel = CreateObject("Excel.Application")
                'Aquí cojo el libro que he creado a partir de la plantilla
                oBooK = oExcel.Workbooks.Add(G_PathReportsNET & "plant_a4_hor.xls")
                ' The new workbook is based on the template plant_a4_hor.xls in G_PathReportsNET,
                ' and its active sheet is filled from row 3 down.
                oHoja = oBooK.ActiveSheet()

                oHoja.Range("A3", "G3").Interior.Color = G_colorAzulOscuro
                oHoja.Range("A3", "G3").Font.Color = G_colorBlanco
                oHoja.Range("A3", "G3").Font.Bold = True

                oHoja.Range("A3").EntireColumn.ColumnWidth = 12
                oHoja.Cells(3, 1) = "Nº Fact"
                oHoja.Range("B3").EntireColumn.ColumnWidth = 8
                oHoja.Cells(3, 2) = "COD"
                oHoja.Range("C3").EntireColumn.ColumnWidth = 35
                oHoja.Cells(3, 3) = "Colegiado"
                oHoja.Range("D3").EntireColumn.ColumnWidth = 12
                oHoja.Cells(3, 4) = "TOTAL"
                oHoja.Range("D3").EntireColumn.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                ' The number format covers the whole TOTAL column, including the grand total
                ' written below the data.
                oHoja.Range("D3").EntireColumn.NumberFormat = "##,##0.00"
                oHoja.Range("E3").EntireColumn.ColumnWidth = 30
                oHoja.Cells(3, 5) = "Cuenta Abonos"
                oHoja.Range("E3").EntireColumn.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                oHoja.Range("F3").EntireColumn.ColumnWidth = 28
                oHoja.Cells(3, 6) = "E-Mail"
                oHoja.Range("G3").EntireColumn.ColumnWidth = 12
                oHoja.Cells(3, 7) = "Empresa"
                oHoja.Range("G3").EntireColumn.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter

                ' COLOr_celdaExcel holds the next sheet row to write; data starts on row 4, under
                ' the headers.
                COLOr_celdaExcel = 4
                ' CopiaCEl holds the last title written, so a heading row is added only when
                ' Texto1 differs from the previous row's.
                Dim CopiaCEl As String = ""
                For Each filatabla As System.Data.DataRow In dataset_liquidaciones.Tables("TablaTemporal").Rows
                    If CopiaCEl <> filatabla.Item("Texto1") Then
                        CopiaCEl = filatabla.Item("Texto1")
                        oHoja.Cells(COLOr_celdaExcel, 1) = filatabla.Item("Texto1")
                        oHoja.Range("A" & COLOr_celdaExcel, "C" & COLOr_celdaExcel).Interior.Color = G_colorAzulOscuro
                        oHoja.Range("A" & COLOr_celdaExcel, "C" & COLOr_celdaExcel).Font.Color = G_colorBlanco
                        oHoja.Range("A" & COLOr_celdaExcel, "C" & COLOr_celdaExcel).Font.Bold = True
                        ' Merge(True) merges columns A to C of the heading row across that row
                        ' only.
                        oHoja.Range("A" & COLOr_celdaExcel, "C" & COLOr_celdaExcel).Merge(True)
                        COLOr_celdaExcel = COLOr_celdaExcel + 1
                    End If

                    oHoja.Cells(COLOr_celdaExcel, 1) = filatabla.Item("Texto2")
                    oHoja.Cells(COLOr_celdaExcel, 2) = filatabla.Item("Texto3")
                    oHoja.Cells(COLOr_celdaExcel, 3) = filatabla.Item("Texto4")
                    oHoja.Cells(COLOr_celdaExcel, 4) = filatabla.Item("Numerico1")
                    oHoja.Cells(COLOr_celdaExcel, 5) = filatabla.Item("Texto5")
                    oHoja.Cells(COLOr_celdaExcel, 6) = filatabla.Item("Texto6")
                    ' Empresa is cut to 12 characters, matching column G's width of 12.
                    oHoja.Cells(COLOr_celdaExcel, 7) = Strings.Left(filatabla.Item("Texto7"), 12)

                    ' totalRemesado sums the net amount of every row, liquidations and credit
                    ' notes alike.
                    totalRemesado = totalRemesado + filatabla.Item("Numerico1")

                    ' Data rows alternate white and light blue, starting with white; heading rows
                    ' do not reset the alternation.
                    If cambiocolor = True Then
                        oHoja.Range("A" & COLOr_celdaExcel, "G" & COLOr_celdaExcel).Interior.Color = G_ColorAzulClaro
                        cambiocolor = False
                    Else
                        oHoja.Range("A" & COLOr_celdaExcel, "G" & COLOr_celdaExcel).Interior.Color = G_colorBlanco
                        cambiocolor = True
                    End If

                    COLOr_celdaExcel = COLOr_celdaExcel + 1
                Next
                'Total
                oHoja.Cells(COLOr_celdaExcel + 2, 3) = "Total Remesado ="
                ' The grand total goes two rows below the row after the last data row. For
                ' example, a heading on row 4 and data on rows 5 to 7 leave the counter at 8, so
                ' the total lands on row 10.
                oHoja.Cells(COLOr_celdaExcel + 2, 3).Interior.Color = G_ColorAzulClaro
                oHoja.Cells(COLOr_celdaExcel + 2, 3).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                oHoja.Cells(COLOr_celdaExcel + 2, 4) = totalRemesado
                oHoja.Cells(COLOr_celdaExcel + 2, 4).Interior.Color = G_ColorAzulClaro



                ' The workbook is shown but never saved; the user saves it from Excel.
                oExcel.Visible = True
                ' Releasing the references leaves Excel open for the user.
                oBooK = Nothing
                oExcel = Nothing

                lblPF_mensaje.Text = "Listado Generado, abra el excel"
                lblPF_mensaje.Visible = True

            Catch ex As Exception
                MsgBox("Incidencia-336 en Excel-Liquidaciones ")
                AlmacenarERROR("Incidencia-336-3", ex.Message, "F_Liquidaciones_Abonos_EntreFecha_V2", False)
            End Try
        Else
            ' This message also appears when an error cleared correcto, after that error's own
            ' message.
            MsgBox("No existen registros para esa selección de fechas", vbInformation, G_NombreAplicacion)
        End If

        ' The cursor is restored on every path, whether a workbook was built or not.
        Cursor = Cursors.Default
    End Sub

End Class

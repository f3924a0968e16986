' Fills a shared results table with the invoices returned by a SQL query. For each invoice it
' decides whether it is paid by checking its remittances, then shows the results in the search
' grid. LLenarDataSet must run before LlenarGrid, because LlenarGrid binds the grid to the
' TablaTemporal table of myDatasetGENERICO, which LLenarDataSet appends to and LimpiarGrid
' empties. The methods share form-level state: vtabla holds the physical invoice table resolved
' from a display name in _adm_facturaciontablas, and F_Empresa and F_Ejercicio choose which
' display names fill the table combo. Printing reads the selected grid rows back, resolves the
' same table metadata and merges one PDF per invoice.
Imports System.Data.SqlClient


Partial Public Class fbusquedafactura_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs query and appends one row per invoice to TablaTemporal, filtered by the paid/unpaid
    ''' choice in txtpagada. Result rows are not cleared here, so a second call adds to the earlier
    ''' results unless LimpiarGrid runs first. When factpropietarios is set, the tipo column is the
    ''' key into remesas and each source row starts its own result row.
    ''' </summary>
    Sub LLenarDataSet(query As String, Optional factpropietarios As Boolean = False)

        Dim dt_busquedas As New DataTable
        Dim dt_busquedas1 As New DataTable

        ' vnumerofact remembers the invoice number of the previous source row, which is how
        ' consecutive lines of one invoice are merged into a single result row.
        Dim vnumerofact As Long = 0
        Dim vimporte As Double = 0.0
        Dim vpagado
        Dim vdevolucionpendiente
        Dim dr_busqueda As DataRow

        Dim vclavefactura As Integer = 0
        vtotal = 0.0

        Try
            dt_busquedas.TableName = "TablaLectura"

            Dim sdc_busquedas As New SqlCommand(query, cn)

            ' The query must return NumFact, tabla, pagado, total, Fecha, tipo, codigo, nombre,
            ' Concepto, FVCFormaPago, FVCcontabilizada, CodExpediente, codVisado, iva and irpf,
            ' because each new invoice reads these columns by name.
            dt_busquedas.Load(sdc_busquedas.ExecuteReader)


            For Each rowd As DataRow In dt_busquedas.Rows()
                ' Resetting vnumerofact to 0 makes the comparison below treat each row as a new
                ' invoice, unless its NumFact is 0, so propietario rows are not summed together.
                If factpropietarios = True Then
                    vnumerofact = 0
                    vclavefactura = rowd("tipo")
                End If


                ' Merging depends on the query ordering rows so that lines of the same invoice are
                ' adjacent. For example, NumFact 7 with totals 100 and 50, followed by NumFact 8
                ' with 20, gives result rows 7 → 150 and 8 → 20 when no filter is set.
                If vnumerofact <> rowd("NumFact") Then

                    vnumerofact = rowd("NumFact")

                    ' Translates the display name in the tabla column into the physical table name
                    ' and keeps it in the form-level vtabla. The remittance query below uses that
                    ' name as its rlinea value.
                    vtabla = funcionesGenerales.LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & rowd("tabla").ToString.Replace("'", "''") & "'", "cn")

                    ' A NULL pagado on the invoice counts as unpaid, which sends the invoice to
                    ' the remittance check.
                    If Not IsDBNull(rowd("pagado")) Then
                        vpagado = rowd("pagado")
                    Else : vpagado = False
                    End If

                    ' Only invoices not already marked paid on their own row are checked against
                    ' remesas; an invoice whose pagado is already set keeps that value without a
                    ' query.
                    If vpagado = False Then
                        Dim sdc_busquedas00
                        ' The remittance key is the tipo value for propietario invoices and the
                        ' invoice number otherwise. Both are concatenated as numbers, while the
                        ' table name is passed as a parameter.
                        If factpropietarios = True Then
                            sdc_busquedas00 = "Select rpagado, rdevolucionpendiente, anulado from remesas where rlinea=@rlinea and rclavefactura=" & vclavefactura
                        Else
                            sdc_busquedas00 = "Select rpagado, rdevolucionpendiente, anulado from remesas where rlinea=@rlinea and rclavefactura=" & vnumerofact
                        End If

                        Dim sdc_busquedas0 As New SqlCommand(sdc_busquedas00, cn)
                        ' If vtabla is Nothing, an empty string is bound instead, so the parameter
                        ' always has a value.
                        sdc_busquedas0.Parameters.AddWithValue("@rlinea", If(vtabla, ""))

                        Dim dt_busquedas10 As New DataTable

                        dt_busquedas10.Load(sdc_busquedas0.ExecuteReader)

                        ' The invoice ends up paid only if every remittance row has a non-NULL,
                        ' true rpagado and none has rdevolucionpendiente true. The first row that
                        ' fails sets False and stops the loop; with no remittance rows at all,
                        ' vpagado stays False. For example, rows (True, False) then (True, True)
                        ' end as unpaid.
                        For Each rowd0 As DataRow In dt_busquedas10.Rows()
                            If Not IsDBNull(rowd0(0)) Then
                                vpagado = rowd0(0)

                                If vpagado = False Then
                                    Exit For
                                End If
                            Else
                                vpagado = False
                                If vpagado = False Then
                                    Exit For
                                End If
                            End If
                            ' A pending return overrides a paid flag, so a remittance that was
                            ' paid and then returned leaves the invoice unpaid.
                            If Not IsDBNull(rowd0(1)) Then
                                vdevolucionpendiente = rowd0(1)
                                If vdevolucionpendiente = True Then
                                    vpagado = False
                                    Exit For
                                End If
                            End If
                        Next rowd0
                        dt_busquedas10 = Nothing
                        sdc_busquedas0 = Nothing
                    End If


                    ' The three filters exclude each other. Empty text adds every invoice, N or n
                    ' adds only unpaid ones, S or s adds only paid ones, and any other text adds
                    ' nothing.
                    If txtpagada.Text = "" Then
                        ' The total is formatted to two decimals and assigned back to a Double,
                        ' giving the starting amount that later lines of the same invoice add to.
                        vimporte = Format(rowd("total"), "##,##0.00")
                        With dt_busquedas1
                            ' Rows.Add with no values appends a blank row to TablaTemporal and
                            ' returns it. dr_busqueda is kept so that later lines of the invoice
                            ' can update its amount.
                            dr_busqueda = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                            dr_busqueda("NumIntger1") = vnumerofact
                            dr_busqueda("Fecha1") = rowd("Fecha")
                            dr_busqueda("Texto1") = rowd("tipo")
                            dr_busqueda("Texto2") = rowd("codigo")
                            dr_busqueda("Texto3") = rowd("nombre")
                            dr_busqueda("Texto4") = rowd("Concepto")
                            dr_busqueda("Numerico1") = vimporte
                            ' Booleano2 holds the computed paid state, not the raw pagado column.
                            dr_busqueda("Booleano2") = vpagado
                            dr_busqueda("Texto8") = rowd("FVCFormaPago")
                            dr_busqueda("Booleano1") = rowd("FVCcontabilizada")
                            dr_busqueda("Texto5") = rowd("CodExpediente")
                            dr_busqueda("Texto6") = rowd("codVisado")
                            ' The display table name goes into Texto7 so that printing can resolve
                            ' the physical table, template and company again.
                            dr_busqueda("Texto7") = rowd("TABLA")
                            dr_busqueda("numerico2") = rowd("iva")
                            dr_busqueda("numerico3") = rowd("irpf")

                        End With

                    End If
                    If (txtpagada.Text = "N" Or txtpagada.Text = "n") And Not vpagado Then
                        vimporte = Format(rowd("total"), "##,##0.00")

                        With dt_busquedas1
                            dr_busqueda = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                            dr_busqueda("NumIntger1") = vnumerofact
                            dr_busqueda("Fecha1") = rowd("Fecha")
                            dr_busqueda("Texto1") = rowd("tipo")
                            dr_busqueda("Texto2") = rowd("codigo")
                            dr_busqueda("Texto3") = rowd("nombre")
                            dr_busqueda("Texto4") = rowd("Concepto")
                            dr_busqueda("Numerico1") = vimporte
                            dr_busqueda("Booleano2") = vpagado
                            dr_busqueda("Texto8") = rowd("FVCFormaPago")
                            dr_busqueda("Booleano1") = rowd("FVCcontabilizada")
                            dr_busqueda("Texto5") = rowd("CodExpediente")
                            dr_busqueda("Texto6") = rowd("codVisado")
                            dr_busqueda("Texto7") = rowd("TABLA")
                            dr_busqueda("numerico2") = rowd("iva")
                            dr_busqueda("numerico3") = rowd("irpf")
                        End With

                    End If

                    If (txtpagada.Text = "S" Or txtpagada.Text = "s") And vpagado Then
                        vimporte = Format(rowd("total"), "##,##0.00")

                        With dt_busquedas1
                            dr_busqueda = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
                            dr_busqueda("NumIntger1") = vnumerofact
                            dr_busqueda("Fecha1") = rowd("Fecha")
                            dr_busqueda("Texto1") = rowd("tipo")
                            dr_busqueda("Texto2") = rowd("codigo")
                            dr_busqueda("Texto3") = rowd("nombre")
                            dr_busqueda("Texto4") = rowd("Concepto")
                            dr_busqueda("Numerico1") = vimporte
                            dr_busqueda("Booleano2") = vpagado
                            dr_busqueda("Texto8") = rowd("FVCFormaPago")
                            dr_busqueda("Booleano1") = rowd("FVCcontabilizada")
                            dr_busqueda("Texto5") = rowd("CodExpediente")
                            dr_busqueda("Texto6") = rowd("codVisado")
                            dr_busqueda("Texto7") = rowd("TABLA")
                            dr_busqueda("numerico2") = rowd("iva")
                            dr_busqueda("numerico3") = rowd("irpf")

                        End With

                    End If
                Else


                    ' A continuation line adds its raw total to the running amount and rewrites it
                    ' on dr_busqueda, the result row added most recently. It uses the same filter
                    ' that applied to the invoice's first line.
                    If txtpagada.Text = "" Then
                        vimporte += rowd("total")
                        dr_busqueda("Numerico1") = vimporte
                    End If
                    If (txtpagada.Text = "S" Or txtpagada.Text = "s") And vpagado Then
                        vimporte += rowd("total")
                        dr_busqueda("Numerico1") = vimporte
                    End If
                    If (txtpagada.Text = "N" Or txtpagada.Text = "n") And Not vpagado Then
                        vimporte += rowd("total")
                        dr_busqueda("Numerico1") = vimporte
                    End If

                End If
            Next rowd

        Catch ex As Exception
            ' The error is logged and reported, but rows already appended to TablaTemporal stay in
            ' place and remain visible in the grid.
            funcionesGenerales.AlmacenarERROR("Incidencia-34", ex.Message, "fbusquedafactura-LLenarDataSet", False)
            MsgBox("La búsqueda no se completó y los resultados pueden estar incompletos: " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Binds the grid to TablaTemporal and lays out its columns, then shows the result count and
    ''' the sum of amounts for whatever rows LLenarDataSet has accumulated.
    ''' </summary>
    Sub LlenarGrid()
        Try

            datagrid_busqueda.DataSource = myDatasetGENERICO.Tables("TablaTemporal")

            datagrid_busqueda.Visible = True
            datagrid_busqueda.RowHeadersWidth = 20

            datagrid_busqueda.Columns("NumIntger1").HeaderText = "Fact"
            datagrid_busqueda.Columns("NumIntger1").Width = 40
            datagrid_busqueda.Columns("NumIntger1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("Fecha1").HeaderText = "Fecha"
            datagrid_busqueda.Columns("Fecha1").Width = 70

            datagrid_busqueda.Columns("Texto1").HeaderText = "Tipo"
            datagrid_busqueda.Columns("Texto1").Width = 60

            datagrid_busqueda.Columns("Texto2").HeaderText = "Cod"
            datagrid_busqueda.Columns("Texto2").Width = 65
            datagrid_busqueda.Columns("Texto2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("Texto3").HeaderText = "Nombre"
            datagrid_busqueda.Columns("Texto3").Width = 200

            datagrid_busqueda.Columns("Texto4").HeaderText = "Concepto"
            datagrid_busqueda.Columns("Texto4").Width = 200

            datagrid_busqueda.Columns("Numerico1").HeaderText = "Importe"
            datagrid_busqueda.Columns("Numerico1").Width = 50
            datagrid_busqueda.Columns("Numerico1").DefaultCellStyle.Format = "###,##0.00"
            datagrid_busqueda.Columns("Numerico1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("Booleano2").HeaderText = "Pagada"
            datagrid_busqueda.Columns("Booleano2").Width = 75
            datagrid_busqueda.Columns("Booleano2").SortMode = DataGridViewColumnSortMode.Automatic

            datagrid_busqueda.Columns("Texto8").HeaderText = "Forma de Pago"
            datagrid_busqueda.Columns("Texto8").Width = 250

            datagrid_busqueda.Columns("Booleano1").HeaderText = "Contabilizada"
            datagrid_busqueda.Columns("Booleano1").Width = 75
            datagrid_busqueda.Columns("Booleano1").SortMode = DataGridViewColumnSortMode.Automatic


            datagrid_busqueda.Columns("Texto5").HeaderText = "CodExpediente"
            datagrid_busqueda.Columns("Texto5").Width = 80

            datagrid_busqueda.Columns("Texto6").HeaderText = "Visado"
            datagrid_busqueda.Columns("Texto6").Width = 80

            datagrid_busqueda.Columns("Texto7").HeaderText = "Linea"
            datagrid_busqueda.Columns("Texto7").Width = 190


            ' IVA and IRPF are bound to the grid but hidden; their header, width and alignment are
            ' still set in case they are shown.
            datagrid_busqueda.Columns("numerico2").Visible = False
            datagrid_busqueda.Columns("numerico2").HeaderText = "Iva"
            datagrid_busqueda.Columns("numerico2").Width = 40
            datagrid_busqueda.Columns("numerico2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("numerico3").Visible = False
            datagrid_busqueda.Columns("numerico3").HeaderText = "Irpf"
            datagrid_busqueda.Columns("numerico3").Width = 40
            datagrid_busqueda.Columns("numerico3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

            ' The count is taken from the dataset's first table, by index rather than by name.
            LabelResultados.Text = "Total resultados: " & myDatasetGENERICO.Tables(0).Rows.Count
            Dim sumaimporte As Double = 0.0
            ' Sums the cell at index 6 of each grid row, rounding every value to two decimals
            ' through Format, then rounds the total once more before showing it with a euro sign.
            For Each row As DataGridViewRow In datagrid_busqueda.Rows
                sumaimporte += Format(row.Cells(6).Value, "##,##0.00")

            Next

            sumaimporte = Format(sumaimporte, "##,##0.00")

            lblsumaimporte.Text = "Total Importe: " & sumaimporte.ToString & " €"

        Catch ex As Exception
            ' Any error in the layout or the sum sets the label to zero results and is only
            ' logged, with no message to the user.
            LabelResultados.Text = "¡Total resultados: 0!"
            funcionesGenerales.AlmacenarERROR("Incidencia-363", ex.Message, "fbusquedasFactura_LlenarGrid", False)

        End Try
    End Sub

    ''' <summary>
    ''' Clears the three search boxes and the results. The grid empties as well, because it is bound
    ''' to the cleared table.
    ''' </summary>
    Private Sub Limpiargrid_click(sender As System.Object, e As System.EventArgs) Handles cmdLimpiar.Click
        txt_busqueda1.Text = ""
        txt_busqueda2.Text = ""
        txt_busqueda3.Text = ""
        LimpiarGrid()
    End Sub

    Private Sub LimpiarGrid()

        ' Clear removes the rows but keeps the columns, so LLenarDataSet can append to the same
        ' table afterwards.
        myDatasetGENERICO.Tables("TablaTemporal").Clear()

    End Sub

    ''' <summary>
    ''' Prints each selected invoice to its own temporary PDF, choosing the printing routine from
    ''' the template configured for the invoice's display table. It then merges all the files with
    ''' Unir_Pdfs.
    ''' </summary>
    Private Sub cmdImprimirPDF_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimirPDF.Click
        Dim vnombrepdf As String

        Dim varpdfs As New List(Of String)

        Dim vados As Integer

        Dim vseleccion As Boolean = False

        Dim vlinea As String
        Dim tipo As String
        Dim flempresa As String
        Dim plantilla As String

        Dim numintger1 As Long

        Try

            ' When no whole rows are selected, one pass is made for the row of the first selected
            ' cell. If nothing is selected at all, reading that cell throws and the error is only
            ' logged.
            vados = datagrid_busqueda.SelectedRows.Count
            If vados = 0 Then
                vados = 1
                vseleccion = True
            End If

            Dim z As Integer
            For z = 0 To vados - 1
                If vseleccion = True Then
                    numintger1 = datagrid_busqueda.Rows.Item(datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("NumIntger1").Value
                    vlinea = datagrid_busqueda.Rows.Item(datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto7").Value
                    tipo = datagrid_busqueda.Rows.Item(datagrid_busqueda.SelectedCells.Item(0).RowIndex).Cells("Texto1").Value
                Else
                    numintger1 = datagrid_busqueda.SelectedRows.Item(z).Cells("NumIntger1").Value
                    vlinea = datagrid_busqueda.SelectedRows.Item(z).Cells("Texto7").Value
                    tipo = datagrid_busqueda.SelectedRows.Item(z).Cells("Texto1").Value
                End If

                ' Three lookups on _adm_facturaciontablas by the display name from Texto7 give the
                ' physical table, the template image and the company passed to the printing
                ' routine.
                vtabla = funcionesGenerales.LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & Replace(vlinea, "'", "''") & "'", "cn")

                vnombrepdf = funcionesGenerales.NuevoFicheroTemporal("pdf")
                varpdfs.Add(vnombrepdf)
                plantilla = funcionesGenerales.LanzarSQL_String("Select plantilla from _adm_facturaciontablas WHERE tablafacturasmostrar='" & Replace(vlinea, "'", "''") & "'", "cn")
                flempresa = funcionesGenerales.LanzarSQL_String("Select empresa from _adm_facturaciontablas WHERE tablafacturasmostrar='" & Replace(vlinea, "'", "''") & "'", "cn")

                ' Liquidation invoices are keyed by FLNUMFACT. Propietario invoices are keyed by
                ' FVPclave, which takes the Texto1 value that LLenarDataSet also used as the
                ' remittance key. Any other template is keyed by numfact and receives its own
                ' template name and company.
                Select Case plantilla
                    Case "Factura_Liquidacion.png"
                        imprimir_factliquidacion_v2("SELECT * FROM " & vtabla & " WHERE FLNUMFACT=" & numintger1, vnombrepdf, "Factura_NORRAVIA_v1.png", False)
                    Case "Factura_Propietarios.png"
                        imprimir_factvisados_v1("SELECT * FROM " & vtabla & " WHERE FVPclave='" & Replace(tipo, "'", "''") & "'", vtabla, tipo, "Factura_NORRAVIA_v1.png", vnombrepdf, False)

                    Case Else
                        imprimir_factura_v1("SELECT * FROM " & vtabla & " WHERE numfact=" & numintger1, plantilla, flempresa, vtabla, numintger1, vnombrepdf, False)
                End Select

            Next
            ' The merge runs once, after the loop, so a failure on any invoice skips the merge for
            ' every invoice.
            Unir_Pdfs(varpdfs, "", True)


        Catch ex As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-39-1", ex.Message, "fbusquedafactura-cmdImprimirPDF_Click", False)
        End Try

    End Sub

    Private Sub datagrid_busqueda_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles datagrid_busqueda.DragOver

    End Sub

    ''' <summary>
    ''' Stores the chosen company and rebuilds the table combo from the rows for that company and
    ''' the current F_Ejercicio. It then appends Todas and, when the prefix is TE, Sólo Cuotas.
    ''' </summary>
    Private Sub cmbEmpresa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEmpresa.SelectedIndexChanged
        F_Empresa = cmbEmpresa.Text

        Dim consultaTablas As String

        consultaTablas = "Select tablafacturasmostrar from _adm_facturaciontablas where  empresa='" & Replace(F_Empresa, "'", "''") & "' and  ejercicio=" & F_Ejercicio & " ORDER BY tablafacturasmostrar asc"

        funcionesGenerales.RellenarCombo(consultaTablas, cbo_busqueda0, "cn")
        cbo_busqueda0.Items.Add("Todas")

        If G_ProvinciaColegio_Prefijo = "TE" Then
            cbo_busqueda0.Items.Add("Sólo Cuotas")
        End If

    End Sub

    ''' <summary>
    ''' Works like the company handler: it stores the year and reloads the same list using the
    ''' current F_Empresa, so changing either combo refreshes the list. The year is concatenated
    ''' without quotes, so it must be numeric text.
    ''' </summary>
    Private Sub cmbEjercicio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEjercicio.SelectedIndexChanged
        F_Ejercicio = cmbEjercicio.Text

        Dim consultaTablas As String

        consultaTablas = "Select tablafacturasmostrar from _adm_facturaciontablas where  empresa='" & Replace(F_Empresa, "'", "''") & "' and  ejercicio=" & F_Ejercicio & " ORDER BY tablafacturasmostrar asc"

        funcionesGenerales.RellenarCombo(consultaTablas, cbo_busqueda0, "cn")
        cbo_busqueda0.Items.Add("Todas")

        If G_ProvinciaColegio_Prefijo = "TE" Then
            cbo_busqueda0.Items.Add("Sólo Cuotas")
        End If

    End Sub

    Private Sub chkAgregar_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgregar.CheckedChanged

    End Sub
End Class

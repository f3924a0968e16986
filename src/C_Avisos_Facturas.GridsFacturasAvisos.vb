' Loads the invoices and the notices of one contract (L_ncontrato) into two grids on the form,
' gridFActuras and gridAvisos. Each method builds a UNION ALL query and runs it with L_ncontrato
' as its only parameter. It reads the result into a DataTable and folds consecutive rows that
' share an invoice key into one grid row, summing their totals. The grid rows go into an empty
' DataTable that takes its columns from _temp_Generica; both methods first empty that table with a
' DELETE. Any exception inside the Try is logged through AlmacenarERROR rather than raised, so the
' grid can be left unbound or partly filled.
Imports System.Data.SqlClient


Partial Public Class C_Avisos_Facturas
    Inherits System.Windows.Forms.Form

#Region "Facturas"

    ''' <summary>
    ''' Fills gridFActuras with every invoice and credit note for the contract, from yearly tables
    ''' that run from a province-dependent first year up to the server year. For unpaid invoices it
    ''' also checks the remesas table to decide what the Pagada column shows.
    ''' </summary>
    Private Sub LlenarGrid_Facturas()

        panelFacturas.Visible = True

        Dim CadenaSelect As String

        Dim dsfacturas As DataSet
        Dim dafacturas As SqlDataAdapter
        Dim dt As DataTable
        Dim drFact As DataRow
        Dim cmFact As SqlCommand
        Dim nuevaFila As DataRow
        Dim L_TABLAFACT As String
        Dim L_AnyoEmpezarCercar As Integer

        ' Picks the first yearly table set to search for the province. For example, with GRANADA
        ' and a server year of 2016 the loop reads 2014, 2015 and 2016. Any province not listed
        ' starts at 2015.
        Select Case UCase(G_ProvinciaColegio)

            Case "ALBACETE", "CUENCA", "CIUDAD REAL"
                L_AnyoEmpezarCercar = 2011

            Case "GRANADA"
                L_AnyoEmpezarCercar = 2014


            Case "CACERES", "ALAVA"
                L_AnyoEmpezarCercar = 2016

            Case Else
                L_AnyoEmpezarCercar = 2015

        End Select

        ' Cadena is the separator placed before each SELECT. It is empty for the very first one,
        ' so the query does not begin with UNION, and is " UNION all " from then on.
        CadenaSelect = ""
        Dim Cadena As String
        Cadena = ""


        ' Every year adds four SELECTs: invoice lines from FACTVARIOSCUOTA and FACTMUSAAT, each
        ' split into a Colegiado part and a Cliente part. From 2014 on, the matching ABONOS tables
        ' add four more. Each year's table must exist, or the whole query fails and lands in the
        ' Catch.
        For L_PROCESANDO = L_AnyoEmpezarCercar To Year(G_FechaServidor_S)

            ' Colegiado rows need FVCCliente=0, while Cliente rows join FVCCliente to CCliente, so
            ' each line is labelled once by who is billed. TOTAL adds VAT and subtracts IRPF from
            ' the amount: Importe 100, iva 21, irpf 15 gives 100 + 21 - 15 = 106. TABLA carries
            ' the source table name and LINEA a short label such as F2015 or MR2016.
            CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Colegiado' as tipo " &
                        "	  ,CAST(CCOLEGIADOOFICIAL AS varchar(20)) AS CODIGO,nombre" &
                        "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                        "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                        "	 ,codVisado, 'FACTVARIOSCUOTA" & L_PROCESANDO & "' as TABLA, 'F" & L_PROCESANDO & "' as LINEA" &
                        " FROM	COLEGIADOS, FACTVARIOSCUOTA" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                        " WHERE  ncontrato=@ncontrato and CodColegiado=CColegiado  and FVCCliente=0 "
            Cadena = " UNION all "
            CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Cliente' as tipo " &
                        "	  ,CAST(CCLIENTE AS varchar(20)) AS CODIGO,nombre" &
                        "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                        "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                        "	 ,codVisado, 'FACTVARIOSCUOTA" & L_PROCESANDO & "' as TABLA, 'F" & L_PROCESANDO & "' as LINEA" &
                        " FROM	clientes, FACTVARIOSCUOTA" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                        " WHERE  ncontrato=@ncontrato and FVCCliente=CCliente   "
            CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Colegiado' as tipo " &
                        "	  ,CAST(CCOLEGIADOOFICIAL AS varchar(20)) AS CODIGO,nombre" &
                        "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                        "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                        "	 ,codVisado, 'FACTMUSAAT" & L_PROCESANDO & "' as TABLA, 'M" & L_PROCESANDO & "' as LINEA" &
                        " FROM	COLEGIADOS, FACTMUSAAT" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                        " WHERE  ncontrato=@ncontrato and CodColegiado=CColegiado  and FVCCliente=0 "
            CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Cliente' as tipo " &
                        "	  ,CAST(CCLIENTE AS varchar(20)) AS CODIGO,nombre" &
                        "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                        "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                        "	 ,codVisado, 'FACTMUSAAT" & L_PROCESANDO & "' as TABLA, 'M" & L_PROCESANDO & "' as LINEA" &
                        " FROM	clientes, FACTMUSAAT" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                        " WHERE  ncontrato=@ncontrato and FVCCliente=CCliente   "

            If L_PROCESANDO >= 2014 Then
                CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Colegiado' as tipo " &
                          "	  ,CAST(CCOLEGIADOOFICIAL AS varchar(20)) AS CODIGO,nombre" &
                          "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                          "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                          "	 ,codVisado, 'FACTVARIOSCUOTAABONOS" & L_PROCESANDO & "' as TABLA, 'FR" & L_PROCESANDO & "' as LINEA" &
                          " FROM	COLEGIADOS, FACTVARIOSCUOTAABONOS" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                          " WHERE  ncontrato=@ncontrato and CodColegiado=CColegiado  and FVCCliente=0 "
                CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Cliente' as tipo " &
                          "	  ,CAST(CCLIENTE AS varchar(20)) AS CODIGO,nombre" &
                          "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                          "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                          "	 ,codVisado, 'FACTVARIOSCUOTAABONOS" & L_PROCESANDO & "' as TABLA, 'FR" & L_PROCESANDO & "' as LINEA" &
                          " FROM	clientes, FACTVARIOSCUOTAABONOS" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                          " WHERE  ncontrato=@ncontrato and FVCCliente=CCliente   "
                CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Colegiado' as tipo " &
                          "	  ,CAST(CCOLEGIADOOFICIAL AS varchar(20)) AS CODIGO,nombre" &
                          "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                          "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                          "	 ,codVisado, 'FACTMUSAATABONOS" & L_PROCESANDO & "' as TABLA, 'MR" & L_PROCESANDO & "' as LINEA" &
                          " FROM	COLEGIADOS, FACTMUSAATABONOS" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                          " WHERE  ncontrato=@ncontrato and CodColegiado=CColegiado  and FVCCliente=0 "
                CadenaSelect = CadenaSelect & Cadena & "SELECT  NumFact, 'Cliente' as tipo " &
                          "	  ,CAST(CCLIENTE AS varchar(20)) AS CODIGO,nombre" &
                          "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
                          "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
                          "	 ,codVisado, 'FACTMUSAATABONOS" & L_PROCESANDO & "' as TABLA, 'MR" & L_PROCESANDO & "' as LINEA" &
                          " FROM	clientes, FACTMUSAATABONOS" & L_PROCESANDO & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
                          " WHERE  ncontrato=@ncontrato and FVCCliente=CCliente   "
            End If

        Next

        ' The grouping loop below treats a change of NumFact or TABLA as a new invoice. It
        ' therefore depends on this ordering to put the lines of one invoice from one table next
        ' to each other.
        CadenaSelect = CadenaSelect & "   ORDER BY TABLA, fecha desc, NUMFACT desc,  TOTAL DESC"


        dsfacturas = New System.Data.DataSet()
        ' The adapter query has WHERE 1=0, so Fill only creates TablaTemporal with the
        ' _temp_Generica columns and no rows. Rows are added later, only in memory.
        LanzarSQL("DELETE FROM _temp_Generica", "cn")
        Try

            dafacturas = New SqlDataAdapter("Select  NumIntger1, Fecha1, Texto1, Texto2, Texto3, Texto4, Numerico1, " &
                                          " Booleano1, Texto8, Texto5, Texto6,Texto7,Texto9  from _temp_Generica where 1=0", cn)
            dafacturas.Fill(dsfacturas, "TablaTemporal")

            dt = New DataTable()
            Dim L_NumFact As Long
            Dim L_TotalAcum As Double

            L_NumFact = 0
            L_TotalAcum = 0
            dt.TableName = "TablaLectura"
            cmFact = New SqlCommand(CadenaSelect, cn)
            ' One parameter serves every SELECT in the union, since they all filter on @ncontrato.
            cmFact.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            dt.Load(cmFact.ExecuteReader)
            L_TABLAFACT = ""
            Dim L_LINEA As String
            L_LINEA = ""
            ' Running state: L_NumFact and L_TABLAFACT hold the key of the grid row being built,
            ' L_TotalAcum holds its summed total and nuevaFila holds the row itself. L_TABLAFACT
            ' starts empty and TABLA is never empty, so the first result row always opens a new
            ' grid row.
            For Each drFact In dt.Rows

                ' A new key starts a grid row with that line's total. A repeated key adds the
                ' line's total to the current row. For example, lines of invoice 7 in
                ' FACTVARIOSCUOTA2015 with totals 106 and 50 become one row showing 156. The
                ' descriptive fields come from the first line of each group.
                If L_NumFact <> drFact("NumFact") Or L_TABLAFACT <> drFact("TABLA") Then


                    L_LINEA = drFact("linea")

                    nuevaFila = dsfacturas.Tables("TablaTemporal").Rows.Add()

                    L_NumFact = drFact("NumFact")
                    L_TABLAFACT = drFact("TABLA")

                    L_TotalAcum = drFact("total")

                    nuevaFila.Item("NumIntger1") = L_NumFact
                    nuevaFila.Item("Fecha1") = drFact("Fecha")
                    nuevaFila.Item("Texto1") = drFact("tipo")
                    nuevaFila.Item("Texto2") = drFact("codigo")
                    nuevaFila.Item("Texto3") = drFact("nombre")
                    nuevaFila.Item("Texto4") = drFact("Concepto")
                    nuevaFila.Item("Numerico1") = L_TotalAcum
                    nuevaFila.Item("Texto8") = drFact("FVCFormaPago")

                    Dim L_Pagado As Boolean = False

                    ' When the invoice itself is not marked paid, its remittances decide the flag.
                    ' They are found by table name (rlinea) and invoice number (rclavefactura).
                    L_Pagado = drFact("pagado")

                    If L_Pagado = False Then

                        Dim CadenaAux As String
                        CadenaAux = "Select rpagado, rdevolucionpendiente, anulado from remesas where rlinea=@rlinea and rclavefactura=@rclavefactura"
                        Dim cmAux As SqlCommand
                        Dim dtAux As DataTable
                        Dim rowAux As DataRow
                        Dim L_booleano


                        cmAux = New SqlCommand(CadenaAux, cn)
                        cmAux.Parameters.AddWithValue("@rlinea", drFact("TABLA"))
                        cmAux.Parameters.AddWithValue("@rclavefactura", L_NumFact)
                        dtAux = New DataTable
                        dtAux.Load(cmAux.ExecuteReader)

                        ' The flag ends True only if every remittance row has rpagado True and
                        ' none has rdevolucionpendiente True. A null or False rpagado, or a
                        ' pending return, stops the loop with False. With no remittance rows, the
                        ' flag stays False.
                        For Each rowAux In dtAux.Rows
                            If Not IsDBNull(rowAux(0)) Then
                                L_Pagado = rowAux(0)
                                If L_Pagado = False Then
                                    Exit For
                                End If
                            Else
                                L_Pagado = False
                                If L_Pagado = False Then
                                    Exit For
                                End If
                            End If

                            If Not IsDBNull(rowAux(1)) Then
                                L_booleano = rowAux(1)
                                If L_booleano = True Then
                                    L_Pagado = False
                                    Exit For
                                End If
                            End If
                        Next

                        dtAux = Nothing
                        cmAux = Nothing

                    End If

                    ' Holds the invoice's own pagado value if it was True, otherwise the result of
                    ' the remittance check above.
                    nuevaFila.Item("Booleano1") = L_Pagado

                    nuevaFila.Item("Texto5") = drFact("CodExpediente")
                    nuevaFila.Item("Texto6") = drFact("codVisado")
                    ' The source table name goes into Texto7 and the LINEA label into Texto9.
                    ' Texto9 is the only one of these shown, in the Linea column.
                    nuevaFila.Item("Texto7") = drFact("TABLA")
                    nuevaFila.Item("Texto9") = drFact("LINEA")
                Else
                    L_TotalAcum = L_TotalAcum + drFact("total")
                    nuevaFila.Item("Numerico1") = L_TotalAcum
                End If
            Next
            ' The columns are set up after binding, by the column names of _temp_Generica. So a
            ' renamed column in that table breaks these lines at run time.
            GridFActuras.DataSource = dsfacturas.Tables("TablaTemporal")

            GridFActuras.RowHeadersWidth = 20

            GridFActuras.Columns("NumIntger1").HeaderText = "Factura"
            GridFActuras.Columns("NumIntger1").Width = 45
            GridFActuras.Columns("NumIntger1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GridFActuras.Columns("Fecha1").HeaderText = "Fecha"
            GridFActuras.Columns("Fecha1").Width = 80
            GridFActuras.Columns("Texto1").Visible = True
            GridFActuras.Columns("Texto1").HeaderText = "Tipo"
            GridFActuras.Columns("Texto1").Width = 80
            GridFActuras.Columns("Texto2").HeaderText = "Cod"
            GridFActuras.Columns("Texto2").Width = 65
            GridFActuras.Columns("Texto2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GridFActuras.Columns("Texto3").HeaderText = "Nombre"
            GridFActuras.Columns("Texto3").Width = 180
            GridFActuras.Columns("Texto4").HeaderText = "Concepto"
            GridFActuras.Columns("Texto4").Width = 200
            GridFActuras.Columns("Numerico1").HeaderText = "Importe"
            GridFActuras.Columns("Numerico1").Width = 80
            GridFActuras.Columns("Numerico1").DefaultCellStyle.Format = "###,##0.00"
            GridFActuras.Columns("Numerico1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            GridFActuras.Columns("Texto8").HeaderText = "Forma de Pago"
            GridFActuras.Columns("Texto8").Width = 250

            GridFActuras.Columns("Booleano1").HeaderText = "Pagada"
            GridFActuras.Columns("Booleano1").Width = 75

            ' Expediente, visado and table name stay in the bound rows but are hidden from view.
            GridFActuras.Columns("Texto5").Visible = False
            GridFActuras.Columns("Texto6").Visible = False
            GridFActuras.Columns("Texto7").Visible = False
            GridFActuras.Columns("Texto9").Visible = True
            GridFActuras.Columns("Texto9").HeaderText = "Linea"

            GridFActuras.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception
            ' Any failure in the query, the remittance lookups or the grid setup ends up here and
            ' is only logged, with the flag False.
            AlmacenarERROR("Incidencia-126-2", ex.Message, "fbusquedafactura-LLenarDataSet", False)
        End Try

    End Sub

#End Region
#Region "AvtivarFact"

    ''' <summary>
    ''' Fills gridAvisos with the notices of the contract from the single table named by
    ''' L_TablaMinutas. The Colegiado part does not require FVCCliente=0, unlike the yearly invoice
    ''' query above. The paid flags are copied as stored, with no remittance lookup.
    ''' </summary>
    Private Sub LlenarGrid_AvisosFacturas()
        panelFacturas.Visible = True

        Dim CadenaSelect As String

        CadenaSelect = "SELECT  NumFact, 'Colegiado' as tipo " &
         "	  ,CAST(CCOLEGIADOOFICIAL AS varchar(20))               AS CODIGO,nombre" &
         "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
         "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
         "	 ,codVisado,pagado_tpv " &
         " FROM	COLEGIADOS, " & L_TablaMinutas & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
         " WHERE  ncontrato=@ncontrato and CodColegiado=CColegiado   "

        ' UNION ALL keeps rows that are identical in every selected column, so each one is
        ' summed into the totals.
        CadenaSelect = CadenaSelect & " UNION ALL SELECT  NumFact, 'Cliente' as tipo " &
         "	  ,CAST(ccliente AS varchar(20))               AS CODIGO,nombre" &
         "       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL" &
         "       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " &
         "	 ,codVisado,pagado_tpv " &
         " FROM	CLIENTES, " & L_TablaMinutas & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" &
         " WHERE  ncontrato=@ncontrato and fvcCliente=CCLIENTE "


        ' Lines are grouped only by NumFact here. Ordering by NUMFACT keeps each notice's lines
        ' together, and notices appear from the highest number down.
        CadenaSelect = CadenaSelect & " ORDER BY NUMFACT desc,  TOTAL DESC"


        Dim dsfacturas As DataSet
        Dim dafacturas As SqlDataAdapter
        Dim dt As DataTable
        Dim drFact As DataRow
        Dim cmFact As SqlCommand
        Dim nuevaFila As DataRow

        dsfacturas = New System.Data.DataSet()
        ' Same pattern as the invoice grid: _temp_Generica is emptied and used only for its column
        ' layout, here including booleano2 for the TPV payment flag.
        LanzarSQL("DELETE FROM _temp_Generica", "cn")
        Try

            dafacturas = New SqlDataAdapter("Select  NumIntger1, Fecha1,  Texto2, Texto3, Texto4, Numerico1, " &
                                          " Booleano1,booleano2, Texto8, Texto5, Texto6 ,Texto1 from _temp_Generica where 1=0", cn)
            dafacturas.Fill(dsfacturas, "TablaTemporal")

            dt = New DataTable()
            Dim L_NumFact As Long
            Dim L_TotalAcum As Double

            L_NumFact = 0
            L_TotalAcum = 0
            dt.TableName = "TablaLectura"
            cmFact = New SqlCommand(CadenaSelect, cn)
            cmFact.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            dt.Load(cmFact.ExecuteReader)
            ' L_NumFact starts at 0, so a first row with a nonzero NumFact opens a grid row. Later
            ' rows with the same number only add their total to Numerico1.
            For Each drFact In dt.Rows

                If L_NumFact <> drFact("NumFact") Then
                    nuevaFila = dsfacturas.Tables("TablaTemporal").Rows.Add()

                    L_NumFact = drFact("NumFact")
                    L_TotalAcum = drFact("total")

                    nuevaFila.Item("NumIntger1") = L_NumFact
                    nuevaFila.Item("Fecha1") = drFact("Fecha")
                    nuevaFila.Item("Texto1") = drFact("tipo")
                    nuevaFila.Item("Texto2") = drFact("codigo")
                    nuevaFila.Item("Texto3") = drFact("nombre")
                    nuevaFila.Item("Texto4") = drFact("Concepto")
                    nuevaFila.Item("Numerico1") = L_TotalAcum
                    nuevaFila.Item("Texto8") = drFact("FVCFormaPago")
                    ' pagado feeds the Facturada column and pagado_tpv feeds the Pagado TPV
                    ' column. Both come from the first line of each notice.
                    nuevaFila.Item("Booleano1") = drFact("pagado")
                    nuevaFila.Item("Booleano2") = drFact("pagado_tpv")
                    nuevaFila.Item("Texto5") = drFact("CodExpediente")
                    nuevaFila.Item("Texto6") = drFact("codVisado")
                Else
                    L_TotalAcum = L_TotalAcum + drFact("total")
                    nuevaFila.Item("Numerico1") = L_TotalAcum
                End If
            Next
            gridAvisos.DataSource = dsfacturas.Tables("TablaTemporal")

            gridAvisos.RowHeadersWidth = 20

            gridAvisos.Columns("NumIntger1").HeaderText = "Aviso"
            gridAvisos.Columns("NumIntger1").Width = 80
            gridAvisos.Columns("NumIntger1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridAvisos.Columns("Fecha1").HeaderText = "Fecha"
            gridAvisos.Columns("Fecha1").Width = 80
            gridAvisos.Columns("Texto2").HeaderText = "Cod"
            gridAvisos.Columns("Texto2").Width = 65
            gridAvisos.Columns("Texto2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridAvisos.Columns("Texto3").HeaderText = "Nombre"
            gridAvisos.Columns("Texto3").Width = 180
            gridAvisos.Columns("Texto4").HeaderText = "Concepto"
            gridAvisos.Columns("Texto4").Width = 200
            gridAvisos.Columns("Numerico1").HeaderText = "Importe"
            gridAvisos.Columns("Numerico1").Width = 80
            gridAvisos.Columns("Numerico1").DefaultCellStyle.Format = "###,##0.00"
            gridAvisos.Columns("Numerico1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Texto1 holds the Colegiado or Cliente label and is shown as Agente.
            gridAvisos.Columns("Texto1").HeaderText = "Agente"
            gridAvisos.Columns("Texto1").Width = 80

            ' The payment method is still in the bound row but is not shown in this grid.
            gridAvisos.Columns("Texto8").Visible = False

            gridAvisos.Columns("Booleano1").HeaderText = "Facturada"
            gridAvisos.Columns("Booleano1").Width = 75

            ' Spelt as the query above spells it: Mono looks grid columns up case-sensitively.
            gridAvisos.Columns("booleano2").HeaderText = "Pagado TPV"
            gridAvisos.Columns("booleano2").Width = 90

            ' The TPV payment column is shown only when the province prefix is "LO"; for every
            ' other prefix it is hidden.
            Select Case G_ProvinciaColegio_Prefijo

                Case "LO"
                    gridAvisos.Columns("booleano2").Visible = True
                Case Else
                    gridAvisos.Columns("booleano2").Visible = False
            End Select


            gridAvisos.Columns("Texto5").Visible = False
            gridAvisos.Columns("Texto6").Visible = False

            gridAvisos.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception
            AlmacenarERROR("Incidencia-126-1", ex.Message, "fbusquedafactura-LLenarDataSet", False)
        End Try

        ' Cleared after the Try block, so it resets both after a successful fill and after an
        ' error that was caught and logged.
        L_llenandoGrid_Avisos = False

    End Sub


#End Region

End Class

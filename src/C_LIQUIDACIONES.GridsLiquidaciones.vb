' Fills and lays out the form's grids for a contract and keeps the invoice totals in step with
' them. The two contract loaders clear _temp_Generica and read only its column layout, as an empty
' in-memory table. They copy the rows read for L_ncontrato over the shared connection cn into that
' table and bind it to GridLiquidacion or gridAvisos; liquidation rows come from one table per
' year, and notice lines are merged per invoice number. LlenarGrid only shows and labels columns
' of the table already held in myDatasetGENERICO, while the colleague and client loaders run a
' query their caller supplies. Choosing a concept fills the amount and VAT boxes, calcularsubtotal
' prices that one line, and closing the concept panel calls TotalFactura to sum every line of
' datagrid_busqueda.
Imports System.Web.HttpUtility
Imports System.Math
Imports ClosedXML
Imports ClosedXML.Excel


Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Lists every liquidation invoice of contract L_ncontrato across the yearly FACTLIQUIDACION
    ''' tables, from a starting year chosen by G_ProvinciaColegio up to the server's current year,
    ''' and shows them in GridLiquidacion.
    ''' </summary>
    Private Sub LlenarGrid_Liquidaciones()
        'Se utiliza para cargar la liquidación

        panelFacturas.Visible = True


        Dim myDataSet As New DataSet
        Dim myDataAdapter As SqlClient.SqlDataAdapter


        Dim Anioactual As Integer
        ' Picks the first yearly table to read per province; any province not named starts at
        ' 2015. The loop below counts up from this value, so a later start means fewer tables are
        ' queried.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALBACETE", "CUENCA", "CIUDAD REAL"
                Anioactual = 2011
            Case "GRANADA"
                Anioactual = 2014
            Case "CACERES", "ALAVA", "CORDOBA"
                Anioactual = 2016
            Case Else
                Anioactual = 2015
        End Select



        Dim SQLUnion As String = ""
        Dim UNION As String = ""

        ' Builds one SELECT per year and joins them with UNION. Example: GRANADA with a server
        ' year of 2016 reads FACTLIQUIDACION2014, 2015 and 2016, giving three SELECTs joined by
        ' two UNIONs. If the server year is earlier than the start year, the loop never runs and
        ' SQLUnion stays empty. Gastos adds the five quantity columns through ISNULL, so one null
        ' quantity counts as 0 instead of nulling the sum. The literal TABLA column records which
        ' yearly table each row came from.
        For i = Anioactual To Year(G_FechaServidor_S)
            SQLUnion = SQLUnion & UNION & "SELECT  FLNumFact as Numero,flfecha as Fecha, CAST(CCOLEGIADOOFICIAL AS varchar(20)) AS CODIGO,colegiados.nombre as nombre,[flConcepto] as Concepto,    [flhonorarios] as Honorarios,(ISNULL(flcantidad1,0)+ISNULL(flcantidad2,0)+ISNULL(flcantidad3,0)+ISNULL(flcantidad4,0)+ISNULL(flcantidad5,0))   as Gastos , 'FACTLIQUIDACION" & i & "' as TABLA" & " ,FLTransferenciaElectronica, propietarios.Nombre as NombreP, codpropietario " &
                                             " FROM" & vbTab & "COLEGIADOS, FACTLIQUIDACION" & i & " AS f  LEFT JOIN PROPIETARIOS ON FLpropietario=CodPropietario  WHERE FLNumContrato=@ncontrato and FLCodColegiado=CColegiado   "
            ' Set only after the first SELECT has been appended, so the first SELECT gets no
            ' leading UNION.
            UNION = " UNION "
        Next


        'Query al servidor con ese Where montado 

        myDataSet = New DataSet
        '///////////////////////////////////////////////////////////
        ' /////BORRRAR LA TABLA TEMPORAL Y CARGARLE  EL RESULTADO////
        '//////////////////////////////////////////////////////////
        LanzarSQL("DELETE FROM _temp_Generica", "cn")

        Try

            ' Shared flag raised while the grid is rebuilt; it is cleared at the end of the Try
            ' block, after the column layout is set.
            L_llenandoGrid_Liquidacion = True

            ' The WHERE 1=0 filter returns no rows, only the column schema of _temp_Generica. That
            ' gives an empty table with the generic column names and types, which is then filled
            ' in memory. Nothing here writes these rows back to the database.
            myDataAdapter = New SqlClient.SqlDataAdapter("Select  NumIntger1, Fecha1, Texto1, Texto2,Texto5, Texto3, Texto4, Numerico1,  Numerico2, Booleano1, NumIntger2  from _temp_Generica where 1=0", cn)
            myDataAdapter.Fill(myDataSet, "TablaTemporal")


            Dim myDataTable As New DataTable


            Dim reg_Nnumfact As Long = 0
            Dim reg_Honorarios As Double = 0
            Dim reg_Gastos As Double = 0

            Dim myNewRow As DataRow
            Dim myCommand As New SqlClient.SqlCommand(SQLUnion, cn)
            ' The same @ncontrato placeholder appears in every UNION branch, so this single
            ' parameter value feeds all of them.
            myCommand.Parameters.AddWithValue("@ncontrato", L_ncontrato)

            myDataTable.TableName = "TablaLectura"
            myDataTable.Load(myCommand.ExecuteReader)
            ' Copies each result row into the generic columns: Numero to NumIntger1, the owner
            ' code to NumIntger2, the owner name to Texto5, the source table to Texto4 and the
            ' transfer flag to Booleano1.
            For Each myRow As DataRow In myDataTable.Rows

                myNewRow = myDataSet.Tables("TablaTemporal").Rows.Add()
                ' These assignments convert to Long and Double. A null Numero or Honorarios cannot
                ' convert, so it raises an exception and jumps to the Catch below.
                reg_Nnumfact = myRow("Numero")
                reg_Honorarios = myRow("Honorarios")
                reg_Gastos = myRow("Gastos")

                myNewRow("NumIntger1") = reg_Nnumfact
                myNewRow("Fecha1") = myRow("Fecha")
                myNewRow("Texto1") = myRow("codigo")
                myNewRow("Texto2") = myRow("nombre")
                myNewRow("Texto3") = myRow("Concepto")
                myNewRow("Texto4") = myRow("Tabla")
                myNewRow("Numerico1") = reg_Honorarios
                myNewRow("Numerico2") = reg_Gastos
                myNewRow("NumIntger2") = myRow("CodPropietario")
                myNewRow("Texto5") = myRow("nombreP")
                myNewRow("Booleano1") = myRow("FLTransferenciaElectronica")
            Next


            GridLiquidacion.DataSource = myDataSet.Tables("TablaTemporal")

            GridLiquidacion.RowHeadersWidth = 20

            ' The owner code stays in the bound table for row lookups but is not shown.
            GridLiquidacion.Columns("NumIntger2").Visible = False

            GridLiquidacion.Columns("NumIntger1").HeaderText = "Num"
            GridLiquidacion.Columns("NumIntger1").Width = 65
            GridLiquidacion.Columns("NumIntger1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            GridLiquidacion.Columns("Fecha1").HeaderText = "Fecha"

            GridLiquidacion.Columns("Fecha1").Width = 80

            GridLiquidacion.Columns("Texto1").HeaderText = "Cod"
            GridLiquidacion.Columns("Texto1").Width = 50
            GridLiquidacion.Columns("Texto1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            GridLiquidacion.Columns("Texto2").HeaderText = "Colegiado"
            GridLiquidacion.Columns("Texto2").Width = 190


            GridLiquidacion.Columns("Texto5").HeaderText = "Propiedad"
            GridLiquidacion.Columns("Texto5").Width = 175

            GridLiquidacion.Columns("Texto3").HeaderText = "Concepto"
            GridLiquidacion.Columns("Texto3").Width = 190

            ' Holds the name of the yearly table the row came from; it is kept but hidden.
            GridLiquidacion.Columns("Texto4").Visible = False

            GridLiquidacion.Columns("Numerico1").HeaderText = "Honorarios"
            GridLiquidacion.Columns("Numerico1").Width = 80
            GridLiquidacion.Columns("Numerico1").DefaultCellStyle.Format = "###,##0.00"
            GridLiquidacion.Columns("Numerico1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            GridLiquidacion.Columns("Numerico2").HeaderText = "Gastos"
            GridLiquidacion.Columns("Numerico2").Width = 80
            GridLiquidacion.Columns("Numerico2").DefaultCellStyle.Format = "###,##0.00"
            GridLiquidacion.Columns("Numerico2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            GridLiquidacion.Columns("Booleano1").HeaderText = "Ordenar Transf"
            GridLiquidacion.Columns("Booleano1").Width = 60

            GridLiquidacion.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

            L_llenandoGrid_Liquidacion = False

        Catch ex As Exception
            ' The message is logged together with the whole built UNION query, so the exact SQL
            ' that failed can be read back from the log.
            AlmacenarERROR("Incidencia-177-1", ex.Message & SQLUnion, "fbusquedafactura-LLenarDataSet", False)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the billed notices of contract L_ncontrato from the table named in L_TablaMinutas,
    ''' merging all concept lines of one invoice number into a single grid row with their summed
    ''' total.
    ''' </summary>
    Private Sub LlenarGrid_AvisosFacturas()
        'Se utiliza para mostrar los avisos facturados de la factura cuyo numfact se ha seleccionado en el grid de datos de la facturacion

        panelFacturas.Visible = True

        Dim myDataSet_avisos As New DataSet
        Dim myDataAdapter As SqlClient.SqlDataAdapter
        Dim myNewRow_avisos As DataRow

        Dim sqlAvisos As String

        ' TOTAL is worked out per line as amount plus its VAT minus its IRPF. Example: Importe
        ' 100, iva 21 and irpf 15 give 100 + 21 - 15 = 106. Ordering by NUMFACT places every line
        ' of one invoice next to the others, which the merging loop below depends on.
        sqlAvisos = "SELECT  NumFact, 'Colegiado' as tipo " & vbTab & "  ,CAST(CCOLEGIADOOFICIAL AS varchar(20))               AS CODIGO,nombre       ,[Concepto],    [Importe] + (" & "[Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL      " & " ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente " & vbTab & " ,codVisado  " &
                    "FROM" & vbTab & "COLEGIADOS, " & L_TablaMinutas & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE  ncontrato=@ncontrato and CodColegiado=CColegiado   ORDER BY NUMFACT desc,  TOTAL DESC"


        myDataSet_avisos = New DataSet
        LanzarSQL("DELETE FROM _temp_Generica", "cn")
        Try

            ' As in the liquidation loader, WHERE 1=0 yields only the column layout, so the rows
            ' added below live only in memory.
            myDataAdapter = New SqlClient.SqlDataAdapter("Select  NumIntger1, Fecha1, Texto1, Texto2, Texto3, Texto4, Numerico1,  Booleano1, Texto8, Texto5, Texto6  from _temp_Generica where 1=0", cn)
            myDataAdapter.Fill(myDataSet_avisos, "TablaTemporal")


            Dim myDataTable_avisos As New DataTable

            Dim reg_Nnumfact As Long = 0

            Dim reg_total As Double = 0

            Dim myRow_avisos As DataRow
            Dim myCommand As New SqlClient.SqlCommand(sqlAvisos, cn)
            myCommand.Parameters.AddWithValue("@ncontrato", L_ncontrato)

            myDataTable_avisos.TableName = "TablaLectura"
            myDataTable_avisos.Load(myCommand.ExecuteReader)

            For Each myRow_avisos In myDataTable_avisos.Rows

                ' reg_Nnumfact starts at 0, so the first line opens a new grid row unless its
                ' NumFact is 0. Each change of NumFact opens a new row, and that row keeps the
                ' first line's date, name, concept, payment method and paid flag.
                If reg_Nnumfact <> myRow_avisos("NumFact") Then  'Cambioaviso ACTUAL <> NUMAVISO ANTERIOR
                    myNewRow_avisos = myDataSet_avisos.Tables("TablaTemporal").Rows.Add()
                    reg_Nnumfact = myRow_avisos("NumFact")

                    reg_total = myRow_avisos("total")

                    myNewRow_avisos("NumIntger1") = reg_Nnumfact 'numfact
                    myNewRow_avisos("Fecha1") = myRow_avisos("Fecha")


                    ' AÑADO AL GRID        --> codigo  Nombre concepto Total
                    myNewRow_avisos("Texto1") = myRow_avisos("tipo")
                    myNewRow_avisos("Texto2") = myRow_avisos("codigo")
                    myNewRow_avisos("Texto3") = myRow_avisos("nombre")
                    myNewRow_avisos("Texto4") = myRow_avisos("Concepto")

                    myNewRow_avisos("Numerico1") = reg_total
                    myNewRow_avisos("Texto8") = myRow_avisos("FVCFormaPago")


                    myNewRow_avisos("Booleano1") = myRow_avisos("pagado")
                    myNewRow_avisos("Texto5") = myRow_avisos("CodExpediente")
                    myNewRow_avisos("Texto6") = myRow_avisos("codVisado")
                Else 'Timporte son los diferentes conceptos

                    ' A repeated NumFact adds its line total to the row opened last. Example:
                    ' invoice 12 with lines of 106 and 53 shows one row of 159.
                    reg_total = reg_total + myRow_avisos("total")

                    myNewRow_avisos("Numerico1") = reg_total

                End If

            Next

            gridAvisos.DataSource = myDataSet_avisos.Tables("TablaTemporal")

            gridAvisos.RowHeadersWidth = 20

            gridAvisos.Columns("NumIntger1").HeaderText = "Aviso"
            gridAvisos.Columns("NumIntger1").Width = 45
            gridAvisos.Columns("NumIntger1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridAvisos.Columns("Fecha1").HeaderText = "Fecha"
            gridAvisos.Columns("Fecha1").Width = 80

            ' The agent type, expedient code and visado code stay in the table but are hidden.
            gridAvisos.Columns("Texto1").Visible = False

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

            gridAvisos.Columns("Texto8").HeaderText = "Forma de Pago"
            gridAvisos.Columns("Texto8").Width = 250

            gridAvisos.Columns("Booleano1").HeaderText = "Facturada"
            gridAvisos.Columns("Booleano1").Width = 75

            gridAvisos.Columns("Texto5").Visible = False
            gridAvisos.Columns("Texto6").Visible = False

            gridAvisos.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception
            AlmacenarERROR("Incidencia-177-3", ex.Message, "fbusquedafactura-LLenarDataSet", False)
        End Try

    End Sub

    ''' <summary>
    ''' Binds datagrid_busqueda to the TablaTemporal table of myDatasetGENERICO, which must already
    ''' be filled, and shows only the invoice-line columns.
    ''' </summary>
    Public Sub LlenarGrid()
        Try
            datagrid_busqueda.DataSource = myDatasetGENERICO.Tables("TablaTemporal")

            datagrid_busqueda.Visible = True


            datagrid_busqueda.RowHeadersWidth = 20

            ' Hides every column first, so only the columns switched back on below are visible,
            ' whatever else the table carries.
            Dim numcols As Integer = datagrid_busqueda.Columns.Count - 1

            For x = 0 To numcols
                datagrid_busqueda.Columns(x).Visible = False
            Next

            'FACTURAS
            ' Names as cmdNuevoAvisoFactura_Click's query spells them: Mono looks grid columns up case-sensitively.
            datagrid_busqueda.Columns("Numfact").Visible = True
            datagrid_busqueda.Columns("Numfact").HeaderText = "Fact"
            datagrid_busqueda.Columns("Numfact").Width = 40

            datagrid_busqueda.Columns("Numfact").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("concepto").Visible = True
            datagrid_busqueda.Columns("concepto").HeaderText = "Concepto"
            datagrid_busqueda.Columns("concepto").Width = 290

            datagrid_busqueda.Columns("FVCcuentacontable").Visible = True
            datagrid_busqueda.Columns("FVCcuentacontable").HeaderText = "Contab."
            datagrid_busqueda.Columns("FVCcuentacontable").Width = 90

            datagrid_busqueda.Columns("importe").Visible = True
            datagrid_busqueda.Columns("importe").HeaderText = "Importe"
            datagrid_busqueda.Columns("importe").Width = 90
            datagrid_busqueda.Columns("importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            datagrid_busqueda.Columns("importe").DefaultCellStyle.Format = "##,##0.00"

            datagrid_busqueda.Columns("iva").Visible = True
            datagrid_busqueda.Columns("iva").HeaderText = "IVA"
            datagrid_busqueda.Columns("iva").Width = 80
            datagrid_busqueda.Columns("iva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' No header text is set, so this column keeps the name it has in the bound table.
            datagrid_busqueda.Columns("TOTAL").Visible = True

            datagrid_busqueda.Columns("TOTAL").Width = 90
            datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            datagrid_busqueda.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"


            datagrid_busqueda.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception


            ' The fixed code in the message label lets the user report which step failed; the
            ' details go to the error log.
            lblMensajes.Text = "--xx35--"
            lblMensajes.Visible = True

            AlmacenarERROR("Incidencia-322", ex.Message, "fbusquedasFactura_LlenarGrid", False)
        End Try
    End Sub




    ''' <summary>
    ''' Builds the text "code - name (dni)" for a colleague and shows it in lblColegiado. Example:
    ''' code 123, name N and dni D give "123 - N (D)". Only the type COLEGIADO has a query here.
    ''' </summary>
    Private Sub Datos_Coleg_Facturacion(vccolegiado As Long, TipoAgente As String)

        Dim L_select As String
        If UCase(TipoAgente) = "COLEGIADO" Then
            L_select = "Select nombre, dni, direccion, cp, poblacion, ccolegiadooficial AS CODIGO,cccargos from colegiados where ccolegiado=" & vccolegiado
        End If

        ' The colleague number is a Long joined straight into the SQL text, so only digits reach
        ' the query.
        Dim myComand As New SqlClient.SqlCommand(L_select, cn)
        Dim myDataTable As New DataTable
        Dim myRow As DataRow

        Dim SCodigo As String

        Try

            myDataTable.Load(myComand.ExecuteReader)

            ' If several rows come back, each one overwrites SCodigo, and the label shows the
            ' last. Parts whose column is null are skipped.
            For Each myRow In myDataTable.Rows


                If Not IsDBNull(myRow.Item("CODIGO")) Then
                    SCodigo = myRow.Item("CODIGO")
                End If

                If Not IsDBNull(myRow.Item("Nombre")) Then
                    SCodigo = SCodigo & " - " & myRow.Item("Nombre")
                End If

                If Not IsDBNull(myRow.Item("dni")) Then
                    SCodigo = SCodigo & " (" & myRow.Item("dni") & ")"
                End If

            Next

            lblColegiado.Text = SCodigo

            myDataTable = Nothing
            myComand = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-219", ex.Message, "econ_NuevaFactura_Activated", False)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the caller's query and lays out GridColegiados. The query must return every column
    ''' named below, because referring to an absent column throws, and no Try here catches it, so
    ''' the exception reaches the caller.
    ''' </summary>
    Private Sub cargarGridColegiados(query As String) 'para los colegiados 
        Dim adapter As New SqlClient.SqlDataAdapter
        Dim dtsColegiados As New DataSet

        adapter = New SqlClient.SqlDataAdapter(query, cn)
        adapter.Fill(dtsColegiados)
        GridColegiados.DataSource = dtsColegiados.Tables(0)

        GridColegiados.Columns("ccolegiado").Visible = False
        GridColegiados.Columns("CColegiadoOficial").HeaderText = "COD."
        GridColegiados.Columns("CColegiadoOficial").Width = 100
        GridColegiados.Columns("Nombre").HeaderText = "NOMBRE"
        GridColegiados.Columns("Nombre").Width = 220
        GridColegiados.Columns("Porcentage").HeaderText = "PART."
        GridColegiados.Columns("Porcentage").Width = 50
        ' Names as the query spells them: Mono looks grid columns up case-sensitively.
        GridColegiados.Columns("musaatplus").HeaderText = "MUTUA"
        GridColegiados.Columns("musaatplus").Width = 70
        GridColegiados.Columns("ctipopoliza").HeaderText = "POLIZA"
        GridColegiados.Columns("ctipopoliza").Width = 70
        GridColegiados.Columns("ImporteCobertura").HeaderText = "COBERT."
        GridColegiados.Columns("ImporteCobertura").Width = 70
        GridColegiados.Columns("SITUACION").HeaderText = "SITUC"
        GridColegiados.Columns("SITUACION").Width = 50
        GridColegiados.Columns("cSITUACION").HeaderText = "ESTADO"
        GridColegiados.Columns("cSITUACION").Width = 60
        GridColegiados.Columns("BonoVisado").HeaderText = "BONO.V."
        GridColegiados.Columns("BonoVisado").Width = 60
        ' The key column cc_clave is bound but hidden, like ccolegiado.
        GridColegiados.Columns("cc_clave").Visible = False
    End Sub

    ''' <summary>
    ''' Runs the caller's query into gridClientes; the query must return ccodpropietario,
    ''' Porcentaje, cif and Nombre, and the owner key stays hidden.
    ''' </summary>
    Private Sub cargarGridClientes(query As String)
        Dim adapter As New SqlClient.SqlDataAdapter
        Dim dtsColegiados As New DataSet

        adapter = New SqlClient.SqlDataAdapter(query, cn)
        adapter.Fill(dtsColegiados)
        gridClientes.DataSource = dtsColegiados.Tables(0)
        gridClientes.Columns("ccodpropietario").Visible = False
        gridClientes.Columns("Porcentaje").HeaderText = "%"
        gridClientes.Columns("Porcentaje").Width = 45
        gridClientes.Columns("cif").HeaderText = "CIF."
        gridClientes.Columns("cif").Width = 100
        gridClientes.Columns("Nombre").HeaderText = "NOMBRE"
        gridClientes.Columns("Nombre").Width = 350

    End Sub

    ''' <summary>
    ''' Clicks on the header row arrive with RowIndex -1 and are ignored. A data row fills the
    ''' colleague label, the hidden colleague key box and the participation percentage from that
    ''' row.
    ''' </summary>
    Private Sub GridColegiados_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridColegiados.CellClick
        If e.RowIndex >= 0 Then
            'Activar el multgalvatordo
            Datos_Coleg_Facturacion(GridColegiados.Rows(e.RowIndex).Cells("ccolegiado").Value, "COLEGIADO")

            ' This reads the clicked row, e.RowIndex.
            ccolegiadoTEMP.Text = GridColegiados.Rows(e.RowIndex).Cells("ccolegiado").Value

            txtPorcentaje.Text = GridColegiados.Rows(e.RowIndex).Cells("Porcentage").Value
        End If

    End Sub

    Private Sub GridColegiados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridColegiados.CellContentClick

    End Sub
    ''' <summary>
    ''' Swaps the lines grid for the concept entry panel and locks the fee box while a concept is
    ''' being entered.
    ''' </summary>
    Private Sub cmdMasConceptos_Click(sender As Object, e As EventArgs) Handles cmdMasConceptos.Click
        pnlConcepto.Visible = True
        datagrid_busqueda.Visible = False
        txtHonorarios.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads price, VAT, accounting account and concept code for the concept chosen by description,
    ''' then prices the line. Empty text exits early, so clearing the combo leaves the boxes as they
    ''' are.
    ''' </summary>
    Private Sub cmbConcepto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbConcepto.SelectedIndexChanged

        If cmbConcepto.Text = "" Then
            Exit Sub
        End If

        Dim importe As Double = 0
        Dim iva As Double = 0
        Dim irpf As Double = 0
        Dim total As Double = 0

        Dim myComand As SqlClient.SqlCommand
        Dim strSQL As String = "Select * from conceptos where descripcion=@descripcion"
        myComand = New SqlClient.SqlCommand(strSQL, cn)
        ' The description is passed as a parameter, not joined into the SQL text.
        myComand.Parameters.AddWithValue("@descripcion", cmbConcepto.Text)


        Dim myDataTable As New DataTable
        Dim myRow As DataRow
        Dim Scuentacontable As String = "NULL"

        Try

            myDataTable.Load(myComand.ExecuteReader)

            ' If several concepts share the description, the last row's values are the ones left
            ' in the boxes.
            For Each myRow In myDataTable.Rows
                importe = myRow.Item("precio")
                iva = myRow.Item("iva")

                txtImporte.Text = Format(importe, "##,##0.00")
                cmbIVA.Text = Format(iva, "##,##0.00")

                lblCuentaContable.Text = myRow.Item("cuentacontable")
                lblcodconcepto.Text = myRow.Item("CodConcepto")
            Next

            myDataTable = Nothing
            myComand = Nothing

            ' Overwrites the formatted text with the plain numbers; with no matching row, both
            ' become 0. lblTotal is reset to 0 here, and calcularsubtotal then reformats the boxes
            ' and recomputes the total.
            txtImporte.Text = CStr(importe)
            cmbIVA.Text = CStr(iva)
            lblTotal.Text = CStr(total)

            calcularsubtotal()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-163-4", strSQL & ex.Message, "econ_NuevaFactura-LanzarSQL_String", False)
        End Try

    End Sub
    ''' <summary>
    ''' Prices one line from the amount and VAT boxes, adding VAT only, with no IRPF. Example: 200
    ''' at 21 gives 200 + 42 = 242,00.
    ''' </summary>
    Private Sub calcularsubtotal()
        Try
            Dim importe As Double = 0
            Dim iva As Double = 0
            Dim total As Double = 0

            ' CDbl reads the text in the current culture. Non-numeric text throws and is logged by
            ' the Catch, leaving the boxes unchanged.
            importe = CDbl(txtImporte.Text)
            iva = CDbl(cmbIVA.Text)

            ' Writes the parsed values back in the grouped two-decimal format, so later calls
            ' parse text in that same format.
            txtImporte.Text = Format(importe, "##,##0.00")
            cmbIVA.Text = Format(iva, "##,##0.00")

            total = importe + (importe * iva) / 100

            lblTotal.Text = Format(total, "##,##0.00")

        Catch ex As Exception
            AlmacenarERROR("Incidencia-xx44", ex.Message, "econ_NuevaFactura-calcularsubtotal", False)
        End Try

    End Sub
    ''' <summary>
    ''' Closes the concept panel without adding a line, shows the lines grid again and recomputes
    ''' the invoice total from the lines it holds.
    ''' </summary>
    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        pnlConcepto.Visible = False
        datagrid_busqueda.Visible = True
        TotalFactura()
    End Sub

    ''' <summary>
    ''' Sums the lines of datagrid_busqueda into lblTotalFactura: the bases plus their VAT, less the
    ''' IRPF of cmbIRPF on the bases, as econ_NuevaFactura_v2.TotalFactura does. Example: base 1000,
    ''' VAT 21 and IRPF 15 give 1.060,00 €.
    ''' </summary>
    Public Sub TotalFactura()
        Dim ImporteTot As Double = 0
        Dim ImporteIVA As Double = 0
        Dim ImporteIRPF As Double = 0
        ' The placeholder new row at the foot of the grid is skipped, because its cells hold no
        ' values.
        For Each fila As DataGridViewRow In datagrid_busqueda.Rows
            If Not fila.IsNewRow Then
                ' VAT is rounded to two decimals per line before adding, and Math.Round rounds
                ' halves to even by default. Example: three lines of 0.03 at 21 give 0.01 each, or
                ' 0.03 in all, while rounding the summed 0.0189 would give 0.02.
                ImporteIVA = ImporteIVA + Math.Round(fila.Cells("IMPORTE").Value * fila.Cells("iva").Value / 100, 2)
                ImporteTot = ImporteTot + fila.Cells("IMPORTE").Value
            End If
        Next
        ' Val reads the leading number of the text, so an empty or non-numeric IRPF box counts as
        ' 0 and nothing is withheld. IRPF applies to the summed bases only, not to the VAT.
        If Val(cmbIRPF.Text) <> 0 Then ImporteIRPF = Math.Round(ImporteTot * Val(cmbIRPF.Text) / 100, 2)
        lblTotalFactura.Text = Format(ImporteTot + ImporteIVA - ImporteIRPF, "##,##0.00 €")
    End Sub

End Class

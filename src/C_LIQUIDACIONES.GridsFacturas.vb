' Builds the contract settlement form and its two invoice grids. On load, the form is sized, the
' panels are placed and the invoice-line label is resolved. It then loads the contract's members
' and owners, fills the combos and grids, and adapts buttons to the college's province. Both grid
' loaders follow one path: they join one SELECT per yearly invoice table, from a
' province-dependent start year up to the server year, and read it into a DataTable with the
' contract number as a parameter. They then copy the rows into an empty table shaped like
' _temp_Generica, which becomes the grid's DataSource. They share L_ncontrato, G_ProvinciaColegio,
' G_FechaServidor_S and the connection cn, which must be open before ExecuteReader runs.
Imports System.Data.SqlClient
Imports iTextSharp.text

Partial Public Class C_LIQUIDACIONES
    Inherits System.Windows.Forms.Form

#Region "Variables usadas para los Informes"

#End Region

    ''' <summary>
    ''' L_ncontrato must already hold the contract number when the form loads, because every query
    ''' built here and in the grid loaders filters on it.
    ''' </summary>
    Private Sub Minutas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The width leaves room for PanelFactVisadosPropietarios: its left of 621 plus width 535
        ' ends at 1156, inside the 1180 form.
        Me.Width = 1180


        PanelAvisoFactura.Top = 201
        PanelAvisoFactura.Left = 15

        PanelFactVisadosPropietarios.Top = 46
        PanelFactVisadosPropietarios.Left = 621
        PanelFactVisadosPropietarios.Width = 535
        PanelFactVisadosPropietarios.Height = 550


        ' The lookup key is "F" followed by the server year, so each year needs its own row in
        ' _adm_facturaciontablas.
        LineaF = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE Linea='" & "F" & Year(G_FechaServidor_S) & "'", "cn")

        ' The Then branch is empty on purpose, keeping the looked-up value; only the text "NULL"
        ' from the lookup triggers the fallback label built from the server year.
        If LineaF <> "NULL" Then
        Else
            LineaF = Year(G_FechaServidor_S) & " Linea F(NORRAVIA)"
        End If

        ' ----------------------------------------------
        ' CARGAMOS los colegiados en contrato
        ' -----------------------------------------------
        cargarGridColegiados("SELECT ccolegiado, CColegiadoOficial, Nombre,Porcentage,musaatplus,ctipopoliza,ImporteCobertura, SITUACION, cSITUACION, BonoVisado, cc_clave FROM CONTRATOSCOLEGIADOS, COLEGIADOS WHERE CCOLEGIADO=CCCOLEGIADO AND CNContrato=" & L_ncontrato)
        ' Carcaga los clientes en contrato
        cargarGridClientes("SELECT ccodpropietario, Porcentaje, cif, Nombre FROM CONTRATOSPROPIETARIOS, PROPIETARIOS WHERE CCODPROPIETARIO=CODPROPIETARIO AND CNContrato=" & L_ncontrato)

        RellenarCombo("Select descripcion from Conceptos ORDER BY descripcion asc", cmbConcepto, "cn")
        RellenarCombo("Select formapago from _adm_formaspago order by formapago", cmbFormaPago, "cn")
        ' The settlement grid and the owners' invoices grid load after the combos;
        ' LlenarGrid_FactVisadosPropietarios also makes panelFacturas visible.
        LlenarGrid_Liquidaciones()
        LlenarGrid_FactVisadosPropietarios()

        ToolTip1.SetToolTip(cmdImprimirAviso, "Imprimir Factura")
        ToolTip1.SetToolTip(cmdImprimirFactura, "Imprimir Factura")
        ToolTip1.SetToolTip(cmdGenerarFactura_carpetaGalvator, "Guardar Factura en Carpeta Web del Contrato")
        ToolTip1.SetToolTip(cmdGenerarAviso_carpetaGalvator, "Guardar Aviso en Carpeta Web del Contrato")
        ToolTip1.SetToolTip(cmdCrearFacturasPropiedad, "Generar las facturas entre el Colegiado SELECCIONADO y todos los Propietarios")
        ToolTip1.SetToolTip(cmdNuevaFacturaGastos, "Generar la factura de GASTOS del Colegiado SELECCIONADO")
        ' SetToolTip replaces any earlier text for the same control, so cmdImprimirFactura keeps
        ' this second text.
        ToolTip1.SetToolTip(cmdImprimirFactura, "Imprimir el Documento de Liquidación SELECCIONADO")

        ' The menu starts hidden and only the NAVARRA and ALICANTE case shows it again.
        FacturasToolStripMenuItem.Visible = False


        ' UCase makes the province match case-insensitive; unlisted provinces take Case Else,
        ' which sets the same button text as NAVARRA and ALICANTE but leaves the menu hidden.
        Select Case UCase(G_ProvinciaColegio)
            Case "NAVARRA", "ALICANTE"

                FacturasToolStripMenuItem.Visible = True
                cmdReclamaciones.Text = "Ver Avisos  a PROPIEDAD"

            Case "HUESCA"
                cmdReclamaciones.Text = "Crear Aviso / Reclamación"
                ' HUESCA is the only case that hides the proforma button.
                cmdCrearProformaPropietarios.Visible = False

            Case "BADAJOZ"
                cmdReclamaciones.Text = "Crear Aviso / Reclamación"

            Case Else
                cmdReclamaciones.Text = "Ver Avisos  a PROPIEDAD"
        End Select

    End Sub


    ''' <summary>
    ''' Lists every invoice from a member to an owner under this contract, one grid row per invoice
    ''' line, with IVA and IRPF applied to compute each total in code.
    ''' </summary>
    Private Sub LlenarGrid_FactVisadosPropietarios()

        panelFacturas.Visible = True

        Dim dset As New DataSet
        Dim dadp As SqlDataAdapter

        Dim NumAño As Integer

        ' NumAño is the first year whose FACTVISADOSPROPIETARIOS table is queried; the loop below
        ' runs from it up to the server year.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALBACETE", "CUENCA", "CIUDAD REAL"
                NumAño = 2011
            Case "GRANADA"
                NumAño = 2014
            Case "CACERES", "ALAVA"
                NumAño = 2016
            Case Else
                NumAño = 2015
        End Select

        Dim ordensql As String = ""
        Dim Union As String = ""
        ' The bounds are inclusive: if the start year is two years before the server year, three
        ' SELECTs are joined.
        For i As Integer = NumAño To Year(G_FechaServidor_S)

            ' Each SELECT writes its own table name into TABLA, which ends in the hidden Texto4
            ' column. The LEFT JOIN keeps invoices with no matching owner, leaving
            ' NombrePropietario null.
            ordensql = ordensql & Union & "SELECT  FVPclave as Clave, NumFact , Fecha, CAST(CCOLEGIADOOFICIAL AS varchar(20)) AS Codigo, Colegiados.Nombre   as NombreColegiado    ,Concepto,   Importe, IVA , IRPF,(IMPORTE+(IMPORTE * IVA /100)-(IMPORTE * IRPF /100)) as Total , 'FACTVISADOSPROPIETARIOS" & i & "' as TABLA , PROPIETARIOS.NOMBRE as Nombrepropietario  FROM	COLEGIADOS, FACTVISADOSPROPIETARIOS" & i & " AS f LEFT JOIN PROPIETARIOS   ON PROPIETARIOS.CodPropietario=F.CODPROPIETARIO  WHERE  nUMcontrato=@ncontrato and CodColegiado=CColegiado   "
            ' UNION drops rows identical in every column; since TABLA differs per year, only
            ' duplicates within one year's SELECT can be removed.
            Union = " UNION "

        Next
        ' The ORDER BY applies to the whole union: by member code, newest date first, then invoice
        ' number and owner name.
        ordensql = ordensql & " ORDER BY CODIGO, FECHA desc, NUMFACT ASC , NOMBREPROPIETARIO"


        dset = New DataSet()

        ' The temporary table is emptied first; rows built below live only in the in-memory
        ' DataSet, as this method never calls Update on the adapter.
        LanzarSQL("DELETE FROM _temp_Generica", "cn")

        Try


            ' Abrimos el adaptador con una consulta vacia de la tabla que vamos a utilizar para pasar los datos de cada usuario. ASi tenemos la estructura
            ' que necesitamos.
            dadp = New SqlDataAdapter("Select  NumIntger1,NumIntger2, Fecha1, Texto1, Texto2, Texto3, Texto4, Texto5, Numerico1,  Numerico2 , Numerico3,  Numerico4  from _temp_Generica where 1=0", cn)
            ' Llenamos la consulta + datos
            dadp.Fill(dset, "TablaTemporal")

            Dim SQLbusca As SqlCommand

            ' Tabla para la segunda lectura.
            Dim dtbl As New DataTable '     Datatable llena las filas que saca el SELECT


            ' Datos que vamos a ir pasando a la tabla temporal.
            Dim vnumfact As Int64 = 0
            Dim vClave As Int64 = 0
            Dim VImporteTotal As Double = 0
            Dim VImporteIVA As Double = 0
            Dim VImporteIRPF As Double = 0
            Dim VTotal As Double = 0

            Dim DR_0 As DataRow
            Dim DRLectura As DataRow

            dtbl.TableName = "TablaLectura"

            ' Pasamos la SQLorden a la segunda lectura
            SQLbusca = New SqlCommand(ordensql, cn)
            ' The contract number travels as a parameter shared by every yearly SELECT, since they
            ' all use @ncontrato.
            SQLbusca.Parameters.AddWithValue("@ncontrato", L_ncontrato)

            ' Load reads every row into dtbl; an empty result still binds the grid, with its
            ' columns and no rows.
            dtbl.Load(SQLbusca.ExecuteReader())

            For Each DR_0 In dtbl.Rows


                ' Rows.Add with no values appends a blank row and returns it, so the assignments
                ' below fill it in place.
                DRLectura = dset.Tables("TablaTemporal").Rows.Add

                ' A null NumFact, Clave, IMPORTE, IVA or IRPF makes CType throw, jumping to the
                ' Catch before the DataSource is set, so the grid is not rebound on this call.
                vnumfact = CType(DR_0("NumFact"), Int64)
                vClave = CType(DR_0("Clave"), Int64)
                VImporteTotal = CType(DR_0("IMPORTE"), Double)
                VImporteIVA = CType(DR_0("IVA"), Double)
                VImporteIRPF = CType(DR_0("IRPF"), Double)

                ' Each part is rounded separately before summing: for IMPORTE 100, IVA 21 and IRPF
                ' 15, the IRPF amount is 15 and the IVA amount is 21, giving 100 + 21 - 15 = 106,
                ' all passed through Redondear.
                Dim ImporteIRPF As Double = DR_0("IMPORTE") * DR_0("IRPF") / 100
                ImporteIRPF = Redondear(ImporteIRPF)


                Dim importeIVA As Double = DR_0("IMPORTE") * DR_0("IVA") / 100
                importeIVA = Redondear(importeIVA)

                VTotal = DR_0("IMPORTE") + importeIVA - ImporteIRPF
                VTotal = Redondear(VTotal)

                ' The hidden NumIntger2 keeps the invoice key next to its visible number.
                DRLectura("NumIntger1") = vnumfact
                DRLectura("NumIntger2") = vClave
                DRLectura("Fecha1") = DR_0("Fecha")

                DRLectura("Texto1") = DR_0("codigo")

                DRLectura("Texto2") = DR_0("nombreColegiado")
                DRLectura("Texto3") = DR_0("Concepto")
                DRLectura("Texto4") = DR_0("Tabla")
                DRLectura("Texto5") = DR_0("NombrePropietario")

                ' Numerico2 and Numerico3 receive the IVA and IRPF rates, not amounts, matching
                ' the "% IVA" and "% IRPF" headers; only Numerico4 holds a computed amount.
                DRLectura("Numerico1") = VImporteTotal
                DRLectura("Numerico2") = VImporteIVA
                DRLectura("Numerico3") = VImporteIRPF
                DRLectura("Numerico4") = VTotal

            Next

            ' Binding happens only after every row is copied, so a failure mid-loop never shows a
            ' partial list.
            gridFactVisadosPropietarios.DataSource = dset.Tables("TablaTemporal")


            gridFactVisadosPropietarios.RowHeadersWidth = 20

            gridFactVisadosPropietarios.Columns("NumIntger2").Visible = False

            gridFactVisadosPropietarios.Columns("NumIntger1").HeaderText = "Num"
            gridFactVisadosPropietarios.Columns("NumIntger1").Width = 40
            gridFactVisadosPropietarios.Columns("NumIntger1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridFactVisadosPropietarios.Columns("Fecha1").HeaderText = "Fecha"
            gridFactVisadosPropietarios.Columns("Fecha1").Width = 75

            gridFactVisadosPropietarios.Columns("Texto1").HeaderText = "Cod"
            gridFactVisadosPropietarios.Columns("Texto1").Width = 80
            gridFactVisadosPropietarios.Columns("Texto1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridFactVisadosPropietarios.Columns("Texto2").HeaderText = "Colegiado"
            gridFactVisadosPropietarios.Columns("Texto2").Width = 150

            gridFactVisadosPropietarios.Columns("Texto5").HeaderText = "Propietario"
            gridFactVisadosPropietarios.Columns("Texto5").Width = 150

            gridFactVisadosPropietarios.Columns("Texto3").HeaderText = "Concepto"
            gridFactVisadosPropietarios.Columns("Texto3").Width = 150

            ' Texto4 holds the source table name and stays hidden from the user.
            gridFactVisadosPropietarios.Columns("Texto4").Visible = False

            gridFactVisadosPropietarios.Columns("Numerico1").HeaderText = "Importe"
            gridFactVisadosPropietarios.Columns("Numerico1").Width = 80
            gridFactVisadosPropietarios.Columns("Numerico1").DefaultCellStyle.Format = "###,##0.00"
            gridFactVisadosPropietarios.Columns("Numerico1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridFactVisadosPropietarios.Columns("Numerico2").HeaderText = "% IVA"
            gridFactVisadosPropietarios.Columns("Numerico2").Width = 80
            gridFactVisadosPropietarios.Columns("Numerico2").DefaultCellStyle.Format = "###,##0.00"
            gridFactVisadosPropietarios.Columns("Numerico2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridFactVisadosPropietarios.Columns("Numerico3").HeaderText = "% IRPF"
            gridFactVisadosPropietarios.Columns("Numerico3").Width = 80
            gridFactVisadosPropietarios.Columns("Numerico3").DefaultCellStyle.Format = "###,##0.00"
            gridFactVisadosPropietarios.Columns("Numerico3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            gridFactVisadosPropietarios.Columns("Numerico4").HeaderText = "Total"
            gridFactVisadosPropietarios.Columns("Numerico4").Width = 80
            gridFactVisadosPropietarios.Columns("Numerico4").DefaultCellStyle.Format = "###,##0.00"
            gridFactVisadosPropietarios.Columns("Numerico4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gridFactVisadosPropietarios.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception

            ' Errors are logged with a fixed incident code instead of being raised, and the form
            ' stays open.
            AlmacenarERROR("Incidencia-177-3", ex.Message, "fbusquedafactura-LLenarDataSet", False)


        End Try
        ' Fin de la carga de datos en la tabla temporal.


    End Sub

    ''' <summary>
    ''' Lists the contract's invoices to members and to clients across the yearly FACTVARIOSCUOTA
    ''' tables, merging each invoice's lines into one grid row whose Importe is the sum of the line
    ''' totals.
    ''' </summary>
    Private Sub LlenarGrid_Facturas()


        panelFacturas.Visible = True

        Dim dset As New DataSet
        Dim dadp As SqlDataAdapter

        Dim Añodesde As Integer

        ' Añodesde is the first yearly table queried; only ALBACETE and GRANADA start before the
        ' default.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALBACETE"
                Añodesde = 2010
            Case "GRANADA"
                Añodesde = 2014
            Case Else
                Añodesde = 2015
        End Select
        Dim ordensql As String = ""
        Dim Union As String = ""
        For i As Integer = Añodesde To Year(G_FechaServidor_S)

            ' The member half keeps only lines with FVCCliente = 0; each line's TOTAL adds IVA and
            ' subtracts IRPF in SQL, without rounding.
            ordensql = ordensql & Union & "SELECT  NumFact, 'Colegiado' as tipo " & _
                                          "	  ,CAST(CCOLEGIADOOFICIAL AS varchar(20)) AS CODIGO" & _
                                          ",nombre       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente 	 ,codVisado" & _
                                          ", 'FACTVARIOSCUOTA" & i & "' as TABLA" & _
                                   " FROM	COLEGIADOS, FACTVARIOSCUOTA" & i & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" & _
                                    " WHERE  ncontrato=@ncontrato and CodColegiado=CColegiado  and FVCCliente=0 "

            ' Set after the first SELECT, so the client SELECT and every later year are prefixed
            ' with UNION ALL.
            Union = " UNION ALL "

            ' The client half mirrors the member half, taking CODIGO from CCLIENTE and matching
            ' the client through FVCCliente; UNION ALL keeps two identical lines of one invoice so
            ' both are summed.
            ordensql = ordensql & Union & "SELECT  NumFact, 'Cliente' as tipo " & _
                                          "	  ,CAST(CCLIENTE AS varchar(20)) AS CODIGO" & _
                                          ",nombre       ,[Concepto],    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[pagado]         , CodExpediente 	 ,codVisado" & _
                                          ", 'FACTVARIOSCUOTA" & i & "' as TABLA" & _
                                   " FROM	clientes, FACTVARIOSCUOTA" & i & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO" & _
                                    " WHERE  ncontrato=@ncontrato and FVCCliente=CCliente   "

        Next
        ' NUMFACT DESC, TABLA and TIPO keep all lines of one invoice together, which the grouping loop needs.
        ' TOTAL DESC puts the largest line first in each group.
        ordensql = ordensql & "   ORDER BY NUMFACT desc, TABLA, TIPO,  TOTAL DESC"


        dset = New DataSet()

        ' _temp_Generica is cleared here as in the other loader; the grouped rows go only to the
        ' in-memory DataSet.
        LanzarSQL("DELETE FROM _temp_Generica", "cn")

        Try


            ' Abrimos el adaptador con una consulta vacia de la tabla que vamos a utilizar para pasar los datos de cada usuario. ASi tenemos la estructura
            ' que necesitamos.
            dadp = New SqlDataAdapter("Select  NumIntger1, Fecha1, Texto1, Texto2, Texto3, Texto4, Numerico1,  Booleano1, Texto8, Texto5, Texto6,Texto7  from _temp_Generica where 1=0", cn)
            ' Llenamos la consulta + datos
            dadp.Fill(dset, "TablaTemporal")

            Dim SQLbusca As SqlCommand

            ' Tabla para la segunda lectura.
            Dim dtbl As New DataTable '     Datatable llena las filas que saca el SELECT


            ' Datos que vamos a ir pasando a la tabla temporal.
            Dim vnumfact As Int64 = 0
            Dim vTipo As String = ""
            Dim vTabla As String = ""
            Dim VImporteTotal As Double = 0

            Dim DRLectura As DataRow

            dtbl.TableName = "TablaLectura"

            ' Pasamos la SQLorden a la segunda lectura
            SQLbusca = New SqlCommand(ordensql, cn)
            SQLbusca.Parameters.AddWithValue("@ncontrato", L_ncontrato)

            dtbl.Load(SQLbusca.ExecuteReader())

            ' The grouping compares each row only with the previous one, so it relies on the ORDER
            ' BY keeping an invoice's lines adjacent.
            For Each DR_0 As DataRow In dtbl.Rows


                ' Rows are grouped by NumFact, tipo and TABLA. Consecutive rows are merged only
                ' when all three match.
                If vnumfact <> DR_0("NumFact") OrElse vTipo <> CStr(DR_0("tipo")) OrElse vTabla <> CStr(DR_0("TABLA")) Then

                    '   AGRUPACION
                    DRLectura = dset.Tables("TablaTemporal").Rows.Add
                    ' The first row always opens a group, since tipo is never empty while vTipo
                    ' starts as "".
                    vnumfact = CType(DR_0("NumFact"), Int64)
                    vTipo = CStr(DR_0("tipo"))
                    vTabla = CStr(DR_0("TABLA"))

                    ' A group takes its date, code, name, concept, payment data and expediente
                    ' from its first row, which the TOTAL DESC order makes its largest line.
                    VImporteTotal = CType(DR_0("total"), Double)

                    DRLectura("NumIntger1") = vnumfact
                    DRLectura("Fecha1") = DR_0("Fecha")
                    DRLectura("Texto1") = DR_0("tipo")
                    DRLectura("Texto2") = DR_0("codigo")
                    DRLectura("Texto3") = DR_0("nombre")
                    DRLectura("Texto4") = DR_0("Concepto")
                    DRLectura("Numerico1") = VImporteTotal
                    DRLectura("Texto8") = DR_0("FVCFormaPago")
                    DRLectura("Booleano1") = DR_0("pagado")
                    DRLectura("Texto5") = DR_0("CodExpediente")
                    DRLectura("Texto6") = DR_0("codVisado")
                    DRLectura("Texto7") = DR_0("TABLA")

                Else

                    ' DRLectura still points at the group's row: lines of 80 and 20 for the same
                    ' invoice, type and table give one row showing 100.
                    VImporteTotal = VImporteTotal + DR_0("total")
                    DRLectura("Numerico1") = VImporteTotal

                End If

            Next
            ' The grid is bound only after grouping finishes, so totals shown are complete sums.
            GridLiquidacion.DataSource = dset.Tables("TablaTemporal")


            GridLiquidacion.RowHeadersWidth = 20

            GridLiquidacion.Columns("NumIntger1").HeaderText = "Factura"
            GridLiquidacion.Columns("NumIntger1").Width = 45
            GridLiquidacion.Columns("NumIntger1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            GridLiquidacion.Columns("Fecha1").HeaderText = "Fecha"
            GridLiquidacion.Columns("Fecha1").Width = 80

            GridLiquidacion.Columns("Texto1").Visible = True
            GridLiquidacion.Columns("Texto1").HeaderText = "Tipo"
            GridLiquidacion.Columns("Texto1").Width = 80

            GridLiquidacion.Columns("Texto2").HeaderText = "Cod"
            GridLiquidacion.Columns("Texto2").Width = 65
            GridLiquidacion.Columns("Texto2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            GridLiquidacion.Columns("Texto3").HeaderText = "Nombre"
            GridLiquidacion.Columns("Texto3").Width = 180

            GridLiquidacion.Columns("Texto4").HeaderText = "Concepto"
            GridLiquidacion.Columns("Texto4").Width = 200

            GridLiquidacion.Columns("Numerico1").HeaderText = "Importe"
            GridLiquidacion.Columns("Numerico1").Width = 80
            GridLiquidacion.Columns("Numerico1").DefaultCellStyle.Format = "###,##0.00"
            GridLiquidacion.Columns("Numerico1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            GridLiquidacion.Columns("Texto8").HeaderText = "Forma de Pago"
            GridLiquidacion.Columns("Texto8").Width = 250

            GridLiquidacion.Columns("Booleano1").HeaderText = "Pagada"
            GridLiquidacion.Columns("Booleano1").Width = 75

            ' Expediente, visado and source table stay in each row but are hidden from the user.
            GridLiquidacion.Columns("Texto5").Visible = False
            GridLiquidacion.Columns("Texto6").Visible = False
            GridLiquidacion.Columns("Texto7").Visible = False

            GridLiquidacion.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        Catch ex As Exception

            ' A failure is logged under its own incident code; if it happens before binding,
            ' GridLiquidacion keeps whatever it showed before.
            AlmacenarERROR("Incidencia-177-2", ex.Message, "fbusquedafactura-LLenarDataSet", False)


        End Try
        ' Fin de la carga de datos en la tabla temporal.


    End Sub


End Class

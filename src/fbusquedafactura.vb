Imports System.Data.SqlClient
''' <summary>
''' Invoice search form. Three pairs of field combo and text box build a WHERE fragment, and a
''' series combo picks the billing table to search. The result rows are merged into one in-memory
''' table that is bound to the grid. Buttons let a user modify or delete the highest invoice of a
''' series, and are enabled only for users with accounting level.
''' </summary>
Public Class fbusquedafactura

#Region "Declaracion de variables globales"

    ''' <summary>
    ''' Declared As Object, so every member access on it is late-bound. It holds a single table,
    ''' "TablaTemporal". Load creates that table from the schema of _temp_Generica, LLenarDataSet
    ''' appends rows to it, and LimpiarGrid empties it.
    ''' </summary>
    Dim myDatasetGENERICO As Object = New DataSet()
    ''' <summary>
    ''' The column list here sets the grid's columns. LLenarDataSet writes to these exact names, and
    ''' LlenarGrid formats them, so renaming a column means changing all three places.
    ''' </summary>
    Dim myDatasetGENERICO_SQL As String = "Select NumIntger1, Fecha1, Texto1, Texto2, Texto3, Texto4, Numerico1,  Booleano1, Texto8, Texto5, Texto6, Texto7 from _temp_Generica ORDER BY NumIntGer1 DESC"
    ''' <summary>
    ''' Company used to filter the series list. It starts empty, is given a default in Load, and is
    ''' overwritten by cmbEmpresa_SelectedIndexChanged.
    ''' </summary>
    Dim F_Empresa As String = ""
    ''' <summary>
    ''' Billing year that goes into the series query. It is set from the server date in Load and
    ''' replaced whenever cmbEjercicio changes.
    ''' </summary>
    Dim F_Ejercicio As Integer


#End Region

#Region "Botones formularios"


    ''' <summary>
    ''' Despite its name, this handles cmdSalir and only closes the form; Button2 is handled by
    ''' Button2_Click_1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
#End Region

#Region "Eventos Formulario"

    Private Sub fbusquedafactura_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the global reference to this form, so that other code holding it does not keep
        ' pointing at a closed instance.
        Public_form_fBusquedasFacturas = Nothing
    End Sub


    ''' <summary>
    ''' Order matters here. F_Ejercicio is set before the company combo is filled, because a
    ''' selection change on cmbEmpresa rebuilds the series list from F_Empresa and F_Ejercicio.
    ''' </summary>
    Private Sub fbusquedafactura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim sel As String
        ' The same list of display field names fills all three criteria combos. Each combo is then
        ' preset to the entry whose ORDEN is 0, 1 or 2 respectively.
        sel = "Select NombreCampoRetocado from Aux_Busqueda_Facturas ORDER BY NombreCampoRetocado"
        RellenarCombo(sel, cbo_busqueda1, "cn")
        cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Facturas WHERE ORDEN=0", "cn")
        RellenarCombo(sel, cbo_busqueda2, "cn")
        cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Facturas WHERE ORDEN=1", "cn")
        RellenarCombo(sel, cbo_busqueda3, "cn")
        cbo_busqueda3.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Facturas WHERE ORDEN=2", "cn")

        ' The default year comes from the server date held in G_FechaServidor_S, not from the
        ' local clock.
        F_Ejercicio = Year(G_FechaServidor_S)

        'Marcamos el combo del Empresa
        sel = "Select EMPRESA from _adm_facturaciontablas GROUP BY EMPRESA ORDER BY EMPRESA desc"
        RellenarCombo(sel, cmbEmpresa, "cn")
        ' When no company has been set yet, a fixed default company code is used. Assigning the
        ' Text afterwards selects the matching entry, if the combo contains one.
        If F_Empresa <> "" Then
            cmbEmpresa.Text = F_Empresa
        Else
            F_Empresa = "COAAT"
            cmbEmpresa.Text = F_Empresa
        End If
        'Marcamos el combo del Ejercicio
        sel = "Select ejercicio from _adm_facturaciontablas GROUP BY ejercicio ORDER BY ejercicio desc"
        RellenarCombo(sel, cmbEjercicio, "cn")
        ' The Integer is converted implicitly to text. If that year is not in the list, the Text
        ' still shows it, and only the series query uses F_Ejercicio.
        cmbEjercicio.Text = F_Ejercicio
        'Marcamos el combo de Seriefacturas
        sel = "Select tablafacturasmostrar from _adm_facturaciontablas where  empresa='" & F_Empresa & "' and  ejercicio=" & F_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        RellenarCombo(sel, cbo_busqueda0, "cn")
        ' RellenarCombo reloads the list, so "Todas" has to be added again after every refill.
        ' Both selection handlers below do the same.
        cbo_busqueda0.Items.Add("Todas")


        'Limpiamos el dataset
        LanzarSQL("DELETE FROM _temp_Generica", "cn")

        'Rellenamos el dataset
        Dim Adaptador As SqlDataAdapter
        ' Emptying _temp_Generica before the Fill means the adapter brings back the column schema
        ' with no rows. That gives "TablaTemporal" its columns while the grid starts out blank.
        Adaptador = New SqlDataAdapter(myDatasetGENERICO_SQL, cn)
        Adaptador.Fill(myDatasetGENERICO, "TablaTemporal")


        ' Modify (Button1) and delete (Button2) are usable only when G_Nivel_Contabilidad is True.
        If G_Nivel_Contabilidad = True Then
            Button1.Enabled = True
            Button2.Enabled = True

        Else
            Button1.Enabled = False
            Button2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter in any of the three criteria boxes runs the same search as the search button.
    ''' Setting Handled stops the key from being processed any further by the text box.
    ''' </summary>
    Private Sub PulsarTecla_TextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda1.KeyPress, txt_busqueda2.KeyPress, txt_busqueda3.KeyPress
        If e.KeyChar = Chr(13) Then
            BuscarRegistros()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Turns one combo-and-text pair into a SQL condition fragment. It looks up the real column
    ''' name and type for the displayed name in Aux_busqueda_Facturas, then delegates to
    ''' WhereComboBusqueda. An empty ValorBuscado returns "". If several metadata rows share the
    ''' display name, their fragments are concatenated.
    ''' </summary>
    Private Function WhereComboBusqueda_fbusquedaFactura(ByVal NombreCampo As String, ByVal ValorBuscado As String) As String

        Dim SQL As String
        Dim Tabla As New DataTable
        Dim MyCommand As SqlCommand
        Dim rowSQL As DataRow
        Dim NombrecampoReal, TipoCampo As String, NombreCampoRetocado As String
        WhereComboBusqueda_fbusquedaFactura = ""
        If ValorBuscado <> "" Then
            Try
                SQL = "Select NombreCampoReal, TipoCampo, NombreCampoRetocado from Aux_busqueda_Facturas where  NombreCampoRetocado=@NombreCampo"
                MyCommand = New SqlCommand(SQL, cn)
                ' Only this metadata lookup is parameterised. The fragment it returns is inserted
                ' as text into the queries that BuscarRegistros builds.
                MyCommand.Parameters.AddWithValue("@NombreCampo", NombreCampo)
                Tabla.TableName = "Tabla"

                Tabla.Load(MyCommand.ExecuteReader())
                For Each rowSQL In Tabla.Rows
                    NombrecampoReal = Trim(rowSQL("NombreCampoReal"))
                    TipoCampo = Trim(rowSQL("tipocampo"))
                    NombreCampoRetocado = Trim(rowSQL("NombreCampoRetocado"))
                    ' The fragments are appended straight after existing conditions, so they are
                    ' expected to start with a connector such as the " AND " used in the error
                    ' case below.
                    WhereComboBusqueda_fbusquedaFactura += WhereComboBusqueda(NombrecampoReal, NombreCampoRetocado, TipoCampo, ValorBuscado)

                Next
                ' Clears the references to the command and the table.
                MyCommand = Nothing
                Tabla = Nothing
            Catch ex As Exception

                AlmacenarERROR("Incidencia-33", ex.Message, "WhereComboBusqueda_fbusquedaFactura", False)
                ' On failure, " AND 1=0 " makes the whole search match nothing rather than run
                ' without this criterion.
                WhereComboBusqueda_fbusquedaFactura = " AND 1=0 "
                ' The shared connection cn is closed, disposed and reopened. Every later query in
                ' this form goes through cn, and this lets them go on after the error.
                cn.Close()
                cn.Dispose()
                cn = New SqlConnection(netccsyveZo)
                cn.Open()
                AlmacenarERROR("Incidencia-33", "CERRAMOS Y ABRIMOS CONEXIÓN PARA CONTINUAR", "WhereComboBusqueda_fbusquedaFactura", False)
            End Try
        End If
    End Function
    ''' <summary>
    ''' Combines the three criteria pairs in order. Pairs with an empty text box add nothing, so
    ''' with no text entered the result is "". Example: if only txt_busqueda2 has text, the result
    ''' is just the fragment for cbo_busqueda2's field.
    ''' </summary>
    Private Function clausula_Where() As String

        'Clausula Where del formulario 1ª combo+tex1, 2ª combo+tex2, 3ª combo+tex3
        Dim WhereComboBusqueda1 As String = ""
        Dim WhereComboBusqueda2 As String = ""
        Dim WhereComboBusqueda3 As String = ""

        If txt_busqueda1.Text <> "" Then WhereComboBusqueda1 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda1.Text, txt_busqueda1.Text)
        If txt_busqueda2.Text <> "" Then WhereComboBusqueda2 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda2.Text, txt_busqueda2.Text)
        If txt_busqueda3.Text <> "" Then WhereComboBusqueda3 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda3.Text, txt_busqueda3.Text)

        Return WhereComboBusqueda1 & WhereComboBusqueda2 & WhereComboBusqueda3
    End Function
    ''' <summary>
    ''' The search button and the Enter key both go through BuscarRegistros.
    ''' </summary>
    Private Sub cmd_buscar_Click(sender As System.Object, e As System.EventArgs) Handles cmd_buscar.Click

        'PARA BUSCAR POR LABORAL PLANEAMIENTO , ARQUITECTURA PUNTALES, .....
        BuscarRegistros()

    End Sub

    ''' <summary>
    ''' Searches a single series chosen in cbo_busqueda0. Unlike BuscarRegistros, it has no "Todas"
    ''' mode, and it matches table names that include a fixed year in its Select Case. It uses
    ''' UNION, which drops duplicate rows, where BuscarRegistros uses UNION ALL.
    ''' </summary>
    Private Sub BuscarRegistros_v1()


        'Clausula Where del formulario 1ª combo+tex1, 2ª combo+tex2, 3ª combo+tex3
        Dim strSelect As String = ""
        Dim OrderBYImportes As String 'para ordenar desc o asc
        Dim tabla As String 'para averiguar el nombre de la tabla de facturación que queremos buscar
        Dim Iniciosql As String
        Dim Abono As Boolean

        Me.Cursor = Cursors.WaitCursor


        ' With chkAgregar ticked, earlier results are kept and the new rows are appended after
        ' them.
        If Not chkAgregar.Checked Then
            LimpiarGrid()
        End If
        strSelect = clausula_Where()
        ' Maps the displayed series name to the real table name. The literal "NULL" is treated as
        ' "no such series".
        tabla = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & cbo_busqueda0.Text & "'", "cn")
        If tabla <> "NULL" Then
            ' The ABONO flag comes back as text and is converted implicitly to Boolean. Series
            ' with the flag set sort totals in descending order and the others in ascending order,
            ' after the invoice number.
            Abono = LanzarSQL_String("Select ABONO from _adm_facturaciontablas WHERE tablafacturasmostrar='" & cbo_busqueda0.Text & "'", "cn")
            If Abono = True Then
                OrderBYImportes = " TOTAL DESC "
            Else
                OrderBYImportes = " TOTAL ASC "
            End If

            Select Case tabla

                ' Liquidation invoices use their own FL-prefixed columns, so the TOTAL is built
                ' from flhonorarios, fliva and flporcentajeirpf instead of Importe, iva and irpf.
                Case "FACTLIQUIDACION2014"
                    'LA TABLA FACTLIQUIDACION2014 SE HA MODIFICADO : en vez de facconcepto que es el honorario + suplidos y gastos en facttexto = sólo gastos y honorarios
                    'faclegalesa= sólo los suplidos
                    'lo pongo sólo en la de factliquidacion

                    Iniciosql = "              Select '" & cbo_busqueda0.Text & "' as TABLA, FLNumFact as NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, " & _
                    "              nombre, flconcepto as concepto,[flhonorarios] + ([flhonorarios] * [fliva]/100) - ([flhonorarios] * f.[flporcentajeirpf]/100) as TOTAL," & _
                    "[flFecha] as fecha,FLFormaPago AS FVCFormaPago," & _
                    "[FLcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado   from	COLEGIADOS, " & tabla & " AS f LEFT JOIN CONTRATOS  ON  FLNumContrato=NCONTRATO WHERE   " & _
                    "flCodColegiado=CColegiado and f.CCliente=0 " & strSelect
                    ' The first half takes invoices issued to a member (CCliente = 0) and the
                    ' second half those issued to a client (CCliente <> 0). CCliente is cast to
                    ' text so both halves have a compatible codigo column.
                    Iniciosql = Iniciosql & " union " & _
                               "Select '" & cbo_busqueda0.Text & "' as TABLA, FLNumFact as NumFact,'Cliente'   as tipo, CAST (c.CCliente AS NVARCHAR(15)) AS CODIGO, nombre, flconcepto as concepto,[flhonorarios] + ([flhonorarios] * [fliva]/100) - ([flhonorarios] * f.[flporcentajeirpf]/100) as TOTAL," & _
                               "[flFecha] as fecha,FLFormaPago AS FVCFormaPago," & _
                               "[FLcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado    from	CLIENTES as c, " & tabla & " AS f LEFT JOIN CONTRATOS  ON  FLNumContrato=NCONTRATO WHERE    " & _
                               "c.cCliente=f.CCliente and c.CCliente<>0 " & strSelect & " ORDER BY flNUMFACT desc, " & OrderBYImportes

                    ' Passing False lets LLenarDataSet merge consecutive rows with the same
                    ' NumFact into one grid row with the summed TOTAL. The ORDER BY on the invoice
                    ' number keeps those rows next to each other.
                    LLenarDataSet(Iniciosql, False)
                    LlenarGrid()


                Case "FACTVISADOSPROPIETARIOS2014"

                    ' For owner invoices the tipo column carries FVPclave. Later this lets the
                    ' print and delete actions read the key back from the grid's Texto1 column.
                    Iniciosql = "              Select '" & cbo_busqueda0.Text & "' as TABLA, NumFact ,FVPclave as tipo, ccolegiadooficial as codigo, nombre, " & _
                    " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVPFormaPago AS FVCFormaPago," & _
                    "[Fvpcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado   from	COLEGIADOS, " & tabla & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado  " & strSelect & " ORDER BY NUMFACT desc"

                    ' True tells LLenarDataSet not to merge, so each owner row becomes its own
                    ' grid row even when rows share the same NumFact.
                    LLenarDataSet(Iniciosql, True)
                    LlenarGrid()
                Case Else
                    ' TOTAL is base plus VAT minus withholding. For example, Importe 100 with iva
                    ' 21 and irpf 15 gives 100 + 21 - 15 = 106.
                    Iniciosql = "SELECT '" & cbo_busqueda0.Text & "' AS TABLA, NumFact, 'Colegiado' as tipo 	  ,CCOLEGIADOOFICIAL               AS CODIGO,nombre       ,[Concepto]," & _
                                "    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[FVCcontabilizada]         , CodExpediente 	 ,codVisado  " & _
                                "FROM	COLEGIADOS, " & tabla & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " " & _
                                "UNION SELECT '" & cbo_busqueda0.Text & "' AS TABLA, NumFact, 'Cliente'   as tipo	  ,CAST (CCliente AS NVARCHAR(15)) AS CODIGO, nombre       ,[Concepto]," & _
                                "   [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[FVCcontabilizada]         , CodExpediente 	 ,codVisado  " & _
                                "FROM	CLIENTES, " & tabla & " as f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE    FVCCliente=CCliente  and FVCCliente<>0 " & _
                                strSelect & " ORDER BY NUMFACT desc, " & OrderBYImportes
                    LLenarDataSet(Iniciosql, False)
                    LlenarGrid()

            End Select

        Else
            ' The message is shown only when the series lookup returns "NULL"; the grid itself is
            ' left as it was.
            LabelResultados.Text = "¡¡¡No se encontró nada!!!"
        End If

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The search that the form actually runs. It reads the criteria, then either queries a fixed
    ''' list of year-suffixed tables when "Todas" is chosen, or a single table. It picks the query
    ''' shape from the table name without its year, appends the rows through LLenarDataSet and
    ''' refreshes the grid with LlenarGrid.
    ''' </summary>
    Private Sub BuscarRegistros()


        'Clausula Where del formulario 1ª combo+tex1, 2ª combo+tex2, 3ª combo+tex3
        Dim strSelect As String = ""
        Dim OrderBYImportes As String 'para ordenar desc o asc
        Dim tabla As String 'para averiguar el nombre de la tabla de facturación que queremos buscar
        Dim tablareal As String
        Dim Iniciosql As String
        Dim Abono As Boolean
        Dim sTablas As String = ""  'PARA INDICAR DE QUÉ TABLA VIENE LA FACTURAR AL BUSCAR, PLANEAMIENTO, ARQ PUNTUALES...

        Me.Cursor = Cursors.WaitCursor

        ' Unless chkAgregar is ticked, the grid is cleared before the new search, so the results
        ' replace the old ones instead of adding to them.
        If Not chkAgregar.Checked Then
            LimpiarGrid()
        End If
        strSelect = clausula_Where()
        sTablas = cbo_busqueda0.Text

        If sTablas = "Todas" Then

            ' An all-tables search without any criterion is refused, and the user gets a message
            ' instead.
            If strSelect <> "" Then

                Dim sEjercicio = cmbEjercicio.Text
                ' Each real table name is a fixed prefix joined with the chosen year from
                ' cmbEjercicio. The display name read back for it becomes the TABLA column, which
                ' ends up in the grid's "Linea" column.
                Dim sTabla_Real As String = "COAATICC" & sEjercicio
                Dim sTabla_Mostrar As String = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                ' Each of the twelve blocks has the same shape, and each takes only member rows
                ' (FVCCliente = 0). Each block except the last ends in " UNION ALL ", so the
                ' twelve strings join into one statement.
                Dim sIniSQL1 As String = "               " & _
                "SELECT '" & sTabla_Mostrar & "' as " & _
                "   TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
                " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
                "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
                " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "COAATICR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL2 As String = "               " & _
                "SELECT '" & sTabla_Mostrar & "' as " & _
                "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
                " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
                "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
                " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "COAATISS" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL3 As String = "               " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "COAATISR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL4 As String = "               " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTMUSAAT" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL5 As String = "             " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "        TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTMUSAATABONOS" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL6 As String = "       " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "        TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTVARIOSCUOTA" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL7 As String = "        " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "          TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "FACTVARIOSCUOTAABONOS" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL8 As String = "  " & _
              "SELECT '" & sTabla_Mostrar & "' as " & _
              "          TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
              " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
              "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
              " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATGG" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL9 As String = "               " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               " TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATGR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL10 As String = "              " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATPP" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL11 As String = "              " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               "  TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " UNION ALL "
                sTabla_Real = "MUSAATPR" & sEjercicio
                sTabla_Mostrar = LanzarSQL_String("Select tablafacturasmostrar from _adm_facturaciontablas WHERE tablafacturasreal='" & sTabla_Real & "'", "cn")
                Dim sIniSQL12 As String = "              " & _
               "SELECT '" & sTabla_Mostrar & "' as " & _
               " TABLA,NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, nombre, " & _
               " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVCFormaPago, " & _
               "FVCcontabilizada        , CodExpediente 	 ,codVisado   " & _
               " FROM	COLEGIADOS, " & sTabla_Real & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & "   "

                ' Sorting by TABLA first keeps each table's rows together, and invoice numbers
                ' descend within each table.
                Dim sOrderBy As String = " ORDER BY TABLA, NumFact desc "

                ' The single-argument call uses the default False, so consecutive rows with the
                ' same NumFact are merged into one grid row.
                LLenarDataSet(sIniSQL1 & sIniSQL2 & sIniSQL3 & sIniSQL4 & sIniSQL5 & sIniSQL6 & sIniSQL7 & sIniSQL8 & sIniSQL9 & sIniSQL10 & sIniSQL11 & sIniSQL12 & sOrderBy)
                LlenarGrid()
            Else
                LabelResultados.Text = "¡¡¡Buscar por algún criterio!!!"
            End If
            ' Setting "NULL" stops the single-table branch below from running after an all-tables
            ' search.
            tablareal = "NULL"
        Else
            ' For a single series, the displayed name is mapped to its real table. The literal
            ' "NULL" means the lookup found no such series.
            tablareal = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & cbo_busqueda0.Text & "'", "cn")
        End If

        If tablareal <> "NULL" Then
            'si queremos buscar por Todas las tablas y no tenemos ningún criterio no entra en ningún lado ya que tabla=null
            Abono = LanzarSQL_String("Select ABONO from _adm_facturaciontablas WHERE tablafacturasmostrar='" & cbo_busqueda0.Text & "'", "cn")
            If Abono = True Then
                OrderBYImportes = " TOTAL DESC "
            Else
                OrderBYImportes = " TOTAL ASC "
            End If
            ' Drops the last four characters, which are assumed to be the year. For example
            ' "FACTLIQUIDACION2014" becomes "FACTLIQUIDACION", so the case below matches every
            ' year of that series.
            tabla = Mid(tablareal, 1, Len(tablareal) - 4)

            Select Case tabla

                Case "FACTLIQUIDACION"

                    'LA TABLA FACTLIQUIDACION 2014 SE HA MODIFICADO : en vez de facconcepto que es el honorario + suplidos y gastos en facttexto = sólo gastos y honorarios
                    'faclegalesa= sólo los suplidos
                    'lo pongo sólo en la de factliquidacion

                    Iniciosql = "              Select '" & cbo_busqueda0.Text & "' as TABLA, FLNumFact as NumFact,'Colegiado' as tipo, ccolegiadooficial as codigo, " & _
                    "              nombre, flconcepto as concepto,[flhonorarios] + ([flhonorarios] * [fliva]/100) - ([flhonorarios] * f.[flporcentajeirpf]/100) as TOTAL," & _
                    "[flFecha] as fecha,FLFormaPago AS FVCFormaPago," & _
                    "[FLcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado   from	COLEGIADOS, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  FLNumContrato=NCONTRATO WHERE   " & _
                    "flCodColegiado=CColegiado and f.CCliente=0 " & strSelect
                    ' Member invoices (CCliente = 0) and client invoices (CCliente <> 0) are
                    ' stacked with UNION ALL. CCliente is cast to NVARCHAR, so the codigo column
                    ' holds text in both halves.
                    Iniciosql = Iniciosql & " union all " & _
                               "Select '" & cbo_busqueda0.Text & "' as TABLA, FLNumFact as NumFact,'Cliente'   as tipo, CAST (c.CCliente AS NVARCHAR(15)) AS CODIGO, nombre, flconcepto as concepto,[flhonorarios] + ([flhonorarios] * [fliva]/100) - ([flhonorarios] * f.[flporcentajeirpf]/100) as TOTAL," & _
                               "[flFecha] as fecha,FLFormaPago AS FVCFormaPago," & _
                               "[FLcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado    from	CLIENTES as c, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  FLNumContrato=NCONTRATO WHERE    " & _
                               "c.cCliente=f.CCliente and c.CCliente<>0 " & strSelect & " ORDER BY flNUMFACT desc, " & OrderBYImportes

                    ' False lets LLenarDataSet merge the adjacent rows of one invoice and add up
                    ' their totals.
                    LLenarDataSet(Iniciosql, False)
                    LlenarGrid()
                Case "FACTVISADOSPROPIETARIOS"

                    ' Here tipo holds FVPclave, which the print and delete handlers later read
                    ' back from the Texto1 column.
                    Iniciosql = "              Select '" & cbo_busqueda0.Text & "' as TABLA, NumFact ,FVPclave as tipo, ccolegiadooficial as codigo, nombre, " & _
                    " concepto,[Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL     , fecha,FVPFormaPago AS FVCFormaPago," & _
                    "[Fvpcontabilizada] AS FVCcontabilizada        , CodExpediente 	 ,codVisado   from	COLEGIADOS, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado  " & strSelect & " ORDER BY NUMFACT desc"
                    ' True means each owner row is kept as its own grid row, with no merging by
                    ' invoice number.
                    LLenarDataSet(Iniciosql, True)
                    LlenarGrid()
                Case Else
                    ' This covers every other series. The same base + VAT - withholding total is
                    ' used, with member and client rows joined by UNION ALL and sorted by invoice
                    ' number and then by total.
                    Iniciosql = "SELECT '" & cbo_busqueda0.Text & "' AS TABLA, NumFact, 'Colegiado' as tipo 	  ,CCOLEGIADOOFICIAL               AS CODIGO,nombre       ,[Concepto]," & _
                                "    [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[FVCcontabilizada]         , CodExpediente 	 ,codVisado  " & _
                                "FROM	COLEGIADOS, " & tablareal & " AS f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE   CodColegiado=CColegiado and FVCCliente=0 " & strSelect & " " & _
                                "UNION ALL SELECT '" & cbo_busqueda0.Text & "' AS TABLA, NumFact, 'Cliente'   as tipo	  ,CAST (CCliente AS NVARCHAR(15)) AS CODIGO, nombre       ,[Concepto]," & _
                                "   [Importe] + ([Importe] * [iva]/100) - ([Importe] * f.[irpf]/100) as TOTAL       ,[Fecha]            ,FVCFormaPago,[FVCcontabilizada]         , CodExpediente 	 ,codVisado  " & _
                                "FROM	CLIENTES, " & tablareal & " as f LEFT JOIN CONTRATOS  ON  NumContrato=NCONTRATO WHERE    FVCCliente=CCliente  and FVCCliente<>0 " & _
                                strSelect & " ORDER BY NUMFACT desc, " & OrderBYImportes
                    LLenarDataSet(Iniciosql, False)
                    LlenarGrid()

            End Select
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the query's rows into "TablaTemporal". Consecutive rows with the same NumFact are
    ''' collapsed into one row whose Numerico1 is their summed total. Example: rows (57, 100), (57,
    ''' 50), (56, 20) give two rows: 57 with 150 and 56 with 20. This relies on the query having
    ''' ordered rows by NumFact.
    ''' </summary>
    Public Sub LLenarDataSet(query As String, Optional factpropietarios As Boolean = False)

        Dim Tabla As New DataTable
        Dim MyCommand As SqlCommand
        Dim rowSQL As DataRow
        Dim rowGenerica As DataRow
        ' Holds the invoice number of the last grid row added. It starts at 0, so the first row of
        ' the result always opens a new grid row unless its NumFact is 0.
        Dim Contador As Long = 0
        Dim Coeficiente As Double = 0.0
        Try
            Tabla.TableName = "TablaLectura"
            MyCommand = New SqlCommand(query, cn)
            Tabla.Load(MyCommand.ExecuteReader())
            For Each rowSQL In Tabla.Rows

                ' Resetting to 0 on each row makes the comparison below open a new grid row every
                ' time, which turns the merging off.
                If factpropietarios Then
                    Contador = 0
                End If
                If Contador <> rowSQL("NumFact") Then
                    ' Rows.Add with no arguments creates an empty row, adds it to the table and
                    ' returns it. The columns are then filled in one by one.
                    rowGenerica = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                    Contador = rowSQL("NumFact")
                    ' Starts the running total for this invoice with the first row's TOTAL.
                    Coeficiente = rowSQL("total")

                    rowGenerica("NumIntger1") = Contador
                    rowGenerica("Fecha1") = rowSQL("Fecha")
                    rowGenerica("Texto1") = rowSQL("tipo")
                    rowGenerica("Texto2") = rowSQL("codigo")
                    rowGenerica("Texto3") = rowSQL("nombre")
                    rowGenerica("Texto4") = rowSQL("Concepto")
                    rowGenerica("Numerico1") = Coeficiente
                    rowGenerica("Texto8") = rowSQL("FVCFormaPago")
                    rowGenerica("Booleano1") = rowSQL("FVCcontabilizada")
                    rowGenerica("Texto5") = rowSQL("CodExpediente")
                    rowGenerica("Texto6") = rowSQL("codVisado")
                    rowGenerica("Texto7") = rowSQL("TABLA") 'linea de facturación 

                Else
                    ' A further row of the same invoice only adds its TOTAL to the open grid row.
                    ' Its other columns are ignored.
                    Coeficiente += rowSQL("total")
                    rowGenerica("Numerico1") = Coeficiente
                End If
            Next

        Catch ex As Exception
            ' Rows added before the failure stay in the table, which is why the message warns that
            ' the results may be incomplete.
            AlmacenarERROR("Incidencia-34", ex.Message, "fbusquedafactura-LLenarDataSet", False)
            MsgBox("La búsqueda no se completó y los resultados pueden estar incompletos: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Binds "TablaTemporal" to the grid and sets each column's header, width, alignment and number
    ''' format.
    ''' </summary>
    Public Sub LlenarGrid()

        Try

            ' Rebinding to the same table on each search is harmless, and the header settings
            ' below are reapplied each time.
            datagrid_busqueda.DataSource = myDatasetGENERICO.Tables("TablaTemporal")
            datagrid_busqueda.Visible = True
            datagrid_busqueda.RowHeadersWidth = 20
            'Tamaño en pixeles.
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
            ' Shows the summed invoice total with thousands separators and two decimals.
            datagrid_busqueda.Columns("Numerico1").DefaultCellStyle.Format = "###,##0.00"
            datagrid_busqueda.Columns("Numerico1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            datagrid_busqueda.Columns("Texto8").HeaderText = "Forma de Pago"
            datagrid_busqueda.Columns("Texto8").Width = 250

            datagrid_busqueda.Columns("Booleano1").HeaderText = "Contabilizada"
            datagrid_busqueda.Columns("Booleano1").Width = 75

            datagrid_busqueda.Columns("Texto5").HeaderText = "CodExpediente"
            datagrid_busqueda.Columns("Texto5").Width = 80
            datagrid_busqueda.Columns("Texto6").HeaderText = "Visado"
            datagrid_busqueda.Columns("Texto6").Width = 80

            datagrid_busqueda.Columns("Texto7").HeaderText = "Linea"
            datagrid_busqueda.Columns("Texto7").Width = 190

            datagrid_busqueda.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

            'Contar cuantos resultados hay.
            LabelResultados.Text = "Total resultados: " & myDatasetGENERICO.Tables(0).Rows.Count
        Catch ex As Exception
            ' Any failure while formatting, such as a column name missing from the bound table, is
            ' reported as zero results and logged.
            LabelResultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-362", ex.Message, "fbusquedasFactura_LlenarGrid", False)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the three criteria boxes and the results. The combos keep their selection.
    ''' </summary>
    Private Sub Limpiargrid_click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        txt_busqueda1.Text = ""
        txt_busqueda2.Text = ""
        txt_busqueda3.Text = ""
        LimpiarGrid()

    End Sub

    Private Sub LimpiarGrid()
        ' Clear removes the rows but keeps the columns. Later Rows.Add calls in LLenarDataSet
        ' therefore still find the column names they need.
        myDatasetGENERICO.Tables("TablaTemporal").Clear()

    End Sub
#End Region

#Region "Impresión Pdf facturas"


    ''' <summary>
    ''' Prints the invoice of the selected grid row. It logs an incident first, then looks up the
    ''' real table, template and company from the row's "Linea" display name and calls the print
    ''' routine that matches the template.
    ''' </summary>
    Private Sub cmdImprimirPDF_Click(sender As Object, e As EventArgs) Handles cmdImprimirPDF.Click

        AlmacenarERROR("Incidencia-39", "NUNCA DEBIO EJECUTAR ESTA FUNCION ESTE FORMULARIO ESTÁ ANULADO", "fbusquedafactura-cmdImprimirPDF_Click", False)

        Try

            Dim EmpresaReal As String
            Dim PlantillaReal, empresa As String
            'sacar de la linea el nombre real de la tabla para sacar plantilla y empresa
            EmpresaReal = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value & "'", "cn")
            PlantillaReal = LanzarSQL_String("Select plantilla from _adm_facturaciontablas WHERE tablafacturasmostrar='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value & "'", "cn")
            empresa = LanzarSQL_String("Select EMPRESA from _adm_facturaciontablas WHERE tablafacturasmostrar='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value & "'", "cn")
            Select Case PlantillaReal
                Case "Factura_Liquidacion.png"
                    ' Liquidation invoices are looked up by FLNUMFACT. They are printed with a
                    ' fixed image name instead of the template stored for the series.
                    imprimir_factliquidacion_v1("SELECT * FROM " & EmpresaReal & " WHERE FLNUMFACT=" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("NumIntger1").Value, "Factura_COAATIE_v1.png")
                Case "Factura_Propietarios.png"
                    ' Owner invoices are looked up by the FVPclave taken from Texto1, which the
                    ' search put in the tipo column.
                    imprimir_factvisados_v1("SELECT * FROM " & EmpresaReal & " WHERE FVPclave='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto1").Value & "'", EmpresaReal, datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto1").Value, "Factura_COAATIE_v1.png", "", True)

                Case Else
                    ' The remaining series are looked up by NUMFACT and printed with their stored
                    ' template and company.
                    imprimir_factura_v1("SELECT * FROM " & EmpresaReal & " WHERE NUMFACT=" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("NumIntger1").Value, PlantillaReal, empresa, EmpresaReal, datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("NumIntger1").Value, "", True)
            End Select


        Catch ex As Exception
            AlmacenarERROR("Incidencia-39", ex.Message, "NUNCA DEBIO EJECUTAR ESTA FUNCION ESTE FORMULARIO ESTÁ ANULADO fbusquedafactura-cmdImprimirPDF_Click", False)
        End Try
    End Sub


#End Region

#Region "Eventos Datagrid"


    ''' <summary>
    ''' Exit Sub leaves straight away, so clicking cell content does nothing.
    ''' </summary>
    Private Sub datagrid_busqueda_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles datagrid_busqueda.CellContentClick
        Exit Sub

    End Sub

    Private Sub datagrid_busqueda_DragOver(sender As Object, e As DragEventArgs) Handles datagrid_busqueda.DragOver

    End Sub
#End Region

#Region "Eventos Comboboxies"

    ''' <summary>
    ''' Changing company rebuilds the series list for the new company and the current year, with
    ''' "Todas" appended again.
    ''' </summary>
    Private Sub cmbEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEmpresa.SelectedIndexChanged
        Dim sel As String

        F_Empresa = cmbEmpresa.Text
        'Marcamos el combo de Seriefacturas
        sel = "Select tablafacturasmostrar from _adm_facturaciontablas where  empresa='" & F_Empresa & "' and  ejercicio=" & F_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        RellenarCombo(sel, cbo_busqueda0, "cn")
        cbo_busqueda0.Items.Add("Todas")
    End Sub

    ''' <summary>
    ''' The selected text is converted implicitly to Integer. The series list is then rebuilt for
    ''' the current company and the new year.
    ''' </summary>
    Private Sub cmbEjercicio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEjercicio.SelectedIndexChanged
        Dim sel As String

        F_Ejercicio = cmbEjercicio.Text
        'Marcamos el combo de Seriefacturas
        sel = "Select tablafacturasmostrar from _adm_facturaciontablas where  empresa='" & F_Empresa & "' and  ejercicio=" & F_Ejercicio & " ORDER BY tablafacturasmostrar asc"
        RellenarCombo(sel, cbo_busqueda0, "cn")
        cbo_busqueda0.Items.Add("Todas")
    End Sub

#End Region

#Region "Eventos Checkbox"

    ''' <summary>
    ''' The checkbox needs no handler logic; its state is read only when BuscarRegistros decides
    ''' whether to clear the grid first.
    ''' </summary>
    Private Sub chkAgregar_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgregar.CheckedChanged

    End Sub
#End Region

#Region "Botones Modificar y Borrar"

    ''' <summary>
    ''' Opens the edit dialog for the invoice in the selected row. Only series outside the
    ''' liquidation and owner templates get the dialog; for those two templates, nothing happens
    ''' after the template check.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Try

            Dim PlantillaReal As String
            Dim TablaSQLPresupuestos As String
            Dim condicionmodificar As String
            Dim nombre As String
            Dim ncod As String, numfact As String, tablareal As String

            PlantillaReal = LanzarSQL_String("Select plantilla from _adm_facturaciontablas WHERE tablafacturasmostrar='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value & "'", "cn")
            tablareal = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value & "'", "cn")
            ' The code, name and invoice number are read from the grid cells of the row that holds
            ' the first selected cell.
            ncod = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto2").Value
            nombre = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto3").Value
            numfact = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("NumIntger1").Value

            Select Case PlantillaReal
                'NO SE PONE FACT LIQ Y FACT PROPIETARIOS EN EL MODIFICAR
                Case "Factura_Liquidacion.png"
                    TablaSQLPresupuestos = "LIQUIDACION"
                Case "Factura_Propietarios.png"
                    TablaSQLPresupuestos = "PROPIETARIOS"
                Case Else
                    TablaSQLPresupuestos = "GENERAL"
                    ' Selects every line of that invoice, ordered by Importe ascending. This is
                    ' handed to the edit form together with the code, name and real table.
                    condicionmodificar = "Select * from " & tablareal & " where numfact=" & numfact & " order by importe asc"
                    ' Mostrar loads the data before ShowDialog opens the form modally, so this
                    ' method waits until editing ends.
                    econ_ModificarFactura.Mostrar(condicionmodificar, ncod, nombre, tablareal)
                    econ_ModificarFactura.ShowDialog()
            End Select


        Catch ex As Exception
            AlmacenarERROR("Incidencia-77", ex.Message, "fbusquedafactura-MODIFICAR", False)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes an invoice once the user confirms. For liquidation and general series the invoice
    ''' deleted is the highest-numbered one in the table, whatever row is selected. For owner series
    ''' it is the row whose key is in the selected Texto1. An invoice already marked as posted to
    ''' accounting is refused.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Try

            Dim PlantillaReal As String
            Dim TablaSQLPresupuestos As String
            Dim nombre As String
            Dim ncod As String, numfact As String
            Dim strContabilizadasql As String
            Dim Contabilizada As Boolean
            Dim strSQL As String
            Dim rowsAffected As Long

            Dim Texto7 As String
            Dim tablareal As String
            Dim maxregistro As Long

            'MODIFCAMOS EL CAMPO CONTABILIZADO


            PlantillaReal = LanzarSQL_String("Select plantilla from _adm_facturaciontablas WHERE tablafacturasmostrar='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value & "'", "cn")
            tablareal = LanzarSQL_String("Select tablafacturasreal from _adm_facturaciontablas WHERE tablafacturasmostrar='" & datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value & "'", "cn")
            ncod = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto2").Value
            nombre = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto3").Value
            numfact = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("NumIntger1").Value
            Texto7 = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto7").Value
            Select Case PlantillaReal
                Case "Factura_Liquidacion.png"
                    TablaSQLPresupuestos = "LIQUIDACION"
                    ' The invoice to delete is max(FLnumfact) of the whole table, not the selected
                    ' row's number. The confirmation message shows that number.
                    maxregistro = LanzarSQL_Long("Select max(FLnumfact) from " & tablareal, "cn")
                    strSQL = "Delete from " & tablareal & " where FLnumfact=" & maxregistro

                    strContabilizadasql = "SELECT FLCONTABILIZADA from " & tablareal & " where FLnumfact=" & maxregistro
                    ' The posted flag comes back as text and is converted to Boolean. Only a False
                    ' value lets the delete go ahead.
                    Contabilizada = LanzarSQL_String(strContabilizadasql, "cn")
                    If Contabilizada = False Then
                        If MsgBoxResult.Ok = MsgBox("Desea eliminar la factura Nº " & maxregistro & " de " & Texto7, MsgBoxStyle.OkCancel, "Eliminar Factura") Then
                            ' LanzarSQL's return value is taken as the number of rows deleted. A
                            ' positive count re-runs the search so the grid no longer shows the
                            ' removed invoice.
                            rowsAffected = LanzarSQL(strSQL, "cn")

                            If rowsAffected > 0 Then
                                BuscarRegistros()
                            Else
                                MsgBox("No se eliminó la factura")
                            End If
                        End If
                    Else
                        MsgBox("No se puede eliminar la factura Nº " & maxregistro & " ya está contabilizada")
                    End If

                Case "Factura_Propietarios.png"

                    TablaSQLPresupuestos = "PROPIETARIOS"
                    ' For owner invoices the key is the FVPclave shown in Texto1. The cell value
                    ' is converted to Long before it goes into the DELETE and into the posted
                    ' check.
                    maxregistro = datagrid_busqueda.Rows(datagrid_busqueda.SelectedCells(0).RowIndex).Cells("Texto1").Value
                    strSQL = "Delete from " & tablareal & " where FVPclave=" & maxregistro
                    strContabilizadasql = "SELECT FVPCONTABILIZADA from " & tablareal & " where FVPclave=" & maxregistro
                    Contabilizada = LanzarSQL_String(strContabilizadasql, "cn")
                    If Contabilizada = False Then
                        ' Here the confirmation shows the selected row's invoice number and name,
                        ' while the DELETE targets the key from Texto1.
                        If MsgBoxResult.Ok = MsgBox("Desea eliminar la factura Nº " & numfact & " de " & nombre, MsgBoxStyle.OkCancel, "Eliminar Factura") Then
                            rowsAffected = LanzarSQL(strSQL, "cn")
                            If rowsAffected > 0 Then
                                BuscarRegistros()
                            Else
                                MsgBox("No se eliminó la factura")
                            End If
                        End If
                    Else
                        MsgBox("No se puede eliminar la factura Nº " & maxregistro & " ya está contabilizada")
                    End If


                Case Else
                    TablaSQLPresupuestos = "GENERAL"

                    ' As with liquidation, this takes the table's highest numfact, not the
                    ' selected row's number.
                    maxregistro = LanzarSQL_Long("Select max(numfact) from " & tablareal, "cn")
                    strSQL = "Delete from " & tablareal & " where numfact=" & maxregistro

                    strContabilizadasql = "SELECT FVCCONTABILIZADA from " & tablareal & " where numfact=" & maxregistro
                    ' Implicit text-to-Boolean conversion of FVCCONTABILIZADA. A True value blocks
                    ' the delete and the message says why.
                    Contabilizada = LanzarSQL_String(strContabilizadasql, "cn")
                    If Contabilizada = False Then
                        If MsgBoxResult.Ok = MsgBox("Desea eliminar la factura Nº " & maxregistro & " de " & Texto7, MsgBoxStyle.OkCancel, "Eliminar Factura") Then
                            ' After a confirmed delete, a positive row count triggers a fresh
                            ' search. Otherwise the user is told that nothing was removed.
                            rowsAffected = LanzarSQL(strSQL, "cn")

                            If rowsAffected > 0 Then
                                BuscarRegistros()
                            Else
                                MsgBox("No se eliminó la factura")
                            End If
                        End If
                    Else
                        MsgBox("No se puede eliminar la factura Nº " & maxregistro & " ya está contabilizada")
                    End If
            End Select

        Catch ex As Exception
            ' Any failure is logged as Incidencia-78 and the grid is left unchanged.
            AlmacenarERROR("Incidencia-78", ex.Message, "fbusquedafactura-BORRAR FACTURA", False)
        End Try
    End Sub

#End Region


End Class

Imports System.Data.SqlClient
Imports System.Web
''' <summary>
''' Shows, edits and adds the monthly MUSAAT communication records of the contract in nContrato,
''' through an editable grid bound via a BindingSource and an adapter with a SqlCommandBuilder, plus
''' a read-only grid of MUSAAT_historico. On load, busquedaColegiados fills the Ocoleg array from
''' contratoscolegiados and COLEGIADOS, and ComboBox2 lists the names of the entries whose AGREGAR
''' is true. Picking a name copies its percentage into Porcent, which agregarDatosMen later writes
''' with the combo choices as a new pending row before it reloads the grid. Grid edits are written
''' back through GuardarDatos on every cell change and again on close. The public methods
''' anadirFacturas and agregarAnulaciones insert rows directly and need nContrato and conexion set
''' first; every query picks cnColegio or cn from conexion.
''' </summary>
Public Class fComunicacionesMUSAAT

    ''' <summary>
    ''' Every data method compares this with "cnColegio" to choose cnColegio, and any other value
    ''' means cn; the raw string is also passed to LanzarSQL and LanzarSQL_Long.
    ''' </summary>
    Public conexion As String = "cn"
    ''' <summary>
    ''' Concatenated into every query and insert and read at once by Load, so set it before the form
    ''' is shown or the public methods are called.
    ''' </summary>
    Public nContrato As Integer
    ''' <summary>
    ''' Used only in the title label, never in a query.
    ''' </summary>
    Public L_codExpediente As String = ""
    ''' <summary>
    ''' Load shows Panel3 only when Intercolegial is true and this differs, ignoring case, from
    ''' G_ProvinciaColegio.
    ''' </summary>
    Public provincia As String = ""
    Public Intercolegial As Boolean = False
    ''' <summary>
    ''' Percentage text of the colegiado last picked in ComboBox2; agregarDatosMen stores it as
    ''' PORCETAGE for every visado type except 6.
    ''' </summary>
    Private Porcent As String = ""
    ''' <summary>
    ''' Filled by busquedaColegiados from index 1 upward, so index 0 is left as declared there; it
    ''' grows past its initial 11 slots with ReDim Preserve. Entries with AGREGAR false stay in the
    ''' array but are skipped by ComboBox2 and by the name lookups.
    ''' </summary>
    Private Ocoleg(10) As OcolegiadoHis
    ''' <summary>
    ''' Replaced on each CargarGrid call, so GuardarDatos always writes through the adapter of the
    ''' latest load.
    ''' </summary>
    Public ADAPTADOR As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Shared by CargarGrid and GuardarDatos: its DataSource is the DataTable whose pending changes
    ''' Update sends back.
    ''' </summary>
    Private MiEnlazador As New BindingSource()
    ''' <summary>
    ''' Set by a cell edit; with Borrar it makes the Closed handler save once more.
    ''' </summary>
    Private Modificacion As Boolean
    ''' <summary>
    ''' Set by the Delete key in the grid; only read by the Closed handler.
    ''' </summary>
    Private Borrar As Boolean
    ''' <summary>
    ''' When true, Load enables ComboBox3.
    ''' </summary>
    Public Obra_oficial As Boolean
    ''' <summary>
    ''' Guards busquedaClientes so ComboBox4 is filled once per form.
    ''' </summary>
    Private ClienteCargados As Boolean

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        ' Closing raises Closed, where pending grid changes may be saved.
        Me.Close()
    End Sub

    Private Sub fComunicacionesMUSAAT_closed(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Closed
        ' Update sends every pending change of the bound table, so rows deleted in the grid reach
        ' the database here or at the next GuardarDatos.
        If Modificacion = True Or Borrar = True Then
            GuardarDatos()
        End If
    End Sub

    Private Sub fComunicacionesMUSAAT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' With "cnColegio" the add button, invoice check and combos are hidden or locked, so
            ' no new record can be added from the form, though the grid stays editable.
            If conexion = "cnColegio" Then
                Button1.Visible = False
                CheckBox1.Visible = False
                Label6.Visible = False
                ComboBox1.Enabled = False
                ComboBox2.Enabled = False
                TextBox2.ReadOnly = True
                Me.BackColor = Color.FromArgb(214, 214, 214)
                Me.BackgroundImage = My.Resources.panelRenuncias
            End If
            Panel1.Location = New Point(4, 4)
            Panel1.Visible = True
            Me.Height = 501
            Me.Width = 839
            Label3.Text = "COMUNICACION MUSAAT Contrato: " & L_codExpediente

            ' Must run before ComboBox2 is filled, because the combo items and the later name
            ' lookups both come from Ocoleg.
            busquedaColegiados()
            ' Only AGREGAR entries are listed, which matches the condition the name lookups use.
            For Each colegiados As OcolegiadoHis In Ocoleg
                If colegiados.AGREGAR = True Then
                    ComboBox2.Items.Add(colegiados.NOM_APEL)
                End If
            Next
            Dim Fecha_alt As Date
            ' Builds the date window from the first day of the previous month to the first day of
            ' the next month; month numbers are not zero-padded. Example: a server date in March
            ' gives "01/2/<year>" and "01/4/<year>", and one in January gives December of the
            ' previous year as the lower bound.
            Fecha_alt = DateAdd(DateInterval.Month, -1, G_FechaServidor_S)
            Dim FechaEstaModific As String = "01/" & Month(Fecha_alt) & "/" & Year(Fecha_alt)
            Fecha_alt = DateAdd(DateInterval.Month, +1, G_FechaServidor_S)
            Dim FechaEstaModific2 As String = "01/" & Month(Fecha_alt) & "/" & Year(Fecha_alt)
            ComboBox1.Items.Add("1 - Alta")
            ComboBox1.Items.Add("2 - Modificacion")
            ComboBox1.Items.Add("3 - Certificado final de obra")
            ComboBox1.Items.Add("6 - Renuncias o Anulaciones")
            ' AND binds tighter than OR, so the grid shows every row with GENERADA = 0 plus only
            ' those created inside the window. FormatoGrid depends on this column order.
            CargarGrid("SELECT Clave, GENERADA, FECHA, FECHA_EXTORNO, T_VISADO_REG, PORCETAGE, CCOLEGIADOOFICIAL, NOM_APEL, IMPORTE ,OBRA_OFICIAL,FCLIENTE FROM MUSAAT_historico_mensual where NCONTRATO = " & nContrato & " AND (GENERADA = 0 OR FECHA_CREADO <= '" & FechaEstaModific2 & "' AND  FECHA_CREADO >= '" & FechaEstaModific & "')", datagrid_busqueda)
            ' Must follow CargarGrid, because binding creates fresh columns without the settings.
            FormatoGrid()
            datagrid_busqueda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            ' This grid is filled through LlenarGrid, whose adapter is not kept, so changes made
            ' in it are never written back.
            Dim consulta As String = "SELECT MEDIADOR,M_LIQUID,MONEDA,T_VISADO_REG,N_VISADO_REG,EMPLAZAM,COD_POST,VISAREG_ANT,F_VISADO_REG,F_CALCUL,NIF_ASEG,PREFIJO,NUM_POL,NUM_MUT,PEM,T_INTERV,T_OBRA,SEGURID,OBRA_OFI,PORCENT,SUPERFIC,VOLUMEN,     " & _
    "PRIMA_T,NIF_P,NOM_P,DOMIC_P,C_POST_P,GARANTIA,COEF_PER,NOM_APEL,D_COND,COLINDAN,INT_FORZ,DAP,ZONA,OBRA_COM,F_RENUNCIA,F_EXTORNO,NIF_PROMO,NOM_PROMO,DIR_PROMO,CP_PROMO,LOC_PROMO,PROV_PROMO,NUM_VIV,PL_S_RAS,     " & _
    "SU_S_RAS,PL_B_RAS,SU_B_RAS,TIPO_CONS,DURAC_OBRA,F_FIN_OBRA,OBSERVAC,LIBRE FROM MUSAAT_historico where CONTRATO = " & nContrato
            LlenarGrid(consulta, DataGridView1)

            ' Both flags start false after the grids are bound; a false ClienteCargados makes the
            ' first check of CheckBox1 load the clients.
            Modificacion = False
            ClienteCargados = False
            ' agregarDatosMen stores the first character of the chosen text as OBRA_OFICIAL, so
            ' each option must start with its single digit.
            ComboBox3.Items.Add("0 - No oficial")
            ComboBox3.Items.Add("1 - Paga 10%")
            ComboBox3.Items.Add("2 - Paga 100%")
            ComboBox3.Items.Add("3 - Paga Certificación")
            ComboBox3.Items.Add("4 - Funcionario con Prima 0")
            ComboBox3.Items.Add("5 - Ultima Certificación")
            ComboBox3.Text = "0 - No oficial"
            ' When false, this code leaves ComboBox3 in its designed state with the default text
            ' set above.
            If Obra_oficial = True Then
                ComboBox3.Enabled = True
            End If


            If Intercolegial = True Then
                ' The comparison uses UCase on both sides, so provinces differing only in case
                ' count as equal.
                If UCase(provincia) <> UCase(G_ProvinciaColegio) Then
                    Panel3.Location = New Point(125, 35)
                    Panel3.Visible = True
                End If
            Else
                ' For non-intercolegial contracts the panel is only pushed behind the other
                ' controls.
                Panel3.SendToBack()
            End If
        Catch ex As Exception
            ' A failure at any step ends loading and the form stays open with whatever was filled
            ' so far.
            AlmacenarERROR("Incidencia-280", ex.Message, "LlenarGrid", False)
        End Try
    End Sub

    ''' <summary>
    ''' For each contratoscolegiados row of the contract it reads the COLEGIADOS record. An
    ''' individual member gets one Ocoleg entry with the row's Porcentage, or 100 when null. A
    ''' society expands into its partners from the cColegiado1..5 and CPORCENTAJE1..5 pairs of its
    ''' own contratoscolegiados row. Each partner's share is the contract percentage times the
    ''' partner percentage over 100.
    ''' </summary>
    Private Sub busquedaColegiados()
        Dim cmd As New SqlClient.SqlCommand
        Dim cmd2 As New SqlClient.SqlCommand
        Dim cmd21 As New SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim tabla2 As New DataTable
        Dim tabla21 As New DataTable
        Dim Socio As Boolean = True
        Dim contador As Integer = 0
        Dim contador1 As Integer = 0
        Dim porcentaje As Double = 0

        Try
            Dim strSQL As String = "SELECT * FROM contratoscolegiados where cncontrato= " & nContrato
            If conexion = "cnColegio" Then
                cmd.Connection = cnColegio
            Else
                cmd.Connection = cn
            End If
            cmd.CommandText = strSQL
            ' ExecuteReader uses the shared connection as it is, so that connection must already
            ' be open.
            tabla.Load(cmd.ExecuteReader)
            For Each row As DataRow In tabla.Rows
                cmd2 = New SqlClient.SqlCommand
                tabla2 = New DataTable
                strSQL = "SELECT * FROM COLEGIADOS WHERE Ccolegiado = " & row("CCColegiado")
                If conexion = "cnColegio" Then
                    cmd2.Connection = cnColegio
                Else
                    cmd2.Connection = cn
                End If
                cmd2.CommandText = strSQL
                tabla2.Load(cmd2.ExecuteReader)
                For Each row1 As DataRow In tabla2.Rows
                    Socio = True
                    ' Sociedad selects between expanding partners and adding the colegiado itself.
                    If row1("Sociedad") Then
                        ' Counts empty partner slots for this society only, so the warning below
                        ' refers to one society.
                        contador = 0
                        cmd21 = New SqlClient.SqlCommand
                        tabla21 = New DataTable
                        strSQL = "SELECT * FROM contratoscolegiados where cncontrato= " & nContrato & " and cccolegiado = " & row1("CColegiado")
                        If conexion = "cnColegio" Then
                            cmd21.Connection = cnColegio
                        Else
                            cmd21.Connection = cn
                        End If
                        cmd21.CommandText = strSQL
                        tabla21.Load(cmd21.ExecuteReader)


                        For Each row2 As DataRow In tabla21.Rows
                            ' Exactly five partner column pairs are read, named by suffix 1 to 5.
                            For jj = 1 To 5
                                If IsDBNull(row2("cColegiado" & jj)) = False Then
                                    ' A zero code counts as an empty slot, the same as null.
                                    If row2("cColegiado" & jj) <> 0 Then
                                        contador1 = contador1 + 1
                                        ' Grows the array by one slot once the index passes its
                                        ' upper bound, keeping earlier entries.
                                        If contador1 > UBound(Ocoleg) Then ReDim Preserve Ocoleg(contador1)
                                        ' LLenarColegiados sets name, codes and AGREGAR; the
                                        ' checks below can only clear AGREGAR, never set it.
                                        LLenarColegiados(row2("cColegiado" & jj), Ocoleg, contador1, nContrato)
                                        If IsDBNull(row2("CPORCENTAJE" & jj)) = False Then
                                            If row2("CPORCENTAJE" & jj) > 0 Then
                                                ' Reads the society's contract percentage from the
                                                ' outer row, with 100 when it is null.
                                                If IsDBNull(row("Porcentage")) = False Then
                                                    porcentaje = row("Porcentage")
                                                Else
                                                    porcentaje = 100
                                                End If

                                                ' Example: contract 50 and partner 40 give 50 × 40 /
                                                ' 100 = 20, stored as "20.00" with the current
                                                ' culture's decimal separator.
                                                porcentaje = (porcentaje * row2("CPORCENTAJE" & jj)) / 100
                                                Ocoleg(contador1).porcenT = Format(porcentaje, "0.00")
                                            Else
                                                ' A zero or null partner percentage keeps the entry
                                                ' but hides it from the combo and the lookups.
                                                Ocoleg(contador1).AGREGAR = False
                                            End If
                                        Else
                                            Ocoleg(contador1).AGREGAR = False
                                        End If
                                    Else
                                        contador = contador + 1
                                    End If
                                Else
                                    contador = contador + 1

                                End If



                            Next
                        Next

                        tabla21 = Nothing
                        cmd21 = Nothing

                        ' The count runs over all rows found for the society, so five empty slots
                        ' in one row trigger the message.
                        If contador >= 5 Then
                            MsgBox("El contrato " & nContrato & ", no tiene asignados COLEGIADOS, O sociedades con % ERRONEO")
                        End If
                    Else
                        ' Socio is set true for every record, so each non-society colegiado gets
                        ' an entry.
                        If Socio = True Then

                            contador1 = contador1 + 1
                            If contador1 > UBound(Ocoleg) Then ReDim Preserve Ocoleg(contador1)
                            LLenarColegiados(row1("Ccolegiado"), Ocoleg, contador1, nContrato)

                            ' A non-null percentage is parsed from its text and formatted with two
                            ' decimals; otherwise the entry gets "100.00".
                            If IsDBNull(row("Porcentage")) = False Then
                                If row("Porcentage") > 0 Then
                                Else

                                End If
                                Ocoleg(contador1).porcenT = Format(Double.Parse(row("Porcentage")), "0.00")
                            Else
                                Ocoleg(contador1).porcenT = "100.00"

                            End If

                        End If

                    End If
                Next

                tabla2 = Nothing
                cmd2 = Nothing
            Next
            tabla = Nothing
            cmd = Nothing
        Catch ex As Exception
            ' An error ends the whole search, and the entries filled before it remain in Ocoleg.
            AlmacenarERROR("Incidencia-281", ex.Message, "LlenarGrid", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills ComboBox4 with one "Cod_&lt;code&gt;- &lt;name&gt;" item per distinct client pair,
    ''' ordered by name; agregarDatosMen stores the whole chosen text as FCLIENTE.
    ''' </summary>
    Private Sub busquedaClientes()
        Dim cmd As New SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim strSQL As String = "Select CCliente , Nombre From CLIENTES Group By CCliente, Nombre Order By Nombre, CCliente Asc"
        Try
            ' Rechecking CheckBox1 calls this again, and the flag keeps the items from being added
            ' twice.
            If ClienteCargados = False Then
                If conexion = "cnColegio" Then
                    cmd.Connection = cnColegio
                Else
                    cmd.Connection = cn
                End If
                cmd.CommandText = strSQL
                tabla.Load(cmd.ExecuteReader)
                For Each row As DataRow In tabla.Rows
                    ComboBox4.Items.Add("Cod_" & row("CCliente") & "- " & row("Nombre"))
                Next
                tabla = Nothing
                cmd = Nothing
                ' Set only after every item is added, so a failed load is tried again on the next
                ' check.
                ClienteCargados = True
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "busquedaClientes", False)

        End Try
    End Sub

    ''' <summary>
    ''' Inserts pending rows with T_VISADO_REG 2 and MUSAAT_FACT 1 for a colegiado of the contract.
    ''' For a society, one row goes in per partner with AGREGAR true, with the amount split by the
    ''' partner's percentage. For an individual, one row goes in with the full amount and the
    ''' contract percentage.
    ''' </summary>
    Public Sub anadirFacturas(ByVal TipoObraOfi As String, ByVal Importe As Single, ByVal ccolegiado As Long, ByVal Cliente As String)
        ' This local array hides the form's Ocoleg, so neither ComboBox2 nor agregarDatosMen sees
        ' the entries built here.
        Dim Ocoleg(10) As OcolegiadoHis
        Dim porcentaje As Single
        Dim ImporteTexto As Double = 0

        Dim cmd As New SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim strSQL As String

        Try

            ' The society branch is taken only when the count is exactly 1.
            If LanzarSQL_Long("Select count(*) from COLEGIADOS where sociedad = 1 and ccolegiado=" & ccolegiado, conexion) = 1 Then ''EN EL CASO DE SER UNA SOCIEDAD
                busquedaSocios(ccolegiado, Ocoleg)
                For Each colegiados As OcolegiadoHis In Ocoleg

                    If colegiados.AGREGAR = True Then
                        ' busquedaSocios leaves a dot in porcenT, which becomes a comma here, so
                        ' Single.Parse needs a culture with a comma decimal separator. Example:
                        ' "40.00" becomes "40,00", which gives 40, then 0.4, and with Importe 1000
                        ' the row gets 400.00.
                        porcentaje = Format(Single.Parse(Replace(colegiados.porcenT, ".", ",")), "####0.00")
                        porcentaje = Format(porcentaje / 100, "####0.00")
                        ImporteTexto = Format(Importe * porcentaje, "####0.00")
                        ' Values are concatenated into the SQL: commas in the percentage and
                        ' amount become dots, and single quotes in the name and client are
                        ' doubled. FECHA and FECHA_CREADO both get the server date.
                        LanzarSQL("INSERT INTO MUSAAT_historico_mensual (GENERADA,T_VISADO_REG,NCONTRATO,CCOLEGIADO,CCOLEGIADOOFICIAL,NOM_APEL,PORCETAGE,IMPORTE,OBRA_OFICIAL,FECHA,FCLIENTE,FECHA_CREADO,MUSAAT_MODIFI,MUSAAT_FACT,MUSAAT_ANULA) VALUES (" & "0" & "," & "2" & "," & nContrato & "," & colegiados.CCOLEGIADO & ",'" & colegiados.CCOLEGIADOOFICIAL & "','" & Replace(colegiados.NOM_APEL, "'", "''") & "'," & Replace(colegiados.porcenT, ",", ".") & "," & Replace(ImporteTexto.ToString, ",", ".") & "," & TipoObraOfi & ",'" & G_FechaServidor_S & "','" & Replace(Cliente, "'", "''") & "','" & G_FechaServidor_S & "'" & "," & "0" & "," & "1" & "," & "0" & ")", conexion)
                    End If
                Next
            Else
                ' The individual is loaded into slot 0, the only slot this branch uses.
                LLenarColegiados(ccolegiado, Ocoleg, 0, nContrato)
                strSQL = "SELECT * FROM contratoscolegiados where cncontrato= " & nContrato & " AND CCCOlegiado = " & ccolegiado
                If conexion = "cnColegio" Then
                    cmd.Connection = cnColegio
                Else
                    cmd.Connection = cn
                End If
                cmd.CommandText = strSQL
                tabla.Load(cmd.ExecuteReader)
                ' Each contract row overwrites porcenT, so with several rows the last one wins.
                For Each row As DataRow In tabla.Rows
                    If IsDBNull(row("Porcentage")) = False Then
                        If row("Porcentage") > 0 Then
                        Else

                        End If
                        Ocoleg(0).porcenT = Format(Double.Parse(row("Porcentage")), "0.00")
                    Else
                        Ocoleg(0).porcenT = "100.00"

                    End If
                Next
                cmd = Nothing
                tabla = Nothing
                ' Nothing is inserted unless LLenarColegiados marked the entry; the amount is not
                ' scaled by the percentage here.
                If Ocoleg(0).AGREGAR = True Then
                    ImporteTexto = Format(Importe, "####0.00")
                    LanzarSQL("INSERT INTO MUSAAT_historico_mensual (GENERADA,T_VISADO_REG,NCONTRATO,CCOLEGIADO,CCOLEGIADOOFICIAL,NOM_APEL,PORCETAGE,IMPORTE,OBRA_OFICIAL,FECHA,FCLIENTE,FECHA_CREADO,MUSAAT_MODIFI,MUSAAT_FACT,MUSAAT_ANULA) VALUES (" & "0" & "," & "2" & "," & nContrato & "," & Ocoleg(0).CCOLEGIADO & ",'" & Ocoleg(0).CCOLEGIADOOFICIAL & "','" & Replace(Ocoleg(0).NOM_APEL, "'", "''") & "'," & Replace(Ocoleg(0).porcenT, ",", ".") & "," & Replace(ImporteTexto.ToString, ",", ".") & "," & TipoObraOfi & ",'" & G_FechaServidor_S & "','" & Replace(Cliente, "'", "''") & "','" & G_FechaServidor_S & "'" & "," & "0" & "," & "1" & "," & "0" & ")", conexion)
                End If

            End If

        Catch ex As Exception
            ' Rows already inserted for earlier partners stay in the table when a later one fails.
            AlmacenarERROR("Incidencia-148-1", ex.Message, "fContratos - AcreditacionCFO", False)

        End Try
    End Sub

    ''' <summary>
    ''' Expands one society code into its partners, filling the caller's array from index 1 with
    ''' each raw partner percentage, not scaled by any contract percentage. A non-society code
    ''' leaves the array unchanged. The array is not resized here, so it must have room for every
    ''' partner index reached.
    ''' </summary>
    Private Sub busquedaSocios(ByVal CColegiado As Long, ByVal OcolegSoci() As OcolegiadoHis)
        Dim cmd As New SqlClient.SqlCommand
        Dim cmd2 As New SqlClient.SqlCommand
        Dim cmd21 As New SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim tabla2 As New DataTable
        Dim tabla21 As New DataTable
        Dim Socio As Boolean = True
        Dim contador As Integer = 0
        Dim contador1 As Integer = 0
        Dim porcentaje As Double = 0

        Try

            cmd2 = New SqlClient.SqlCommand
            tabla2 = New DataTable
            Dim strSQL As String = "SELECT * FROM COLEGIADOS WHERE Ccolegiado = " & CColegiado
            If conexion = "cnColegio" Then
                cmd2.Connection = cnColegio
            Else
                cmd2.Connection = cn
            End If
            cmd2.CommandText = strSQL
            tabla2.Load(cmd2.ExecuteReader)
            For Each row1 As DataRow In tabla2.Rows
                Socio = True
                ' Only society records are expanded; the individual case is handled by the caller.
                If row1("Sociedad") Then
                    contador = 0
                    cmd21 = New SqlClient.SqlCommand
                    tabla21 = New DataTable
                    strSQL = "SELECT * FROM contratoscolegiados where cncontrato= " & nContrato & " and cccolegiado = " & row1("CColegiado")
                    If conexion = "cnColegio" Then
                        cmd21.Connection = cnColegio
                    Else
                        cmd21.Connection = cn
                    End If
                    cmd21.CommandText = strSQL
                    tabla21.Load(cmd21.ExecuteReader)

                    For Each row2 As DataRow In tabla21.Rows
                        For jj = 1 To 5
                            If IsDBNull(row2("cColegiado" & jj)) = False Then
                                If row2("cColegiado" & jj) <> 0 Then
                                    contador1 = contador1 + 1
                                    LLenarColegiados(row2("cColegiado" & jj), OcolegSoci, contador1, nContrato)
                                    If IsDBNull(row2("CPORCENTAJE" & jj)) = False Then
                                        If row2("CPORCENTAJE" & jj) > 0 Then
                                            porcentaje = row2("CPORCENTAJE" & jj)
                                            ' The percentage goes through PonerrellenocadIzq with
                                            ' 7 and "0", then any comma becomes a dot, which is
                                            ' the form anadirFacturas expects.
                                            OcolegSoci(contador1).porcenT = PonerrellenocadIzq(Format(porcentaje, "####0.00"), 7, "0")
                                            OcolegSoci(contador1).porcenT = Replace(OcolegSoci(contador1).porcenT, ",", ".")
                                        Else

                                            ' A zero or null partner percentage keeps the entry
                                            ' but excludes it from the inserts.
                                            OcolegSoci(contador1).AGREGAR = False
                                        End If
                                    Else
                                        OcolegSoci(contador1).AGREGAR = False
                                    End If
                                Else
                                    contador = contador + 1
                                End If
                            Else
                                contador = contador + 1

                            End If
                        Next
                    Next

                    tabla21 = Nothing
                    cmd21 = Nothing

                    ' The same warning as in busquedaColegiados, counted over this society's rows.
                    If contador >= 5 Then
                        MsgBox("El contrato " & nContrato & ", no tiene asignados COLEGIADOS, O sociedades con % ERRONEO")
                    End If
                End If
            Next

            tabla2 = Nothing
            cmd2 = Nothing
            tabla = Nothing
            cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-281", ex.Message, "LlenarGrid", False)
        End Try
    End Sub

    Private Sub LLenarColegiados(codigoColegiado As Integer, Ocoleg As OcolegiadoHis(), I As Integer, codContrato As Long)
        Dim cmd As New SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim bo As Boolean = True

        Dim valor As String
        Dim strSQL As String
        Try
            ' Code 0 makes the method look up the contract's own colegiado instead.
            If codigoColegiado = 0 Then
                strSQL = "Select ccolegiado from colegiados, contratoscolegiados where cccolegiado=ccolegiado And cncontrato = " & codContrato
                If conexion = "cnColegio" Then
                    cmd.Connection = cnColegio
                Else
                    cmd.Connection = cn
                End If
                cmd.CommandText = strSQL
                tabla.Load(cmd.ExecuteReader)
                For Each row As DataRow In tabla.Rows
                    codigoColegiado = row("ccolegiado")
                Next
                tabla = Nothing
                cmd = Nothing
            End If
            ' If the contract lookup finds nothing, the code stays 0 and the slot is left
            ' unchanged.
            If codigoColegiado <> 0 Then
                cmd = New SqlClient.SqlCommand
                tabla = New DataTable
                strSQL = "Select * FROM COLEGIADOS WHERE Ccolegiado = " & codigoColegiado
                If conexion = "cnColegio" Then
                    cmd.Connection = cnColegio
                Else
                    cmd.Connection = cn
                End If
                cmd.CommandText = strSQL
                tabla.Load(cmd.ExecuteReader)
                For Each row As DataRow In tabla.Rows
                    ' Cleared first, so the slot is included only if the checks below set it.
                    Ocoleg(I).AGREGAR = False

                    If row("conmusat") Then
                        If IsDBNull(row("musaatplus")) = False Then
                            valor = UCase(row("musaatplus"))
                            ' After UCase the value must be one of four plan names, listed with
                            ' and without the accent.
                            If valor = "MUSAAT" Or valor = "BÁSICA" Or valor = "PLUS" Or valor = "BASICA" Then
                                Ocoleg(I).AGREGAR = True
                            End If
                            ' Name and codes are copied whenever musaatplus is non-null, even when
                            ' the plan does not qualify; ComboBox2 matching later compares against
                            ' this comma-free name.
                            Ocoleg(I).NOM_APEL = Replace(row("Nombre"), ",", "")
                            Ocoleg(I).CCOLEGIADOOFICIAL = row("CColegiadoOficial")
                            Ocoleg(I).CCOLEGIADO = row("CColegiado")
                        Else
                            Ocoleg(I).AGREGAR = False
                        End If
                    Else
                        Ocoleg(I).AGREGAR = False
                    End If
                Next
                tabla = Nothing
                cmd = Nothing
            End If
        Catch ex As Exception
            ' Errors leave the slot as far as it was filled.
            AlmacenarERROR("Incidencia-282", ex.Message, "LlenarGrid", False)
        End Try
    End Sub

    Private Sub LlenarGrid(ByVal query As String, ByVal dataGrid As System.Windows.Forms.DataGridView)
        ' The cursor is reset after the Try, so it returns to normal even after an error.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            dataGrid.Visible = True
            Dim adaptador As New SqlClient.SqlDataAdapter
            Dim dataset As New DataSet()

            If conexion = "cnColegio" Then
                adaptador = New SqlClient.SqlDataAdapter(query, cnColegio)
            Else
                adaptador = New SqlClient.SqlDataAdapter(query, cn)
            End If
            adaptador.Fill(dataset)
            ' Only the first result set is shown.
            dataGrid.DataSource = dataset.Tables(0)
            dataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As Exception
            AlmacenarERROR("Incidencia-283", ex.Message, "LlenarGrid", False)
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ' The key column is hidden and the stored fields are read-only, also after each reload.
    Private Sub FormatoGrid()
        ' Indexes follow the SELECT used in Load and agregarDatosMen: 0 Clave, 1 GENERADA, 4
        ' T_VISADO_REG, 5 PORCETAGE, 6 CCOLEGIADOOFICIAL, 7 NOM_APEL, 9 OBRA_OFICIAL, 10 FCLIENTE.
        ' FECHA, FECHA_EXTORNO and IMPORTE stay editable, and their headers stay as the DataError
        ' handler expects.
        datagrid_busqueda.Columns(0).Visible = False
        datagrid_busqueda.Columns(1).ReadOnly = True
        datagrid_busqueda.Columns(4).ReadOnly = True
        datagrid_busqueda.Columns(4).HeaderText = "TIPO_VISADO"
        datagrid_busqueda.Columns(6).HeaderText = "COD_COLEGIADO"
        datagrid_busqueda.Columns(6).ReadOnly = True
        datagrid_busqueda.Columns(7).ReadOnly = True
        datagrid_busqueda.Columns(5).HeaderText = "PORCENTAJE"
        datagrid_busqueda.Columns(9).ReadOnly = True
        datagrid_busqueda.Columns(10).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Loads the editable grid and keeps its adapter in ADAPTADOR. SqlCommandBuilder derives
    ''' insert, update and delete commands from the SELECT, and it can build update and delete only
    ''' when the returned columns include a primary key or unique column.
    ''' </summary>
    Public Sub CargarGrid(vsql As String, midatagrid As DataGridView)
        Try
            If conexion = "cnColegio" Then
                ADAPTADOR = New SqlDataAdapter(vsql, cnColegio)
            Else
                ADAPTADOR = New SqlDataAdapter(vsql, cn)
            End If
            Dim milogCommand As SqlCommandBuilder = New SqlCommandBuilder(ADAPTADOR)

            Dim midatatable As DataTable = New DataTable
            ' The invariant locale affects comparisons inside the DataTable, such as sorting and
            ' filtering, not the SQL.
            midatatable.Locale = System.Globalization.CultureInfo.InvariantCulture
            ADAPTADOR.Fill(midatatable)
            ' Enlazo los datos de la tabla al enlazador
            MiEnlazador.DataSource = midatatable
            'Aquí enlazo el Datagrid con el enlazador que contiene a mis datos
            midatagrid.DataSource = MiEnlazador
            midatagrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        Catch ex As Exception
            AlmacenarERROR("Incidencia-284", ex.Message, "LlenarGrid", False)
        End Try
    End Sub
    ''' <summary>
    ''' Sends every pending insert, update and delete of the bound table; the adapter then accepts
    ''' the changes, so repeated calls do not resend them. It runs on each cell change, on close and
    ''' before an insert. If loading never created ADAPTADOR, the failure goes to AlmacenarERROR.
    ''' </summary>
    Private Sub GuardarDatos()
        Try
            ADAPTADOR.Update(CType(MiEnlazador.DataSource, DataTable))
        Catch ex As Exception
            AlmacenarERROR("Incidencia-285", ex.Message, "fgeneral_Grid GuardarDatos", False)
        End Try
    End Sub
    Private Sub agregarDatosMen()
        Dim emisionFact As Boolean = False
        Dim tipoModificacion As Integer = 0
        Dim anulacion As Integer = 0
        Dim factura As Integer = 0
        Dim T_fecha As Object = DBNull.Value
        Dim T_fecha_ex As Object = DBNull.Value
        Dim ImporteTexto As Double = 0
        Dim porcentaje As Double
        Dim PorcentFinal As String
        Dim iterador As Integer
        Dim apu As Integer

        Dim Fecha_alt As Date
        Dim fecha2 As String
        Dim fecha1 As String
        Try

            ' Pending edits are saved first, because CargarGrid below replaces both the table and
            ' the adapter, which would drop unsaved changes.
            GuardarDatos()
            ' Type, colegiado and official code are checked in that order; the first empty one
            ' shows its message and nothing is inserted.
            If Trim(ComboBox1.Text) <> "" Then
                If Trim(ComboBox2.Text) <> "" Then
                    If Trim(ComboBox3.Text) <> "" Then
                        ' Invoice mode sets only MUSAAT_FACT whatever type is chosen, while
                        ' T_VISADO_REG still comes from ComboBox1.
                        If CheckBox1.Checked = True Then
                            If IsDate(TextBox2.Text) Then
                                emisionFact = True
                                T_fecha = TextBox2.Text
                            Else
                                MsgBox("La fecha de comunicacion introducida no es correcta", MsgBoxStyle.Critical, "ERROR")
                            End If
                            ' The flags are set even when the date is wrong, but they matter only
                            ' if emisionFact is true.
                            factura = 1
                        Else
                            ' Types 1 and 2 store MUSAAT_MODIFI 1, type 3 stores 3, and type 6
                            ' needs both dates and sets MUSAAT_ANULA. Any other first character
                            ' leaves emisionFact false, so nothing is inserted.
                            Select Case Mid(ComboBox1.Text, 1, 1)
                                Case 2, 1
                                    ''MODIFICACION                           
                                    If IsDate(TextBox2.Text) Then
                                        emisionFact = True
                                        T_fecha = TextBox2.Text
                                    Else
                                        MsgBox("La fecha de comunicacion introducida no es correcta", MsgBoxStyle.Critical, "ERROR")
                                    End If
                                    tipoModificacion = 1

                                Case 3
                                    ''MODIFICACION                           
                                    If IsDate(TextBox2.Text) Then
                                        emisionFact = True
                                        T_fecha = TextBox2.Text
                                    Else
                                        MsgBox("La fecha de comunicacion introducida no es correcta", MsgBoxStyle.Critical, "ERROR")
                                    End If
                                    tipoModificacion = 3
                                Case 6
                                    If IsDate(TextBox2.Text) And IsDate(TextBox3.Text) Then
                                        emisionFact = True
                                        T_fecha = TextBox2.Text
                                        T_fecha_ex = TextBox3.Text
                                    Else
                                        MsgBox("La fecha de comunicacion o extorno introducida no es correcta", MsgBoxStyle.Critical, "ERROR")
                                    End If
                                    anulacion = 1

                            End Select
                        End If
                        If CDbl(Mid(ComboBox1.Text, 1, 1)) = 6 Then
                            If IsNumeric(TextBox4.Text) = True Then
                                porcentaje = Double.Parse(Replace(TextBox4.Text, ".", ","))
                                If porcentaje > 100 Or porcentaje < 0 Then
                                    emisionFact = False
                                    MsgBox("Pocentaje no valido", MsgBoxStyle.Critical, "ERROR")
                                End If
                            Else
                                emisionFact = False
                                MsgBox("Pocentaje no valido", MsgBoxStyle.Critical, "ERROR")
                            End If

                            PorcentFinal = Replace(porcentaje, ",", ".")
                        Else
                            ' Other types use Porcent from the last ComboBox2 choice.
                            PorcentFinal = Replace(Porcent, ",", ".")
                        End If


                        If emisionFact = True Then
                            iterador = 0            ''Recorre la estructura del colegiado por si está más de una vez coge el primero en las renuncias porque es el que está al 100%
                            ' If no AGREGAR entry has that exact name, apu keeps 0 and the insert
                            ' uses Ocoleg(0).
                            For Each colegiados As OcolegiadoHis In Ocoleg
                                If colegiados.AGREGAR AndAlso ComboBox2.Text = colegiados.NOM_APEL Then
                                    apu = iterador
                                    Exit For
                                End If
                                iterador = iterador + 1
                            Next

                            ' The same window as in Load is recomputed so that the reload shows
                            ' the new row.
                            Fecha_alt = DateAdd(DateInterval.Month, -1, G_FechaServidor_S)
                            fecha1 = "01/" & Month(Fecha_alt) & "/" & Year(Fecha_alt)
                            Fecha_alt = DateAdd(DateInterval.Month, +1, G_FechaServidor_S)
                            fecha2 = "01/" & Month(Fecha_alt) & "/" & Year(Fecha_alt)

                            ' An empty amount stays 0. "12.50" becomes "12,50", is converted to
                            ' 12.5 and rounded to two decimals through Format.
                            If Trim(TextBox1.Text) <> "" Then
                                ImporteTexto = Replace(TextBox1.Text, ".", ",")
                                ImporteTexto = Format(ImporteTexto, "####0.00")
                            End If

                            ' Parameters keep each value's type, and the fixed GENERADA 0 keeps
                            ' the new row inside the reload filter.
                            Dim cmdInsert As New SqlClient.SqlCommand("INSERT INTO MUSAAT_historico_mensual (GENERADA,T_VISADO_REG,NCONTRATO,CCOLEGIADO,CCOLEGIADOOFICIAL,NOM_APEL,PORCETAGE,IMPORTE,OBRA_OFICIAL,FECHA,FECHA_EXTORNO,FCLIENTE,FECHA_CREADO,MUSAAT_MODIFI,MUSAAT_FACT,MUSAAT_ANULA) VALUES (0,@T_VISADO_REG,@NCONTRATO,@CCOLEGIADO,@CCOLEGIADOOFICIAL,@NOM_APEL,@PORCETAGE,@IMPORTE,@OBRA_OFICIAL,@FECHA,@FECHA_EXTORNO,@FCLIENTE,@FECHA_CREADO,@MUSAAT_MODIFI,@MUSAAT_FACT,@MUSAAT_ANULA)")
                            If conexion = "cnColegio" Then
                                cmdInsert.Connection = cnColegio
                            Else
                                cmdInsert.Connection = cn
                            End If
                            ' Stores the chosen type's first digit, for example 6 for "6 -
                            ' Renuncias o Anulaciones".
                            cmdInsert.Parameters.AddWithValue("@T_VISADO_REG", CInt(Mid(ComboBox1.Text, 1, 1)))
                            cmdInsert.Parameters.AddWithValue("@NCONTRATO", nContrato)
                            cmdInsert.Parameters.AddWithValue("@CCOLEGIADO", Ocoleg(apu).CCOLEGIADO)
                            ' Appending "" turns Nothing into an empty string before the value
                            ' reaches AddWithValue.
                            cmdInsert.Parameters.AddWithValue("@CCOLEGIADOOFICIAL", Ocoleg(apu).CCOLEGIADOOFICIAL & "")
                            cmdInsert.Parameters.AddWithValue("@NOM_APEL", Ocoleg(apu).NOM_APEL & "")
                            cmdInsert.Parameters.AddWithValue("@PORCETAGE", Double.Parse(Replace(PorcentFinal, ",", "."), System.Globalization.CultureInfo.InvariantCulture))
                            cmdInsert.Parameters.AddWithValue("@IMPORTE", ImporteTexto)
                            cmdInsert.Parameters.AddWithValue("@OBRA_OFICIAL", CInt(Mid(ComboBox3.Text, 1, 1)))
                            ' Both dates stay DBNull.Value unless a branch above set them, so
                            ' FECHA_EXTORNO is null for every type except 6.
                            cmdInsert.Parameters.AddWithValue("@FECHA", T_fecha)
                            cmdInsert.Parameters.AddWithValue("@FECHA_EXTORNO", T_fecha_ex)
                            ' This is the full item text, or empty when CheckBox1 is unchecked,
                            ' because its handler clears the combo.
                            cmdInsert.Parameters.AddWithValue("@FCLIENTE", ComboBox4.Text)
                            cmdInsert.Parameters.AddWithValue("@FECHA_CREADO", CStr(G_FechaServidor_S))
                            cmdInsert.Parameters.AddWithValue("@MUSAAT_MODIFI", tipoModificacion)
                            cmdInsert.Parameters.AddWithValue("@MUSAAT_FACT", factura)
                            cmdInsert.Parameters.AddWithValue("@MUSAAT_ANULA", anulacion)
                            cmdInsert.ExecuteNonQuery()
                            cmdInsert = Nothing
                            ' The reload replaces the adapter and the table, so FormatoGrid is
                            ' applied again to the new columns.
                            CargarGrid("SELECT Clave, GENERADA, FECHA, FECHA_EXTORNO, T_VISADO_REG, PORCETAGE, CCOLEGIADOOFICIAL, NOM_APEL, IMPORTE ,OBRA_OFICIAL,FCLIENTE FROM MUSAAT_historico_mensual where NCONTRATO = " & nContrato & " AND (GENERADA = 0 OR FECHA_CREADO <= '" & fecha2 & "' AND  FECHA_CREADO >= '" & fecha1 & "')", datagrid_busqueda)
                            FormatoGrid()
                        End If
                    Else
                        MsgBox("Porfavor indique Código Obra Oficial", MsgBoxStyle.OkOnly)
                    End If
                Else
                    MsgBox("Porfavor indique un Colegiado", MsgBoxStyle.OkOnly)
                End If
            Else
                MsgBox("Porfavor indique un Tipo de visado", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception

            ' An insert that failed leaves the grid as it was before this call, apart from the
            ' save at the start.
            AlmacenarERROR("Incidencia-286", ex.Message, "LlenarGrid", False)
        End Try
    End Sub

    ''' <summary>
    ''' For each AGREGAR entry of the given array, reads the contract row and inserts a pending type
    ''' 6 row with MUSAAT_ANULA 1, amount 0, official code 0 and an empty client. The percentage is
    ''' CPorcObraPorEjecutar, FECHA is FechaAnulado, and FECHA_EXTORNO is CFechaExtorno or, when
    ''' that is null, the cancellation date.
    ''' </summary>
    Public Sub agregarAnulaciones(Ocolega As OcolegiadoHis())
        Dim cmd As New SqlClient.SqlCommand
        Dim tabla As New DataTable
        Dim strSQL As String
        ' Declared once outside the loop, so a null column keeps the value read for the previous
        ' entry instead of going back to this default.
        Dim porcentaje As String = "0"
        Dim FechaAnulacion As String = "01/01/1900"
        Dim FechaExtAnulacion As String = "01/01/1900"
        Dim colegiadoNom As String = ""

        Try

            ' The contract query is repeated for each entry and returns the same row each time.
            For Each Ocoleg As OcolegiadoHis In Ocolega
                If Ocoleg.AGREGAR = True Then
                    cmd = New SqlClient.SqlCommand
                    tabla = New DataTable
                    strSQL = "Select CONTRATOS.CObraCompletada,CONTRATOS.CFechaExtorno,CONTRATOS.FechaAnulado," & _
                    "CONTRATOS.CPorcObraPorEjecutar,     " & _
                    "CONTRATOS.NContrato " & _
                    " from  CONTRATOS WHERE  ncontrato=" & nContrato
                    If conexion = "cnColegio" Then
                        cmd.Connection = cnColegio
                    Else
                        cmd.Connection = cn
                    End If
                    cmd.CommandText = strSQL
                    tabla.Load(cmd.ExecuteReader)
                    For Each row As DataRow In tabla.Rows
                        If IsDBNull(row("CPorcObraPorEjecutar")) = False Then
                            porcentaje = row("CPorcObraPorEjecutar")
                        End If
                        If IsDBNull(row("FechaAnulado")) = False Then
                            FechaAnulacion = row("FechaAnulado")
                        End If
                        If IsDBNull(row("CFechaExtorno")) = False Then
                            FechaExtAnulacion = row("CFechaExtorno")
                        Else
                            FechaExtAnulacion = FechaAnulacion
                        End If
                        colegiadoNom = Ocoleg.NOM_APEL

                        ' The values are concatenated: commas in the percentage become dots, and
                        ' quotes in the name are doubled.
                        LanzarSQL("INSERT INTO MUSAAT_historico_mensual (GENERADA,T_VISADO_REG,NCONTRATO,CCOLEGIADO,CCOLEGIADOOFICIAL,NOM_APEL,PORCETAGE,IMPORTE,OBRA_OFICIAL,FECHA,FECHA_EXTORNO,FCLIENTE,FECHA_CREADO,MUSAAT_MODIFI,MUSAAT_FACT,MUSAAT_ANULA) VALUES (" & "0" & "," & "6" & "," & nContrato & "," & Ocoleg.CCOLEGIADO & ",'" & Ocoleg.CCOLEGIADOOFICIAL & "','" & Replace(colegiadoNom, "'", "''") & "'," & Replace(porcentaje, ",", ".") & "," & "0" & "," & "0" & ",'" & FechaAnulacion & "','" & FechaExtAnulacion & "'" & ",'" & "" _
                        & "','" & G_FechaServidor_S & "'" & "," & "0" & "," & "0" & "," & "1" & ")", conexion)
                    Next
                    tabla = Nothing
                    cmd = Nothing
                End If
            Next

        Catch ex As Exception
            ' Rows already inserted for earlier entries remain when a later one fails.
            AlmacenarERROR("Incidencia-148-2", ex.Message, "fContratos - AcreditacionCFO", False)

        End Try
    End Sub

    Private Sub DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles datagrid_busqueda.KeyDown
        ' Only records that a delete happened; the grid removes the row itself.
        borradoFilas(e)
    End Sub

    Private Sub borradoFilas(ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' 46 is the Delete key code; the deleted rows are written by the next GuardarDatos or
            ' on close.
            If e.KeyValue = 46 Then
                Borrar = True
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-287", ex.Message, "fgeneral_Grid GuardarDatos", False)
        End Try
    End Sub

    Private Sub datagrid_busqueda_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagrid_busqueda.CellValueChanged
        ' Each committed cell edit is saved at once; the flag also makes the Closed handler save
        ' again.
        GuardarDatos()
        Modificacion = True
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' All validation and the insert happen in agregarDatosMen.
        agregarDatosMen()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Checking shows Panel2 and loads the clients; unchecking clears the amount and client so
        ' they are not stored.
        If CheckBox1.Checked = True Then
            Panel2.Visible = True
            busquedaClientes()
        Else
            Panel2.Visible = False
            TextBox1.Text = ""
            ComboBox4.Text = ""
        End If
    End Sub
    Private Sub midatagrid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles datagrid_busqueda.DataError
        ' The header text decides the reaction: a bad date shows a message, and a bad IMPORTE
        ' value is replaced by 0.
        Dim tipoError As String = datagrid_busqueda.Columns(e.ColumnIndex).HeaderText
        Try
            If tipoError.Equals("FECHA") Or tipoError.Equals("FECHA_EXTORNO") Then
                MsgBox("La fecha introducida no es correcta", MsgBoxStyle.Critical, "ERROR")
            End If
            If tipoError.Equals("IMPORTE") Then
                datagrid_busqueda.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "econ_SalidaCaja - midatagrid_DataError", False)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both events, so typed text also updates the fields. Types 1 to 3 prefill the date
    ''' with the server date, and type 6 also enables the refund date and the percentage. An empty
    ''' or non-numeric first character makes the conversion throw, and the empty Catch leaves the
    ''' rest unchanged.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged, ComboBox1.SelectedIndexChanged
        Try
            TextBox2.Text = ""
            ' Set to a single space.
            TextBox3.Text = " "
            Select Case Mid(ComboBox1.Text, 1, 1)
                Case 2, 1, 3  ''Modificacion
                    TextBox2.Enabled = True
                    TextBox3.Enabled = False
                    TextBox4.Enabled = False
                    TextBox4.Visible = False
                    TextBox2.Text = G_FechaServidor_S
                    TextBox3.Text = " "
                    Label12.Text = "Porcentaje: " & Porcent
                Case 6
                    TextBox2.Enabled = True
                    TextBox3.Enabled = True
                    TextBox4.Enabled = True
                    TextBox4.Visible = True
                    Label12.Text = "Porcentaje"
                    TextBox4.Text = Porcent
                    TextBox2.Text = G_FechaServidor_S
                    TextBox3.Text = G_FechaServidor_S
                Case Else
                    TextBox2.Enabled = False
                    TextBox3.Enabled = False
                    TextBox4.Enabled = False
                    TextBox4.Visible = False
                    Label12.Text = "Porcentaje"
            End Select

            If CDbl(Mid(ComboBox1.Text, 1, 1)) = 6 Then
                Label13.Visible = True
            Else
                Label13.Visible = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finds the first AGREGAR entry with the typed or chosen name, keeping index 0 when none
    ''' matches, then copies its percentage into Porcent and TextBox4; Label12 shows it only for
    ''' types 1 and 2.
    ''' </summary>
    Private Sub ComboBox2_SelectedTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox2.TextChanged
        Dim i As Integer
        Dim ind As Integer
        Try
            i = 0
            For Each colegiados As OcolegiadoHis In Ocoleg
                If colegiados.AGREGAR AndAlso ComboBox2.Text = colegiados.NOM_APEL Then
                    ind = i
                    Exit For
                End If
                i = i + 1
            Next
            Select Case Mid(ComboBox1.Text, 1, 1)
                Case 2, 1  ''Modificacion
                    Label12.Text = "Porcentaje: " & Ocoleg(ind).porcenT
                Case 6
                    Label12.Text = "Porcentaje"
                Case Else
                    Label12.Text = "Porcentaje"

            End Select
            Porcent = Ocoleg(ind).porcenT
            TextBox4.Text = Ocoleg(ind).porcenT
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CheckBox1.KeyPress
        ' While CheckBox1 has focus, a typed period is swallowed and a comma is sent instead.
        If e.KeyChar = "." Then
            SendKeys.Send("{,}")
            e.Handled = True
        End If
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' Opens the help page through the shell's default handler.
        Process.Start("http://ayuda.example/c02-02-08-04-otros/")
    End Sub
End Class

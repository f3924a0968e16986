' Generates one month's membership-fee invoices for every member row returned by a stored query,
' writes them with their direct-debit remittance rows, and appends a text summary to a log file.
' The routine first reads the query definition and the last-run date from the database, then asks
' the user whether to proceed and for the invoice concepts. It builds up to two invoice lines per
' member in an in-memory DataSet shaped like the year's invoice table, and each member row takes
' one invoice number that its lines and its remittance share. Saving happens after the loop, then
' the last-run date is updated and the log file is opened.
Partial Module funcionesAgentes
    ''' <summary>
    ''' FormularioOrigen is used only for its Cursor, which is late-bound through Object. The cursor
    ''' is set to waiting while invoices are built and restored after the Try. Any exception in the
    ''' main block ends the run with a generic message and a logged error.
    ''' </summary>
    Public Sub Facturas_Cuotas_Colegiales(ByVal FormularioOrigen As Object)
        Dim SQL As New SqlClient.SqlCommand
        Dim TablaConsultas As New DataTable
        Const T_nombre_consulta As String = "Traspaso Cuota Colegial"
        Dim T_cconsulta, SQLFROM, SQLSELECT, SQLWHERE, SQLORDERBY As String
        Dim VVALOR_SQLD As String
        Dim T_tipo_consulta As String
        Dim FAC_TEXT_FACTURACUOTACOLEGIAL As Integer
        ' The invoice table is per year, named RENSARO followed by the year of the server date.
        Dim NombreTablaFacturacion As String = "RENSARO" & Year(G_FechaServidor_S)

        Dim T_concepto As String = ""
        Dim T_concepto2 As String = ""
        Dim T_incluir347 As String
        Dim TablaHistorico, NOMBREHISTORICO(0) As String
        TablaHistorico = G_HistoricosDiscos
        ' The log array starts with the long server date as its first entry; every later entry is
        ' appended by growing the array one slot with ReDim Preserve.
        NOMBREHISTORICO(0) = G_FechaServidor_S_larga
        'CUOTA_COLEGIAL
        Dim RES, NORESIDENTE, SOCIEDAD, OTROS As Integer
        ' Member counts by the query's tipo column, reported in the summary; rows with a null tipo
        ' are added to none of them.
        RES = 0
        NORESIDENTE = 0
        SOCIEDAD = 0
        OTROS = 0
        Dim NombreTextoFichero As String
        Try
            ' The log folder is created if absent, and any earlier log for this process is deleted
            ' so the file holds only this run, since later output is written in append mode.
            If Not System.IO.Directory.Exists(TablaHistorico) Then
                System.IO.Directory.CreateDirectory(TablaHistorico)
            End If
            NombreTextoFichero = TablaHistorico & "Facturas_Cuotas_Colegiales" & ".txt"
            If System.IO.File.Exists(NombreTextoFichero) = True Then
                My.Computer.FileSystem.DeleteFile(NombreTextoFichero)
            End If
        Catch ex As Exception
            ' A failure here only warns the user; the routine still goes on to generate invoices.
            MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & NombreTextoFichero & " CIERRELO SI LO TIENE ABIERTO")
        End Try
        Try
            ' The member query is not fixed in code: its SELECT, FROM, WHERE and ORDER BY parts
            ' are read from the stored query whose name is T_nombre_consulta. If several rows
            ' share that name, the loop keeps the values of the last one.
            VVALOR_SQLD = "Select * from AUX_BUSQUEDA_COLEGIADOS_SQL WHERE consulta_nombre = '" & T_nombre_consulta & "'"
            SQL = New SqlClient.SqlCommand(VVALOR_SQLD, cn)
            TablaConsultas.Load(SQL.ExecuteReader)
            If TablaConsultas.Rows.Count > 0 Then
                For Each row1 As DataRow In TablaConsultas.Rows
                    SQLSELECT = row1.Item("consulta_select")
                    SQLFROM = row1.Item("consulta_from")
                    SQLWHERE = row1.Item("consulta_where")
                    SQLORDERBY = row1.Item("consulta_orderby")
                    T_tipo_consulta = row1.Item("tipo")
                Next
                TablaConsultas = Nothing
                SQL = Nothing
                VVALOR_SQLD = ""
                ' Empty WHERE or ORDER BY parts are left out. For example, select "a,b", from "t",
                ' an empty where and orderby "a" give SELECT a,b FROM t ORDER BY a.
                T_cconsulta = "SELECT " & SQLSELECT & " FROM " & SQLFROM
                If SQLWHERE <> "" Then
                    T_cconsulta = T_cconsulta & " WHERE " & SQLWHERE
                End If
                If SQLORDERBY <> "" Then
                    T_cconsulta = T_cconsulta & " ORDER BY " & SQLORDERBY
                End If
                ' Only the month of the stored last-run date is used. If the Variables row is
                ' missing, FAC_TEXT_FACTURACUOTACOLEGIAL stays 0, which never equals a month from
                ' 1 to 12, so generation goes ahead without the prompt.
                VVALOR_SQLD = "Select * from Variables WHERE VNombre = 'FechaUltimaCuotaColegial'"
                SQL = New SqlClient.SqlCommand
                TablaConsultas = New DataTable
                Dim EsteMes As Boolean = False ' Inicialmente no esta generado el proceso para EsteMes, se calculará a continuación
                'Ahora DEBO GENERAR LA CUOTA CORRESPONDIENTE A ESTE MES YA SEA UNA SOLA O DOS.

                SQL = New SqlClient.SqlCommand(VVALOR_SQLD, cn)
                TablaConsultas.Load(SQL.ExecuteReader)
                For Each row2 As DataRow In TablaConsultas.Rows
                    FAC_TEXT_FACTURACUOTACOLEGIAL = Month(row2.Item("VvalorF"))
                Next
                TablaConsultas = Nothing
                SQL = Nothing
                VVALOR_SQLD = ""
                ' The comparison ignores the year, so a last run in March of any year makes a
                ' March run ask for confirmation. Pressing Cancel leaves EsteMes False, and the
                ' routine ends without changes.
                If FAC_TEXT_FACTURACUOTACOLEGIAL <> Month(G_FechaServidor_S) Then
                    'NO se ha generado aun en este mes
                    EsteMes = True
                Else
                    'Se ha generado y se pregunta si quiere regenerarlo
                    If MsgBox("Este mes ya se ha generado el traspaso de cuotas generales" & vbCrLf & "Si desea volver a generarlo pulse ACEPTAR" & vbCrLf & "En caso contrario pulse CANCELAR para salir", MsgBoxStyle.OkCancel, "ADVERTENCIA") = MsgBoxResult.Ok Then
                        EsteMes = True
                    End If
                End If
                If EsteMes = True Then
                    'Pediremos el concepto de la factura
                    T_concepto = InputBox("Concepto a utilizar en todas las cuotas", "Cuotas Colegiales", "CUOTA COLEGIAL MES DE " & F_mes(Month(G_FechaServidor_S)))
                    'Si es dos cuotas pediremos el concepto y pondremos el 2º Concepto
                    If T_cconsulta.Contains("Cuota_Colegial2") = True Then
                        ' A second concept is asked for only when the assembled query text
                        ' contains Cuota_Colegial2. The same substring test decides, per row,
                        ' whether that column is read at all.
                        T_concepto2 = InputBox("Concepto a utilizar en caso de segunda cuota", "Segunda Cuota Colegial", "* MES DE " & F_mes(Month(G_FechaServidor_S)))
                    Else
                        T_concepto2 = ""
                    End If
                    ' incluir347 becomes False only for N or NO in any letter case. Any other
                    ' answer, including the empty string from Cancel, sets it to True.
                    T_incluir347 = InputBox("Incluir en modelo 347? Escribir S o N", "Cuotas Colegiales Mod. 347", "S")
                    ' A blank first concept, which is also what InputBox returns on Cancel, stops
                    ' the process here: no invoices are written and the last-run date is not
                    ' updated.
                    If Trim(T_concepto) <> "" Then
                        FormularioOrigen.Cursor = Cursors.WaitCursor

                        ReDim Preserve NOMBREHISTORICO(UBound(NOMBREHISTORICO) + 1)
                        ' The chosen concept goes into the log right after the date header.
                        NOMBREHISTORICO(UBound(NOMBREHISTORICO)) = T_concepto & vbCrLf
                        'encontramos el ultimo numfact
                        VVALOR_SQLD = "Select max(NUMFACT) from " & NombreTablaFacturacion
                        SQL = New SqlClient.SqlCommand
                        TablaConsultas = New DataTable
                        Dim q_a As New SqlClient.SqlCommand
                        Dim q_ver As New DataTable
                        Dim dsF As New DataSet
                        Dim dsR As New DataSet
                        Dim cmdR As SqlClient.SqlCommandBuilder
                        Dim NUMFACT, NUMFACT_ORIGEN, NUMFACT_FINAL As Integer

                        NUMFACT = 1
                        NUMFACT_ORIGEN = 1
                        NUMFACT_FINAL = 1
                        Dim FILASV As Integer = 0
                        Dim IMPORTE_FINAL As Double = 0

                        Dim CUOTA_COL, CUOTA_COL2 As Double

                        CUOTA_COL = 0.0
                        CUOTA_COL2 = 0.0
                        Dim T_importefinal As Double = 0.0

                        SQL = New SqlClient.SqlCommand(VVALOR_SQLD, cn)
                        TablaConsultas.Load(SQL.ExecuteReader)
                        For Each row2 As DataRow In TablaConsultas.Rows
                            If Not IsDBNull(row2(0)) Then
                                NUMFACT = row2(0) + 1
                                NUMFACT_ORIGEN = NUMFACT
                            End If
                        Next
                        'ya tengo el ultimo numero de factura en la tabla factura
                        TablaConsultas = Nothing
                        SQL = Nothing
                        VVALOR_SQLD = ""

                        q_a = New SqlClient.SqlCommand(T_cconsulta, cn)
                        Dim SqlDataAdapter1 As SqlClient.SqlDataAdapter
                        q_ver.Load(q_a.ExecuteReader)
                        ' The condition 0>1 can never be true, so Fill loads the table's columns
                        ' with no rows. That empty schema lets SqlCommandBuilder produce the
                        ' INSERT command, and every row added later is saved as an insert.
                        SqlDataAdapter1 = New SqlClient.SqlDataAdapter("Select * from " & NombreTablaFacturacion & " WHERE 0>1", cn)

                        SqlDataAdapter1.Fill(dsF, NombreTablaFacturacion)
                        Dim cmd As New SqlClient.SqlCommandBuilder(SqlDataAdapter1)
                        SqlDataAdapter1.InsertCommand = cmd.GetInsertCommand()

                        Dim SqlDataAdapter2 As SqlClient.SqlDataAdapter
                        ' The same empty-schema load prepares the remittance table for inserts
                        ' only.
                        SqlDataAdapter2 = New SqlClient.SqlDataAdapter("Select * from Remesas WHERE 0>1", cn)

                        SqlDataAdapter2.Fill(dsR, "Remesas")
                        cmdR = New SqlClient.SqlCommandBuilder(SqlDataAdapter2)
                        SqlDataAdapter2.InsertCommand = cmdR.GetInsertCommand()

                        Dim R_rows As DataRow
                        Dim R_remesa As DataRow
                        Dim TRemesar As Boolean
                        Dim ERROR_COB As String

                        ' Each member row yields at most one first-fee line, at most one
                        ' second-fee line and at most one remittance, all under the same NUMFACT.
                        ' The per-row variables are reset first, so nothing carries over from the
                        ' previous member.
                        For Each row2 As DataRow In q_ver.Rows
                            R_rows = Nothing
                            TRemesar = False
                            ERROR_COB = ""
                            CUOTA_COL = 0.0
                            CUOTA_COL2 = 0.0
                            If Not IsDBNull(row2("Cuota_Colegial")) Then
                                CUOTA_COL = row2("Cuota_Colegial")
                            Else
                                CUOTA_COL = 0.0
                            End If
                            ' With the VI prefix the second fee's sign is flipped. A stored -20
                            ' becomes a charge of 20, and a stored 20 becomes -20, which still
                            ' gets a line under the condition further down.
                            If T_cconsulta.Contains("Cuota_Colegial2") = True Then
                                If Not IsDBNull(row2("Cuota_Colegial2")) Then
                                    CUOTA_COL2 = row2("Cuota_Colegial2")
                                    If G_ProvinciaColegio_Prefijo = "VI" Then
                                        CUOTA_COL2 = row2("Cuota_Colegial2") * (-1)
                                    End If
                                Else
                                    CUOTA_COL2 = 0.0
                                End If
                            Else
                                CUOTA_COL2 = 0.0
                            End If
                            ' A first-fee line is written only for a positive amount; zero, null
                            ' or negative fees add no line.
                            If CUOTA_COL > 0 Then
                                R_rows = dsF.Tables(NombreTablaFacturacion).Rows.Add()
                                R_rows.Item("NumFact") = NUMFACT
                                R_rows.Item("CodColegiado") = row2("ccolegiado")
                                R_rows.Item("Concepto") = T_concepto 'Pondra el concepto con la FECHA
                                ' The amount is rounded to two decimals through Format and
                                ' converted back to Double. CUOTA_COL then takes the rounded
                                ' value, so the totals match the stored Importe.
                                R_rows.Item("Importe") = CDbl(Format(row2("Cuota_Colegial"), "####0.00"))
                                CUOTA_COL = Format(row2("Cuota_Colegial"), "####0.00")
                                R_rows.Item("Fecha") = G_FechaServidor_S
                                R_rows.Item("FVCformapago") = "Pendiente"
                                R_rows.Item("RemesaElectronica") = 0
                                TRemesar = False
                                ' The payment method starts as pending with an IBAN error. It
                                ' becomes a direct debit only when Cuenta_Cargos is present and
                                ' exactly 24 characters long, and a true NOREMESAR flag then sets
                                ' it back to pending with its own reason.
                                ERROR_COB = "CUENTA IBAN INCORRECTA"
                                If Not IsDBNull(row2("Cuenta_Cargos")) Then
                                    If Len(row2("Cuenta_Cargos")) = 24 Then
                                        R_rows.Item("FVCformapago") = "Cargo en cuenta: " & row2("Cuenta_Cargos")
                                        R_rows.Item("RemesaElectronica") = 1
                                        TRemesar = True
                                        ERROR_COB = ""
                                    End If
                                End If
                                If Not IsDBNull(row2("NOREMESAR")) Then
                                    If row2("NOREMESAR") Then
                                        R_rows.Item("FVCformapago") = "Pendiente"
                                        R_rows.Item("RemesaElectronica") = 0
                                        TRemesar = False
                                        ERROR_COB = "Tiene activado en su ficha NO REMESAR"
                                    End If
                                End If
                                R_rows.Item("Pagado") = False
                                'Para ponerle cuenta contable hay que ver si pide cambiar el numero.
                                R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial
                                ' For GR, a member whose sociedad column comes back as the string
                                ' True is given a fixed account in place of G_contaCuotaColegial.
                                If G_ProvinciaColegio_Prefijo = "GR" Then
                                    If LanzarSQL_String("select sociedad from colegiados where ccolegiado=" & row2("ccolegiado"), "cn") = "True" Then
                                        R_rows.Item("FVCcuentaContable") = "7200000200"
                                    End If
                                End If
                                If G_ProvinciaColegio_Prefijo = "LO" Then
                                    If LanzarSQL_String("select sociedad from colegiados where ccolegiado=" & row2("ccolegiado"), "cn") = "True" Then
                                        R_rows.Item("FVCcuentaContable") = "700000900"
                                    End If
                                    ' For LO, the JUBILADO check runs after the sociedad check, so
                                    ' a retired member who is also a company ends with the retired
                                    ' account.
                                    If UCase(LanzarSQL_String("select csituacion from colegiados where ccolegiado=" & row2("ccolegiado"), "cn")) = "JUBILADO" Then
                                        R_rows.Item("FVCcuentaContable") = "700000005"
                                    End If
                                End If
                                ' For TE, the account and departamento follow the member's
                                ' delegacion. The literal string NULL from LanzarSQL_String counts
                                ' as no delegation, and unknown values fall back to the central
                                ' account and department 01. proyecto ends as 01 in every branch
                                ' because it is set again after the Select.
                                If G_ProvinciaColegio_Prefijo = "TE" Then
                                    Dim DELEGACION_CUOTA As String
                                    DELEGACION_CUOTA = LanzarSQL_String("select delegacion from colegiados where ccolegiado=" & row2("ccolegiado"), "cn")
                                    If DELEGACION_CUOTA <> "NULL" Then
                                        'Hay delegación asignada
                                        Select Case DELEGACION_CUOTA
                                            Case "01 Tenerife"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial
                                                R_rows.Item("departamento") = "01"
                                            Case "02 La Palma"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial_PA
                                                R_rows.Item("departamento") = "02"
                                            Case "03 Gomera"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial_GO
                                                R_rows.Item("departamento") = "03"
                                            Case "04 El Hierro"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial_HI
                                                R_rows.Item("departamento") = "04"
                                            Case Else
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial
                                                R_rows.Item("departamento") = "01"
                                                R_rows.Item("proyecto") = "01"
                                        End Select
                                    Else
                                        'No hay delegación por tanto se mete la central
                                        R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial
                                        R_rows.Item("departamento") = "01"
                                    End If
                                    R_rows.Item("proyecto") = "01"
                                End If
                                'NUEVO con Cuentas Contables
                                R_rows.Item("iva") = 0
                                ' Only the LO prefix stores VAT, using G_IVA, and all other
                                ' prefixes store 0. The same prefix rule later adds VAT to the
                                ' remittance amount and to the summary total.
                                If G_ProvinciaColegio_Prefijo = "LO" Then
                                    R_rows.Item("iva") = G_IVA
                                End If
                                R_rows.Item("NumContrato") = 0
                                R_rows.Item("Irpf") = 0
                                R_rows.Item("FVCPCclave") = 0
                                R_rows.Item("FVCcontabilizada") = False
                                R_rows.Item("FVCCliente") = 0
                                R_rows.Item("FVCSubcuenta") = 0
                                R_rows.Item("FVCAbono") = False
                                R_rows.Item("FVCDirectaconMusaat") = 0
                                ' NumFactcompleto holds only the year prefix in the form C(year)-,
                                ' without the invoice number.
                                R_rows.Item("NumFactcompleto") = "C(" & Year(G_FechaServidor_S) & ")-"
                                R_rows.Item("RefContabilidad") = "C"
                                If UCase(T_incluir347) = "N" Or UCase(T_incluir347) = "NO" Then
                                    R_rows.Item("incluir347") = False
                                Else
                                    R_rows.Item("incluir347") = True
                                End If
                            End If
                            ' The second line is written for a positive second fee, or for any
                            ' negative one under VI. It reuses NUMFACT, so both lines belong to
                            ' one invoice. The inner test repeats this condition and is always
                            ' true once inside.
                            If CUOTA_COL2 > 0 Or (G_ProvinciaColegio_Prefijo = "VI" And CUOTA_COL2 < 0) Then
                                R_rows = dsF.Tables(NombreTablaFacturacion).Rows.Add()
                                R_rows.Item("NumFact") = NUMFACT
                                R_rows.Item("CodColegiado") = row2("ccolegiado")
                                R_rows.Item("Concepto") = T_concepto2
                                If CUOTA_COL2 > 0 Or (G_ProvinciaColegio_Prefijo = "VI" And CUOTA_COL2 < 0) Then
                                    R_rows.Item("Importe") = CDbl(Format(row2("Cuota_Colegial2"), "####0.00"))
                                    If G_ProvinciaColegio_Prefijo = "VI" Then R_rows.Item("Importe") = CDbl(Format(row2("Cuota_Colegial2") * (-1), "####0.00"))
                                    ' CUOTA_COL2 takes the rounded amount with the same VI sign
                                    ' flip as the stored Importe, so the total below agrees with
                                    ' the lines.
                                    CUOTA_COL2 = Format(row2("Cuota_Colegial2"), "####0.00")
                                    If G_ProvinciaColegio_Prefijo = "VI" Then CUOTA_COL2 = Format(row2("Cuota_Colegial2") * (-1), "####0.00")
                                End If
                                R_rows.Item("Fecha") = G_FechaServidor_S
                                R_rows.Item("FVCformapago") = "Pendiente"
                                R_rows.Item("RemesaElectronica") = 0
                                TRemesar = False
                                ' The payment check runs again on the same member data, so
                                ' TRemesar and ERROR_COB end the same as after the first line.
                                ERROR_COB = "CUENTA IBAN INCORRECTA"
                                If Not IsDBNull(row2("Cuenta_Cargos")) Then
                                    If Len(row2("Cuenta_Cargos")) = 24 Then
                                        R_rows.Item("FVCformapago") = "Cargo en cuenta: " & row2("Cuenta_Cargos")
                                        R_rows.Item("RemesaElectronica") = 1
                                        TRemesar = True
                                        ERROR_COB = ""
                                    End If
                                End If
                                If Not IsDBNull(row2("NOREMESAR")) Then
                                    If row2("NOREMESAR") Then
                                        R_rows.Item("FVCformapago") = "Pendiente"
                                        R_rows.Item("RemesaElectronica") = 0
                                        TRemesar = False
                                        ERROR_COB = "Tiene activado en su ficha NO REMESAR"
                                    End If
                                End If
                                R_rows.Item("Pagado") = False
                                'Para ponerle cuenta contable hay que ver si pide cambiar el numero.
                                R_rows.Item("FVCcuentaContable") = G_contaCuotaColegial
                                If G_ProvinciaColegio_Prefijo = "GR" Then
                                    If LanzarSQL_String("select sociedad from colegiados where ccolegiado=" & row2("ccolegiado"), "cn") = "True" Then
                                        R_rows.Item("FVCcuentaContable") = "7200000200"
                                    End If
                                End If
                                ' Second-fee lines use their own accounts: fixed codes for LO and
                                ' VI, and the consejo accounts per delegation for TE, instead of
                                ' the colegial accounts used on first-fee lines.
                                If G_ProvinciaColegio_Prefijo = "LO" Then R_rows.Item("FVCcuentaContable") = "700000006"
                                If G_ProvinciaColegio_Prefijo = "VI" Then R_rows.Item("FVCcuentaContable") = "65200002"
                                If G_ProvinciaColegio_Prefijo = "TE" Then
                                    'Aqui debo separar por DELEGACIONes 
                                    Dim DELEGACION_CUOTA As String
                                    DELEGACION_CUOTA = LanzarSQL_String("select delegacion from colegiados where ccolegiado=" & row2("ccolegiado"), "cn")
                                    If DELEGACION_CUOTA <> "NULL" Then
                                        'Hay delegación asignada
                                        Select Case DELEGACION_CUOTA
                                            Case "01 Tenerife"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaConsejo_TE
                                                R_rows.Item("departamento") = "01"
                                            Case "02 La Palma"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaConsejo_PA
                                                R_rows.Item("departamento") = "02"
                                            Case "03 Gomera"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaConsejo_GO
                                                R_rows.Item("departamento") = "03"
                                            Case "04 El Hierro"
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaConsejo_HI
                                                R_rows.Item("departamento") = "04"
                                            Case Else
                                                R_rows.Item("FVCcuentaContable") = G_contaCuotaConsejo_TE
                                                R_rows.Item("departamento") = "01"
                                                R_rows.Item("proyecto") = "01"
                                        End Select
                                    Else
                                        'No hay delegación por tanto se mete la central
                                        R_rows.Item("FVCcuentaContable") = G_contaCuotaConsejo_TE
                                        R_rows.Item("departamento") = "01"
                                    End If
                                    R_rows.Item("proyecto") = "01"
                                End If
                                'NUEVO con Cuentas Contables
                                R_rows.Item("iva") = 0
                                If G_ProvinciaColegio_Prefijo = "LO" Then
                                    R_rows.Item("iva") = G_IVA
                                End If
                                R_rows.Item("NumContrato") = 0
                                R_rows.Item("Irpf") = 0
                                R_rows.Item("FVCPCclave") = 0
                                R_rows.Item("FVCcontabilizada") = False
                                R_rows.Item("FVCCliente") = 0
                                R_rows.Item("FVCSubcuenta") = 0
                                R_rows.Item("FVCAbono") = False
                                R_rows.Item("FVCDirectaconMusaat") = 0
                                R_rows.Item("NumFactcompleto") = "C(" & Year(G_FechaServidor_S) & ")-"
                                R_rows.Item("RefContabilidad") = "C"
                                If UCase(T_incluir347) = "N" Or UCase(T_incluir347) = "NO" Then
                                    R_rows.Item("incluir347") = False
                                Else
                                    R_rows.Item("incluir347") = True
                                End If
                            End If
                            'ponemos el total de la factura en la tabla Remesas para que pueda ser remesable.
                            If CUOTA_COL < 0 Then CUOTA_COL = 0.0
                            ' Negative amounts are cleared before totalling, except the VI second
                            ' fee, which stays negative and lowers the total. For example, under
                            ' VI a first fee of 50 and a stored second fee of 20 give 50 + (-20) =
                            ' 30; under other prefixes they give 70.
                            If CUOTA_COL2 < 0 And G_ProvinciaColegio_Prefijo <> "VI" Then CUOTA_COL2 = 0.0
                            T_importefinal = CUOTA_COL + CUOTA_COL2
                            If T_importefinal = 0 Then 'Si el total de la FACTURA es 0 no generamos remesa  
                                TRemesar = False
                                ' When the total is zero, only the last line written (R_rows) has
                                ' its payment method blanked; R_rows is Nothing when no line was
                                ' written for this member.
                                If R_rows IsNot Nothing Then
                                    R_rows.Item("FVCformapago") = ""
                                End If
                            End If
                            If TRemesar = True Then
                                'Aqui debereis tener los datos de la remesa en el orden que pide la tabla Remesa
                                R_remesa = dsR.Tables("Remesas").Rows.Add()
                                ' The remittance points to its invoice through NUMFACT, and rlinea
                                ' holds the name of the year table that the number belongs to.
                                R_remesa.Item("RclaveFactura") = NUMFACT
                                R_remesa.Item("RtipoOrigen") = "COBRO"
                                If UCase(G_ProvinciaColegio_Prefijo) = "LO" Then
                                    ' For LO the debit adds VAT rounded on its own. For example, a
                                    ' total of 100 with G_IVA at 21 gives 21.00 + 100.00 = 121.
                                    R_remesa.Item("Rimporte") = CDbl(Format((T_importefinal * G_IVA / 100), "####0.00")) + CDbl(Format(T_importefinal, "####0.00"))
                                Else
                                    R_remesa.Item("Rimporte") = CDbl(Format(T_importefinal, "####0.00"))
                                End If
                                R_remesa.Item("Rorigen") = row2("ccolegiado")
                                R_remesa.Item("Rorigenoficial") = row2("Codigo")
                                R_remesa.Item("Rfechacreacion") = G_FechaServidor_S
                                R_remesa.Item("rlinea") = NombreTablaFacturacion
                                R_remesa.Item("rformapago") = "Cargo Cuenta Bancaria"
                                R_remesa.Item("rremesaelectronica") = 1
                                R_remesa.Item("rnumremesa") = 0
                                R_remesa.Item("rnum_vencimiento") = 1
                                R_remesa.Item("abono") = 0
                                R_remesa.Item("rpagado") = 0
                                R_remesa.Item("rcuentasalida") = "COLEGIO1"
                                ' rconcepto1 joins the year prefix, the invoice number, the suffix
                                ' /1 and the first concept. The first concept is used even when
                                ' the member has only a second-fee line.
                                R_remesa.Item("rconcepto1") = "C(" & Year(G_FechaServidor_S) & ")" & "-" & NUMFACT & "/1 " & T_concepto
                                R_remesa.Item("Rcobrocontabilizado") = 0
                                R_remesa.Item("RPendiente") = False
                                R_remesa.Item("Rconceptos") = 0
                                R_remesa.Item("RDevolucionPendiente") = False
                                R_remesa.Item("Rcliente") = 0
                            Else
                                'añadimos un registro de error
                                ReDim Preserve NOMBREHISTORICO(UBound(NOMBREHISTORICO) + 1)
                                ' Members without a direct debit are listed in the log with their
                                ' invoice number and the reason in ERROR_COB. ERROR_COB is empty
                                ' for a member that produced no line.
                                NOMBREHISTORICO(UBound(NOMBREHISTORICO)) = "Fact. " & NUMFACT & " sin COBRO, " & ERROR_COB & " Colegiado: " & row2("Codigo") & " - " & row2("Nombre")

                            End If
                            ' The running total follows the same rules as the remittance amount,
                            ' VAT included for LO. It adds every member, debited or not, and is
                            ' rounded again to two decimals after each addition.
                            If UCase(G_ProvinciaColegio_Prefijo) = "LO" Then
                                IMPORTE_FINAL = IMPORTE_FINAL + CDbl(Format(((CUOTA_COL + CUOTA_COL2) * G_IVA / 100), "####0.00")) + CDbl(Format((CUOTA_COL + CUOTA_COL2), "####0.00"))
                            Else
                                IMPORTE_FINAL = IMPORTE_FINAL + CDbl(Format((CUOTA_COL + CUOTA_COL2), "####0.00"))
                            End If
                            ' NUMFACT and FILASV advance once per member row even when no line was
                            ' written. The reported count and number range can therefore include
                            ' numbers that have no invoice rows.
                            NUMFACT = NUMFACT + 1
                            FILASV = FILASV + 1
                            IMPORTE_FINAL = Format(IMPORTE_FINAL, "####0.00")
                            If Not IsDBNull(row2("tipo")) Then
                                ' tipo is compared in upper case, so RESIDENTE, Residente and
                                ' residente all count as residents.
                                Select Case UCase(row2("tipo"))
                                    Case "RESIDENTE"
                                        RES = RES + 1
                                    Case "NO RESIDENTE"
                                        NORESIDENTE = NORESIDENTE + 1
                                    Case "SOCIEDAD", "SOCIEDADES"
                                        SOCIEDAD = SOCIEDAD + 1
                                    Case Else
                                        OTROS = OTROS + 1
                                End Select
                            End If
                        Next
                        ' All invoice rows are inserted in one Update after the loop, so an error
                        ' inside the loop writes nothing. Invoices and remittances are saved in one
                        ' transaction, so a failure in either Update stores neither and leaves
                        ' FechaUltimaCuotaColegial unchanged.
                        GuardarFacturasYRemesas(SqlDataAdapter1, dsF, NombreTablaFacturacion, SqlDataAdapter2, dsR)
                        ' With no member rows the final number is NUMFACT_ORIGEN - 1, one below
                        ' the first number reported.
                        NUMFACT_FINAL = NUMFACT - 1
                        q_ver = Nothing
                        q_a = Nothing
                        VVALOR_SQLD = ""
                        ReDim Preserve NOMBREHISTORICO(UBound(NOMBREHISTORICO) + 1)
                        NOMBREHISTORICO(UBound(NOMBREHISTORICO)) = vbCrLf & "----------------RESUMEN-----------------" & vbCrLf & "Nº Primera Factura " & NUMFACT_ORIGEN & vbCrLf & "Nº Ultima Factura " & NUMFACT_FINAL & vbCrLf & "Se traspasaron " & FILASV & " facturas. " & vbCrLf & "Con un total de " & IMPORTE_FINAL & " €."

                        ReDim Preserve NOMBREHISTORICO(UBound(NOMBREHISTORICO) + 1)
                        NOMBREHISTORICO(UBound(NOMBREHISTORICO)) = vbCrLf & "----------------------------------------" & vbCrLf & "RESIDENTES: " & RES & vbCrLf & "NO RESIDENTES: " & NORESIDENTE & vbCrLf & "SOCIEDADES: " & SOCIEDAD & vbCrLf & "OTROS: " & OTROS


                        ' The array now holds the date, the concept and the two summary blocks, so
                        ' this test passes and the log is appended with a trailing blank line.
                        If NOMBREHISTORICO.Count > 1 Then
                            ReDim Preserve NOMBREHISTORICO(UBound(NOMBREHISTORICO) + 1)
                            NOMBREHISTORICO(UBound(NOMBREHISTORICO)) = vbCrLf
                            F_VolcadoValores(NombreTextoFichero, NOMBREHISTORICO, OpenMode.Append, 0)

                        End If
                        'solo cambiaremos la fecha si es esta la que se muestra en solicitar datos
                        LanzarSQL("UPDATE Variables SET VvalorF ='" & G_FechaServidor_S & "' WHERE VNombre = 'FechaUltimaCuotaColegial'", "cn")
                        ' The last-run date is written above only after saving and logging, and
                        ' the log opens through explorer.exe last. An exception in the save goes
                        ' to the Catch and skips both steps.
                        System.Diagnostics.Process.Start("explorer.exe", NombreTextoFichero)
                    End If
                Else
                    'No se genera
                End If
            Else
                ' Without the stored query no invoices, remittances or log entries are produced.
                MsgBox("Es necesaria la consulta Traspaso Cuota Colegial. Consulte al administrador", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "ERROR")
            End If
            TablaConsultas = Nothing
            SQL = Nothing
        Catch ex As Exception
            ' The exception message is stored through AlmacenarERROR under a fixed code while the
            ' user sees only a generic message.
            MsgBox("Incidencia encontrada no se pudo continuar con el Traspaso Cuota Colegial. Consulte al administrador.")
            AlmacenarERROR("Incidencia-271-4", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try
        ' Runs after both success and a caught failure, restoring the cursor that was set to
        ' waiting before generation.
        FormularioOrigen.Cursor = Cursors.Default
    End Sub
End Module

' Builds an Excel listing of the contracts whose visado or certificate date falls between two
' dates, for the user to review. One query loads the contracts, and each contract is written as a
' block of rows: a summary row, then its owners, its professionals, and its invoices with their
' payment state. Further queries run per contract and per invoice on the shared connection cn. The
' row cursor cfila is advanced by every section in turn, so the order of the sections decides the
' layout of each block. The finished workbook is shown to the user and left open.
Imports System.Data.SqlClient

Partial Module funcionesContratos
    ''' <summary>
    ''' vFecha1 and vFecha2 are passed to SQL as strings, and vFecha1 is also parsed with CDate for
    ''' the invoice years. listado selects the date column: "VISADO" filters and labels by visado
    ''' date, and any other value uses the certificate date.
    ''' </summary>
    Public Sub imprimir_ListadosPunteo_Excel_V4(vFecha1 As String, vFecha2 As String, listado As String)
        ' objeto1 starts as Nothing so the Catch block can pass it to CerrarExcel even if Excel
        ' was never created.
        Dim objeto1 As Object = Nothing, objeto2 As Object, objeto3 As Object
        Try
            Dim fila As Integer = 0
            ' Data rows start at row 6, below the title in row 3 and the column headers in row 5.
            Dim cfila As Integer = 6
            Dim cadenaThis As String = ""
            Dim cpf As String = ""
            Dim via As String = ""
            Dim direcciontotal As String = ""
            Dim numero As String = ""
            Dim portal As String = ""
            Dim escalera As String = ""
            Dim piso As String = ""
            Dim puerta As String = ""
            Dim emplazamiento As String = ""
            Dim ccodpos As String = ""
            Dim cmunicipio As String = ""
            Dim camsociedad As String = ""
            Dim campo As String = ""
            Dim socColegiado As String = ""
            Dim soporcentaje As String = ""
            Dim encontrado As Double = 0
            Dim sprofesional4 As String = ""
            Dim campofech As String
            Dim dr1 As DataRow, dr2 As DataRow, dr3 As DataRow
            Dim dt1 As DataTable, dt2 As DataTable, dt3 As DataTable
            Dim cmd1 As SqlCommand, cmd2 As SqlCommand, cmd3 As SqlCommand
            Dim encontradoColegiado As Boolean
            Dim encontradoColegiadoCON As Boolean
            Dim cadena As String
            Dim cadenaSQL As String
            Dim consultaSQL As String
            Dim stipocontrato As String
            Dim enlistado As String
            Dim fechaconsulta As Date
            Dim ano1 As Integer
            Dim tablaCuota As String = "FACTVARIOSCUOTA" & Year(G_FechaServidor_S)
            Dim tablaCuotaAb As String = "FACTVARIOSCUOTAABONOS" & Year(G_FechaServidor_S)
            dt1 = New DataTable()
            dt2 = New DataTable()

            ' The three extra columns are selected only for this province, and cpf is tested again
            ' before they are read, because dt1 holds them only when they were selected.
            If G_ProvinciaColegio = "CIUDAD REAL" Then
                cpf = " cit, cvctp, cchkvo, "
            End If
            ' Excel is driven by late binding through COM, and a new workbook is created from the
            ' listados_punteo.xls template.
            objeto1 = CreateObject("Excel.Application")
            objeto2 = objeto1.Workbooks.Add(G_PathReportsNET & "listados_punteo.xls")
            objeto3 = objeto2.ActiveSheet
            objeto3.Cells(3, 1).Font.Bold = True
            objeto3.Cells(3, 1) = "LISTADO DE PUNTEO DE " & listado & " ENTRE LAS FECHAS " & vFecha1 & " - " & vFecha2
            ' The headers of columns 3 and 4 depend on listado, and the row loop fills those
            ' columns with the matching dates.
            If listado = "VISADO" Then
                objeto3.Cells(5, 3).Value = "FECHA VISADO"
                objeto3.Cells(5, 4).Value = "FECHA C.F.O."
                campofech = "fechavisado"
            Else
                objeto3.Cells(5, 3).Value = "FECHA C.F.O."
                objeto3.Cells(5, 4).Value = "FECHA-FIN"
                campofech = "fechacertificado"
            End If
            ' campofech is inserted into the text because a column name cannot be a parameter;
            ' only the two dates are bound as parameters.
            cadenaSQL = "SELECT ncontrato, CodExpediente, CodVisado, fechavisado, fechacertificado, fechafin, cestadodigital, cncontratoexportacion, " & cpf & "CnewVia, CnewDireccion, CnewNumero, CnewPortal, CnewEscalera, CnewPiso, CnewPuerta, codpos, Municipio, presupuesto, supertotal, volumen, nviviendas, tipointervencionprofesional, tipoobra, DestinoPrincipal, clasetrabajo FROM contratos, estadistica WHERE ncontrato=encontrato and " & campofech & " between " &
                "@fecha1 and @fecha2 ORDER BY CodVisado DESC"

            cmd1 = New SqlCommand(cadenaSQL, cn)
            cmd1.Parameters.AddWithValue("@fecha1", vFecha1)
            cmd1.Parameters.AddWithValue("@fecha2", vFecha2)
            dt1 = New DataTable()
            dt1.Load(cmd1.ExecuteReader)

            ' With no matching contracts the user is told, Excel is closed and nothing else is
            ' written.
            If dt1.Rows.Count = 0 Then
                MsgBox("No existe ningún contrato entre las fechas " & vFecha1 & " y " & vFecha2 & " con esas condiciones")
                CerrarExcel(objeto1)
                Exit Sub
            End If
            For Each dr1 In dt1.Rows
                If Not IsDBNull(dr1("codexpediente")) Then objeto3.Cells(cfila, 1).Value = dr1("codexpediente")

                If Not IsDBNull(dr1("codVISADO")) Then objeto3.Cells(cfila, 2).value = dr1("codVISADO")

                If listado = "VISADO" Then
                    If IsDate(dr1("fechavisado")) Then
                        objeto3.Cells(cfila, 3).value = Format(dr1("fechavisado"), "dd/MM/yyyy")
                    End If
                    If IsDate(dr1("fechacertificado")) Then
                        objeto3.Cells(cfila, 4).value = Format(dr1("fechacertificado"), "dd/MM/yyyy")
                    End If
                Else
                    If IsDate(dr1("fechacertificado")) Then
                        objeto3.Cells(cfila, 3).value = Format(dr1("fechacertificado"), "dd/MM/yyyy")
                    End If
                    If IsDate(dr1("fechafin")) Then
                        objeto3.Cells(cfila, 4).value = Format(dr1("fechafin"), "dd/MM/yyyy")
                    End If
                End If
                If Not IsDBNull(dr1("cestadodigital")) Then
                    objeto3.Cells(cfila, 5).value = F_EstadoContrato_1(dr1("cestadodigital"))
                End If

                ' A contract counts as DIGITAL only when its export number is present and greater
                ' than zero; null or zero leaves PRESENCIAL.
                stipocontrato = "PRESENCIAL"
                If Not IsDBNull(dr1("cncontratoexportacion")) Then
                    If dr1("cncontratoexportacion") > 0 Then stipocontrato = "DIGITAL"
                End If

                objeto3.Cells(cfila, 6).Value = stipocontrato
                ' The address parts are cleared for each contract so that a null field cannot
                ' carry a value over from the previous row.
                via = "" : direcciontotal = "" : numero = "" : portal = "" : escalera = "" : piso = "" : puerta = "" : ccodpos = "" : cmunicipio = ""
                If Not IsDBNull(dr1("cnewvia")) Then
                    via = dr1("cnewvia")
                End If

                If Not IsDBNull(dr1("cnewdireccion")) Then
                    direcciontotal = dr1("cnewdireccion")
                End If
                If Not IsDBNull(dr1("cnewnumero")) Then
                    numero = dr1("cnewnumero")
                End If

                If Not IsDBNull(dr1("cnewportal")) Then
                    portal = dr1("cnewportal")
                End If

                If Not IsDBNull(dr1("cnewescalera")) Then
                    escalera = dr1("cnewescalera")
                End If

                If Not IsDBNull(dr1("cnewpiso")) Then
                    piso = dr1("cnewpiso")
                End If

                If Not IsDBNull(dr1("cnewpuerta")) Then
                    puerta = dr1("cnewpuerta")
                End If

                emplazamiento = funcionesGenerales.F_Emplazamiento(via,
                                direcciontotal, numero, portal, escalera, piso, puerta, "", "", "")

                If Not IsDBNull(dr1("codpos")) Then
                    ccodpos = dr1("codpos")
                End If
                If Not IsDBNull(dr1("municipio")) Then
                    cmunicipio = dr1("municipio")
                End If
                ' The address, postcode and municipality are written only when a postcode exists,
                ' although the address text is built for every contract.
                If ccodpos <> "" Then
                    objeto3.Cells(cfila, 7).value = emplazamiento
                    objeto3.Cells(cfila, 8).value = ccodpos
                    objeto3.Cells(cfila, 9).value = cmunicipio
                End If

                If Not IsDBNull(dr1("presupuesto")) Then
                    ' The amount is grouped with two decimals and a euro sign, using the current
                    ' culture's separators.
                    objeto3.Cells(cfila, 10).value = Format(dr1("presupuesto"), "##,##0.00 €")
                End If
                If Not IsDBNull(dr1("supertotal")) Then
                    objeto3.Cells(cfila, 11).value = Format(dr1("supertotal"), "##,##0.00")
                End If
                If Not IsDBNull(dr1("volumen")) Then
                    objeto3.Cells(cfila, 12).value = Format(dr1("volumen"), "##,##0.00")
                End If
                If Not IsDBNull(dr1("nviviendas")) Then
                    objeto3.Cells(cfila, 13).value = dr1("nviviendas")
                End If
                If Not IsDBNull(dr1("tipointervencionprofesional")) Then
                    objeto3.Cells(cfila, 14).value = dr1("tipointervencionprofesional")
                End If
                If Not IsDBNull(dr1("tipoobra")) Then
                    objeto3.Cells(cfila, 15).value = dr1("tipoobra")
                End If
                If Not IsDBNull(dr1("DestinoPrincipal")) Then
                    objeto3.Cells(cfila, 16).value = UCase(dr1("DestinoPrincipal"))
                End If

                If Not IsDBNull(dr1("clasetrabajo")) Then
                    objeto3.Cells(cfila, 17).Value = dr1("clasetrabajo")
                End If
                ' The cursor moves to the first detail row, so the flag written next shares its
                ' row with the first owner line.
                cfila += 1
                ' Only the first non-null of cit, cvctp and cchkvo sets the flag, checked in that
                ' order.
                If cpf <> "" Then
                    If Not IsDBNull(dr1("cit")) Then
                        objeto3.Cells(cfila, 1).Value = "CIT"
                    ElseIf Not IsDBNull(dr1("cvctp")) Then
                        objeto3.Cells(cfila, 1).Value = "VV"
                    ElseIf Not IsDBNull(dr1("cchkvo")) Then
                        objeto3.Cells(cfila, 1).Value = "VO"
                    End If
                End If


                'MODIFICO PROFESIONALES *****************************

                consultaSQL = "SELECT nombre, cif FROM propietarios, contratadopor WHERE cporpropietario=codpropietario AND cporcontrato=@ncontrato"
                cmd2 = New SqlCommand(consultaSQL, cn)
                cmd2.Parameters.AddWithValue("@ncontrato", dr1("ncontrato"))
                dt2 = New DataTable()
                dt2.Load(cmd2.ExecuteReader)
                camsociedad = ""
                ' Each owner gets its own row, built as "(cif) name"; the cursor advances even
                ' when both fields are null, which leaves a blank row.
                For Each dr2 In dt2.Rows
                    camsociedad = ""
                    If Not IsDBNull(dr2("cif")) Then camsociedad = "(" & Trim(dr2("cif")) & ") "
                    If Not IsDBNull(dr2("nombre")) Then camsociedad &= Trim(dr2("nombre"))
                    If camsociedad <> "" Then
                        objeto3.Cells(cfila, 2).Font.Bold = True
                        objeto3.Cells(cfila, 2).Value = "PROPIETARIO: "
                        objeto3.Cells(cfila, 3).Value = camsociedad
                    End If
                    cfila += 1
                Next
                dt2 = Nothing
                cmd2 = Nothing


                consultaSQL = "Select ccolegiadooficial,nombre,conmusat,musaatplus,porcentage,ccolegiado1,ccolegiado2,ccolegiado3,ccolegiado4,ccolegiado5,cPorcentaje1,cPorcentaje2,cPorcentaje3,cPorcentaje4,cPorcentaje5 from COLEGIADOS, CONTRATOSCOLEGIADOS WHERE ccolegiado=cccolegiado and cncontrato=@ncontrato"

                cmd2 = New SqlCommand(consultaSQL, cn)
                cmd2.Parameters.AddWithValue("@ncontrato", dr1("ncontrato"))
                dt2 = New DataTable()
                dt2.Load(cmd2.ExecuteReader)
                ' For each professional on the contract, either one line per filled slot
                ' ccolegiado1 to ccolegiado5 is written, or, when no slot resolves, a single line
                ' for the member itself; the cursor then moves past the last line used.
                For Each dr2 In dt2.Rows
                    encontradoColegiado = False
                    encontradoColegiadoCON = False
                    socColegiado = ""
                    ' A missing or non-numeric share leaves soporcentaje empty, so the text ends
                    ' in " %" with no number and the slot shares below are not calculated.
                    If IsNumeric(dr2("porcentage")) Then soporcentaje = dr2("porcentage") Else soporcentaje = ""
                    If Not IsDBNull(dr2("ccolegiadooficial")) Then socColegiado = "(" & dr2("ccolegiadooficial") & ") "
                    If Not IsDBNull(dr2("nombre")) Then socColegiado &= Trim(dr2("nombre"))
                    socColegiado &= " " & soporcentaje & " %"
                    ' The " - CON SRC" suffix is added only when conmusat is non-null and true.
                    If Not IsDBNull(dr2("conmusat")) AndAlso dr2("conmusat") Then
                        socColegiado &= " - CON SRC"
                    End If
                    '*****Para buscar el nombre en  las columnas ccolegiado1,ccolegiado2.....***
                    For i As Integer = 1 To 5
                        ' Slots that are null or zero are skipped; any other value is looked up by
                        ' its id in colegiados.
                        If Not IsDBNull(dr2("ccolegiado" & i)) Then
                            If dr2("ccolegiado" & i) <> 0 Then
                                cadenaThis = "SELECT ccolegiadooficial,nombre,conmusat,musaatplus FROM colegiados WHERE ccolegiado=" & dr2("ccolegiado" & i)
                                cmd3 = New SqlCommand(cadenaThis, cn)
                                dt3 = New DataTable()
                                dt3.Load(cmd3.ExecuteReader)
                                ' encontrado and sprofesional4 are reset for each slot, so a slot
                                ' whose percentage cannot be calculated shows 0 %.
                                encontrado = 0
                                sprofesional4 = ""
                                For Each dr3 In dt3.Rows
                                    ' Worked example: member share 50 and slot share 33 give
                                    ' 50 × 33 / 100 = 16.5.
                                    If IsNumeric(dr2("cporcentaje" & i)) AndAlso IsNumeric(soporcentaje) Then encontrado = Math.Round((soporcentaje * dr2("cporcentaje" & i)) / 100, 2)
                                    If Not IsDBNull(dr3("ccolegiadooficial")) Then sprofesional4 = "(" & dr3("ccolegiadooficial") & ") "
                                    If Not IsDBNull(dr3("nombre")) Then sprofesional4 &= Trim(dr3("nombre"))
                                    sprofesional4 = sprofesional4 & " " & encontrado & " %"
                                    encontradoColegiado = True
                                    If Not IsDBNull(dr3("conmusat")) AndAlso dr3("conmusat") Then
                                        sprofesional4 &= " - CON SRC"
                                    End If
                                Next
                                ' Each slot line ends with the member's own text, so the output
                                ' reads as the slot professional followed by " - SOCIEDAD: " and
                                ' the member's line.
                                sprofesional4 = sprofesional4 & " - SOCIEDAD: " & socColegiado

                                dt3 = Nothing
                                cmd3 = Nothing
                                ' encontradoColegiadoCON marks that a slot line was already
                                ' written for this member, so every later slot first moves down
                                ' one row instead of overwriting it.
                                If encontradoColegiado Then
                                    If encontradoColegiadoCON Then cfila += 1
                                    objeto3.Cells(cfila, 2).Font.Bold = True
                                    objeto3.Cells(cfila, 2).Value = "COLEGIADO: "
                                    objeto3.Cells(cfila, 3).Value = sprofesional4
                                    encontradoColegiado = True
                                    encontradoColegiadoCON = True
                                End If
                            End If
                        End If
                    Next
                    ' The member's own line is written only when no slot lookup returned a row.
                    If Not encontradoColegiado Then
                        objeto3.Cells(cfila, 2).Font.Bold = True
                        objeto3.Cells(cfila, 2).Value = "COLEGIADO: "
                        objeto3.Cells(cfila, 3).Value = socColegiado
                    End If
                    cfila += 1
                    '***************************************
                    'sigo ahora con las facturas-->
                Next
                dt2 = Nothing
                cmd2 = Nothing



                'DOS-Factura
                enlistado = ""
                ' The invoices live in one pair of tables per year, so every year from vFecha1's
                ' year through the server's year is searched. For example, a start date in 2022
                ' with a server year of 2024 gives three years and six SELECTs. vFecha1's year
                ' must not be later than the server year, or no SELECT is produced.
                fechaconsulta = CDate(vFecha1)
                ano1 = Year(fechaconsulta)
                consultaSQL = ""
                For i As Integer = ano1 To Year(G_FechaServidor_S)
                    ' The first SELECT has no prefix because enlistado is still empty; every later
                    ' SELECT is joined with UNION, which also drops duplicate rows across the
                    ' yearly tables.
                    consultaSQL &= enlistado & "SELECT '" & "FACTVARIOSCUOTA" & i & "' as tablaOrigen, NUMFACT, fecha, CODCOLEGIADO, pagado, FVCCliente, FVCcontabilizada, FVCformapago, numcontrato FROM  FACTVARIOSCUOTA" & i & " WHERE numcontrato = @ncontrato" &
                   " GROUP BY NUMFACT, fecha, CODCOLEGIADO, FVCCliente, pagado, FVCcontabilizada, FVCformapago, numcontrato"
                    enlistado = " UNION "
                    ' The rows from the credit-note table are tagged with their own table name in
                    ' tablaOrigen. That tag is used later to match each invoice in remesas.
                    consultaSQL &= enlistado & " SELECT '" & "FACTVARIOSCUOTAABONOS" & i & "' as tablaOrigen, NUMFACT, fecha, CODCOLEGIADO, pagado, FVCCliente, FVCcontabilizada, FVCformapago, numcontrato FROM  FACTVARIOSCUOTAABONOS" & i & " WHERE numcontrato = @ncontrato" &
                    " GROUP BY NUMFACT, fecha, CODCOLEGIADO, FVCCliente, pagado, FVCcontabilizada, FVCformapago, numcontrato"
                Next
                ' The ORDER BY applies to the whole union, so rows are grouped by source table
                ' name and then by invoice number.
                consultaSQL &= " ORDER BY tablaOrigen, numfact asc"

                cmd2 = New SqlCommand(consultaSQL, cn)
                cmd2.Parameters.AddWithValue("@ncontrato", dr1("ncontrato"))
                dt2 = New DataTable()
                dt2.Load(cmd2.ExecuteReader)

                ' When invoices exist, a bold header row is written at the cursor and each invoice
                ' goes on the row below the previous one. Otherwise a single "SIN FACTURAR" row is
                ' written.
                If dt2.Rows.Count > 0 Then
                    With objeto3
                        .Cells(cfila, 2).Value = "FACTURAS:"
                        .Cells(cfila, 3).Value = "Nº FACTURA"
                        .Cells(cfila, 4).Value = "FECHA"
                        .Cells(cfila, 5).Value = "COLEGIADO"
                        .Cells(cfila, 8).Value = "PAGADO"
                        .Cells(cfila, 9).Value = "CONTABILIZADO"
                        .Cells(cfila, 10).Value = "FORMA DE PAGO"
                    End With
                    objeto3.Range("B" & cfila & ":K" & cfila).Font.Bold = True
                    For Each dr2 In dt2.Rows
                        cfila = cfila + 1
                        If Not IsDBNull(dr2("NUMFACT")) Then objeto3.Cells(cfila, 3).Value = dr2("NUMFACT")
                        If Not IsDBNull(dr2("fecha")) Then objeto3.Cells(cfila, 4).Value = dr2("fecha")
                        cadenaThis = ""
                        ' The client id is assigned second, so a numeric, nonzero FVCCliente takes
                        ' the place of the colegiado lookup. Both queries alias the id as codigo,
                        ' so the loop below reads either result in the same way.
                        If IsNumeric(dr2("CODCOLEGIADO")) Then cadenaThis = "Select ccolegiadooficial as codigo, nombre from colegiados where ccolegiado = " & dr2("CODCOLEGIADO")
                        If IsNumeric(dr2("FVCCliente")) Then
                            If dr2("FVCCliente") <> 0 Then cadenaThis = "Select ccliente as codigo, nombre from clientes where ccliente = " & dr2("FVCCliente")
                        End If
                        If cadenaThis <> "" Then
                            cmd3 = New SqlCommand(cadenaThis, cn)
                            dt3 = New DataTable()
                            dt3.Load(cmd3.ExecuteReader)
                            For Each dr3 In dt3.Rows
                                If Not IsDBNull(dr3("codigo")) Then objeto3.Cells(cfila, 5).Value = "(" & dr3("codigo") & ")"
                                ' When a name exists it replaces the value from the line above,
                                ' giving "(code) name", or just " name" when the code is null.
                                If Not IsDBNull(dr3("nombre")) Then objeto3.Cells(cfila, 5).Value = If(IsDBNull(dr3("codigo")), "", "(" & dr3("codigo") & ")") & " " & dr3("nombre")
                            Next
                        End If
                        dt3 = Nothing
                        cmd3 = Nothing

                        'pagado
                        cadena = "No"
                        cadenaThis = "Select rpagado from remesas where rlinea='" & dr2("tablaOrigen") & "' and rclavefactura=" & dr2("Numfact")
                        cmd3 = New SqlCommand(cadenaThis, cn)
                        dt3 = New DataTable()
                        dt3.Load(cmd3.ExecuteReader)
                        For Each dr3 In dt3.Rows
                            If Not IsDBNull(dr3("rpagado")) AndAlso dr3("rpagado") Then cadena = "Sí"
                        Next
                        ' Clearing dt2 here does not stop the enclosing loop, whose enumerator was
                        ' taken from dt2.Rows when the loop began.
                        dt2 = Nothing
                        cmd2 = Nothing
                        objeto3.Cells(cfila, 8).value = cadena

                        ' A null accounted flag leaves the cell empty instead of writing "No".
                        If Not IsDBNull(dr2("FVCcontabilizada")) Then
                            If dr2("FVCcontabilizada") Then
                                objeto3.Cells(cfila, 9).Value = "Sí"
                            Else
                                objeto3.Cells(cfila, 9).Value = "No"
                            End If
                        End If
                        If Not IsDBNull(dr2("FVCformapago")) Then
                            objeto3.Cells(cfila, 10).Value = dr2("FVCformapago")
                        End If
                    Next
                Else
                    objeto3.Cells(cfila, 2).Font.Bold = True
                    objeto3.Cells(cfila, 2).Value = "SIN FACTURAR"
                End If 'dt2

                '*********************
                dt2 = Nothing
                cmd2 = Nothing
                ' One short empty row, 10 points high, separates each contract block from the
                ' next, and the cursor then moves past it.
                cfila += 1
                objeto3.Rows(cfila).RowHeight = 10
                cfila += 1
            Next
            dt1 = Nothing
            cmd1 = Nothing
            ' Application.Columns refers to the active sheet, which is the sheet filled above.
            With objeto1
                .Columns("B:B").AutoFit()
                .Columns("D:D").AutoFit()
                .Columns("F:F").AutoFit()
                .Columns("H:I").AutoFit()
                .Columns("K:Q").AutoFit()
            End With
            ' The workbook is made visible and the references are released without closing Excel,
            ' which hands the result to the user.
            objeto1.Visible = True
            objeto2 = Nothing
            objeto1 = Nothing
        Catch ex As Exception
            MsgBox("Error al crear excel " & ex.Message)
            AlmacenarERROR("Incidencia-307", ex.Message, "fbusquedacon - imprimir_ListadosPunteo", False)
            CerrarExcel(objeto1)
        End Try
    End Sub

End Module

' Builds an Excel sheet, through late-bound COM automation, that lists one member's approved
' contracts with certain intervention types, for the member code typed in tcolegiado0. A first
' query reads the member's dni and nmusaat, and a second gathers the contracts over every
' participant slot. It writes a bold header row, then one row per contract whose share is
' positive, and finally shows Excel to the user. If there are no contracts, or any step throws,
' the routine closes Excel through CerrarExcel and tells the user in a message box.
Imports System.Data.SqlClient
Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    Private Sub Mochila_v1()
        ' Empty or non-numeric text throws when _Cod is assigned inside the Try, so the handler
        ' below logs and reports it.
        Dim _Cod As Long
        ' Starts as Nothing so the Catch can pass it to CerrarExcel even when the failure happens
        ' before CreateObject runs.
        Dim objAplicacion As Object = Nothing
        Dim objLibros As Object
        Dim objHoja As Object
        Dim fila As Integer
        Dim columna As Integer
        Dim strNombre As String = ""
        Dim ruta As String
        Dim Num_Aseg As String = ""
        Dim domici As String = ""

        ' fila and columna are 1-based Excel cell coordinates; columna goes back to 1 at the start
        ' of each written row.
        fila = 1
        columna = 1

        Try
            _Cod = tcolegiado0.Text
            ruta = funcionesGenerales.NuevoFicheroTemporal("xls")

            ' The Excel objects are typed as Object, so every member call on them is resolved at
            ' run time, which needs Option Strict Off.
            objAplicacion = CreateObject("Excel.Application")
            objLibros = objAplicacion.Workbooks.Add()
            objHoja = objLibros.ActiveSheet

            ' If several member rows match, the loop keeps the last row's values; if none match,
            ' both strings stay empty and the data rows get blank name and dni cells.
            Dim condicion As String = "select dni, nmusaat from colegiados where ccolegiado = @Cod"
            Dim cmdconsult0 As New SqlCommand(condicion, cn)
            cmdconsult0.Parameters.AddWithValue("@Cod", _Cod)
            Dim dtrecord0 As New DataTable
            dtrecord0.Load(cmdconsult0.ExecuteReader)
            For Each row As DataRow In dtrecord0.Rows
                If Not IsDBNull(row("dni")) Then Num_Aseg = row("dni")
                If Not IsDBNull(row("nmusaat")) Then strNombre = row("nmusaat")
            Next
            dtrecord0 = Nothing : cmdconsult0 = Nothing
            ' Six SELECTs, one per participant slot (CCColegiado with Porcentage, then cColegiado1
            ' to 5 with cPorcentaje1 to 5), each alias the slot's share as porcentaje so the UNION
            ' lines up. UNION drops identical rows, so a member in two slots of one contract with
            ' the same share yields one row. Rows must be approved (visar = 'True', FechaVisado
            ' set) and have one of the listed intervention codes, and they are sorted by
            ' FechaVisado then CodVisado.
            condicion = "select Porcentage as porcentaje, cncontrato, visar, CodVisado, FechaVisado, codexpediente, n_registro_CSD, cnewvia, cnewdireccion, cnewnumero, presupuesto, superficie, FechaFin, fechaanulado, cporcobraporejecutar, TipoIntervencionProfesional, TipoObra, E_EdificiosColindantes from contratoscolegiados, CONTRATOS, ESTADISTICA where CCColegiado = @Cod and ncontrato = cncontrato and ncontrato = encontrato and visar = 'True' and FechaVisado is not null and (TipoIntervencionProfesional = '11' or TipoIntervencionProfesional = '12' or TipoIntervencionProfesional = '13' or TipoIntervencionProfesional = '14' or TipoIntervencionProfesional = '15' or TipoIntervencionProfesional = '16' or TipoIntervencionProfesional = '17') union select cPorcentaje1 as porcentaje, cncontrato, visar, CodVisado, FechaVisado, codexpediente, n_registro_CSD, cnewvia, cnewdireccion, cnewnumero, presupuesto, superficie, FechaFin, fechaanulado, cporcobraporejecutar, TipoIntervencionProfesional, TipoObra, E_EdificiosColindantes from contratoscolegiados, CONTRATOS, ESTADISTICA where cColegiado1 = @Cod and ncontrato = cncontrato and ncontrato = encontrato and visar = 'True' and FechaVisado is not null and (TipoIntervencionProfesional = '11' or TipoIntervencionProfesional = '12' or TipoIntervencionProfesional = '13' or TipoIntervencionProfesional = '14' or TipoIntervencionProfesional = '15' or TipoIntervencionProfesional = '16' or TipoIntervencionProfesional = '17') union select cPorcentaje2 as porcentaje, cncontrato, visar, CodVisado, FechaVisado, codexpediente, n_registro_CSD, cnewvia, cnewdireccion, cnewnumero, presupuesto, superficie, FechaFin, fechaanulado, cporcobraporejecutar, TipoIntervencionProfesional, TipoObra, E_EdificiosColindantes from contratoscolegiados, CONTRATOS, ESTADISTICA where cColegiado2 = @Cod and ncontrato = cncontrato and ncontrato = encontrato and visar = 'True' and FechaVisado is not null and (TipoIntervencionProfesional = '11' or TipoIntervencionProfesional = '12' or TipoIntervencionProfesional = '13' or TipoIntervencionProfesional = '14' or TipoIntervencionProfesional = '15' or TipoIntervencionProfesional = '16' or TipoIntervencionProfesional = '17') union select cPorcentaje3 as porcentaje, cncontrato, visar, CodVisado, FechaVisado, codexpediente, n_registro_CSD, cnewvia, cnewdireccion, cnewnumero, presupuesto, superficie, FechaFin, fechaanulado, cporcobraporejecutar, TipoIntervencionProfesional, TipoObra, E_EdificiosColindantes from contratoscolegiados, CONTRATOS, ESTADISTICA where cColegiado3 = @Cod and ncontrato = cncontrato and ncontrato = encontrato and visar = 'True' and FechaVisado is not null and (TipoIntervencionProfesional = '11' or TipoIntervencionProfesional = '12' or TipoIntervencionProfesional = '13' or TipoIntervencionProfesional = '14' or TipoIntervencionProfesional = '15' or TipoIntervencionProfesional = '16' or TipoIntervencionProfesional = '17') union select cPorcentaje4 as porcentaje, cncontrato, visar, CodVisado, FechaVisado, codexpediente, n_registro_CSD, cnewvia, cnewdireccion, cnewnumero, presupuesto, superficie, FechaFin, fechaanulado, cporcobraporejecutar, TipoIntervencionProfesional, TipoObra, E_EdificiosColindantes from contratoscolegiados, CONTRATOS, ESTADISTICA where cColegiado4 = @Cod and ncontrato = cncontrato and ncontrato = encontrato and visar = 'True' and FechaVisado is not null and (TipoIntervencionProfesional = '11' or TipoIntervencionProfesional = '12' or TipoIntervencionProfesional = '13' or TipoIntervencionProfesional = '14' or TipoIntervencionProfesional = '15' or TipoIntervencionProfesional = '16' or TipoIntervencionProfesional = '17') union select cPorcentaje5 as porcentaje, cncontrato, visar, CodVisado, FechaVisado, codexpediente, n_registro_CSD, cnewvia, cnewdireccion, cnewnumero, presupuesto, superficie, FechaFin, fechaanulado, cporcobraporejecutar, TipoIntervencionProfesional, TipoObra, E_EdificiosColindantes from contratoscolegiados, CONTRATOS, ESTADISTICA where cColegiado5 = @Cod and ncontrato = cncontrato and ncontrato = encontrato and visar = 'True' and FechaVisado is not null and (TipoIntervencionProfesional = '11' or TipoIntervencionProfesional = '12' or TipoIntervencionProfesional = '13' or TipoIntervencionProfesional = '14' or TipoIntervencionProfesional = '15' or TipoIntervencionProfesional = '16' or TipoIntervencionProfesional = '17') order by FechaVisado, CodVisado"
            Dim cmdconsult As New SqlCommand(condicion, cn)
            cmdconsult.Parameters.AddWithValue("@Cod", _Cod)
            Dim dtrecord As New DataTable
            dtrecord.Load(cmdconsult.ExecuteReader)
            ' Excel is shown whenever the query returns rows, even if the share filter below skips
            ' all of them and only the header is written.
            If dtrecord.Rows.Count > 0 Then

                'La cabecera
                objHoja.Cells(fila, columna) = "ID"
                columna = columna + 1
                objHoja.Cells(fila, columna) = "Num_Aseg"
                columna = columna + 1
                objHoja.Cells(fila, columna) = "Dni_Aseg"
                columna = columna + 1
                objHoja.Cells(fila, columna) = "Gestor"
                columna = columna + 1

                objHoja.Cells(fila, columna) = "Visado"
                columna = columna + 1
                objHoja.Range("E:E").HorizontalAlignment = 2
                objHoja.Cells(fila, columna) = "Fecha_Visado"
                columna = columna + 1
                objHoja.Range("F:F").HorizontalAlignment = 4
                objHoja.Cells(fila, columna) = "Tipo_Interv"
                columna = columna + 1
                objHoja.Cells(fila, columna) = "Tipo_Obra"
                columna = columna + 1
                objHoja.Cells(fila, columna) = "Emplazamiento"
                columna = columna + 1
                objHoja.Cells(fila, columna) = "Participación"
                columna = columna + 1
                objHoja.Range("J:J").HorizontalAlignment = 4
                objHoja.Cells(fila, columna) = "PEM"
                columna = columna + 1
                objHoja.Range("K:K").HorizontalAlignment = 4
                objHoja.Cells(fila, columna) = "Superficie"
                columna = columna + 1
                objHoja.Cells(fila, columna) = "Colindantes"
                columna = columna + 1
                objHoja.Range("M:M").HorizontalAlignment = 3
                objHoja.Cells(fila, columna) = "Doble_Cond"
                columna = columna + 1
                objHoja.Range("N:N").HorizontalAlignment = 3
                objHoja.Cells(fila, columna) = "Fecha_CFO"
                columna = columna + 1
                objHoja.Range("O:O").HorizontalAlignment = 4
                objHoja.Cells(fila, columna) = "Fecha_Renun"
                columna = columna + 1
                objHoja.Range("Q:Q").HorizontalAlignment = 4

                objHoja.Cells(fila, columna) = "Porc_Ejecucion"
                columna = columna + 1

                ' Runs after the whole-column alignments, so the header cells end up centred
                ' whatever their column's alignment.
                objHoja.Range("A1:Q1").Font.Bold = True
                objHoja.Range("A1:Q1").HorizontalAlignment = 3


                fila = fila + 1
                columna = 1
                For Each row As DataRow In dtrecord.Rows
                    ' Skipped rows do not advance fila, so IDs stay consecutive: the first written
                    ' row is at fila 2 and gets ID 1.
                    If Not IsDBNull(row("porcentaje")) AndAlso (row("porcentaje") > 0) Then
                        objHoja.Cells(fila, columna) = fila - 1  'ID
                        columna = columna + 1
                        ' nmusaat goes under the Num_Aseg header and dni under Dni_Aseg.
                        objHoja.Cells(fila, columna) = strNombre
                        columna = columna + 1
                        objHoja.Cells(fila, columna) = Num_Aseg
                        columna = columna + 1
                        ' The leading apostrophe makes Excel store the cell as text, so the zeros
                        ' are kept.
                        objHoja.Cells(fila, columna) = "'00000"
                        columna = columna + 1

                        ' For these three provinces column E takes CodVisado. Elsewhere it takes
                        ' n_registro_CSD when that is non-null and non-empty, and CodExpediente
                        ' otherwise. When CodExpediente is null the cell stays empty even if
                        ' n_registro_CSD has a value.
                        If UCase(G_ProvinciaColegio) = "ALBACETE" Or UCase(G_ProvinciaColegio) = "CIUDAD REAL" Or UCase(G_ProvinciaColegio) = "CUENCA" Then
                            objHoja.Cells(fila, columna) = row("CodVisado")
                        Else
                            If Not IsDBNull(row("CodExpediente")) Then
                                ' AndAlso keeps the comparison with "" from running on a DBNull
                                ' value.
                                If Not IsDBNull(row("n_registro_CSD")) AndAlso (row("n_registro_CSD") <> "") Then
                                    objHoja.Cells(fila, columna) = row("n_registro_CSD")
                                Else
                                    objHoja.Cells(fila, columna) = row("CodExpediente")
                                End If
                            End If
                        End If

                        ' columna advances whether or not the cell was written, so a blank cell
                        ' keeps later values under their own headers.
                        columna = columna + 1
                        If Not IsDBNull(row("FechaVisado")) Then
                            ' In .NET format strings "yyy" prints at least three digits, so a
                            ' four-digit year shows in full; the date goes in as a string.
                            objHoja.Cells(fila, columna) = Format(row("FechaVisado"), "dd/MM/yyy")
                        End If

                        columna = columna + 1
                        If Not IsDBNull(row("TipoIntervencionProfesional")) Then
                            objHoja.Cells(fila, columna) = row("TipoIntervencionProfesional")
                        End If
                        columna = columna + 1
                        If Not IsDBNull(row("TipoObra")) Then
                            objHoja.Cells(fila, columna) = row("TipoObra")
                        End If
                        columna = columna + 1

                        ' Reset for each row so the previous address does not carry over. For
                        ' example, via "C/", direccion "Mayor" and numero "3" give "C/ Mayor, 3".
                        ' A null via gives "Mayor, 3".
                        domici = ""
                        If Not IsDBNull(row("cnewvia")) Then domici = row("cnewvia") & " "
                        If Not IsDBNull(row("cnewdireccion")) Then domici = domici & row("cnewdireccion")
                        If Not IsDBNull(row("cnewnumero")) Then domici = domici & ", " & row("cnewnumero")

                        objHoja.Cells(fila, columna) = domici
                        columna = columna + 1
                        If Not IsDBNull(row("porcentaje")) Then
                            ' The value is written as text with two decimals and a percent sign,
                            ' for example 12.5 becomes "12.50 %". The group and decimal separators
                            ' follow the current culture.
                            objHoja.Cells(fila, columna) = Format(row("porcentaje"), "##,##0.00") & " %"
                        End If
                        columna = columna + 1
                        ' PEM uses the same two-decimal format and is also stored as text rather
                        ' than as a number.
                        If Not IsDBNull(row("presupuesto")) Then
                            objHoja.Cells(fila, columna) = Format(row("presupuesto"), "##,##0.00")
                        End If
                        columna = columna + 1
                        If Not IsDBNull(row("superficie")) Then
                            objHoja.Cells(fila, columna) = row("superficie")
                        End If
                        columna = columna + 1
                        ' A null value leaves the cell blank; otherwise CBool turns the value into
                        ' SI or NO.
                        If Not IsDBNull(row("E_EdificiosColindantes")) Then
                            If CBool(row("E_EdificiosColindantes")) Then
                                objHoja.Cells(fila, columna) = "SI"
                            Else
                                objHoja.Cells(fila, columna) = "NO"
                            End If
                        End If
                        columna = columna + 1
                        ' Doble_Cond is written as a fixed "NO" for every row.
                        objHoja.Cells(fila, columna) = "NO"
                        columna = columna + 1
                        If Not IsDBNull(row("FechaFin")) Then
                            objHoja.Cells(fila, columna) = Format(row("FechaFin"), "dd/MM/yyy")
                        End If
                        columna = columna + 1
                        ' DataRow lookup by name falls back to a case-insensitive match, so
                        ' FechaAnulado finds the selected fechaanulado column. Column Q is only
                        ' reached and filled when FechaAnulado has a value; otherwise
                        ' Porc_Ejecucion stays blank for that row.
                        If Not IsDBNull(row("FechaAnulado")) Then
                            objHoja.Cells(fila, columna) = Format(row("FechaAnulado"), "dd/MM/yyy")

                            columna = columna + 1
                            If Not IsDBNull(row("CPorcObraPorEjecutar")) Then
                                objHoja.Cells(fila, columna) = row("CPorcObraPorEjecutar")
                            End If

                        End If


                        ' Moves to the next sheet row only after a row has been written.
                        fila = fila + 1
                        columna = 1
                    End If
                Next

                dtrecord = Nothing : cmdconsult = Nothing


                ' AutoFit runs after every row is written so the column widths fit all the
                ' content. Making Excel visible hands the unsaved workbook to the user, who stays
                ' in charge of saving and closing it.
                objHoja.Columns.AutoFit()
                objAplicacion.Visible = True
            Else
                ' Excel was started before the query, so it is closed here because there is
                ' nothing to show.
                CerrarExcel(objAplicacion)
                MsgBox("No se han encontrado certificados de obra con los criterios requeridos, del colegiado " & tcolegiado2.Text, MsgBoxStyle.Information, "Certificados Obra")
            End If


        Catch ex As Exception
            ' The log entry uses fixed identifier strings. Excel is then closed so a failed run
            ' does not leave a hidden instance behind.
            funcionesGenerales.AlmacenarERROR("Incidencia-348", ex.Message, "fbusquedacon - imprimir_PunteoVisados", False)
            MsgBox("Ocurrio un problema al generar el listado " & vbNewLine & ex.Message)
            CerrarExcel(objAplicacion)
        End Try


    End Sub


End Class

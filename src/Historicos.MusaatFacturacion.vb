' Builds the invoicing block of the MUSAAT disk for the month and year picked in the form's two
' combo boxes. It reads the monthly history in three passes, in this order: modifications,
' invoices and cancellations. Each pass selects the history rows flagged for its kind within the
' month, joined to their contract and statistics rows. It applies the same colegio-specific and
' intercolegial filters, and packs each surviving row into a tagged string array that goes to
' volcarRegistroTabla with the shared warning and error arrays and that pass's own counter. Keys
' of accepted rows not yet generated are collected in Generadas, and the three counters are shown
' in labels once every pass has finished.
Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Procesa el disco MUSAAT, bloque de FACTURACIÓN
    ''' </summary>
    Private Sub ProcesarDiscoMusaat_FACT_Modi_Anula(ByRef vErrores As String(), ByRef vAvisos As String())

        ' vErrores and vAvisos must arrive as allocated arrays, because warnings are appended with
        ' ReDim Preserve to UBound + 1, which throws on Nothing. Both are also handed to
        ' volcarRegistroTabla for every accepted row, so all three passes share them.
        Dim Sql As String
        Dim tablaObras As New DataTable
        Dim cmdObras As New SqlClient.SqlCommand
        ' vDatos has indexes 0 to 13, fourteen slots. Which slots get filled depends on the pass:
        ' slot 11 only for invoices, slot 12 only for cancellations, and slot 13 is never set
        ' here.
        Dim vDatos(13) As String
        ' There is one counter per record kind. They change only through the volcarRegistroTabla
        ' calls that receive them, and end up in the summary labels.
        Dim contadorFact As Integer = 0
        Dim contadorModi As Integer = 0
        Dim contadorAnula As Integer = 0


        ' valido is reset to True for each row and cleared by the colegio rule or the
        ' intercolegial rule, so a row is written only if it survives both.
        Dim valido As Boolean
        ' Both combos must hold text; otherwise a message box is shown and no query runs.
        If Trim(ComboBoxMes.Text) <> "" Then
            If Trim(ComboBoxAno.Text) <> "" Then
                ' The month number is SelectedIndex + 1, so the combo's entries must be in
                ' calendar order. For example, index 2 and year 2024 give "01/3/2024" to
                ' DiasMaximos(3, "2024") & "/3/2024", with no zero padding on the month.
                Cursor = Cursors.WaitCursor
                'Primer día del año y del mes seleccionado
                Dim textoFechaDesde As String = "01/" & (ComboBoxMes.SelectedIndex + 1) & "/" & Trim(ComboBoxAno.Text)
                'Último día del año y del mes seleccionado
                Dim textoFechaHasta As String = DiasMaximos((ComboBoxMes.SelectedIndex + 1), Trim(ComboBoxAno.Text)) & "/" & (ComboBoxMes.SelectedIndex + 1) & "/" & Trim(ComboBoxAno.Text)


                Try
                    ' Generadas is reset to a single slot at index 0. Keys are always appended
                    ' after UBound, so index 0 is left empty and collected keys start at index 1.
                    ReDim Generadas(0)

                    ' This uses implicit joins: each history row matches its contract by
                    ' NCONTRATO, and the contract matches its statistics row through ENCONTRATO.
                    ' Only rows with MUSAAT_MODIFI = 1 and FECHA inside the month are taken,
                    ' ordered by CodVisado.
                    Sql = " SELECT contratos.Provincia, contratos.Intercolegial, MUSAAT_historico_mensual.clave, MUSAAT_historico_mensual.cColegiado, " _
                       & "MUSAAT_historico_mensual.GENERADA, MUSAAT_historico_mensual.FECHA_EXTORNO,contratos.FechaVisado,MUSAAT_historico_mensual.FCLIENTE,MUSAAT_historico_mensual.T_VISADO_REG, " _
                       & "MUSAAT_historico_mensual.PORCETAGE, MUSAAT_historico_mensual.OBRA_OFICIAL, MUSAAT_historico_mensual.FECHA, " _
                       & "MUSAAT_historico_mensual.IMPORTE, contratos.NContrato, estadistica.TipoObra, contratos.CodVisado, contratos.cgmusaat, " _
                       & "MUSAAT_historico_mensual.MUSAAT_MODIFI, MUSAAT_historico_mensual.MUSAAT_FACT, MUSAAT_historico_mensual.MUSAAT_ANULA,CODEXPEDIENTE,FECHAFIN" _
                       & " from CONTRATOS,ESTADISTICA,MUSAAT_historico_mensual WHERE CONTRATOS.NCONTRATO = MUSAAT_historico_mensual.ncontrato" _
                       & " AND MUSAAT_historico_mensual.MUSAAT_MODIFI = 1 AND CONTRATOS.NCONTRATO=ENCONTRATO" _
                       & " AND MUSAAT_historico_mensual.FECHA >= @FechaDesde" _
                       & " AND MUSAAT_historico_mensual.FECHA <= @FechaHasta" _
                       & " ORDER BY CodVisado"
                    ' With the cnColegio connection the query is replaced by one that also
                    ' requires contratos.CGMUSAAT = 1 and runs on cnColegio; otherwise the broader
                    ' query runs on cn. Whichever connection is used must already be open, since
                    ' ExecuteReader does not open it.
                    If conexion = "cnColegio" Then

                        Sql = " SELECT contratos.Provincia, contratos.Intercolegial, MUSAAT_historico_mensual.clave, MUSAAT_historico_mensual.cColegiado, " _
                       & "MUSAAT_historico_mensual.GENERADA, MUSAAT_historico_mensual.FECHA_EXTORNO,contratos.FechaVisado,MUSAAT_historico_mensual.FCLIENTE,MUSAAT_historico_mensual.T_VISADO_REG, " _
                       & "MUSAAT_historico_mensual.PORCETAGE, MUSAAT_historico_mensual.OBRA_OFICIAL, MUSAAT_historico_mensual.FECHA, " _
                       & "MUSAAT_historico_mensual.IMPORTE, contratos.NContrato, estadistica.TipoObra, contratos.CodVisado, contratos.cgmusaat, " _
                       & "MUSAAT_historico_mensual.MUSAAT_MODIFI, MUSAAT_historico_mensual.MUSAAT_FACT, MUSAAT_historico_mensual.MUSAAT_ANULA,CODEXPEDIENTE,FECHAFIN" _
                       & " from CONTRATOS,ESTADISTICA,MUSAAT_historico_mensual WHERE contratos.CGMUSAAT=1 AND CONTRATOS.NCONTRATO = MUSAAT_historico_mensual.ncontrato" _
                       & " AND MUSAAT_historico_mensual.MUSAAT_MODIFI = 1 AND CONTRATOS.NCONTRATO=ENCONTRATO" _
                       & " AND MUSAAT_historico_mensual.FECHA >= @FechaDesde" _
                       & " AND MUSAAT_historico_mensual.FECHA <= @FechaHasta" _
                       & " ORDER BY CodVisado"
                        cmdObras = New SqlClient.SqlCommand(Sql, cnColegio)
                    Else
                        cmdObras = New SqlClient.SqlCommand(Sql, cn)

                    End If
                    ' The two date strings travel as parameters rather than being concatenated
                    ' into the SQL, so the server converts them when comparing with FECHA.
                    cmdObras.Parameters.AddWithValue("@FechaDesde", textoFechaDesde)
                    cmdObras.Parameters.AddWithValue("@FechaHasta", textoFechaHasta)
                    ' Load pulls every matching row into memory before the loop starts, so the
                    ' loop works on that snapshot.
                    tablaObras.Load(cmdObras.ExecuteReader())

                    For Each rwObra As DataRow In tablaObras.Rows

                        ' A fresh array per row keeps an earlier row's values out of slots this
                        ' row leaves unset; null-guarded slots simply stay Nothing.
                        vDatos = New String(13) {}
                        ' The tag in slot 0 identifies the record kind handed to
                        ' volcarRegistroTabla; the later passes use MUSAATFACT and MUSAATANULA.
                        vDatos(0) = "MUSAATMODIFI"
                        valido = True

                        ' Rows with a percentage of zero or less are skipped silently: no warning,
                        ' no call, no count.
                        If rwObra("PORCETAGE") > 0 Then

                            ' The colegio rule compares G_ProvinciaColegio in upper case. In
                            ' Badajoz a true cgmusaat excludes the row, in Albacete only a true
                            ' cgmusaat lets it through (null or false excludes it), and any other
                            ' province skips the check. Both exclusions add the same warning
                            ' naming CodExpediente.
                            Select Case UCase(G_ProvinciaColegio)
                                Case "BADAJOZ"
                                    If (Not IsDBNull(rwObra("cgmusaat"))) AndAlso (rwObra("cgmusaat")) Then
                                        valido = False
                                        ' The warnings array grows by one and the message goes
                                        ' into the new last slot.
                                        ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                        vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rwObra("CodExpediente") & ", está marcado como NO comunicar."
                                    End If
                                Case "ALBACETE"
                                    ' The empty Then branch means a true cgmusaat keeps the row
                                    ' valid; the exclusion lives in the Else.
                                    If (Not IsDBNull(rwObra("cgmusaat"))) AndAlso (rwObra("cgmusaat")) Then

                                    Else
                                        valido = False
                                        ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                        vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rwObra("CodExpediente") & ", está marcado como NO comunicar."
                                    End If

                            End Select

                            ' A contract flagged intercolegial is dropped, without any warning,
                            ' when its Provincia is present and differs from G_ProvinciaColegio.
                            If (Not IsDBNull(rwObra("Intercolegial"))) AndAlso (rwObra("Intercolegial")) Then
                                ' If(IsDBNull(...), 0, 1) turns a null Provincia into False, and
                                ' AndAlso then skips the comparison. So a null province gives 0,
                                ' then False, and the row stays valid.
                                If If(IsDBNull(rwObra("Provincia")), 0, 1) AndAlso rwObra("Provincia") <> G_ProvinciaColegio Then
                                    valido = False
                                End If
                            End If

                            If valido Then
                                If Not IsDBNull(rwObra("ncontrato")) Then vDatos(1) = rwObra("ncontrato")
                                If Not IsDBNull(rwObra("cColegiado")) Then vDatos(2) = rwObra("cColegiado")
                                ' Slot 3 carries the history's communication type, and slot 4 is
                                ' set to 0 in all three passes.
                                vDatos(3) = rwObra("T_VISADO_REG")
                                vDatos(4) = 0
                                If Not IsDBNull(rwObra("Porcetage")) Then vDatos(5) = rwObra("Porcetage")
                                'El "Fecha" es la fecha de comunicacion al COAAT--aqui usamos la fecha de la tabla historia que es la del fichero de orignen del visado.
                                If Not IsDBNull(rwObra("FECHA")) Then vDatos(6) = rwObra("FECHA")
                                ' Slot 7 starts empty and gets FechaFin only when slot 3 is "3"
                                ' and FechaFin reads as a date. For example, a type of 2, or a
                                ' type of 3 with an unreadable end date, leaves it empty.
                                vDatos(7) = ""
                                If vDatos(3) = "3" Then If IsDate(rwObra("FechaFin")) Then vDatos(7) = rwObra("FechaFin") 'Fecha fin de obra si es tipo de comunicacion F-
                                If Not IsDBNull(rwObra("codvisado")) Then vDatos(8) = rwObra("codvisado")
                                vDatos(9) = rwObra("IMPORTE")
                                vDatos(10) = rwObra("OBRA_OFICIAL")

                                ' And, not AndAlso, is used here, so volcarRegistroTabla runs for
                                ' every valid row even when GENERADA is already true. The clave is
                                ' appended to Generadas only when the call returns True and the
                                ' row was not yet generated, which keeps previously generated rows
                                ' out of the list.
                                If volcarRegistroTabla(vDatos, vAvisos, vErrores, contadorModi) And Not rwObra("GENERADA") Then
                                    ReDim Preserve Generadas(UBound(Generadas) + 1)
                                    Generadas(UBound(Generadas)) = rwObra("clave")
                                End If

                            End If

                        End If
                    Next

                    ' Both objects are replaced before the next pass. The fresh DataTable matters:
                    ' loading into the old one would mix the invoice rows with the modification
                    ' rows already processed.
                    cmdObras = Nothing
                    tablaObras = Nothing

                    cmdObras = New SqlClient.SqlCommand
                    tablaObras = New DataTable


                    '--------------------------------------
                    'FACTURADAS / MODIFICADAS

                    'No tenemos t_visado para identificarlo, pero no nos preocupa porque la gestión solo la podemos hacer desde el
                    'visado originario (en el que está tb la factura), no desde los hijos, por lo q estos no nos saldrán.
                    'Si tenemos t_Visado debemos actualizar datos de visado (ficheros de facturas). Por sq puede ocurrir que nos
                    'vuelva a aparecer un contrato en su importe original (porq lo hubiéramos marcado para q no se comunicase) y
                    'ahora decidamos facturarlo. Este caso poco probable se debe contemplar situando aquí todo el proceso de facturación.


                    Sql = " SELECT contratos.Provincia, contratos.Intercolegial, MUSAAT_historico_mensual.clave, MUSAAT_historico_mensual.cColegiado, " _
                       & "MUSAAT_historico_mensual.GENERADA, MUSAAT_historico_mensual.FECHA_EXTORNO,contratos.FechaVisado,MUSAAT_historico_mensual.FCLIENTE,MUSAAT_historico_mensual.T_VISADO_REG, " _
                       & "MUSAAT_historico_mensual.PORCETAGE, MUSAAT_historico_mensual.OBRA_OFICIAL, MUSAAT_historico_mensual.FECHA, " _
                       & "MUSAAT_historico_mensual.IMPORTE, contratos.NContrato, estadistica.TipoObra, contratos.CodVisado, contratos.cgmusaat, " _
                       & "MUSAAT_historico_mensual.MUSAAT_MODIFI, MUSAAT_historico_mensual.MUSAAT_FACT, MUSAAT_historico_mensual.MUSAAT_ANULA,CODEXPEDIENTE" _
                       & " from CONTRATOS,ESTADISTICA,MUSAAT_historico_mensual WHERE CONTRATOS.NCONTRATO = MUSAAT_historico_mensual.ncontrato" _
                       & " AND MUSAAT_historico_mensual.MUSAAT_FACT = 1 AND CONTRATOS.NCONTRATO=ENCONTRATO" _
                       & " AND MUSAAT_historico_mensual.FECHA >= @FechaDesde" _
                       & " AND MUSAAT_historico_mensual.FECHA <= @FechaHasta" _
                       & " ORDER BY CodVisado"
                    ' This pass uses the same query pair filtered on MUSAAT_FACT = 1 instead,
                    ' without FECHAFIN, and the cnColegio variant again adds CGMUSAAT = 1 and
                    ' switches connection.
                    If conexion = "cnColegio" Then

                        Sql = " SELECT contratos.Provincia, contratos.Intercolegial, MUSAAT_historico_mensual.clave, MUSAAT_historico_mensual.cColegiado, " _
                       & "MUSAAT_historico_mensual.GENERADA, MUSAAT_historico_mensual.FECHA_EXTORNO,contratos.FechaVisado,MUSAAT_historico_mensual.FCLIENTE,MUSAAT_historico_mensual.T_VISADO_REG, " _
                       & "MUSAAT_historico_mensual.PORCETAGE, MUSAAT_historico_mensual.OBRA_OFICIAL, MUSAAT_historico_mensual.FECHA, " _
                       & "MUSAAT_historico_mensual.IMPORTE, contratos.NContrato, estadistica.TipoObra, contratos.CodVisado, contratos.cgmusaat, " _
                       & "MUSAAT_historico_mensual.MUSAAT_MODIFI, MUSAAT_historico_mensual.MUSAAT_FACT, MUSAAT_historico_mensual.MUSAAT_ANULA,CODEXPEDIENTE" _
                       & " from CONTRATOS,ESTADISTICA,MUSAAT_historico_mensual WHERE contratos.CGMUSAAT=1 AND CONTRATOS.NCONTRATO = MUSAAT_historico_mensual.ncontrato" _
                       & " AND MUSAAT_historico_mensual.MUSAAT_FACT = 1 AND CONTRATOS.NCONTRATO=ENCONTRATO" _
                       & " AND MUSAAT_historico_mensual.FECHA >= @FechaDesde" _
                       & " AND MUSAAT_historico_mensual.FECHA <= @FechaHasta" _
                       & " ORDER BY CodVisado"
                        cmdObras = New SqlClient.SqlCommand(Sql, cnColegio)
                    Else
                        cmdObras = New SqlClient.SqlCommand(Sql, cn)

                    End If
                    cmdObras.Parameters.AddWithValue("@FechaDesde", textoFechaDesde)
                    cmdObras.Parameters.AddWithValue("@FechaHasta", textoFechaHasta)
                    tablaObras.Load(cmdObras.ExecuteReader())

                    For Each rwObra As DataRow In tablaObras.Rows

                        vDatos = New String(13) {}
                        vDatos(0) = "MUSAATFACT"
                        valido = True

                        ' The percentage, colegio and intercolegial filters match the modification
                        ' pass exactly; only the tag and the slot layout differ.
                        If rwObra("Porcetage") > 0 Then

                            Select Case UCase(G_ProvinciaColegio)
                                Case "BADAJOZ"
                                    If (Not IsDBNull(rwObra("cgmusaat"))) AndAlso (rwObra("cgmusaat")) Then
                                        valido = False
                                        ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                        vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rwObra("CodExpediente") & ", está marcado como NO comunicar."
                                    End If
                                Case "ALBACETE"
                                    If (Not IsDBNull(rwObra("cgmusaat"))) AndAlso (rwObra("cgmusaat")) Then

                                    Else
                                        valido = False
                                        ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                        vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rwObra("CodExpediente") & ", está marcado como NO comunicar."
                                    End If

                            End Select

                            If (Not IsDBNull(rwObra("Intercolegial"))) AndAlso (rwObra("Intercolegial")) Then
                                If If(IsDBNull(rwObra("Provincia")), 0, 1) AndAlso rwObra("Provincia") <> G_ProvinciaColegio Then
                                    valido = False
                                End If
                            End If

                            If valido Then
                                If Not IsDBNull(rwObra("ncontrato")) Then vDatos(1) = rwObra("ncontrato")
                                If Not IsDBNull(rwObra("cColegiado")) Then vDatos(2) = rwObra("cColegiado")
                                vDatos(3) = rwObra("T_VISADO_REG")
                                vDatos(4) = 0
                                If Not IsDBNull(rwObra("Porcetage")) Then vDatos(5) = rwObra("Porcetage")
                                ' For invoices, slot 6 is the contract's FechaVisado and slot 7
                                ' the history FECHA, whereas the modification pass put FECHA in
                                ' slot 6.
                                If Not IsDBNull(rwObra("FechaVisado")) Then vDatos(6) = rwObra("FechaVisado")
                                If Not IsDBNull(rwObra("FECHA")) Then vDatos(7) = rwObra("FECHA")
                                If Not IsDBNull(rwObra("codvisado")) Then vDatos(8) = rwObra("codvisado")
                                vDatos(9) = rwObra("IMPORTE")
                                vDatos(10) = rwObra("OBRA_OFICIAL")
                                ' Only invoices fill slot 11, with the client code that
                                ' ExtraerCodCliente derives from FCLIENTE.
                                vDatos(11) = ExtraerCodCliente(rwObra("FCLIENTE"))

                                ' The same collection rule applies as in the modification pass,
                                ' now with contadorFact as the counter.
                                If volcarRegistroTabla(vDatos, vAvisos, vErrores, contadorFact) And Not rwObra("GENERADA") Then
                                    ReDim Preserve Generadas(UBound(Generadas) + 1)
                                    Generadas(UBound(Generadas)) = rwObra("clave")
                                End If
                            End If

                        End If
                    Next

                    cmdObras = Nothing
                    tablaObras = Nothing

                    'ANULADAS
                    'Fecha extorno y T_VISADO_REG=6

                    cmdObras = New SqlClient.SqlCommand
                    ' A new table is needed again so the cancellation rows are not mixed with the
                    ' invoice rows.
                    tablaObras = New DataTable

                    ' Cancellations reuse the query shape with MUSAAT_ANULA = 1. Unlike the other
                    ' passes, their loop has no percentage filter, so every cancellation row
                    ' reaches the colegio and intercolegial rules.
                    Sql = " SELECT contratos.Provincia, contratos.Intercolegial, MUSAAT_historico_mensual.clave, MUSAAT_historico_mensual.cColegiado, " _
                       & "MUSAAT_historico_mensual.GENERADA, MUSAAT_historico_mensual.FECHA_EXTORNO,contratos.FechaVisado,MUSAAT_historico_mensual.FCLIENTE,MUSAAT_historico_mensual.T_VISADO_REG, " _
                       & "MUSAAT_historico_mensual.PORCETAGE, MUSAAT_historico_mensual.OBRA_OFICIAL, MUSAAT_historico_mensual.FECHA, " _
                       & "MUSAAT_historico_mensual.IMPORTE, contratos.NContrato, estadistica.TipoObra, contratos.CodVisado, contratos.cgmusaat, " _
                       & "MUSAAT_historico_mensual.MUSAAT_MODIFI, MUSAAT_historico_mensual.MUSAAT_FACT, MUSAAT_historico_mensual.MUSAAT_ANULA, CODEXPEDIENTE " _
                       & " from CONTRATOS,ESTADISTICA,MUSAAT_historico_mensual WHERE CONTRATOS.NCONTRATO = MUSAAT_historico_mensual.ncontrato" _
                       & " AND MUSAAT_historico_mensual.MUSAAT_ANULA = 1 AND CONTRATOS.NCONTRATO=ENCONTRATO" _
                       & " AND MUSAAT_historico_mensual.FECHA >= @FechaDesde" _
                       & " AND MUSAAT_historico_mensual.FECHA <= @FechaHasta" _
                       & " ORDER BY CodVisado"
                    If conexion = "cnColegio" Then

                        Sql = " SELECT contratos.Provincia, contratos.Intercolegial, MUSAAT_historico_mensual.clave, MUSAAT_historico_mensual.cColegiado, " _
                       & "MUSAAT_historico_mensual.GENERADA, MUSAAT_historico_mensual.FECHA_EXTORNO,contratos.FechaVisado,MUSAAT_historico_mensual.FCLIENTE,MUSAAT_historico_mensual.T_VISADO_REG, " _
                       & "MUSAAT_historico_mensual.PORCETAGE, MUSAAT_historico_mensual.OBRA_OFICIAL, MUSAAT_historico_mensual.FECHA, " _
                       & "MUSAAT_historico_mensual.IMPORTE, contratos.NContrato, estadistica.TipoObra, contratos.CodVisado, contratos.cgmusaat, " _
                       & "MUSAAT_historico_mensual.MUSAAT_MODIFI, MUSAAT_historico_mensual.MUSAAT_FACT, MUSAAT_historico_mensual.MUSAAT_ANULA , CODEXPEDIENTE " _
                       & " from CONTRATOS,ESTADISTICA,MUSAAT_historico_mensual WHERE contratos.CGMUSAAT=1 AND CONTRATOS.NCONTRATO = MUSAAT_historico_mensual.ncontrato" _
                       & " AND MUSAAT_historico_mensual.MUSAAT_ANULA = 1 AND CONTRATOS.NCONTRATO=ENCONTRATO" _
                       & " AND MUSAAT_historico_mensual.FECHA >= @FechaDesde" _
                       & " AND MUSAAT_historico_mensual.FECHA <= @FechaHasta" _
                       & " ORDER BY CodVisado"
                        cmdObras = New SqlClient.SqlCommand(Sql, cnColegio)
                    Else
                        cmdObras = New SqlClient.SqlCommand(Sql, cn)

                    End If
                    cmdObras.Parameters.AddWithValue("@FechaDesde", textoFechaDesde)
                    cmdObras.Parameters.AddWithValue("@FechaHasta", textoFechaHasta)
                    tablaObras.Load(cmdObras.ExecuteReader())

                    For Each rwObra As DataRow In tablaObras.Rows

                        vDatos = New String(13) {}
                        vDatos(0) = "MUSAATANULA"
                        valido = True

                        ' The colegio rule is identical to the other passes, including the warning
                        ' text.
                        Select Case UCase(G_ProvinciaColegio)
                            Case "BADAJOZ"
                                If (Not IsDBNull(rwObra("cgmusaat"))) AndAlso (rwObra("cgmusaat")) Then
                                    valido = False
                                    ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                    vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rwObra("CodExpediente") & ", está marcado como NO comunicar."
                                End If
                            Case "ALBACETE"
                                If (Not IsDBNull(rwObra("cgmusaat"))) AndAlso (rwObra("cgmusaat")) Then

                                Else
                                    valido = False
                                    ReDim Preserve vAvisos(UBound(vAvisos) + 1)
                                    vAvisos(UBound(vAvisos)) = "AVISO: El contrato " & rwObra("CodExpediente") & ", está marcado como NO comunicar."
                                End If

                        End Select

                        If (Not IsDBNull(rwObra("Intercolegial"))) AndAlso (rwObra("Intercolegial")) Then
                            If If(IsDBNull(rwObra("Provincia")), 0, 1) AndAlso rwObra("Provincia") <> G_ProvinciaColegio Then
                                valido = False
                            End If
                        End If

                        If valido Then
                            If Not IsDBNull(rwObra("ncontrato")) Then vDatos(1) = rwObra("ncontrato")
                            If Not IsDBNull(rwObra("cColegiado")) Then vDatos(2) = rwObra("cColegiado")
                            'Fecha extorno y T_VISADO_REG=6
                            vDatos(3) = 6
                            vDatos(4) = 0
                            If Not IsDBNull(rwObra("Porcetage")) Then vDatos(5) = rwObra("Porcetage")

                            ' Slot 6 is FechaVisado, slot 7 the extorno date, and slot 12, filled
                            ' only in this pass, the history FECHA. Slot 3 was set to 6 whatever
                            ' T_VISADO_REG holds.
                            If Not IsDBNull(rwObra("FechaVisado")) Then vDatos(6) = rwObra("FechaVisado")
                            If Not IsDBNull(rwObra("FECHA_EXTORNO")) Then vDatos(7) = rwObra("FECHA_EXTORNO")
                            If Not IsDBNull(rwObra("codvisado")) Then vDatos(8) = rwObra("codvisado")
                            vDatos(9) = rwObra("IMPORTE")
                            vDatos(10) = rwObra("OBRA_OFICIAL")
                            If Not IsDBNull(rwObra("FECHA")) Then vDatos(12) = rwObra("FECHA")
                            ' Accepted cancellations add to contadorAnula, and their keys join
                            ' those of the other two passes in the same Generadas array.
                            If volcarRegistroTabla(vDatos, vAvisos, vErrores, contadorAnula) And Not rwObra("GENERADA") Then
                                ReDim Preserve Generadas(UBound(Generadas) + 1)
                                Generadas(UBound(Generadas)) = rwObra("clave")
                            End If

                        End If
                    Next

                    cmdObras = Nothing
                    tablaObras = Nothing


                    'presenta el resumen
                    Label11.Text = contadorModi
                    ' Label11 receives the modification count, Label13 cancellations and Label15
                    ' invoices. These assignments run only if all three passes finished without an
                    ' exception.
                    Label13.Text = contadorAnula
                    Label15.Text = contadorFact

                Catch ex As Exception
                    ' An exception in any pass lands here. The remaining passes are skipped, the
                    ' labels keep their previous values, and keys already added to Generadas stay
                    ' there.
                    MsgBox("Incidencia encontrada no se pudo generar el disco. Consulte al administrador.")
                    AlmacenarERROR("Incidencia-269-1", ex.Message, "Procesar disco fomento Inicio Obra", False)
                End Try


            Else
                MsgBox("Seleccione un año concreto.", vbInformation, "ERROR")

            End If
        Else
            MsgBox("Seleccione un mes concreto.", vbInformation, "ERROR")

        End If

        ' This runs after the validation messages and after the Try block, so the wait cursor set
        ' before the queries is cleared on those paths.
        Cursor = Cursors.Default

    End Sub


End Class

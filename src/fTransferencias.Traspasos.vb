Imports System.Data.SqlClient

Partial Public Class fTransferencias
    Inherits Form

#Region "Traspasos"
    ''' <summary>
    ''' Moves each pending transfer remittance into TRANSFERENCIAS with the payee's identity,
    ''' address and account, then marks the invoice and the remittance as processed and reports the
    ''' count and total. Any exception stops the loop, and rows already written stay written.
    ''' </summary>
    Private Sub Traspaso_Facturas_FACTVARIOSCUOTA()
        Dim Orden As String = ""
        Dim idcolegiado As Long = 0
        Dim tabla As String
        Dim cColegiado As Long
        Dim cCliente As Long
        Dim idcliente As Long
        Dim ncolegiado As String
        Dim nif As String
        Dim nombre As String
        Dim Direccion As String
        Dim Poblacion As String
        Dim Provincia As String
        Dim CP As String
        Dim CC As String
        Dim nFactura As Long
        Dim Tabla_Factura As String
        Dim Concepto As String
        ' cmd and cmd2 are replaced with query-bound commands before they run, and cmd2 and dt2
        ' are rebuilt for every remittance.
        Dim cmd As New SqlClient.SqlCommand
        Dim cmd2 As New SqlClient.SqlCommand
        Dim cmd3 As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable
        ' The amount is kept as text because it goes into the INSERT as a bare numeric literal, so
        ' it must never carry a comma decimal separator.
        Dim importe As String = ""
        Dim strimporte As String = ""
        Dim strcoleg As String = ""
        Dim Linea As String = ""
        Dim LineaDestino As String = 0
        Dim ClaveDestino As Long = 0
        ' Each remittance resets Empresa to "''" before the INSERT is built, so this initial
        ' "NULL" text never reaches the database.
        Dim Empresa As String = "NULL"
        ' This is the running total of the amounts whose INSERT reported a written row. It appears
        ' in the final message and is not changed for rows that fail.
        Dim ImporteTransferir As Double = 0
        Dim Concepto1 As String = ""
        ' conta is compared with contador after the loop. A zero here means the selection returned
        ' no remittances.
        Dim conta As Integer = 0
        Dim ErrorGrabar As Boolean = False
        Try
            Dim contador As Integer = 0
            ' Selects unpaid credit remittances paid by transfer that have not yet been moved. A
            ' moved remittance gets Rcctransferencia = 0 and so no longer matches IS NULL. The
            ' date goes in as a quoted literal, so its text form must be one SQL Server can
            ' convert. Remittances created after the server date wait for a later run.
            Dim remesas As String = "SELECT * FROM Remesas Where Rformapago = 'Transferencia' and RPagado = 0 and abono = 1 and Rcctransferencia is NULL and RFechaCreacion <='" & G_FechaServidor_S & "'"
            cmd = New SqlClient.SqlCommand(remesas, cn)
            ' All matching rows are loaded before the loop, so the updates made inside it do not
            ' change which remittances this run visits.
            dt.Load(cmd.ExecuteReader)
            ' row1 is inferred as Object, so each column read below is late-bound and converted at
            ' run time. A value that cannot convert throws into the outer Catch and ends the run.
            For Each row1 In dt.Rows
                ' Per-row fields are reset so that blank columns do not inherit values from the
                ' previous remittance. Because importe is a String, it becomes "0" when RImporte
                ' is empty.
                importe = 0
                tabla = ""
                ' cColegiado and idcliente are not reset here. Each is read only when tabla was
                ' set in the same pass, and it is assigned together with tabla.
                idcolegiado = 0
                cCliente = 0
                ncolegiado = ""
                nombre = ""
                nif = ""
                Direccion = ""
                Poblacion = ""
                Provincia = ""
                CP = ""
                CC = ""
                nFactura = 0
                Tabla_Factura = ""
                Concepto1 = ""
                Concepto = ""
                Empresa = "''"

                ' In this method an empty Then branch keeps the reset default when the column is
                ' NULL or blank.
                If IsDBNull(row1("RImporte")) OrElse Trim(row1("RImporte")) = "" Then
                Else
                    ' The invariant culture gives a '.' decimal separator, which the SQL numeric
                    ' literal at 247 needs. For example, 12.5 becomes "12.5".
                    importe = CDbl(row1("RImporte")).ToString(System.Globalization.CultureInfo.InvariantCulture)
                End If
                If IsDBNull(row1("Rlinea")) OrElse Trim(row1("Rlinea")) = "" Then
                Else
                    ' Rlinea names the source invoice table. It drives the company choice, is
                    ' stored in TNumfactTabla and names the table whose invoice is marked after a
                    ' successful insert.
                    Tabla_Factura = row1("Rlinea")
                End If
                If IsDBNull(row1("RclaveFactura")) OrElse Trim(row1("RclaveFactura")) = "" Then
                Else
                    ' RclaveFactura must convert to Long. It is stored as TNumfact and used to
                    ' find the invoice by NumFact in the final update.
                    nFactura = row1("RclaveFactura")
                End If


                ' RConcepto1 to RConcepto5 are joined with no separator. Null or blank parts are
                ' skipped.
                For n As Integer = 1 To 5
                    ' For example, "Cuota " in RConcepto1, NULL in RConcepto2 and "anual" in
                    ' RConcepto3 give Concepto = "Cuota anual".
                    If IsDBNull(row1("RConcepto" & n)) OrElse Trim(row1("RConcepto" & n)) = "" Then
                    Else
                        Concepto = Concepto & row1("RConcepto" & n)
                    End If
                Next


                ' The company is chosen from the invoice table name, which ends in the server year
                ' or the year before. "X" & Year(...) - 1 subtracts before concatenating, because
                ' & binds looser than -. Unmatched tables keep Empresa = "''", an empty SQL
                ' string.
                Select Case UCase(Tabla_Factura)
                    ' UCase makes the match ignore the case of Rlinea, since every label is upper
                    ' case. With a server year of 2025, "coaatisr2024" becomes "COAATISR2024" and
                    ' matches this first group.
                    Case "FACTVARIOSCUOTAABONOS" & Year(G_FechaServidor_S),
                        "COAATISR" & Year(G_FechaServidor_S),
                        "COAATICR" & Year(G_FechaServidor_S),
                        "COAATIBR" & Year(G_FechaServidor_S),
                        "FACTVARIOSABONOS" & Year(G_FechaServidor_S),
                        "RECIBOSR_COLEGIO" & Year(G_FechaServidor_S),
                        "COAATIADR" & Year(G_FechaServidor_S),
                        "FACTVARIOSCUOTAABONOS" & Year(G_FechaServidor_S) - 1,
                        "COAATISR" & Year(G_FechaServidor_S) - 1,
                        "COAATICR" & Year(G_FechaServidor_S) - 1,
                        "COAATIBR" & Year(G_FechaServidor_S) - 1,
                        "FACTVARIOSABONOS" & Year(G_FechaServidor_S) - 1,
                        "RECIBOSR_COLEGIO" & Year(G_FechaServidor_S) - 1,
                        "COAATIADR" & Year(G_FechaServidor_S) - 1
                        ' Empresa holds a ready-quoted SQL literal and is inserted unquoted at
                        ' 247.
                        Empresa = "'" & G_nickColegio & "'"
                    Case "FUNDACIONDR" & Year(G_FechaServidor_S),
                        "RECIBOSR_FUNDACION" & Year(G_FechaServidor_S),
                        "FUNDACIONDR" & Year(G_FechaServidor_S) - 1,
                        "RECIBOSR_FUNDACION" & Year(G_FechaServidor_S) - 1
                        ' Tables in the second group are assigned the company held in
                        ' G_nickColegio3.
                        Empresa = "'" & G_nickColegio3 & "'"
                    Case "FACTMUSAATABONOS" & Year(G_FechaServidor_S),
                        "MUSAATGR" & Year(G_FechaServidor_S),
                        "MUSAATPR" & Year(G_FechaServidor_S),
                        "MUSAATSR" & Year(G_FechaServidor_S),
                        "MUSAATASR" & Year(G_FechaServidor_S),
                        "MUSAATER" & Year(G_FechaServidor_S),
                        "MUSAATZR" & Year(G_FechaServidor_S),
                        "RECIBOSR_AGENCIA" & Year(G_FechaServidor_S),
                        "FACTMUSAATABONOS" & Year(G_FechaServidor_S) - 1,
                        "MUSAATGR" & Year(G_FechaServidor_S) - 1,
                        "MUSAATPR" & Year(G_FechaServidor_S) - 1,
                        "MUSAATSR" & Year(G_FechaServidor_S) - 1,
                        "MUSAATASR" & Year(G_FechaServidor_S) - 1,
                        "MUSAATER" & Year(G_FechaServidor_S) - 1,
                        "MUSAATZR" & Year(G_FechaServidor_S) - 1,
                        "RECIBOSR_AGENCIA" & Year(G_FechaServidor_S) - 1
                        ' The third group uses G_nickColegio2. Any other table falls through Case
                        ' Else and keeps the empty literal.
                        Empresa = "'" & G_nickColegio2 & "'"
                    Case Else
                End Select
                ' A client on the remittance takes precedence over its origin member.
                If Not IsDBNull(row1("RClIENTE")) AndAlso Trim(row1("RClIENTE")) <> "" AndAlso row1("RClIENTE") <> 0 Then
                    ' tabla selects which lookup runs below. It stays "" when the remittance gives
                    ' neither a client nor a member.
                    tabla = "CLIENTE"
                    idcliente = row1("RCLIENTE")
                Else
                    If Not IsDBNull(row1("RORIGEN")) AndAlso Trim(row1("RORIGEN")) <> "" AndAlso row1("RORIGEN") <> 0 Then
                        tabla = "COLEGIADO"
                        cColegiado = row1("RORIGEN")
                    Else
                        ' This only warns, and processing of the row continues.
                        MsgBox("La remesa con clave" & row1("RClave") & "no tiene asociado ningun Colegiado/cliente")
                    End If
                End If
                ' A fresh command and table for each remittance keep the previous lookup's rows
                ' from carrying over.
                cmd2 = New SqlClient.SqlCommand
                dt2 = New DataTable
                ' When tabla is "", neither lookup runs. The INSERT still goes ahead with blank
                ' identity fields, an empty account and both ids 0.
                Select Case tabla
                    Case "COLEGIADO"

                        ' cColegiado is a Long, so concatenating it unquoted yields a plain
                        ' numeric key.
                        remesas = "Select * From COLEGIADOS WHERE ccolegiado = " & cColegiado
                        cmd2 = New SqlClient.SqlCommand(remesas, cn)
                        dt2.Load(cmd2.ExecuteReader)
                        ' If the lookup returns several rows, the last one's values win. With no
                        ' rows, every field keeps its reset value and idcolegiado stays 0.
                        For Each row2 In dt2.Rows
                            idcolegiado = row2("cColegiado")
                            If IsDBNull(row2("cColegiadoOficial")) OrElse Trim(row2("cColegiadoOficial")) = "" Then
                            Else
                                ncolegiado = row2("cColegiadoOficial")
                            End If
                            If IsDBNull(row2("DNI")) OrElse Trim(row2("DNI")) = "" Then
                            Else
                                nif = Trim(row2("DNI"))
                            End If
                            If IsDBNull(row2("NOMBRE")) OrElse Trim(row2("NOMBRE")) = "" Then
                            Else
                                nombre = row2("NOMBRE")
                            End If
                            If IsDBNull(row2("Direccion")) OrElse Trim(row2("Direccion")) = "" Then
                            Else
                                Direccion = row2("Direccion")
                            End If
                            If IsDBNull(row2("Poblacion")) OrElse Trim(row2("Poblacion")) = "" Then
                            Else
                                Poblacion = row2("Poblacion")
                            End If
                            If IsDBNull(row2("Provincia")) OrElse Trim(row2("Provincia")) = "" Then
                            Else
                                Provincia = row2("Provincia")
                            End If
                            If IsDBNull(row2("CP")) OrElse Trim(row2("CP")) = "" Then
                            Else
                                CP = row2("CP")
                            End If
                            ' A blank account is only reported. CC stays "" and the remittance is
                            ' still written.
                            If IsDBNull(row2("CCABONOS")) OrElse Trim(row2("CCABONOS")) = "" Then
                                MsgBox("!ATENCIÓN¡ el colegiado " & _
                                "" & ncolegiado & " " & nombre & " tiene mal su Cuenta de Abonos", MsgBoxStyle.Critical, "GESCOAAT")
                            Else
                                ' An account whose length is not 24 is reported but still used.
                                If Len(row2("CCABONOS")) <> 24 Then
                                    MsgBox("!ATENCIÓN¡ el colegiado " & _
                                    "" & ncolegiado & " " & nombre & " tiene mal su Cuenta de Abonos: " & row2("CCABONOS"), MsgBoxStyle.Critical, "GESCOAAT")
                                    CC = row2("CCABONOS")
                                Else
                                    CC = row2("CCABONOS")
                                End If
                            End If
                        Next
                        cmd2 = Nothing
                        dt2 = Nothing
                    Case "CLIENTE"

                        ' idcliente comes from RCLIENTE as a Long and is concatenated unquoted.
                        remesas = "Select * From CLIENTES WHERE CCLIENTE = " & idcliente
                        cmd2 = New SqlClient.SqlCommand(remesas, cn)
                        dt2.Load(cmd2.ExecuteReader)
                        For Each row2 In dt2.Rows
                            ' cCliente is inserted as TCCLIENTE, while idcolegiado stays 0 on this
                            ' path. Client 57, for example, gives TCodigo "Clt-57".
                            cCliente = row2("CCliente")
                            ' The "Clt-" prefix keeps client codes apart from member numbers in
                            ' TCodigo.
                            If IsDBNull(row2("CCliente")) OrElse Trim(row2("CCliente")) = "" Then
                            Else
                                ncolegiado = "Clt-" & row2("CCliente")
                            End If
                            If IsDBNull(row2("DNI")) OrElse Trim(row2("DNI")) = "" Then
                            Else
                                nif = Trim(row2("DNI"))
                            End If
                            If IsDBNull(row2("NOMBRE")) OrElse Trim(row2("NOMBRE")) = "" Then
                            Else
                                nombre = row2("NOMBRE")
                            End If
                            If IsDBNull(row2("Direccion")) OrElse Trim(row2("Direccion")) = "" Then
                            Else
                                Direccion = row2("Direccion")
                            End If
                            ' Clients keep the town in Localidad, which fills the same Poblacion
                            ' field used for members.
                            If IsDBNull(row2("Localidad")) OrElse Trim(row2("Localidad")) = "" Then
                            Else
                                Poblacion = row2("Localidad")
                            End If
                            If IsDBNull(row2("Provincia")) OrElse Trim(row2("Provincia")) = "" Then
                            Else
                                Provincia = row2("Provincia")
                            End If
                            If IsDBNull(row2("CP")) OrElse Trim(row2("CP")) = "" Then
                            Else
                                CP = row2("CP")
                            End If
                            ' Clients are paid to their CCcargos account rather than CCABONOS,
                            ' with the same blank and 24-character checks as members.
                            If IsDBNull(row2("CCcargos")) OrElse Trim(row2("CCcargos")) = "" Then
                                MsgBox("!ATENCIÓN¡ el " & _
                                "" & ncolegiado & " " & nombre & " tiene errónea su Cuenta Corriente", MsgBoxStyle.Critical, "GESCOAAT")
                            Else
                                If Len(row2("CCcargos")) <> 24 Then
                                    MsgBox("!ATENCIÓN¡ el " & _
                                    "" & ncolegiado & " " & nombre & " tiene mal su Cuenta Corriente: " & row2("CCcargos"), MsgBoxStyle.Critical, "GESCOAAT")
                                    CC = row2("CCcargos")
                                Else
                                    CC = row2("CCcargos")
                                End If
                            End If
                        Next
                        cmd2 = Nothing
                        dt2 = Nothing
                End Select
                ' Text values are single-quoted with embedded quotes doubled. The amount, invoice
                ' number and ids are numeric and go in unquoted.
                remesas = "INSERT INTO TRANSFERENCIAS (TFecha,TImporte,TCodigo,TNIF,TNombre,TDireccion,TPoblacion,TProvincia,TCP,TCC,TNumfact,TNumfactTabla,TCCOLEGIADO,TCCLIENTE,Tconcepto,Tempresa) " &
                    "VALUES(" & "'" & G_FechaServidor_S & "'" & "," & importe & "," & "'" & Replace(ncolegiado, "'", "''") & "'" & "," & "'" & Replace(nif, "'", "''") & "'" & "," &
                    "'" & Replace(nombre, "'", "''") & "'" & "," & "'" & Replace(Direccion, "'", "''") & "'" & "," & "'" & Replace(Poblacion, "'", "''") & "'" & "," & "'" & Replace(Provincia, "'", "''") & "'" & "," &
                    "'" & Replace(CP, "'", "''") & "'" & "," & "'" & Replace(CC, "'", "''") & "'" & "," & nFactura & "," & "'" & Replace(Tabla_Factura, "'", "''") & "'" & "," & idcolegiado & "," & cCliente & "," & "'" & Replace(Concepto, "'", "''") & "'" & "," & Empresa & ")"
                ' A result above zero counts as a written row. Only then are the total, the count
                ' and both marks updated.
                If LanzarSQL(remesas, "cn") > 0 Then
                    ErrorGrabar = True
                    ' The invariant amount is changed back to comma decimals before its implicit
                    ' conversion to Double. For example, "12.5" becomes "12,5".
                    ImporteTransferir = ImporteTransferir + Replace(importe, ".", ",")
                    contador += 1
                    ' The table name comes from Rlinea, so it is bracket-quoted with any "]"
                    ' doubled.
                    LanzarSQL("UPDATE [" & Replace(Tabla_Factura, "]", "]]") & "] SET RemesaElectronica = 0 WHERE NumFact = " & nFactura, "cn")
                    ' Rcctransferencia = 0 takes the remittance out of the IS NULL selection, so
                    ' the next run skips it. Both marks follow the insert, so a stop between them
                    ' leaves this remittance selectable again.
                    LanzarSQL("UPDATE REMESAS SET Rcctransferencia = 0 Where Rclave = " & CLng(row1("Rclave")), "cn")
                End If
                ' conta counts every remittance read, while contador counts only those written.
                conta += 1
            Next

            cmd = Nothing
            dt = Nothing
            ' conta is 0 only when the selection returned no remittances.
            If conta > 0 Then
                ' The success message needs every remittance read to have been written. Otherwise
                ' the partial-error message reports the real count.
                If contador = conta Then
                    ' ImporteTransferir is a Double, so it is shown with the current culture's
                    ' decimal separator. Both branches call buscarTransacciones(True) after their
                    ' message.
                    MsgBox("Transferencias traspasadas " & conta & vbCrLf & "Importe total: " & ImporteTransferir & " €", MsgBoxStyle.Information, "GESCOAAT")
                    buscarTransacciones(True)
                Else
                    MsgBox("Ha habido un error, solo se han pasado " & contador & " de " & conta & vbCrLf & " El Importe total de las transferencias traspasadas es: " & ImporteTransferir & " €", MsgBoxStyle.Information, "GESCOAAT")
                    buscarTransacciones(True)
                End If
            Else
                MsgBox("No hay transferencias pendientes")
            End If


        Catch ex As Exception
            ' The error is logged under code Incidencia-313 before the user sees the message.
            AlmacenarERROR("Incidencia-313", ex.Message, "fTransferencias - Traspaso_Facturas_FACTVARIOSCUOTA", False)
            ' Rows written before the exception stay written, and no count is shown, because the
            ' summary messages inside the Try are skipped.
            MsgBox("Ha ocurrido una incidencia en el traspasdo. (Incidencia-313)")
        End Try
    End Sub
#End Region
End Class

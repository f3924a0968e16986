Imports System.Data.SqlClient

Partial Public Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Añade a TablaTemporal un apunte del diario con el formato de crearApertura: campo1 asiento,
    ''' campo2 fecha aaaammdd, campo3 cuenta, campo6 concepto, campo29 debe, campo28 haber.
    ''' </summary>
    Private Sub AgregarApunteDiario(ByVal Asiento As Long, ByVal Fecha As Date, ByVal Cuenta As String, ByVal Concepto As String, ByVal Debe As Double, ByVal Haber As Double)
        ' Rows.Add() with no values creates the row and appends it to TablaTemporal at once, so
        ' each call adds one line to what GenerarCSV writes later. The Item assignments then fill
        ' that row in place.
        Dim Apunte As DataRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add()
        Apunte.Item("campo1") = CStr(Asiento)
        ' The date becomes eight digits, year first, whatever the current culture.
        Apunte.Item("campo2") = Format(Fecha, "yyyyMMdd")
        Apunte.Item("campo3") = Cuenta
        ' The concept is cut to its first 25 characters; shorter text is kept whole.
        Apunte.Item("campo6") = Mid(Concepto, 1, 25)
        ' The remaining columns get the same constant values on every line; only the entry, date,
        ' account, concept and the two amounts vary.
        Apunte.Item("campo4") = ""
        Apunte.Item("campo5") = "0.00"
        Apunte.Item("campo7") = "0.00"
        Apunte.Item("campo8") = "0"
        Apunte.Item("campo9") = "0.00"
        Apunte.Item("campo10") = "0"
        Apunte.Item("campo11") = "0.00"
        Apunte.Item("campo12") = ""
        Apunte.Item("campo16") = "0"
        Apunte.Item("campo17") = "0"
        Apunte.Item("campo18") = "0"
        Apunte.Item("campo19") = "0.000000"
        Apunte.Item("campo20") = "0.00"
        Apunte.Item("campo21") = "0.00"
        Apunte.Item("campo23") = ""
        Apunte.Item("campo26") = "0.00"
        Apunte.Item("campo27") = "2"
        Apunte.Item("campo30") = "0.00"
        Apunte.Item("campo31") = "FALSE"
        Apunte.Item("campo33") = ""
        Apunte.Item("campo34") = "0"
        Apunte.Item("campo35") = "0.00"
        Apunte.Item("campo36") = "0.00"
        Apunte.Item("campo37") = "FALSE"
        Apunte.Item("campo38") = ""
        Apunte.Item("campo39") = "E"
        Apunte.Item("campo40") = "FALSE"
        Apunte.Item("campo41") = "0"
        Apunte.Item("campo42") = "FALSE"
        Apunte.Item("campo45") = "FALSE"
        Apunte.Item("campo50") = "0.00"
        Apunte.Item("campo51") = "0.00"
        Apunte.Item("campo52") = "0"
        Apunte.Item("campo53") = "0.00"
        Apunte.Item("campo58") = "1"
        Apunte.Item("campo61") = "0"
        Apunte.Item("campo65") = "FALSE"
        Apunte.Item("campo67") = "FALSE"
        Apunte.Item("campo71") = "0"
        Apunte.Item("campo73") = ""
        Apunte.Item("campo74") = ""
        Apunte.Item("campo76") = "FALSE"
        Apunte.Item("campo77") = "0"
        Apunte.Item("campo81") = "0.00"
        Apunte.Item("campo85") = "0.00"
        Apunte.Item("campo87") = "0"
        Apunte.Item("campo88") = "FALSE"
        Apunte.Item("campo89") = "0"
        Apunte.Item("campo90") = ""
        Apunte.Item("campo91") = "0"
        Apunte.Item("campo92") = "0"
        Apunte.Item("campo93") = "0"
        Apunte.Item("campo94") = "FALSE"
        Apunte.Item("campo96") = "0.00"
        Apunte.Item("campo98") = "0.00"
        Apunte.Item("campo99") = "0"
        Apunte.Item("campo101") = "FALSE"
        Apunte.Item("campo104") = "FALSE"
        Apunte.Item("campo106") = "0"
        ' Format with 0.00 uses the culture's decimal mark and no group separator, so the only
        ' comma is the decimal one. For example, 12.5 becomes 12,50 in a comma culture and then
        ' 12.50.
        Apunte.Item("campo28") = Replace(Format(Haber, "0.00"), ",", ".")
        Apunte.Item("campo29") = Replace(Format(Debe, "0.00"), ",", ".")
    End Sub

    ''' <summary>
    ''' Cuenta contable deudora del colegiado o, si lo hay, del cliente.
    ''' </summary>
    Private Function CuentaAgenteDiario(ByVal ccolegiado As Object, ByVal ccliente As Object) As String
        ' Uses the shared cn, which must already be open; crearDiario calls this once for each
        ' line it posts.
        Dim cmd As New SqlCommand
        cmd.Connection = cn
        ' A client code wins when it is not null and Val gives a non-zero number. Val of text with
        ' no leading digits is 0, so such a code falls back to the colegiado lookup.
        If Not IsDBNull(ccliente) AndAlso Val(ccliente) <> 0 Then
            cmd.CommandText = "SELECT cuentacontabledeudor FROM clientes WHERE ccliente=@codigo"
            cmd.Parameters.AddWithValue("@codigo", CLng(Val(ccliente)))
        Else
            cmd.CommandText = "SELECT cuentacontabledeudor FROM colegiados WHERE ccolegiado=@codigo"
            cmd.Parameters.AddWithValue("@codigo", CLng(Val("" & ccolegiado.ToString)))
        End If
        Dim resultado As Object = cmd.ExecuteScalar()
        ' ExecuteScalar gives Nothing when no row matches and DBNull when the column is empty;
        ' both cases return account 430.
        If resultado Is Nothing OrElse IsDBNull(resultado) Then Return "430"
        Return CStr(resultado)
    End Function

    ''' <summary>
    ''' Diario para la contabilidad de lo que devuelve la consulta de cmdDiario: facturas de
    ''' priv_TablaFacturasReal (cliente al debe, ingresos e IVA al haber, IRPF al debe) o
    ''' movimientos de REMESAS (Remesas, Devoluciones, Cobros, Transferencias) contra el banco.
    ''' Escribe el fichero de txt_PathContabilidad y marca lo contabilizado.
    ''' </summary>
    Private Sub crearDiario(ByVal vsql As String)
        ' Entry numbers restart at 1 on each call and grow only for keys that return rows, so they
        ' stay consecutive in the file.
        Dim Asiento As Long = 0
        ' Flag updates are only collected here and run after the file is written. If GenerarCSV
        ' does not succeed, nothing is marked as posted and the same records are selected again
        ' next time.
        Dim Marcar As New List(Of SqlCommand)
        Try
            Dim Claves As New DataTable
            ' Load reads the key reader to the end before the loop, which leaves cn free for the
            ' per-key and per-line commands below.
            Claves.Load(New SqlCommand(vsql, cn).ExecuteReader())

            For Each Clave As DataRow In Claves.Rows
                Dim cmd As New SqlCommand
                cmd.Connection = cn
                Select Case priv_TablaFacturasReal
                    Case "Remesas", "Devoluciones", "Transferencias", "Cobros"
                        If priv_TablaFacturasReal = "Cobros" Then
                            cmd.CommandText = "SELECT * FROM remesas WHERE rclave=@clave"
                            ' Collections were queried with SELECT *, so the key is read by column
                            ' name; the other modes take the first column of their DISTINCT query.
                            cmd.Parameters.AddWithValue("@clave", Clave("rclave"))
                        ElseIf priv_TablaFacturasReal = "Remesas" Then
                            cmd.CommandText = "SELECT * FROM remesas WHERE rnumremesa=@clave"
                            cmd.Parameters.AddWithValue("@clave", Clave(0))
                        ElseIf priv_TablaFacturasReal = "Devoluciones" Then
                            cmd.CommandText = "SELECT * FROM remesas WHERE rnumremesadevolucion=@clave"
                            cmd.Parameters.AddWithValue("@clave", Clave(0))
                        Else
                            cmd.CommandText = "SELECT * FROM remesas WHERE rtipoorigen='TRANSFERENCIA' AND rcctransferencia=@clave"
                            cmd.Parameters.AddWithValue("@clave", Clave(0))
                        End If
                        Dim Lineas As New DataTable
                        Lineas.Load(cmd.ExecuteReader())
                        ' A key with no rows is skipped without using up an entry number.
                        If Lineas.Rows.Count = 0 Then Continue For
                        Asiento += 1
                        Dim Total As Double = 0
                        ' The date and the bank account start as today and 572, and each takes the
                        ' last non-empty value found among the rows. Every remittance mode reads
                        ' rfechapago, returns included.
                        Dim Fecha As Date = Today
                        Dim Banco As String = "572"
                        For Each Linea As DataRow In Lineas.Rows
                            Dim Importe As Double = IIf(IsDBNull(Linea("rimporte")), 0, Linea("rimporte"))
                            If Not IsDBNull(Linea("rfechapago")) Then Fecha = Linea("rfechapago")
                            If Not IsDBNull(Linea("rcuentacontablebanco")) AndAlso Linea("rcuentacontablebanco") <> "" Then Banco = Linea("rcuentacontablebanco")
                            Dim Cuenta As String = CuentaAgenteDiario(Linea("rorigen"), Linea("rcliente"))
                            Dim Concepto As String = "" & Linea("rconcepto1").ToString
                            ' Cobros y remesas: el banco al debe y el agente al haber; devoluciones y
                            ' transferencias al revés.
                            If priv_TablaFacturasReal = "Devoluciones" Or priv_TablaFacturasReal = "Transferencias" Then
                                AgregarApunteDiario(Asiento, Fecha, Cuenta, Concepto, Importe, 0)
                            Else
                                AgregarApunteDiario(Asiento, Fecha, Cuenta, Concepto, 0, Importe)
                            End If
                            ' For example, a remittance with rows of 100 and 50 gives two credit
                            ' lines on the agents' accounts and then one debit of 150 to the bank,
                            ' so the entry balances.
                            Total += Importe
                        Next
                        If priv_TablaFacturasReal = "Devoluciones" Or priv_TablaFacturasReal = "Transferencias" Then
                            AgregarApunteDiario(Asiento, Fecha, Banco, priv_TablaFacturasReal.ToUpper & " " & Clave(0).ToString, 0, Total)
                        Else
                            AgregarApunteDiario(Asiento, Fecha, Banco, priv_TablaFacturasReal.ToUpper & " " & Clave(0).ToString, Total, 0)
                        End If
                        Dim Marca As New SqlCommand
                        Marca.Connection = cn
                        Select Case priv_TablaFacturasReal
                            Case "Remesas" : Marca.CommandText = "UPDATE remesas SET rcontabilizar=0 WHERE rnumremesa=@clave"
                            Case "Devoluciones" : Marca.CommandText = "UPDATE remesas SET rcontabilizardevolucion=0 WHERE rnumremesadevolucion=@clave"
                            Case "Cobros" : Marca.CommandText = "UPDATE remesas SET rcobrocontabilizado=1, rfechacobrocontabilizado=GETDATE() WHERE rclave=@clave"
                            Case Else : Marca.CommandText = "UPDATE remesas SET rcobrocontabilizado=1, rfechacobrocontabilizado=GETDATE() WHERE rtipoorigen='TRANSFERENCIA' AND rcctransferencia=@clave"
                        End Select
                        ' The mark reuses the exact key value from the lookup, so it flags the
                        ' same rows that were just posted.
                        Marca.Parameters.AddWithValue("@clave", cmd.Parameters("@clave").Value)
                        Marcar.Add(Marca)

                    Case Else
                        ' The table name is taken as text from priv_TablaFacturasReal, while the
                        ' invoice number is passed as a parameter.
                        cmd.CommandText = "SELECT * FROM " & priv_TablaFacturasReal & " WHERE numfact=@numfact"
                        cmd.Parameters.AddWithValue("@numfact", Clave(0))
                        Dim Lineas As New DataTable
                        Lineas.Load(cmd.ExecuteReader())
                        If Lineas.Rows.Count = 0 Then Continue For
                        Asiento += 1
                        Dim Total As Double = 0, TotalIVA As Double = 0, TotalIRPF As Double = 0
                        Dim Fecha As Date = Today
                        Dim Cuenta As String = ""
                        For Each Linea As DataRow In Lineas.Rows
                            Dim Importe As Double = IIf(IsDBNull(Linea("importe")), 0, Linea("importe"))
                            Dim IVA As Double = IIf(IsDBNull(Linea("iva")), 0, Linea("iva"))
                            Dim IRPF As Double = IIf(IsDBNull(Linea("irpf")), 0, Linea("irpf"))
                            If Not IsDBNull(Linea("fecha")) Then Fecha = Linea("fecha")
                            ' The debtor account is looked up once, from the first line of the
                            ' invoice.
                            If Cuenta = "" Then Cuenta = CuentaAgenteDiario(Linea("CodColegiado"), Linea("FVCCliente"))
                            AgregarApunteDiario(Asiento, Fecha, "" & Linea("FVCcuentacontable").ToString, "FRA " & Clave(0).ToString & " " & Linea("concepto").ToString, 0, Importe)
                            ' IVA and IRPF are rounded to cents per line before summing. For
                            ' example, one line of 100 with iva 21 and irpf 15 gives 100 credit to
                            ' FVCcuentacontable, 21 credit to 477, 15 debit to 4730 and 106 debit
                            ' to the client, so debit and credit both total 121.
                            TotalIVA += Math.Round(Importe * IVA / 100, 2)
                            TotalIRPF += Math.Round(Importe * IRPF / 100, 2)
                            Total += Importe
                        Next
                        ' A zero total produces no line, so an invoice without taxes has only its
                        ' income lines and the client line.
                        If TotalIVA <> 0 Then AgregarApunteDiario(Asiento, Fecha, "477", "IVA FRA " & Clave(0).ToString, 0, TotalIVA)
                        If TotalIRPF <> 0 Then AgregarApunteDiario(Asiento, Fecha, "4730", "IRPF FRA " & Clave(0).ToString, TotalIRPF, 0)
                        AgregarApunteDiario(Asiento, Fecha, Cuenta, "FRA " & Clave(0).ToString, Total + TotalIVA - TotalIRPF, 0)
                        Dim Marca As New SqlCommand("UPDATE " & priv_TablaFacturasReal & " SET FVCcontabilizada=1 WHERE numfact=@numfact", cn)
                        Marca.Parameters.AddWithValue("@numfact", Clave(0))
                        Marcar.Add(Marca)
                End Select
            Next

            ' The file is written only if at least one entry was built. When GenerarCSV returns
            ' False, the temporary rows stay and no flags are updated.
            If Asiento > 0 Then
                If GenerarCSV(106, txt_PathContabilidad.Text) Then
                    myDatasetGENERICO.Tables("TablaTemporal").Clear()
                    For Each Marca As SqlCommand In Marcar
                        Marca.ExecuteNonQuery()
                    Next
                    lblMensajesDiario.Text = " Correcto: " & Asiento & " asientos"
                End If
            Else
                lblMensajesDiario.Text = "No hay nada que contabilizar"
            End If
            lblMensajesDiario.Visible = True
            Me.Refresh()
        Catch ex As Exception
            ' On any error the temporary rows are cleared so the next run starts from an empty
            ' table.
            myDatasetGENERICO.Tables("TablaTemporal").Clear()
            lblMensajesDiario.Text = "Incidencia en el diario: " & ex.Message
            lblMensajesDiario.Visible = True
            AlmacenarERROR("Incidencia-M2", ex.Message, "econ_Contabilidad_v2 - crearDiario", False)
        End Try
    End Sub

End Class

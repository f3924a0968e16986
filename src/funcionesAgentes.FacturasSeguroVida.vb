' Generates one month's life-insurance invoices and their bank collection entries. The selection
' SQL is built from a stored query definition. Each row it returns gets a number in the current
' year's invoice table, starting after that table's highest NUMFACT, whether or not an invoice row
' is written for it. Invoice rows are added to an empty DataSet copy of that table, and collection
' rows to an empty copy of Remesas. Both are inserted in one Update each, after the whole loop. A
' text file in G_HistoricosDiscos logs skipped charges, a summary and counts by tipo. That file is
' opened in Explorer once the run date has been saved to Variables.
Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports System.Web
Imports Newtonsoft.Json


Partial Module funcionesAgentes

    ''' <summary>
    ''' FormularioOrigen is late-bound and only used to switch its cursor to waiting and back, so
    ''' any form with a Cursor property works.
    ''' </summary>
    Public Sub Facturas_Seguro_Vida_Brarovan(FormularioOrigen)
        Dim cmdTemporal As New SqlClient.SqlCommand
        Dim setTemporal As New DataTable
        Dim select_cmd As String
        Dim select_cmd2 As String
        Dim departe_select As String
        Dim departe_from As String
        Dim departe_where As String
        Dim departe_orderby As String
        Dim ConceptoFactura As String
        Dim row1 As DataRow
        Dim linea As String
        Dim sql2 As String
        Dim IncluirFactura As Boolean
        Dim NombreFicheroRemesa As String
        Dim Incluir347 As String
        Dim DirectorioDiscos As String
        ' The invoice table is chosen by the server date's year: "COAATISS" followed by that year.
        ' Numbering therefore restarts with each year's table.
        Dim tabla_Fac_y_Rem As String = "COAATISS" & Year(G_FechaServidor_S)
        ConceptoFactura = ""
        linea = ""
        Dim tipo As String
        Dim error_ As String = ""
        DirectorioDiscos = G_HistoricosDiscos
        Dim disco As String
        Dim I1 As Integer = 0
        Dim I2 As Integer = 0
        Dim I3 As Integer = 0
        Dim I4 As Integer = 0
        ' Removing the old log is separate from the main work. If the delete fails, only a message
        ' is shown and the run continues, appending to whatever file remains.
        Try
            If Not Directory.Exists(DirectorioDiscos) Then
                Directory.CreateDirectory(DirectorioDiscos)
            End If
            NombreFicheroRemesa = DirectorioDiscos & "Facturas_Seguro_Vida.txt"
            If File.Exists(NombreFicheroRemesa) Then
                My.Computer.FileSystem.DeleteFile(NombreFicheroRemesa)
            End If

        Catch ex As Exception
            ' NombreFicheroRemesa is assigned before the delete, so this message can name the file
            ' that could not be removed.
            MsgBox("NO SE PUEDE SOBREESCRIBIR EL FICHERO: " & NombreFicheroRemesa & " CIERRELO SI LO TIENE ABIERTO")
        End Try

        Try
            ' The selection query is stored as data, split into select, from, where and order by
            ' parts under the name 'Traspaso Seguro de Vida'. If no row matches, the else branch
            ' at the end stops the run.
            select_cmd = "Select * from AUX_BUSQUEDA_COLEGIADOS_SQL WHERE consulta_nombre = 'Traspaso Seguro de Vida'"
            cmdTemporal = New SqlClient.SqlCommand(select_cmd, cn)
            setTemporal.Load(cmdTemporal.ExecuteReader())
            If setTemporal.Rows.Count > 0 Then
                'recorremos las consultas departamentalizadas y creamos el select, from where y order by
                For Each row1 In setTemporal.Rows
                    ' If several stored rows share the name, each overwrites these variables, so
                    ' the last row read supplies the query.
                    departe_select = row1("consulta_select")
                    departe_from = row1("consulta_from")
                    departe_where = row1("consulta_where")
                    departe_orderby = row1("consulta_orderby")
                    tipo = row1("tipo")
                Next
                setTemporal = Nothing
                cmdTemporal = Nothing
                select_cmd = ""
                ' The WHERE and ORDER BY clauses are appended only when their stored parts are
                ' non-empty. The final text is e.g. "SELECT a FROM b WHERE c ORDER BY d".
                sql2 = "SELECT " & departe_select & " FROM " & departe_from
                If departe_where <> "" Then
                    sql2 = sql2 & " WHERE " & departe_where

                End If
                If departe_orderby <> "" Then
                    sql2 = sql2 & " ORDER BY " & departe_orderby
                End If
                Dim mes As Integer
                Dim Mesesito As Boolean
                select_cmd = "Select * from Variables WHERE VNombre = 'FechaUltimaCuotaSeguroVida'"
                cmdTemporal = New SqlClient.SqlCommand
                setTemporal = New DataTable
                Mesesito = False
                cmdTemporal = New SqlClient.SqlCommand(select_cmd, cn)
                setTemporal.Load(cmdTemporal.ExecuteReader())
                For Each row1 In setTemporal.Rows
                    ' Only the month number is kept. If Variables has no such row, mes stays 0,
                    ' which never equals a real month, so the run proceeds without asking.
                    mes = Month(row1("VvalorF"))
                Next
                setTemporal = Nothing
                cmdTemporal = Nothing
                select_cmd = ""
                ' A repeat in the same calendar month needs the user to press OK. Cancel leaves
                ' Mesesito False and the Sub ends with nothing written.
                If mes <> Month(G_FechaServidor_S) Then
                    Mesesito = True
                Else
                    If MsgBox("Este mes ya se ha generado el traspaso del Seguro de Vida" + Microsoft.VisualBasic.Chr(13) + "" + Microsoft.VisualBasic.Chr(10) +
                    "Si desea volver a generarlo pulse ACEPTAR" + Microsoft.VisualBasic.Chr(13) + "" + Microsoft.VisualBasic.Chr(10) + "En caso contrario pulse CANCELAR para salir", MsgBoxStyle.OkCancel, "ADVERTENCIA") = MsgBoxResult.Ok Then
                        Mesesito = True
                    End If
                End If
                If Mesesito = True Then
                    ' The default concept names the current month through F_mes. The same text is
                    ' used on every invoice and heads the log file.
                    ConceptoFactura = InputBox("Concepto a utilizar en todas las facturas", "Seguro de Vida", "CUOTA SEGURO DE VIDA MES DE " + F_mes(Month(G_FechaServidor_S)))
                    ' Only "N" or "NO", in any case, excludes the invoices from model 347. A blank
                    ' answer, Cancel or any other text includes them.
                    Incluir347 = InputBox("Incluir en modelo 347? Escribir S o N", "Seguro de Vida Mod. 347", "S")
                    ' Cancelling or blanking the concept box returns an empty string, which skips
                    ' all generation even though the 347 prompt was already shown.
                    If Trim(ConceptoFactura) <> "" Then
                        '-----------------------------------------------------------------------
                        ' RECORREMOS EL SELECT DE DEPARTAMENTALIZADO
                        '------------------------------------------------------------------------------
                        FormularioOrigen.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        ' OpenMode.Output starts the log fresh with the concept line. Every later
                        ' write uses Append.
                        NuevLineaDC(NombreFicheroRemesa, ConceptoFactura + chr(13) & Chr(10), OpenMode.Output)

                        ' Numbering continues from the highest invoice number in this year's
                        ' table. For example, a maximum of 120 gives 121 as the first number. On
                        ' an empty table the result is DBNull, and both I8 and PrimerFactura stay
                        ' at 1.
                        select_cmd = "Select max(NUMFACT) from " & tabla_Fac_y_Rem
                        cmdTemporal = New SqlClient.SqlCommand
                        setTemporal = New DataTable
                        Dim cmdCount As New SqlClient.SqlCommand
                        Dim dt As New DataTable
                        Dim miDataSet As New DataSet
                        Dim miDataSet2 As New DataSet
                        Dim I8 As Integer = 1
                        Dim PrimerFactura As Integer = 1
                        Dim UltimaFactura As Integer = 1
                        Dim HayFactura As Integer = 0
                        Dim Total As Double = 0
                        Dim COBRO As Double = 0
                        Dim CuotaGACE As Double = 0
                        Dim minv As Double = 0
                        'TRAEMOS EL ULTIMO Nº DE FACTURA
                        cmdTemporal = New SqlClient.SqlCommand(select_cmd, cn)
                        setTemporal.Load(cmdTemporal.ExecuteReader())
                        For Each row1 In setTemporal.Rows
                            If Information.IsDBNull(row1.Item(0)) = False Then
                                I8 = row1.Item(0) + 1
                                PrimerFactura = I8
                            End If
                        Next
                        setTemporal = Nothing
                        cmdTemporal = Nothing
                        select_cmd = ""

                        ' All selected rows are loaded into dt before any insert. The loop reads
                        ' columns Cuota_Colegial, ccolegiado, Codigo, Nombre, Cuenta_Cargos,
                        ' NOREMESAR and tipo, so the stored query must return them.
                        cmdCount = New SqlClient.SqlCommand(sql2, cn)
                        dt.Load(cmdCount.ExecuteReader())
                        '-- CALCULAMOS GENERACION RECIBOS VENCIDOS Y COBRADOS 
                        '-------------------------------------------------------
                        Dim DAfact As New SqlClient.SqlDataAdapter("Select * from " & tabla_Fac_y_Rem & " WHERE 0>1", cn)
                        DAfact.Fill(miDataSet, tabla_Fac_y_Rem)
                        Dim dd As New SqlClient.SqlCommandBuilder(DAfact)
                        DAfact.InsertCommand = dd.GetInsertCommand
                        ' Remesas is prepared the same way: an empty schema-only table plus a
                        ' generated INSERT command.
                        Dim DAREm As New SqlClient.SqlDataAdapter("Select * from Remesas WHERE 0>1", cn)
                        DAREm.Fill(miDataSet2, "Remesas")
                        Dim DD2 As New SqlClient.SqlCommandBuilder(DAREm)
                        DAREm.InsertCommand = DD2.GetInsertCommand
                        Dim row3 As DataRow
                        Dim row4 As DataRow
                        ' Each selected row uses one number from I8, whether or not it produces an
                        ' invoice. row3 is cleared first so a row without an invoice never touches
                        ' the previous row's invoice.
                        For Each row1 In dt.Rows
                            row3 = Nothing
                            COBRO = 0
                            CuotaGACE = 0
                            If Information.IsDBNull(row1.Item("Cuota_Colegial")) = False Then
                                COBRO = row1.Item("Cuota_Colegial")
                            Else
                                COBRO = 0
                            End If

                            If COBRO > 0 Then
                                ' Rows.Add() with no arguments creates and attaches an empty row,
                                ' which the following assignments fill.
                                row3 = miDataSet.Tables(tabla_Fac_y_Rem).Rows.Add()
                                row3.Item("NumFact") = I8
                                row3.Item("CodColegiado") = row1.Item("ccolegiado")
                                row3.Item("Concepto") = ConceptoFactura
                                row3.Item("Importe") = CDbl(Format(row1.Item("Cuota_Colegial"), "####0.00"))
                                ' The fee is rounded to two decimals before being summed. For
                                ' example, 12.3456 becomes "12.35" and adds 12.35 to Total,
                                ' matching the stored Importe.
                                COBRO = Format(row1.Item("Cuota_Colegial"), "####0.00")
                                Total = Total + COBRO
                                row3.Item("Fecha") = G_FechaServidor_S
                                row3.Item("FVCformapago") = "Pendiente"
                                row3.Item("RemesaElectronica") = 0
                                IncluirFactura = False
                                error_ = "CUENTA IBAN INCORRECTA"
                                ' A direct debit is set up only when Cuenta_Cargos is exactly 24
                                ' characters, the length of a Spanish IBAN without spaces.
                                ' Otherwise the invoice stays "Pendiente", and error_ explains why
                                ' in the log.
                                If Information.IsDBNull(row1.Item("Cuenta_Cargos")) = False Then
                                    If Len(row1.Item("Cuenta_Cargos")) = 24 Then
                                        row3.Item("FVCformapago") = "Cargo en cuenta: " & row1.Item("Cuenta_Cargos")
                                        row3.Item("RemesaElectronica") = 1
                                        IncluirFactura = True
                                        error_ = ""
                                    End If
                                End If
                                ' NOREMESAR is checked after the account, so it overrides a valid
                                ' IBAN. It returns the invoice to "Pendiente" with no remittance.
                                If Information.IsDBNull(row1.Item("NOREMESAR")) = False Then
                                    If row1.Item("NOREMESAR") Then
                                        row3.Item("FVCformapago") = "Pendiente"
                                        row3.Item("RemesaElectronica") = 0
                                        IncluirFactura = False
                                        error_ = "Tiene activado en su ficha NO REMESAR"
                                    End If
                                End If
                                row3.Item("Pagado") = False
                                row3.Item("FVCcuentaContable") = "7590000102"
                                row3.Item("iva") = 0
                                row3.Item("NumContrato") = 0
                                row3.Item("Irpf") = 0
                                row3.Item("FVCPCclave") = 0
                                row3.Item("FVCcontabilizada") = False
                                row3.Item("FVCCliente") = 0
                                row3.Item("FVCSubcuenta") = 0
                                row3.Item("FVCAbono") = False
                                row3.Item("FVCDirectaconMusaat") = 0
                                row3.Item("NumFactcompleto") = "S(" & Year(G_FechaServidor_S) & ")-"
                                row3.Item("RefContabilidad") = "S"
                                ' The 347 answer is compared on every row, but it was fixed once
                                ' at the prompt, so every invoice in the run gets the same value.
                                If UCase(Incluir347) = "N" Or UCase(Incluir347) = "NO" Then
                                    row3.Item("incluir347") = False
                                Else
                                    row3.Item("incluir347") = True
                                End If

                            End If
                            ' minv carries the rounded fee into the remittance decision, and zero
                            ' blocks the collection entry.
                            minv = COBRO

                            ' A zero amount never produces a collection entry. Any invoice row
                            ' from this iteration has its payment text cleared.
                            If minv = 0 Then
                                IncluirFactura = False
                                If row3 IsNot Nothing Then
                                    row3.Item("FVCformapago") = ""
                                End If
                            End If
                            ' A Remesas row is linked to its invoice through RclaveFactura = I8,
                            ' the same number just given to NumFact.
                            If IncluirFactura = True Then
                                row4 = miDataSet2.Tables("Remesas").Rows.Add()
                                row4.Item("RclaveFactura") = I8
                                row4.Item("RtipoOrigen") = "COBRO"
                                row4.Item("Rimporte") = CDbl(Format(minv, "####0.00"))
                                row4.Item("Rorigen") = row1.Item("ccolegiado")
                                row4.Item("Rorigenoficial") = row1.Item("Codigo")
                                row4.Item("Rfechacreacion") = G_FechaServidor_S
                                row4.Item("rlinea") = tabla_Fac_y_Rem
                                row4.Item("rformapago") = "Cargo Cuenta Bancaria"
                                row4.Item("rremesaelectronica") = 1
                                row4.Item("rnumremesa") = 0
                                row4.Item("rnum_vencimiento") = 1
                                row4.Item("abono") = 0
                                row4.Item("rpagado") = 0
                                row4.Item("rcuentasalida") = "COLEGIO1"
                                ' The collection concept joins the year prefix, the invoice
                                ' number, "/1" matching rnum_vencimiento, and the invoice concept.
                                ' For invoice 121 with concept X this gives "S(<year>)-121/1 X".
                                row4.Item("rconcepto1") = "S(" & Year(G_FechaServidor_S) & ")-" & I8 & "/1 " & ConceptoFactura
                                row4.Item("Rcobrocontabilizado") = 0
                                row4.Item("RPendiente") = False
                                row4.Item("Rconceptos") = 0
                                row4.Item("RDevolucionPendiente") = False
                                row4.Item("Rcliente") = 0
                            Else
                                ' Every row that gets no collection entry is logged here with its
                                ' number, the reason in error_, and the member's Codigo and
                                ' Nombre. This includes rows that created no invoice at all.
                                NuevLineaDC(NombreFicheroRemesa, "Fact. " + CStr(I8) + " sin COBRO, " + error_ + " Colegiado: " & row1.Item("Codigo") & " - " & row1.Item("Nombre"), OpenMode.Append)

                            End If
                            ' The increment happens for every row, so numbers of zero-fee rows
                            ' leave gaps between the invoices actually stored. HayFactura counts
                            ' those rows too.
                            I8 = I8 + 1
                            HayFactura = HayFactura + 1
                            ' Re-rounding the running total on each pass keeps it at two decimals
                            ' for the summary line.
                            Total = Format(Total, "####0.00")
                            ' The tipo counters cover every selected row, including zero-fee ones.
                            ' A row whose tipo is DBNull is counted in none of the four.
                            If Information.IsDBNull(row1.Item("tipo")) = False Then
                                Select Case UCase(row1.Item("tipo"))
                                    Case "RESIDENTE"
                                        I1 = I1 + 1
                                    Case "NO RESIDENTE"
                                        I2 = I2 + 1
                                    Case "SOCIEDAD", "SOCIEDADES"
                                        I3 = I3 + 1
                                    Case Else
                                        I4 = I4 + 1
                                End Select
                            End If

                        Next

                        ' Nothing reaches the database until the loop has finished. The invoices
                        ' are inserted first, then the collection rows. An exception inside the
                        ' loop skips both Updates.
                        DAfact.Update(miDataSet, tabla_Fac_y_Rem)
                        DAREm.Update(miDataSet2, "Remesas")
                        ' I8 already points one past the last number used, so subtracting 1 gives
                        ' the last number used. For example, 121 as the first number and 5 rows
                        ' give 126 here and a last number of 125.
                        UltimaFactura = I8 - 1
                        dt = Nothing
                        cmdCount = Nothing
                        select_cmd = ""
                        ' The summary reports the first and last number used, the row count and
                        ' the rounded total. The total only includes positive fees.
                        NuevLineaDC(NombreFicheroRemesa, Chr(13) + Chr(10) + "----------------RESUMEN-----------------" + Chr(13) + Chr(10) + "Nº Primera Factura " & PrimerFactura & Chr(13) + Chr(10) + "Nº Ultima Factura " & UltimaFactura & Chr(13) + Chr(10) + "Se traspasaron " & HayFactura & " facturas. " + _
                        Chr(13) + Chr(10) + "Con un total de " & Total & " €.", OpenMode.Append)


                        ' The four counters match the Select Case on tipo. "SOCIEDAD" and
                        ' "SOCIEDADES" share one line, and any other non-null value falls into
                        ' OTROS.
                        NuevLineaDC(NombreFicheroRemesa, Chr(13) + Chr(10) + "----------------------------------------" + Chr(13) + Chr(10) + "RESIDENTES: " & I1 & Chr(13) + Chr(10) + "NO RESIDENTES: " & I2 & Chr(13) + Chr(10) +
                                    "SOCIEDADES: " & I3 & Chr(13) + Chr(10) + "OTROS: " & I4, OpenMode.Append)

                        LanzarSQL("UPDATE Variables SET VvalorF ='" & G_FechaServidor_S & "' WHERE VNombre = 'FechaUltimaCuotaSeguroVida'", "cn")

                        ' The log file's path is passed to explorer.exe, which opens it for
                        ' review.
                        System.Diagnostics.Process.Start("explorer.exe", NombreFicheroRemesa)
                    End If
                End If

            Else
                ' Without the stored query no data is read or written and the log holds nothing
                ' from this run.
                MsgBox("Es necesaria la consulta Traspaso Seguro de Vida. Consulte al administrador", MsgBoxStyle.Information, "ERROR")
            End If
            setTemporal = Nothing
            cmdTemporal = Nothing
        Catch ex As Exception
            ' Any failure after the log cleanup ends here. The user is shown a generic message and
            ' ex.Message is recorded through AlmacenarERROR.
            MsgBox("Incidencia encontrada no se pudo continuar con el Traspaso Seguro de Vida. Consulte al administrador.")
            AlmacenarERROR("Incidencia-271-5", ex.Message, "Procesar disco Traspaso Seguro de Vida", False)
        End Try
        ' This runs after both the success and the error paths, because the Catch does not
        ' rethrow, so the wait cursor is always reset.
        FormularioOrigen.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

End Module

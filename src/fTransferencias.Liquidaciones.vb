' Turns pending liquidation invoices into bank transfer rows for colegiados and lets the form
' clear its second grid or start other transfer routines. Check_Liquidaciones builds one query
' over the yearly FACTLIQUIDACION tables and works out, for each invoice, the net amount owed to
' the colegiado. It finds the colegiado's account, checks it with ComprobarIBAN, inserts a row
' into Transferencias and then flags the source invoice so the next run skips it. Everything runs
' on the shared connection cn and uses the globals G_FechaServidor_S and G_nickColegio. Failures
' are logged through AlmacenarERROR instead of being raised.
Imports ClosedXML.Excel
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class fTransferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The final summary message is outside the Try, so it appears even after an exception; its
    ''' count then covers only the invoices handled before the failure. StrError keeps only the last
    ''' warning, because each new warning overwrites the previous one.
    ''' </summary>
    Private Sub Check_Liquidaciones()
        Dim Cmd As New SqlCommand
        Dim Cmd2 As New SqlCommand
        Dim Cmd3 As New SqlCommand
        Dim dt As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable
        Dim cont As Integer
        Dim contI As Integer
        Dim i As Integer
        Dim da As SqlDataAdapter
        Dim ds As New DataSet
        Dim importe As Double
        Dim IMPORTE_IRFP As Double
        Dim ImportePagadoColegiado As Double
        Dim CC_BANCO As String
        Dim sql As String
        Dim sql_F1 As String
        Dim sql_Col As String
        Dim newRow As DataRow
        Dim StrError As String = ""
        Try
            sql_F1 = ""
            sql_Col = ""
            sql = ""
            ImportePagadoColegiado = 0
            StrError = ""
            importe = 0
            IMPORTE_IRFP = 0
            cont = 0
            contI = 0
            Dim Reply3 As Object
            Reply3 = MsgBox("Se procederá a traspasar todas las facturas pendientes de liquidar " + vbCrLf + "entre los CLIENTES Y COLEGIADOS", MsgBoxStyle.OkCancel, "GESCOAAT")
            ' Cancelling returns before any database access, so nothing is read or written.
            If Reply3 <> MsgBoxResult.Ok Then
                Exit Sub
            End If
            ' Fallback query on the current server year's table. It selects invoices never
            ' transferred (flag 0, pending NULL) and electronic ones still awaiting remittance
            ' (flag 1, pending 1). The literal TABLA column carries the source table name for the
            ' later UPDATEs and the series prefix.
            sql = "select *,'FACTLIQUIDACION" & Year(G_FechaServidor_S) & "' AS TABLA from FACTLIQUIDACION" & Year(G_FechaServidor_S) & " where (FLTransferenciaElectronica = 0 AND PENDIENTEREMESAR IS NULL) OR (FLTransferenciaElectronica = 1 AND PENDIENTEREMESAR =1) "
            Dim sqlTABLAS As String
            Dim sql_PP_Tablas As String
            Try
                sqlTABLAS = ""
                sql_PP_Tablas = ""
                Cmd3 = New SqlCommand("select * from _adm_facturaciontablas where tablafacturasreal like 'FACTLIQUIDACION%'", cn)
                dt3.Load(Cmd3.ExecuteReader)
                For Each Dw As DataRow In dt3.Rows
                    If Not IsDBNull(Dw("tablafacturasreal")) Then
                        ' Only tables whose exercise is later than 2014 join the union; rows with
                        ' no real table name are skipped.
                        If Dw("ejercicio") > "2014" Then
                            ' sql_PP_Tablas is empty for the first table and " UNION " afterwards,
                            ' so the separator only ever falls between two complete SELECTs.
                            ' Because each SELECT adds its own TABLA value, UNION can only merge
                            ' identical rows from the same table.
                            sqlTABLAS = sqlTABLAS & sql_PP_Tablas & "select *,'" & Dw("tablafacturasreal") & "' AS TABLA from " & Dw("tablafacturasreal") & " where (FLTransferenciaElectronica = 0 AND PENDIENTEREMESAR IS NULL) OR (FLTransferenciaElectronica = 1 AND PENDIENTEREMESAR =1) "
                            sql_PP_Tablas = " UNION "
                        End If
                    End If
                Next
                Cmd3 = Nothing
                dt3 = Nothing
            Catch ex As Exception
                ' Each SELECT is appended whole, so after a failure here the query goes on with
                ' the tables added so far. If none were added, it uses the single-year query.
                AlmacenarERROR("Incidencia-320-1", ex.Message, "fTransferencias - Check_Liquidaciones", False)
            End Try


            ' With no qualifying rows in _adm_facturaciontablas, the current-year query from above
            ' is used unchanged.
            If Not sqlTABLAS = "" Then sql = sqlTABLAS
            Cmd = New SqlCommand(sql, cn)
            dt.Load(Cmd.ExecuteReader)
            cont = 0
            For Each Dw As DataRow In dt.Rows
                Dim IMPORTE1 As Double = 0, IMPORTE2 As Double = 0, IMPORTE3 As Double = 0, IMPORTE4 As Double = 0, IMPORTE5 As Double = 0
                Dim PORCENIVA, HONORARIOS As Double

                ' The same test repeats for all five quantities: a NULL or blank cell counts as
                ' zero, and otherwise the value is converted to Double.
                If IsDBNull(Dw("FLCantidad1")) OrElse Trim(Dw("FLCantidad1")) = "" Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then IMPORTE1 = Dw("FLCantidad1")

                If IsDBNull(Dw("FLCantidad2")) OrElse Trim(Dw("FLCantidad2")) = "" Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then IMPORTE2 = Dw("FLCantidad2")
                If IsDBNull(Dw("FLCantidad3")) OrElse Trim(Dw("FLCantidad3")) = "" Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then IMPORTE3 = Dw("FLCantidad3")

                If IsDBNull(Dw("FLCantidad4")) OrElse Trim(Dw("FLCantidad4")) = "" Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then IMPORTE4 = Dw("FLCantidad4")
                If IsDBNull(Dw("FLCantidad5")) OrElse Trim(Dw("FLCantidad5")) = "" Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then IMPORTE5 = Dw("FLCantidad5")

                ' Invoice base is the sum of the five quantities, e.g. 100 + 50 = 150.
                importe = Math.Round(IMPORTE1 + IMPORTE2 + IMPORTE3 + IMPORTE4 + IMPORTE5, 2)
                PORCENIVA = 0
                HONORARIOS = 0
                If IsDBNull(Dw("FLIVA")) OrElse Trim(Dw("FLIVA")) = "" Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then PORCENIVA = Dw("FLIVA")

                ' VAT is rounded separately before being added, e.g. 150 at 21% gives 31.5, so
                ' importe = 181.5.
                importe = Math.Round(importe + Math.Round(importe * PORCENIVA / 100, 2), 2)

                If IsDBNull(Dw("FLhonorarios")) OrElse Trim(Dw("FLhonorarios")) = "" Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then HONORARIOS = Dw("FLhonorarios")
                ' Fees plus VAT at the same percentage, e.g. 1000 at 21% gives 1210.
                ImportePagadoColegiado = Math.Round(HONORARIOS + Math.Round(HONORARIOS * PORCENIVA / 100, 2), 2)
                IMPORTE_IRFP = 0

                ' IRPF is withheld only when FLllevairpf is present and True; a NULL, blank or
                ' False value leaves IMPORTE_IRFP at 0.
                If IsDBNull(Dw("FLllevairpf")) OrElse Trim(Dw("FLllevairpf")) = "" OrElse Not Dw("FLllevairpf") = True Then
                    i = 0
                Else
                    i = 1
                End If
                If i <> 0 Then
                    ' Withholding is taken on the fees without VAT, e.g. 1000 at 15% = 150,
                    ' leaving 1210 − 150 = 1060.
                    IMPORTE_IRFP = Math.Round((Dw("FLhonorarios") * Dw("FLPORCENTAJEIRPF")) / 100, 2)
                    ImportePagadoColegiado = Math.Round(ImportePagadoColegiado - IMPORTE_IRFP, 2)
                End If


                ' The invoice total is subtracted, e.g. 1060 − 181.5 = 878.5. The result can be
                ' negative; only an exact zero is rejected below.
                ImportePagadoColegiado = Math.Round(ImportePagadoColegiado - importe, 2)

                ' A zero net amount produces no transfer. The user is warned and the invoice stays
                ' pending, so it is picked up again next run.
                If Not ImportePagadoColegiado = 0 Then

                    sql_Col = "select * from COLEGIADOS where CColegiado = @CColegiado"
                    Cmd2 = New SqlCommand
                    dt2 = New DataTable
                    Cmd2 = New SqlCommand(sql_Col, cn)
                    Cmd2.Parameters.AddWithValue("@CColegiado", Dw("FLCodColegiado"))
                    dt2.Load(Cmd2.ExecuteReader)
                    ' If no colegiado matches, the invoice is skipped silently and stays pending.
                    ' Several matching rows would each produce their own transfer.
                    If dt2.Rows.Count > 0 Then
                        For Each Dw2 As DataRow In dt2.Rows
                            CC_BANCO = Nothing
                            If IsDBNull(Dw2("CCABONOS")) OrElse Trim(Dw2("CCABONOS")) = "" Then
                                i = 0
                            Else
                                i = 1
                            End If
                            If i <> 0 Then CC_BANCO = Dw2("CCABONOS")

                            ' A blank CCABONOS reaches ComprobarIBAN as Nothing. Only the exact
                            ' reply "OK" lets the transfer be created.
                            Dim RESPUESTA_IBAN As String = ComprobarIBAN(CC_BANCO)
                            If RESPUESTA_IBAN = "OK" Then
                                ' The false condition returns no rows, only the table's schema, so
                                ' the adapter and command builder learn the columns. ds is reused
                                ' across invoices; Update inserts just the newly added row,
                                ' because rows already sent are accepted after each Update.
                                sql_F1 = "select * from Transferencias where 1<0"
                                da = New SqlDataAdapter(sql_F1, cn)
                                da.Fill(ds, "Transferencias")
                                Dim cb As New SqlCommandBuilder(da)
                                da.InsertCommand = cb.GetInsertCommand


                                ' The series is the last four characters of the table name, e.g.
                                ' FACTLIQUIDACION2016 gives "2016".
                                Dim SERIE_FACT As String = Strings.Right(Dw("TABLA"), 4)


                                newRow = ds.Tables("Transferencias").Rows.Add()
                                If IsDBNull(Dw2("NOMBRE")) OrElse Trim(Dw2("NOMBRE")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TNombre") = Dw2("NOMBRE")
                                If IsDBNull(Dw2("DNI")) OrElse Trim(Dw2("DNI")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TNIF") = Dw2("DNI")
                                If IsDBNull(Dw2("Direccion")) OrElse Trim(Dw2("Direccion")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TDireccion") = Dw2("Direccion")
                                If IsDBNull(Dw2("Provincia")) OrElse Trim(Dw2("Provincia")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TProvincia") = Dw2("Provincia")
                                If IsDBNull(Dw2("Poblacion")) OrElse Trim(Dw2("Poblacion")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TPoblacion") = Dw2("Poblacion")
                                If IsDBNull(Dw2("CP")) OrElse Trim(Dw2("CP")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TCP") = Dw2("CP")
                                If IsDBNull(Dw2("CCABONOS")) OrElse Trim(Dw2("CCABONOS")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TCC") = Dw2("CCABONOS")
                                newRow("TFecha") = G_FechaServidor_S
                                If IsDBNull(Dw2("cColegiadoOficial")) OrElse Trim(Dw2("cColegiadoOficial")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TCodigo") = Dw2("cColegiadoOficial")
                                ' A concept is written only when both the invoice number and the
                                ' concept text exist, e.g. "L-(2016/123) " followed by the first
                                ' 25 characters of FLConcepto.
                                If IsDBNull(Dw("FLNumfact")) OrElse Trim(Dw("FLNumfact")) = "" OrElse IsDBNull(Dw("FLConcepto")) OrElse Trim(Dw("FLConcepto")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If

                                If i <> 0 Then newRow("TConcepto") = "L-(" & SERIE_FACT & "/" & Dw("FLNumfact") & ") " & Mid(Dw("FLConcepto"), 1, 25)
                                newRow("TImporte") = ImportePagadoColegiado
                                If IsDBNull(Dw("FLNumfact")) OrElse Trim(Dw("FLNumfact")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TNumfact") = Dw("FLNumfact")
                                newRow("TNumfactTabla") = Dw("TABLA")
                                If IsDBNull(Dw("FLCodColegiado")) OrElse Trim(Dw("FLCodColegiado")) = "" Then
                                    i = 0
                                Else
                                    i = 1
                                End If
                                If i <> 0 Then newRow("TCCOLEGIADO") = Dw("FLCodColegiado")
                                newRow("TCCColegiado") = 0
                                newRow("TREMESADO") = 0
                                newRow("TEmpresa") = G_nickColegio

                                ' The transfer row is inserted before the source invoice is
                                ' flagged.
                                da.Update(ds, "Transferencias")


                                ' After these two updates the invoice has flag 1 and pending 0,
                                ' which matches neither branch of the selection query, so it is
                                ' not transferred twice.
                                LanzarSQL("UPDATE " & Dw("TABLA") & " SET FLTransferenciaElectronica = 1 WHERE flclave = " & Dw("flclave"), "cn")
                                LanzarSQL("UPDATE " & Dw("TABLA") & " SET PENDIENTEREMESAR = 0 WHERE flclave = " & Dw("flclave"), "cn")
                                ' cont counts inserted transfers, not invoices, so one invoice
                                ' matched by several colegiado rows counts more than once.
                                cont = cont + 1
                            Else
                                ' With an invalid account the invoice is left untouched and
                                ' remains pending for a later run once the account is corrected.
                                MsgBox("El número de cuenta del Colegiado Nº " & Dw2("cColegiadoOficial") & " es erroneo corrijalo y vuelva a intentarlo", MsgBoxStyle.Information, "AVISO")
                                StrError = "Revise la información del colegiado Nº: " & Dw2("cColegiadoOficial") & ", no se ha incluido en la Transferencia"
                            End If
                        Next
                    End If
                    Cmd2 = Nothing
                    dt2 = Nothing
                Else
                    ' A message appears for each such invoice, while StrError keeps only the
                    ' latest colegiado code.
                    MsgBox("No se ha especificado ninguna catidad a Liquidar de la Liquidación Nº " & Dw("FLNumfact") & "." & vbCrLf & "Porfavor compruebelo y vuelva a intentarlo", MsgBoxStyle.Information, "AVISO")
                    StrError = "Revise la información del colegiado Nº: " & Dw("FLCodColegiado") & ", no se ha incluido en la Transferencia"
                End If

            Next

            Cmd = Nothing
            dt = Nothing
        Catch ex As Exception
            ' An exception ends the whole loop. Invoices processed before it keep their inserted
            ' transfers and flags.
            AlmacenarERROR("Incidencia-320-2", ex.Message, "fTransferencias - Check_Liquidaciones", False)
        End Try


        MsgBox("Proceso terminado, Liquidaciones TRASPASADAS = " & cont & vbCrLf & StrError, vbInformation, "Transferencias")

    End Sub
    ''' <summary>
    ''' Empties DataGridView2; any error is logged rather than shown.
    ''' </summary>
    Public Sub LimpiarDataG2()
        Try
            DataGridView2.Rows.Clear()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-mario", ex.Message, "fTransferencias - LimpiarDataG2", False)
        End Try
    End Sub

    ''' <summary>
    ''' The menu item delegates to the FACTVARIOSCUOTA invoice transfer routine.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Traspaso_Facturas_FACTVARIOSCUOTA()
    End Sub

    ''' <summary>
    ''' The Excel button delegates to TransferenciasExcel.
    ''' </summary>
    Private Sub CmdExcel_Click(sender As Object, e As EventArgs) Handles CmdExcel.Click
        TransferenciasExcel()
    End Sub
End Class

' Builds an Excel transfer remittance sheet from the transfers selected in DataGridView2 and opens
' it in Excel for the user. TransferenciasExcel first picks a template from the first row's
' TEMPRESA and starts Excel through late-bound COM. For each selected row it then loads the
' Transferencias records with that TClave, looks up the beneficiary account, and writes two sheet
' rows per record before adding a summed total. The shared connection cn must be open before the
' method runs, and errors are logged rather than shown.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml

Partial Public Class fTransferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the sheet on screen without saving it; the user keeps the open Excel instance, and an
    ''' error closes it through CerrarExcel.
    ''' </summary>
    Sub TransferenciasExcel()

        Dim MdMsgCadena As String = ""
        Dim CmdXX As New SqlClient.SqlCommand
        Dim CMD As New SqlClient.SqlCommand

        Dim dtTransacciones As New DataTable
        Dim dtCuenta As New DataTable

        Dim xServicio As String = ""
        Dim ovSeleccion As String = ""
        ' Holds the Excel instance outside the Try block so the Catch handler can close it after a
        ' partial build.
        Dim xlRemesas As Object = Nothing

        Try
            If DataGridView2.Rows.Count > 0 Then
                With DataGridView2
                    For Each row As DataGridViewRow In .Rows
                        ' ovSeleccion takes the first row's company, and each later row is
                        ' compared against it; a differing row only shows a warning, so the export
                        ' still goes ahead with the first row's template.
                        If ovSeleccion <> "" Then
                            If ovSeleccion = row.Cells.Item("TEMPRESA").Value Then
                            Else
                                MsgBox("Atención las liquidaciones pertenecen a empresas distintas")
                            End If

                        Else
                            ovSeleccion = row.Cells.Item("TEMPRESA").Value
                        End If
                    Next

                End With
                ' The template follows the first company: APA or AGENCIA selects the agency file,
                ' FUN or FUNDACION the foundation file, and any other value the college file.
                Select Case UCase(ovSeleccion)
                    Case "APA", "AGENCIA"
                        MdMsgCadena = funcionesGenerales.CopiaPlantilla(variables.G_PathReportsNET + "remesas_plant_a4_ver_Agencia.xlsx", "xlsx")
                    Case "FUN", "FUNDACION"
                        MdMsgCadena = funcionesGenerales.CopiaPlantilla(variables.G_PathReportsNET + "remesas_plant_a4_ver_Fundacion.xlsx", "xlsx")
                    Case Else
                        MdMsgCadena = funcionesGenerales.CopiaPlantilla(variables.G_PathReportsNET + "remesas_plant_a4_ver_Colegio.xlsx", "xlsx")
                End Select

            End If
            If DataGridView2.Rows.Count > 0 Then


                Dim objApp_Remesas As Object
                Dim objLibro_Remesas As Object
                Dim objHoja_Remesas As Object


                objApp_Remesas = CreateObject("Excel.Application")
                xlRemesas = objApp_Remesas
                ' Workbooks.Add opens a new workbook based on the path returned by CopiaPlantilla,
                ' so the template file on disk is not written to.
                objLibro_Remesas = objApp_Remesas.Workbooks.Add(MdMsgCadena)
                objHoja_Remesas = objLibro_Remesas.ActiveSheet

                ' n is the next sheet row to write, and data starts at row 5 below the template
                ' header.
                Dim n As Integer = 5


                ' For Badajoz an instruction paragraph goes into row 3, so data moves down to row
                ' 7 to leave room for it.
                Select Case UCase(variables.G_ProvinciaColegio)
                    Case "BADAJOZ"
                        'agregamos la remesa
                        objApp_Remesas.Cells(3, 1) = "Les rogamos que con cargo a nuestra cuenta corriente nº -ES00 0000 0000 0000 0000 0000- del Banco: BANCO CAIXA GENERAL y número remesa: Efectuen " _
                                                     & " las transferencias que a continuación les detallamos:"
                        n = 7
                End Select


                For Each row As DataGridViewRow In DataGridView2.Rows
                    CmdXX = New SqlClient.SqlCommand
                    dtTransacciones = New DataTable
                    ' Runs one query per selected grid row, and the grid's tclave cell is the key,
                    ' so a key that matches several records writes each of them.
                    CmdXX = New SqlClient.SqlCommand("SELECT * from Transferencias where TClave = @TClave", cn)
                    CmdXX.Parameters.AddWithValue("@TClave", row.Cells.Item("tclave").Value)

                    dtTransacciones.Load(CmdXX.ExecuteReader)

                    ' Each record takes two rows: row n holds date, code, name, NIF, account and
                    ' amount, and row n+1 holds the joined concept text.
                    For Each rowD As DataRow In dtTransacciones.Rows

                        objApp_Remesas.Cells(n, 1) = rowD.Item("TFecha")
                        objApp_Remesas.Cells(n, 2) = rowD.Item("TCodigo")
                        objApp_Remesas.Cells(n, 3) = rowD.Item("TNombre")
                        objApp_Remesas.Cells(n, 4) = rowD.Item("TNIF")
                        Dim xCmd As String = ""
                        Dim xCuenta As String = ""
                        Dim xValor As Object = Nothing

                        ' Account lookup order for members: an explicit client code, then an
                        ' explicit member code, then a code read from TCodigo; records not flagged
                        ' as member use their own tCC field.
                        If Not IsDBNull(rowD.Item("TCCColegiado")) AndAlso rowD.Item("TCCColegiado") Then
                            ' es colegiado la transferencia
                            If Not IsDBNull(rowD.Item("TCCliente")) AndAlso Trim(rowD.Item("TCCliente")) <> "" Then
                                ' es colegiado y le hacemos transf a un cliente
                                xCmd = "SELECT CCAbonos FROM CLIENTES WHERE CCLIENTE=@Codigo"
                                xValor = rowD.Item("TCCliente")
                                xCuenta = "Cliente"
                            Else
                                If Not IsDBNull(rowD.Item("TCColegiado")) AndAlso Trim(rowD.Item("TCColegiado")) <> "" Then
                                    xCmd = "SELECT CCAbonos FROM COLEGIADOS WHERE CCOLEGIADO=@Codigo"
                                    xValor = rowD.Item("TCColegiado")
                                    xCuenta = "Colegiado"
                                Else
                                    ' es que es cliente
                                    If UCase(Mid(rowD.Item("TCodigo").ToString(), 1, 7)) = "CLIENTE" Then
                                        xCmd = "SELECT CCAbonos FROM CLIENTES WHERE CCLIENTE=@Codigo"
                                        xValor = Mid(rowD.Item("TCodigo"), 8)
                                        xCuenta = "Cliente"
                                    Else
                                        xCmd = "SELECT CCAbonos FROM COLEGIADOS WHERE CCOLEGIADOoficial=@Codigo"
                                        xValor = rowD.Item("TCodigo")
                                        xCuenta = "Colegiado"
                                    End If

                                End If
                            End If
                            CMD = New SqlClient.SqlCommand(xCmd, cn)
                            CMD.Parameters.AddWithValue("@Codigo", xValor)
                            dtCuenta = New DataTable
                            dtCuenta.Load(CMD.ExecuteReader)
                            ' If several account rows come back, the last one written to column 5
                            ' is kept; no rows leave the account cell blank.
                            If dtCuenta.Rows.Count > 0 Then
                                For Each rowDC As DataRow In dtCuenta.Rows
                                    objApp_Remesas.Cells(n, 5) = rowDC.Item("CCAbonos")
                                Next
                            Else

                            End If
                        Else
                            ' detectar que puede ser un cliente-particular
                            If Not IsDBNull(rowD.Item("tCC")) AndAlso Trim(rowD.Item("tCC")) <> "" Then
                                objApp_Remesas.Cells(n, 5) = rowD.Item("tCC")
                            Else
                            End If
                        End If

                        ' Format rounds the amount to two decimals before it is turned back into a
                        ' Double, so 5.678 is stored as 5.68.
                        Dim Importe As Double = Format(rowD.Item("TImporte"), "##00.00")
                        objApp_Remesas.Cells(n, 6) = Importe
                        objApp_Remesas.Cells(n, 6).NumberFormat = "#,##0.00"

                        ' The four concept fields are joined in order with no separator, and blank
                        ' or null parts are skipped.
                        Dim mConcepto As String = ""
                        If Not IsDBNull(rowD.Item("TConcepto")) AndAlso Trim(rowD.Item("TConcepto")) <> "" Then
                            mConcepto = rowD.Item("TConcepto")
                        Else
                        End If
                        If Not IsDBNull(rowD.Item("TConcepto2")) AndAlso Trim(rowD.Item("TConcepto2")) <> "" Then
                            mConcepto = mConcepto & rowD.Item("TConcepto2")
                        End If
                        If Not IsDBNull(rowD.Item("TConcepto3")) AndAlso Trim(rowD.Item("TConcepto3")) <> "" Then
                            mConcepto = mConcepto & rowD.Item("TConcepto3")
                        End If
                        If Not IsDBNull(rowD.Item("TConcepto4")) AndAlso Trim(rowD.Item("TConcepto4")) <> "" Then
                            mConcepto = mConcepto & rowD.Item("TConcepto4")
                        End If

                        objApp_Remesas.Cells(n + 1, 1) = mConcepto

                        objApp_Remesas.Range("A" & n & ":F" & n).Font.Size = 9
                        objApp_Remesas.Range("A" & n & ":F" & n).Font.Name = "Arial"

                        objApp_Remesas.Range("A" & n + 1 & ":E" & n + 1).HorizontalAlignment = 2
                        objApp_Remesas.Range("A" & n + 1 & ":F" & n + 1).Interior.ColorIndex = 34
                        objApp_Remesas.Range("A" & n + 1 & ":F" & n + 1).Font.Size = 8
                        ' Only the first concept field's length decides the taller row, so a long
                        ' text made up of the later concept fields keeps the default height.
                        If Len(rowD.Item("TConcepto")) > 97 Then
                            objApp_Remesas.Range("A" & n + 1 & ":F" & n + 1).RowHeight = 25.5
                        End If

                        ' Moves past both the data row and the concept row of this record.
                        n = n + 2
                    Next
                Next


                ' After the loop n sits two rows below the last data row, so the total goes one
                ' row lower. With two records starting at row 5, data is in rows 5 and 7, n ends
                ' at 9, and the total is at row 10.
                objApp_Remesas.Cells(n + 1, 5).Font.Bold = True
                objApp_Remesas.Cells(n + 1, 5).HorizontalAlignment = 4
                objApp_Remesas.Cells(n + 1, 5) = "Total Transferido = "

                objApp_Remesas.Cells(n + 1, 6).Font.Bold = True
                objApp_Remesas.Cells(n + 1, 6).HorizontalAlignment = 4
                ' The sum runs from F1 to the last data row, n-2; concept rows contain nothing in
                ' column F.
                objApp_Remesas.Cells(n + 1, 6).Formula = "=SUM(F1:F" & n - 2 & ")"
                objApp_Remesas.Cells(n + 1, 6).NumberFormat = "#,##0.00"

                ' Making Excel visible hands the unsaved workbook to the user; nothing here saves
                ' or releases it on success.
                objApp_Remesas.Visible = True


            Else
                '----------------------------------------------------------
                MsgBox("Debe seleccionar previamente las transacciones", MsgBoxStyle.Information)
            End If


        Catch ex As Exception
            ' The exception is not rethrown. An Excel instance that was already started is
            ' closed without saving.
            funcionesGenerales.AlmacenarERROR("Incidencia-soporte", ex.Message, "fTransferencias - TransferenciasExcel", False)
            CerrarExcel(xlRemesas)
        End Try
    End Sub

    ''' <summary>
    ''' Menu handler that only forwards to CrearDisco.
    ''' </summary>
    Private Sub CrearDiscoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CrearDiscoToolStripMenuItem.Click
        CrearDisco()
    End Sub
End Class

' Turns the transfers picked on this form into a remittance dataset and passes it to the
' TransferenciasSepa dialog. Double-clicking a row of DataGridView1 opens that transfer for
' editing, and Button4 copies the selected rows into DataGridView2 without repeating keys.
' CrearDisco checks that the rows in DataGridView2 share one company, then calls
' VolcarRemesas_Generica. That method rebuilds DS_Generica through CargarEstructura, fills one
' newRegistroAux row per TRANSFERENCIAS record and imports only the rows that pass validation. If
' any row fails, the collected messages go to Errores.txt and the folder is opened instead of the
' dialog.
Imports System.Data.SqlClient
Imports System



Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML.Excel


Partial Public Class fTransferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Double-clicking the column header gives e.RowIndex -1, so Rows(e.RowIndex) throws and the
    ''' exception is only logged.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Try
            Dim NT As fNuevaTransferencia = New fNuevaTransferencia
            Dim MiFila As DataGridViewRow
            MiFila = DataGridView1.Rows(e.RowIndex)
            NT.nTransferencia = MiFila.Cells("tclave").Value
            NT.Nuevo = False
            ' The dialog is marked as an edit (Nuevo False) and loaded from the row's tclave
            ' before it is shown modally.
            NT.CagarTransferencia(MiFila.Cells("tclave").Value)
            NT.ftransfe = Me
            NT.ShowDialog()
        Catch ex As Exception
            Call AlmacenarERROR("Incidencia-marta", ex.Message, "fTransferencias - DataGridView1_CellDOubleClick", False)
        End Try

    End Sub

    ''' <summary>
    ''' Appends the rows selected in DataGridView1 to DataGridView2, skipping any whose Tclave is
    ''' already there. For example, selecting keys 5 and 7 while 5 is already listed adds only 7.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As System.EventArgs) Handles Button4.Click
        Try
            Dim filas As Integer
            Dim Fila As DataGridViewRow
            Dim Clave As String
            Dim Nuevo As Boolean
            filas = Me.DataGridView1.SelectedRows.Count
            If filas > 0 Then

                For Each Fila In Me.DataGridView1.SelectedRows

                    Clave = Fila.Cells("Tclave").Value
                    Nuevo = True
                    ' Scans every existing row of DataGridView2, so the duplicate check costs one
                    ' pass per selected row.
                    For Each FA As DataGridViewRow In DataGridView2.Rows
                        If FA.Cells("Tclave").Value = Clave Then
                            Nuevo = False
                        End If
                    Next
                    If Nuevo = True Then
                        ' The values are added by position, so their order has to match the column
                        ' order of DataGridView2.
                        Me.DataGridView2.Rows.Add(Fila.Cells("Tclave").Value, Fila.Cells("tCodigo").Value, Fila.Cells("tNombre").Value, Fila.Cells("Tconcepto").Value, Fila.Cells("TImporte").Value, Fila.Cells("Tfecha").Value, Fila.Cells("Tempresa").Value, Fila.Cells("TnumREmesa").Value)
                    End If

                Next
            End If

        Catch ex As Exception
            Call AlmacenarERROR("Incidencia-marta", ex.Message, "fTransferencias - Button4_Click", False)
        End Try


    End Sub

    ''' <summary>
    ''' Compares the companies of the rows in DataGridView2 and, after a warning when they differ,
    ''' builds the remittance data and opens the SEPA dialog on it.
    ''' </summary>
    Private Sub CrearDisco()
        Dim Empresa1 As String
        Dim FilaDis As DataGridViewRow
        Dim Empresa2 As String
        Dim Empresas As Boolean
        '******************************************************************************************************************
        '---> Revisar que las empresas seleccionadas que se presentan pertenezcan a la misma entidad remesadora
        '******************************************************************************************************************
        Try

            ' "NULL" is a sentinel: if the first row has no company, Empresa1 keeps it and every
            ' later row with a company counts as a mismatch.
            Empresa1 = "NULL"
            Empresa2 = "NULL"
            Empresas = False


            If DataGridView2.RowCount > 0 Then
                If Not IsDBNull(Me.DataGridView2.Rows(0).Cells("tempresa").Value) AndAlso Trim(Me.DataGridView2.Rows(0).Cells("tempresa").Value) <> "" Then
                    Empresa1 = Me.DataGridView2.Rows(0).Cells("tempresa").Value
                End If
                ' A row with a blank company keeps the previous Empresa2. For example, companies
                ' A, blank, B give A, A, B, so only the third row is flagged.
                For Each FilaDis In DataGridView2.Rows
                    If Not IsDBNull(FilaDis.Cells("tempresa").Value) AndAlso Trim(FilaDis.Cells("tempresa").Value) <> "" Then
                        Empresa2 = FilaDis.Cells("tempresa").Value
                    End If
                    If Empresa2 <> Empresa1 Then
                        Empresas = True
                    End If
                Next

                Dim MOntar As New TransferenciasSepa

                ' In the mixed case the dialog receives "no". If the user presses Cancel, nothing
                ' is built.
                If Empresas = True Then
                    If MsgBox("Existen transferencias que no tienen la misma empresa," & vbCrLf & " ¿Desea continuar?", MsgBoxStyle.OkCancel, "ADVERTENCIA") = MsgBoxResult.Ok Then
                        ' Index 0 of Errores stays empty, and VolcarRemesas_Generica appends its
                        ' messages after it.
                        Dim Errores(0) As String
                        If VolcarRemesas_Generica(Errores) = False Then
                            MsgBox("SE HA PRODUCIDO UN ERROR", MsgBoxStyle.Critical)
                            ' On failure the messages are written to Errores.txt under the
                            ' transfers history folder, and that folder is opened in Explorer.
                            F_VolcadoValores(G_HistoricosDiscos & "Transferencias\Errores.txt", Errores, OpenMode.Output, 0)
                            System.Diagnostics.Process.Start("explorer.exe", G_HistoricosDiscos & "Transferencias")
                        Else
                            ' DS_Generica was filled by VolcarRemesas_Generica just before this
                            ' call.
                            MOntar.CargarDatos(DS_Generica, "no")
                            MOntar.ftransfe = Me
                            MOntar.ShowDialog()
                        End If
                    End If
                Else
                    Dim Errores(0) As String
                    If VolcarRemesas_Generica(Errores) = False Then
                        MsgBox("SE HA PRODUCIDO UN ERROR", MsgBoxStyle.Critical)
                        F_VolcadoValores(G_HistoricosDiscos & "Transferencias\Errores.txt", Errores, OpenMode.Output, 0)
                        System.Diagnostics.Process.Start("explorer.exe", G_HistoricosDiscos & "Transferencias")
                    Else
                        ' With a single company the dialog receives "si=" plus that company, for
                        ' example "si=03". If every row was blank, this becomes "si=NULL".
                        MOntar.CargarDatos(DS_Generica, "si=" & Empresa1)
                        MOntar.ftransfe = Me
                        MOntar.ShowDialog()
                    End If
                End If

            End If
        Catch Ex As Exception
            Call AlmacenarERROR("Incidencia-297", Ex.Message, "fTransferencias - CrearDisco", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when at least one record was imported and no record failed validation. A
    ''' key with no match in TRANSFERENCIAS adds nothing and reports no error, so if every key is
    ''' missing the result is False with no messages.
    ''' </summary>
    Private Function VolcarRemesas_Generica(ByRef vErrores() As String) As Boolean

        Dim vComando As New SqlCommand
        Dim vComando2 As New SqlCommand
        Dim DtHcomun As DataTable = New DataTable
        Dim DtHcomun2 As DataTable = New DataTable
        Dim MiFilaRe As DataRow
        Dim ctaCliente As String = ""
        Dim ContinuarVolcado As Boolean = False
        Dim ExisteError As Boolean = False
        Dim ComError As Boolean = False
        ' CargarEstructura recreates DS_Generica empty on each call, so rows from an earlier run
        ' never carry over.
        Try
            '**** PROCESO DE DADO DE ALTA DE UNA TRANSFERENCIA


            CargarEstructura()

            If Me.DataGridView2.RowCount > 0 Then
                For Each MiFila As DataGridViewRow In Me.DataGridView2.Rows
                    ' Each grid row gets a fresh template row from a separate dataset; ImportRow
                    ' later copies it into DS_Generica.
                    MiFilaRe = newRegistroAux()
                    vComando = New SqlCommand
                    DtHcomun = New DataTable
                    ' The full transfer record is read again from the database by key, instead of
                    ' trusting the grid values.
                    vComando = New SqlCommand("SELECT * FROM TRANSFERENCIAS WHERE TCLAVE=@TCLAVE", cn)
                    vComando.Parameters.AddWithValue("@TCLAVE", MiFila.Cells("tclave").Value)
                    DtHcomun.Load(vComando.ExecuteReader())
                    Dim CodEmpresa As String
                    For Each L_campos As DataRow In DtHcomun.Rows
                        MiFilaRe("Numerico2") = L_campos("TClave")
                        ' The flag is reset for each record. True means the record is invalid and
                        ' must not be imported.
                        ContinuarVolcado = False
                        CodEmpresa = L_campos("TCodigo")

                        ' An empty code blocks the record and shows a message box, but adds no
                        ' entry to vErrores.
                        If Len(CodEmpresa) = 0 Then
                            ContinuarVolcado = True
                            MsgBox("Codigo incorrecto: " & MiFila.Cells("tclave").Value)

                        Else
                            MiFilaRe("Texto1") = CodEmpresa
                        End If
                        Dim CCsAlQueAbonar As String = ""
                        Dim DeQueClasificacionEs As String = ""
                        Dim ValorAbonar As Object = Nothing
                        ' When TCCColegiado is set, the account comes from CCAbonos. It is looked
                        ' up by TCCliente first, then TCColegiado, then by a TCodigo starting with
                        ' "CLIENTE" (for "CLIENTE123" the key is "123"). Otherwise TCodigo is
                        ' matched against CCOLEGIADOoficial.
                        If Not IsDBNull(L_campos("TCCColegiado")) AndAlso L_campos("TCCColegiado") Then
                            If Not IsDBNull(L_campos("TCCliente")) AndAlso Trim(L_campos("TCCliente")) <> "" Then
                                CCsAlQueAbonar = "SELECT CCAbonos FROM CLIENTES WHERE CCLIENTE=@Valor"
                                ValorAbonar = L_campos("TCCliente")
                                DeQueClasificacionEs = "Cliente"
                            ElseIf Not IsDBNull(L_campos("TCColegiado")) AndAlso Trim(L_campos("TCColegiado")) <> "" Then
                                CCsAlQueAbonar = "SELECT CCAbonos FROM COLEGIADOS WHERE CCOLEGIADO=@Valor"
                                ValorAbonar = L_campos("TCColegiado")
                                DeQueClasificacionEs = "Colegiado"
                            ElseIf UCase(Mid(L_campos("TCodigo"), 1, 7)) = "CLIENTE" Then
                                CCsAlQueAbonar = "SELECT CCAbonos FROM CLIENTES WHERE CCLIENTE=@Valor"
                                ValorAbonar = Mid(L_campos("TCodigo"), 8)
                                DeQueClasificacionEs = "Cliente"
                            Else
                                CCsAlQueAbonar = "SELECT CCAbonos FROM COLEGIADOS WHERE CCOLEGIADOoficial=@Valor"
                                ValorAbonar = L_campos("TCodigo")
                                DeQueClasificacionEs = "Colegiado"
                            End If

                            vComando2 = New SqlCommand(CCsAlQueAbonar, cn)
                            vComando2.Parameters.AddWithValue("@Valor", ValorAbonar)
                            DtHcomun2 = New DataTable
                            DtHcomun2.Load(vComando2.ExecuteReader())
                            ' If several rows match, the last CCAbonos read wins. No match blocks
                            ' the record and logs an error naming its classification.
                            If DtHcomun2.Rows.Count > 0 Then
                                For Each CS As DataRow In DtHcomun2.Rows
                                    MiFilaRe("Texto3") = CS("CCAbonos")
                                Next
                            Else
                                ContinuarVolcado = True
                                '-----> Añadimos registro a Diario de Errores si es que no lo hubiese

                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "CCC erroneo en transferencia para " & DeQueClasificacionEs & " " _
                                & MiFila.Cells("TNOMBRE").Value

                            End If
                        Else
                            ' Without the flag the transfer's own tCC is used.
                            ' DeQueClasificacionEs is still empty here, so the message carries
                            ' only the name.
                            If Not IsDBNull(L_campos("tCC")) AndAlso Trim(L_campos("tCC")) <> "" Then
                                MiFilaRe("Texto3") = L_campos("tCC")
                            Else
                                ContinuarVolcado = True
                                '-----> Añadimos registro a Diario de Errores si es que no lo hubiese

                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "CCC erroneo en transferencia para " & DeQueClasificacionEs & " " _
                                & MiFila.Cells("TNOMBRE").Value

                            End If
                        End If
                        ' Texto5 is empty whenever the account came from tCC.
                        MiFilaRe("Texto5") = DeQueClasificacionEs
                        If Not IsDBNull(L_campos("TNOMBRE")) AndAlso Trim(L_campos("TNOMBRE")) <> "" Then
                            MiFilaRe("Texto2") = L_campos("TNOMBRE")
                        Else
                            ContinuarVolcado = True
                            '-----> Añadimos registro a Diario de Errores si es que no lo hubiese

                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "Nombre erroneo en transferencia: " & MiFila.Cells("tclave").Value

                        End If
                        If Not IsDBNull(L_campos("tnif")) AndAlso Trim(L_campos("tnif")) <> "" Then
                            MiFilaRe("Texto6") = L_campos("tnif")
                        Else
                            ContinuarVolcado = True
                            '-----> Añadimos registro a Diario de Errores si es que no lo hubiese

                            ReDim Preserve vErrores(UBound(vErrores) + 1)
                            vErrores(UBound(vErrores)) = "DNI erroneo en transferencia para  " & DeQueClasificacionEs & " " _
                            & MiFila.Cells("TNOMBRE").Value

                        End If
                        If Not IsDBNull(L_campos("tDireccion")) AndAlso Trim(L_campos("tDireccion")) <> "" Then
                            MiFilaRe("Texto7") = L_campos("tDireccion")
                        Else
                                ContinuarVolcado = True
                                '-----> Añadimos registro a Diario de Errores si es que no lo hubiese

                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "Direccion nula erroneo en transferencia para  " & DeQueClasificacionEs & " " _
                                & MiFila.Cells("TNOMBRE").Value

                        End If
                        ' TConcepto is required. TConcepto2 to TConcepto4 are appended to it with
                        ' no separator, so "Pago " and "enero" give "Pago enero".
                        If Not IsDBNull(L_campos("TConcepto")) AndAlso Trim(L_campos("TConcepto")) <> "" Then
                            MiFilaRe("Texto4") = L_campos("TConcepto")
                        Else
                                ContinuarVolcado = True
                                '-----> Añadimos registro a Diario de Errores si es que no lo hubiese

                                ReDim Preserve vErrores(UBound(vErrores) + 1)
                                vErrores(UBound(vErrores)) = "Concepto nulo erroneo en transferencia para  " & DeQueClasificacionEs & " " _
                            & MiFila.Cells("TNOMBRE").Value

                        End If
                        If Not IsDBNull(L_campos("TConcepto2")) AndAlso Trim(L_campos("TConcepto2")) <> "" Then
                            MiFilaRe("Texto4") = MiFilaRe("Texto4") & L_campos("TConcepto2")
                        End If
                        If Not IsDBNull(L_campos("TConcepto3")) AndAlso Trim(L_campos("TConcepto3")) <> "" Then
                            MiFilaRe("Texto4") = MiFilaRe("Texto4") & L_campos("TConcepto3")
                        End If
                        If Not IsDBNull(L_campos("TConcepto4")) AndAlso Trim(L_campos("TConcepto4")) <> "" Then
                            MiFilaRe("Texto4") = MiFilaRe("Texto4") & L_campos("TConcepto4")
                        End If

                        ' Rounds the amount to two decimals by formatting it as text and
                        ' converting it back to Double. For example, 12.3 becomes "12.30" and then
                        ' 12.3 again.
                        Dim Importe As Double = L_campos("TImporte")
                        Importe = Format(Importe, "####0.00")
                        MiFilaRe("Numerico1") = Importe

                        ' ComError becomes True once any record is imported. Valid records are
                        ' still imported even when others in the same run fail.
                        If ContinuarVolcado = False Then
                            ComError = True
                            DS_Generica.Tables("Generica").ImportRow(MiFilaRe)
                        Else
                            ExisteError = True
                        End If

                    Next
                    DtHcomun = Nothing
                    vComando = Nothing
                Next
            Else
                MsgBox("No existen Registros a pendientes a remesar", MsgBoxStyle.Exclamation)
            End If
            ' A single invalid record makes the whole run return False, even though DS_Generica
            ' already holds the valid rows.
            If ExisteError = True Then
                ComError = False

            End If

        Catch ex As Exception
            ' An exception also returns False, leaving DS_Generica partly filled.
            ComError = False
            Call AlmacenarERROR("Incidencia-321", ex.Message, "fTransferencias - VolcarRemesas_Generica", False)
        End Try
        Return ComError
    End Function
    ''' <summary>
    ''' Builds an empty row with the Generica schema. The condition 0&gt;1 matches no rows, so Fill
    ''' loads only the columns. If this fails, the logged exception leaves the return value Nothing.
    ''' </summary>
    Private Function newRegistroAux() As DataRow

        Dim daux As SqlDataAdapter
        Dim dsaux As New DataSet
        Dim MiFila As DataRow

        Try
            daux = New SqlDataAdapter("Select * from Generica WHERE 0>1", cn)
            daux.Fill(dsaux, "Generica")
            Dim builderaux As SqlCommandBuilder
            builderaux = New SqlCommandBuilder(daux)
            daux.InsertCommand = builderaux.GetInsertCommand()
            MiFila = dsaux.Tables("Generica").Rows.Add()
        Catch ex As Exception
            Call AlmacenarERROR("Incidencia-marta", ex.Message, "fTransferencias - newRegistroAux", False)
        End Try
        Return MiFila

    End Function

    ''' <summary>
    ''' Resets the shared DS_Generica to an empty Generica table. DA_Generica gets an insert command
    ''' generated from that table's schema.
    ''' </summary>
    Private Sub CargarEstructura()
        Try
            DS_Generica = New DataSet
            DA_Generica = New SqlDataAdapter("Select * from Generica WHERE 0>1", cn)
            DA_Generica.Fill(DS_Generica, "Generica")
            Dim builder = New SqlCommandBuilder(DA_Generica)
            DA_Generica.InsertCommand = builder.GetInsertCommand()
        Catch Ex As Exception
            Call AlmacenarERROR("Incidencia-marta", Ex.Message, "fTransferencias - CargarEstructura", False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the transfers history folder, where Errores.txt is written, in Explorer.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        System.Diagnostics.Process.Start("explorer.exe", G_HistoricosDiscos & "Transferencias")
    End Sub

    ''' <summary>
    ''' Starts the remittance build for the rows currently in DataGridView2.
    ''' </summary>
    Private Sub Musaat_Click(sender As Object, e As EventArgs) Handles Musaat.Click
        CrearDisco()
    End Sub

End Class

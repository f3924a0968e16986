' Adds report and transfer actions to the search form, and all SQL here runs on the shared
' connection cn. The report handler first gets, for each contract in digital state 4, its newest
' incidence row. It drops contracts whose newest incidence is SOLUCIONADO and stages the rest in
' memory. It sorts them by incidence date and file code, then queries each contract again and
' writes one Excel row per open incidence. Traspasar_LIE_LOE flags a contract as having an
' electronic incidence or order book, marks the annex as transferred and records a contract
' movement. ComandoConParametros binds values as @p0, @p1 and so on.
Imports iTextSharp.text.pdf 'Para edición de PDF trabajar con KEEP
Imports iTextSharp.text
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Newtonsoft.Json

Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the default instance of the order-book listing form.
    ''' </summary>
    Private Sub LibrosDeÓrdenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibrosDeÓrdenesToolStripMenuItem.Click
        C_ListadoLibroOrdenes.Show()
    End Sub

    ''' <summary>
    ''' Shows the default instance of the incidence-book listing form.
    ''' </summary>
    Private Sub LibrosDeIncidenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibrosDeIncidenciasToolStripMenuItem.Click
        C_ListadoLibroIncidencias.Show()
    End Sub

    Private Sub PunteoDeContratosRequeridosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PunteoDeContratosRequeridosToolStripMenuItem.Click
        Dim comandoSELECT As New SqlClient.SqlCommand
        Dim comandoSELECT1 As New SqlClient.SqlCommand
        Dim data_Datos As String
        Dim dtLocal_Datos_Contratos As New DataTable
        Dim dtLocalDetalle As New DataTable
        Dim dtEstadistica As New DataTable
        Dim NContratoAnterior As Long
        Dim Incidencia As String
        Dim excel As Object
        Dim libros_trabajo As Object
        Dim hoja_trabajo As Object
        Dim excel_temporal As String
        Dim PasarContrato As Boolean
        Dim Contador As Integer = 0
        ' Zero acts as the previous contract number, so the first row read always starts a new
        ' contract unless a contract is numbered 0.
        NContratoAnterior = 0

        Me.Cursor = Cursors.WaitCursor
        Try
            ' The LEFT JOIN gives one row per incidence, and a contract with no incidences gets
            ' one row with null incidence fields. Sorting by contract and then by date descending
            ' puts each contract's newest incidence first.
            data_Datos = "SELECT [NContrato],[CodExpediente],cifecha,ciestado " _
                       & " FROM CONTRATOS " _
                       & " LEFT JOIN CONTRATOSINCIDENCIAS2 ON cicontrato=ncontrato  " _
                       & " where   cEstadoDigital=4   " _
                       & " order by ncontrato , cifecha desc "

            ' ExecuteReader needs cn to be open already. Fill below opens and closes a closed
            ' connection by itself.
            comandoSELECT = New SqlClient.SqlCommand(data_Datos, cn)
            dtLocal_Datos_Contratos.Load(comandoSELECT.ExecuteReader)
            If dtLocal_Datos_Contratos.Rows.Count > 0 Then
                Dim data_Detalle As String = ""
                Dim dataDataSet As New DataSet
                ' Fill brings in the generica columns Numerico1, Texto1, Texto2 and Fecha1, which
                ' serve as a staging table. Rows added to it below stay in memory, because no
                ' Update is called on the adapter.
                Dim dataAdapter As New SqlClient.SqlDataAdapter("Select *  from generica order by fecha1 ", cn)
                dataAdapter.Fill(dataDataSet, "Requeridos")
                dtLocalDetalle = dataDataSet.Tables("Requeridos")

                For Each rowPadre As DataRow In dtLocal_Datos_Contratos.Rows
                    ' Only the first row of each contract, its newest incidence, decides the
                    ' outcome. Example: if the newest incidence is SOLUCIONADO and an older one is
                    ' PENDIENTE, the whole contract is skipped. A contract with no incidences has
                    ' a null state and is kept.
                    If NContratoAnterior <> rowPadre("ncontrato") Then
                        PasarContrato = True
                        If Not (IsDBNull(rowPadre("ciestado"))) Then
                            If rowPadre("ciestado") = ("SOLUCIONADO") Then PasarContrato = False
                        End If
                        If PasarContrato Then
                            Dim row_Detalle As DataRow
                            row_Detalle = dtLocalDetalle.Rows.Add
                            row_Detalle.Item("Numerico1") = rowPadre("ncontrato")
                            row_Detalle.Item("Texto1") = rowPadre("CodExpediente")
                            row_Detalle.Item("Texto2") = rowPadre("ciestado")
                            row_Detalle.Item("Fecha1") = rowPadre("cifecha")
                        End If
                    End If
                    ' This runs for every row, so the remaining rows of the same contract fail the
                    ' check above and are ignored.
                    NContratoAnterior = rowPadre("ncontrato")
                Next

                dtLocal_Datos_Contratos = Nothing
                Dim dvDetalle As New DataView(dtLocalDetalle)
                ' Newest incidence dates come first, and ties are ordered by file code descending.
                ' The sheet rows follow this order.
                dvDetalle.Sort = "Fecha1 DESC, Texto1 DESC"

                excel_temporal = NuevoFicheroTemporal("xls")
                ' Excel is driven by late-bound COM automation, so these Object calls are resolved
                ' at run time and need Excel installed on the machine.
                excel = CreateObject("Excel.Application")
                libros_trabajo = excel.Workbooks.Add
                hoja_trabajo = libros_trabajo.ActiveSheet
                ' The header columns 1 to 10 match the column numbers used in the Cells(Contador,
                ' n) writes below.
                hoja_trabajo.Cells(1, 1) = "ESTADO"
                hoja_trabajo.Cells(1, 2) = "F.INCIDENCIA"
                hoja_trabajo.Cells(1, 3) = "Cod.CONTRATO"
                hoja_trabajo.Cells(1, 4) = "F.CONTRATO"
                hoja_trabajo.Cells(1, 5) = "Cod.VISADO"
                hoja_trabajo.Cells(1, 6) = "CLASE TRABAJO"
                hoja_trabajo.Cells(1, 7) = "TI"
                hoja_trabajo.Cells(1, 8) = "TO"
                hoja_trabajo.Cells(1, 9) = "INCIDENCIA"
                hoja_trabajo.Cells(1, 10) = "DESCRIPCION"
                ' Contador holds the next free sheet row, just below the header.
                Contador = 2
                ' Each staged contract is queried again in full, and each of its incidences that
                ' is not SOLUCIONADO becomes its own sheet row, so one contract can fill several
                ' rows.
                For Each row_Detalle As DataRowView In dvDetalle
                    ' ESTADISTICA is joined through the encontrato=ncontrato filter, so a contract
                    ' with no ESTADISTICA row writes nothing.
                    data_Detalle = " " _
                            & "SELECT [NContrato],[CodExpediente],[CodVisado],cEstadoDigital,[FechaContrato],[FechaVisado],[ClaseTrabajo],[Emplazamiento],[Municipio] ,TipoIntervencionProfesional,TipoObra , [CIIncidencia] " _
                            & "     ,[CIEstado] " _
                            & "     ,[CIFecha] " _
                            & " FROM ESTADISTICA,CONTRATOS" _
                            & " LEFT JOIN CONTRATOSINCIDENCIAS2 ON cicontrato=ncontrato  " _
                            & " where   encontrato=ncontrato   AND ncontrato=@ncontrato" _
                            & " ORDER BY CIFecha DESC "

                    comandoSELECT1 = New SqlClient.SqlCommand
                    dtEstadistica = New DataTable
                    comandoSELECT1 = New SqlClient.SqlCommand(data_Detalle, cn)
                    comandoSELECT1.Parameters.AddWithValue("@ncontrato", row_Detalle("Numerico1"))
                    dtEstadistica.Load(comandoSELECT1.ExecuteReader)
                    For Each rowPadre As DataRow In dtEstadistica.Rows
                        PasarContrato = True

                        ' A row with a null state, meaning a contract with no incidence, is still
                        ' written with column 9 left empty. SOLUCIONADO rows are dropped.
                        If Not (IsDBNull(rowPadre("ciestado"))) Then
                            If rowPadre("ciestado") <> ("SOLUCIONADO") Then
                                hoja_trabajo.Cells(Contador, 9) = rowPadre("ciestado")
                            Else
                                PasarContrato = False
                            End If
                        End If

                        If PasarContrato Then
                            If Not (IsDBNull(rowPadre("cEstadoDigital"))) Then
                                hoja_trabajo.Cells(Contador, 1) = F_EstadoContrato_1(rowPadre("cEstadoDigital"))
                            End If

                            ' IsDate is False for DBNull, so a missing date leaves its cell blank.
                            If IsDate(rowPadre("CIFecha")) Then
                                hoja_trabajo.Cells(Contador, 2) = rowPadre("CIFecha")
                            End If
                            If Not (IsDBNull(rowPadre("CodExpediente"))) Then
                                hoja_trabajo.Cells(Contador, 3) = rowPadre("CodExpediente")
                            End If
                            If IsDate(rowPadre("FechaContrato")) Then
                                hoja_trabajo.Cells(Contador, 4) = rowPadre("FechaContrato")
                            End If
                            If Not (IsDBNull(rowPadre("CodVisado"))) Then
                                hoja_trabajo.Cells(Contador, 5) = rowPadre("CodVisado")
                            End If
                            If Not (IsDBNull(rowPadre("ClaseTrabajo"))) Then
                                hoja_trabajo.Cells(Contador, 6) = rowPadre("ClaseTrabajo")
                            End If
                            If Not (IsDBNull(rowPadre("TipoIntervencionProfesional"))) Then
                                hoja_trabajo.Cells(Contador, 7) = rowPadre("TipoIntervencionProfesional")
                            End If
                            If Not (IsDBNull(rowPadre("TipoObra"))) Then
                                hoja_trabajo.Cells(Contador, 8) = rowPadre("TipoObra")
                            End If
                            If Not (IsDBNull(rowPadre("CIIncidencia"))) Then
                                Incidencia = rowPadre("CIIncidencia")
                                ' Every '=' is removed because Excel reads a cell value that
                                ' begins with '=' as a formula.
                                Incidencia = Incidencia.Replace("=", "")
                                hoja_trabajo.Cells(Contador, 10) = Incidencia
                            End If

                            ' Contador moves only when a row was written, so skipped incidences
                            ' leave no blank rows.
                            Contador += 1
                        End If
                    Next

                    dtEstadistica = Nothing
                    comandoSELECT1 = Nothing
                Next
                dataDataSet = Nothing
                dtLocalDetalle = Nothing
                dvDetalle = Nothing

                ' Turning off alerts lets SaveAs replace or convert the file without asking the
                ' user.
                excel.Application.DisplayAlerts = False
                hoja_trabajo.Rows(1).EntireRow.Font.Bold = True
                hoja_trabajo.Columns("A:E").AutoFit
                hoja_trabajo.Columns("F").EntireColumn.ColumnWidth = 50
                ' The workbook is saved to the temporary .xls path, with conflicts settled in
                ' favour of this session's changes, and Excel is then shown for the user to work
                ' with.
                libros_trabajo.SaveAs(excel_temporal, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)
                excel.Visible = True
                libros_trabajo = Nothing
                excel = Nothing
            End If
        Catch ex As Exception
            ' Any failure during the query or the Excel work is logged under a fixed code and
            ' shown to the user as a generic message.
            AlmacenarERROR("Incidencia-369", ex.Message, " Informe de REQUERIDOS de Alicante", False)
            MsgBox("Incidencias encontradas al generar listado", vbCritical)
        End Try
        dtLocal_Datos_Contratos = Nothing

        comandoSELECT = Nothing
        ' The cursor is reset outside the Try, so it is restored after both success and a handled
        ' failure.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True only when the contract UPDATE changes at least one row. In every other case,
    ''' including an exception before that point, it keeps the default False.
    ''' </summary>
    Private Function Traspasar_LIE_LOE(Registro As DataRow) As Boolean
        Dim a As String
        Dim Tipo As String

        Dim Campo_Contratos0 As String
        Dim Campo_Contratos1 As String

        Dim Sql As String
        Dim NumCOntrato As Long
        Dim MASComentario As String = ""

        Dim CMP_ESTADO As String

        ' The title is compared in upper case, with both accented and unaccented spellings
        ' accepted.
        a = UCase(Registro("TITULO"))
        Campo_Contratos0 = ""
        Campo_Contratos1 = ""
        ' An incidence book sets lie=1 and digital state 17. An order book sets loe=1 and digital
        ' state 18.
        Select Case a
            Case "LIBRO INCIDENCIAS ELECTRONICO", "LIBRO INCIDENCIAS ELECTRÓNICO"
                CMP_ESTADO = ",cEstadoDigital=17 "
                Tipo = "(LIE) " & a
                Campo_Contratos0 = " lie=1, "
            Case "LIBRO ORDENES ELECTRONICO", "LIBRO ÓRDENES ELECTRÓNICO"
                CMP_ESTADO = ",cEstadoDigital=18 "
                Tipo = "(LOE) " & a
                Campo_Contratos1 = " loe=1, "
        End Select

        Try

            ' The contract is found by its internal number ncontratohis when that is present, and
            ' otherwise by matching ncontratodig to CNContratoExportacion.
            If Not IsDBNull(Registro("ncontratohis")) Then
                Sql = "SELECT CESTADODIGITAL FROM CONTRATOS WHERE ncontrato=@p0"
                a = Convert.ToString(ComandoConParametros(Sql, Registro("ncontratohis")).ExecuteScalar())

                ' When the current state is 0 or 1 only the flag and date are changed. Example:
                ' for an incidence book on a contract in state 0 the statement becomes "set lie=1,
                ' fechamodificacion=@p0 where ncontrato=@p1". If no contract row is found,
                ' Convert.ToString yields an empty string and the state change is kept.
                If a = "0" Or a = "1" Then
                    CMP_ESTADO = ""
                End If

                Sql = "Update contratos set " & Campo_Contratos0 & Campo_Contratos1 _
                        & " fechamodificacion=@p0" _
                        & CMP_ESTADO _
                        & " where ncontrato=@p1"

                ' A null FECHAENVIO is passed as NULL. True is returned only if at least one
                ' contract row changed.
                If ComandoConParametros(Sql, Registro("FECHAENVIO"), Registro("ncontratohis")).ExecuteNonQuery() > 0 Then
                    Traspasar_LIE_LOE = True
                    'pasar estado DE Lanzarsql de anexos a TRASPASADO
                    Sql = "Update vAnexos set Estado=1 where IDANEXO=" & Registro("IDANEXO")
                    ' vAnexos is updated through the cnExtranet connection. A result of zero or
                    ' less is only logged, and the function still returns True.
                    If LanzarSQL(Sql, "cnExtranet") <= 0 Then
                        AlmacenarERROR("Incidencia-431-1", "No error, pero no grabó el cambio de estado en vAnexos: " & Sql, "Traspasar_ANEXOS_V1", False)
                    End If

                    If Not IsDBNull(Registro("FECHAENVIO")) Then MASComentario = " Fecha Envío " & Registro("FECHAENVIO")
                    ' The movement text is the book type, followed by the send date when one
                    ' exists.
                    FBusqueda_Agregar_Movimiento_Contrato(Tipo, Registro("ncontratohis"), False, MASComentario)
                Else
                    AlmacenarERROR("Incidencia-431-2", "No error, pero no grabó el anexo: " & Sql, "Traspasar_ANEXOS_V1", False)
                End If
            Else
                Sql = "SELECT CESTADODIGITAL FROM CONTRATOS WHERE CNContratoExportacion=@p0"
                ' Appending "" turns a DBNull ncontratodig into an empty string, so the lookup
                ' compares against "" and not NULL.
                a = Convert.ToString(ComandoConParametros(Sql, Registro("ncontratodig") & "").ExecuteScalar())
                If a = "0" Or a = "1" Then
                    CMP_ESTADO = ""
                End If

                ' The state lookup above runs even when ncontratodig is null, but the update
                ' happens only when it is present.
                If Not IsDBNull(Registro("ncontratodig")) Then
                    Sql = "Update contratos set " & Campo_Contratos0 & Campo_Contratos1 _
                        & " fechamodificacion=@p0" _
                        & CMP_ESTADO _
                        & " where CNContratoExportacion=@p1"

                    If ComandoConParametros(Sql, Registro("FECHAENVIO"), Registro("ncontratodig") & "").ExecuteNonQuery() > 0 Then
                        Traspasar_LIE_LOE = True
                        'pasar estado DE Lanzarsql de anexos a TRASPASADO
                        Sql = "Update vAnexos set Estado=1 where IDANEXO=" & Registro("IDANEXO")
                        If LanzarSQL(Sql, "cnExtranet") <= 0 Then
                            AlmacenarERROR("Incidencia-431-3", "No error, pero no grabó el cambio de estado en vAnexos: " & Sql, "Traspasar_ANEXOS_V1", False)
                        End If
                        If Not IsDBNull(Registro("FECHAENVIO")) Then MASComentario = " Fecha Envío " & Registro("FECHAENVIO")
                        ' Only the exportation code is known here, so the internal number is read
                        ' again for the movement. No row or a null value gives 0, and then no
                        ' movement is recorded.
                        Sql = "Select ncontrato from contratos where  CNContratoExportacion=@p0"
                        Dim resultado As Object = ComandoConParametros(Sql, Registro("ncontratodig") & "").ExecuteScalar()
                        If resultado Is Nothing OrElse IsDBNull(resultado) Then
                            NumCOntrato = 0
                        Else
                            NumCOntrato = CLng(resultado)
                        End If
                        If NumCOntrato > 0 Then FBusqueda_Agregar_Movimiento_Contrato(Tipo, NumCOntrato, False, MASComentario)
                    Else
                        AlmacenarERROR("Incidencia-431-4", "No error, pero no grabó el anexo: " & Sql, "Traspasar_ANEXOS_V1", False)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Exceptions are logged. If the failure comes after a successful update, True has
            ' already been set and is returned.
            AlmacenarERROR("Incidencia-431-0", ex.Message, "Traspasar_ANEXOS_V1", False)
        End Try

    End Function

    Private Function ComandoConParametros(consulta As String, ParamArray valores() As Object) As SqlClient.SqlCommand
        Dim comando As New SqlClient.SqlCommand(consulta, cn)
        For i As Integer = 0 To valores.Length - 1
            comando.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return comando
    End Function

End Class

' Handlers for a contract search form. A grid click puts the row's work code in txtCodObra_Nuevo,
' and cmdEmplazamiento can write that code back into the calling form fcontratoOrigen. The search
' results can go to Excel in two ways: as a copy of the grid, or through a SQL query built from
' the fields ticked in CheckedListBusqueda. That query resets the shared SQLTablas, SQLWhere and
' SQLWhere2 before calling CampoBusqueda and reads them afterwards. Most menu items ask for a
' start and end date, with the server date as the default, and pass both strings to a
' funcionesContratos report. Others open statistics forms or run one-off maintenance SQL on the
' "cn" connection.
Imports iTextSharp
Imports iTextSharp.text.pdf

Partial Public Class fbusquedacon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wired to CellClick, not CellContentClick, so a click anywhere in a row selects it. Header
    ''' clicks come with RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub fxg_busqueda_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fxg_busqueda.CellClick

        If e.RowIndex >= 0 Then
            ' Convert.ToString turns a DBNull or Nothing cell into an empty string instead of
            ' throwing.
            txtCodObra_Nuevo.Text = Convert.ToString(fxg_busqueda.Rows(e.RowIndex).Cells("codobra").Value)
        End If

    End Sub

    ''' <summary>
    ''' Only one of the four second-row criteria is kept. A key pressed in one box empties the other
    ''' three, and the key itself still reaches the box being typed in.
    ''' </summary>
    Private Sub LimpiarOtros(ByVal sender As Object, ByVal e As System.EventArgs) Handles TNumContrato2.KeyPress, TnumVisado2.KeyPress, TNumObra2.KeyPress, TNumDigital2.KeyPress

        Dim TC As TextBox
        ' Implicit cast from Object. This works because only TextBoxes are wired to this handler.
        TC = sender

        Select Case TC.Name
            Case "TNumContrato2"
                TnumVisado2.Text = "" : TNumObra2.Text = "" : TNumDigital2.Text = ""
            Case "TnumVisado2"
                TNumContrato2.Text = "" : TNumObra2.Text = "" : TNumDigital2.Text = ""
            Case "TNumObra2"
                TNumContrato2.Text = "" : TnumVisado2.Text = "" : TNumDigital2.Text = ""
            Case "TNumDigital2"
                TNumContrato2.Text = "" : TnumVisado2.Text = "" : TNumObra2.Text = ""
        End Select

    End Sub

    Private Sub PunteoDeVISADOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PunteoDeVISADOToolStripMenuItem.Click

        Me.Cursor = Cursors.WaitCursor
        ' InputBox returns an empty string when the user cancels, and that value is passed on
        ' unchanged.
        Dim Fecha1 = InputBox("Fecha Inicio", "Punteo de Visado", G_FechaServidor_S)
        Dim Fecha2 = InputBox("Fecha Fin", "Punteo de Visado", G_FechaServidor_S)

        funcionesContratos.imprimir_PunteoVisados_v2(Fecha1, Fecha2)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PunteoDeVISADOExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PunteoDeVISADOExcelToolStripMenuItem.Click

        Me.Cursor = Cursors.WaitCursor
        Dim Fecha1 = InputBox("Fecha Inicio", "Punteo de Visado", G_FechaServidor_S)
        Dim Fecha2 = InputBox("Fecha Fin", "Punteo de Visado", G_FechaServidor_S)

        funcionesContratos.imprimir_ListadosPunteo_Excel_V4(Fecha1, Fecha2, "VISADO")
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies the search grid into a new Excel workbook through late-bound COM. Row 1 holds the
    ''' title, row 2 the column names and rows 3 onward the data. Exactly the first 20 grid columns
    ''' are read. A grid with fewer columns raises an error inside the Try and ends in the
    ''' Incidencia-196 path.
    ''' </summary>
    Private Sub VolcarGrid_Excel()
        Dim xls, book, sheet As Object
        Dim j As Integer
        Dim xsql As String
        Dim xrowwindows As Long
        Dim phisicalF As String
        Dim x As Integer

        Dim xUltimoTextoGRID As String

        ' An empty grid starts no Excel instance and shows no message.
        If fxg_busqueda.Rows.Count > 0 Then

            Me.Cursor = Cursors.WaitCursor
            x = 0
            xUltimoTextoGRID = ""
            Try
                ' The temporary .xls path is reserved before Excel starts, so a failure here never
                ' leaves an Excel process behind.
                phisicalF = funcionesGenerales.NuevoFicheroTemporal("xls")
                ''Creamos instancia de Excel
                xls = CreateObject("Excel.Application")
                'Agregamos el libro
                book = xls.Workbooks.Add
                'Obtener la primera hoja
                sheet = book.ActiveSheet
                'poner el titulo
                sheet.Cells(1, 1) = "LISTADO DE EXPEDIENTES"

                ' The row counter points at the header row. The data loop increments it before
                ' each write.
                xrowwindows = 2
                For x = 1 To 20
                    sheet.Cells(xrowwindows, x) = fxg_busqueda.Columns(x - 1).Name
                Next
                With sheet
                    For Each row As DataGridViewRow In fxg_busqueda.Rows
                        ' Incrementing first puts the first data row at 3. For example, a grid
                        ' with 5 rows fills rows 3 through 7.
                        xrowwindows = xrowwindows + 1
                        For j = 1 To 20
                            .Cells(xrowwindows, j) = row.Cells(j - 1).Value
                            ' Holds the text of the last cell written, so the error log can show
                            ' where the export stopped.
                            xUltimoTextoGRID = Convert.ToString(row.Cells(j - 1).Value)
                        Next
                    Next
                End With

                sheet.Rows(1).EntireRow.Font.Bold = True
                sheet.Rows(2).EntireRow.Font.Bold = True
                sheet.Columns("B:W").AutoFit()

                'Luego me imagino que nos toca darle salvar como  
                xls.Application.DisplayAlerts = False
                ' Alerts are switched off on the line above, so SaveAs writes to the temporary
                ' path without asking about overwrite or format.
                book.SaveAs(phisicalF, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)
                ' Excel is shown only after the save, and it stays open for the user. Nothing here
                ' calls Quit.
                xls.Visible = True

                ' Drops this method's references only. The workbook stays open in the visible
                ' Excel window.
                book = Nothing
                xls = Nothing
            Catch ex As Exception

                ' The log entry includes the last cell text written before the failure.
                AlmacenarERROR("Incidencia-196", "último campo metido: " & xUltimoTextoGRID & " --- " & ex.Message, "fbusquedacon - VolcarExcel", False)

                ' xls is still Nothing if CreateObject itself failed, so CerrarExcel can receive
                ' an empty reference.
                CerrarExcel(xls)

                MsgBox("Incidencia-196: No pudo generarse el Fichero de Excel")
            End Try
        End If
        ' Outside the If, so the cursor is also reset when the grid is empty.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AyudaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaToolStripMenuItem.Click
        ' Opens the help page in the default browser through the shell.
        System.Diagnostics.Process.Start("http://ayuda.example/c02-01-00-contratos/")
    End Sub

    Private Sub VolcarAExcelLaBúsquedaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarAExcelLaBúsquedaToolStripMenuItem.Click
        ' Same export as Button3.
        VolcarGrid_Excel()
    End Sub

    Private Sub fxg_busqueda_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fxg_busqueda.CellContentClick
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        VolcarGrid_Excel()
    End Sub

    Private Sub cmdBuscar_CoV0_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_CoV0.Click
        ' Same search that Enter runs from the first-row boxes.
        BuscarRegistros2()
    End Sub

    Private Sub cmdPruebas_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPruebas.Click
        AbrirFormularioDatos("C-2015/00000")
    End Sub


    Private Sub cmdNuevo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        MostrarContrato("")

    End Sub

    Private Sub cmdEmplazamiento_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmplazamiento.Click

        ' Acts only when the new code differs from the calling form's current code. The
        ' confirmation shows the old code from txtCodObra_Origen, but the comparison uses
        ' fcontratoOrigen.txtcodObra.
        If fcontratoOrigen.txtcodObra.Text <> txtCodObra_Nuevo.Text Then
            If MsgBoxResult.Ok = MsgBox("Está seguro de cambiar el Código de Obra anterior: " & txtCodObra_Origen.Text & vbNewLine & "Por: " & txtCodObra_Nuevo.Text, MsgBoxStyle.OkCancel) Then
                ' On OK, the code is written into the calling form and its save is enabled before
                ' this picker closes. Cancel leaves both forms unchanged and this one open.
                fcontratoOrigen.txtcodObra.Text = txtCodObra_Nuevo.Text
                fcontratoOrigen.Activar_GuardarContrato()
                Me.Close()
            End If
        End If

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' The calling form computes a new "Obra" code. Any exception is swallowed, so the text
            ' box keeps its previous value.
            txtCodObra_Nuevo.Text = fcontratoOrigen.CalcularCodigo("Obra")
        Catch ex As Exception
        End Try
    End Sub

    ' LO UTILIZO PARA LANZAR LA BUSQUEDA AL PULSAR 'INTRO'
    Private Sub Anio_pulsarEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TNumObra1.KeyPress, TNumContrato1.KeyPress, TnumVisado1.KeyPress, TNumDigital1.KeyPress
        '---------------------- Esta parte se ejecuta SÓLO si se pulsa ENTER
        If e.KeyChar = Chr(13) Then
            ' Chr(13) is the Enter key.
            BuscarRegistros2()
            ' Marking the key handled stops Enter from reaching the text box.
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Builds a SQL query from the ticked fields and sends its result to Excel. Each ticked name is
    ''' looked up in Aux_Busqueda_CONTRATOS, which maps it to a real column expression plus any
    ''' extra tables and WHERE text it needs. Rows whose tipocampo is WHERE add nothing, because the
    ''' whole row is skipped. The result is "Select [top] fields FROM joins extras Where 1=1
    ''' conditions GROUP BY ... order by codexpediente desc".
    ''' </summary>
    Private Sub VolcarExcel_x_CAMPOS(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim cmb As New SqlClient.SqlCommand
        Dim dtb As New DataTable
        Dim cadena As String = ""
        Dim otras_tablas As String = ""
        Dim anchofijo As Integer
        Dim CadenaGROUPBY As String = ""
        Dim sqlNuevo As String = ""
        Dim ORDER_By As String = " order by codexpediente desc"
        Dim xvsql As String = ""
        Dim vtablas As String
        Dim vwhere As String
        Dim Xtabla As String
        Dim xwhere As String
        Dim X2Where As String
        Dim SeparadorGrouBY As String

        ' These shared fields are cleared so that earlier searches leave nothing behind. The
        ' CampoBusqueda calls further down work from them.
        SQLTablas = "" : SQLWhere = "" : SQLWhere2 = ""
        vtablas = "" : Xtabla = "" : vwhere = "" : xwhere = "" : X2Where = ""
        SeparadorGrouBY = ""

        Me.Cursor = Cursors.WaitCursor

        Try

            '--- Punteamos por que campos hay que ir
            Dim i As Integer
            Dim UP_TABLAS As String


            UP_TABLAS = ""

            'Los dos primeros campos siempre van
            '-----------------------------------------
            CadenaGROUPBY = "codexpediente"
            SeparadorGrouBY = ","

            'Bucle para cada elemento cerrado del Check list box
            '-----------------------------------------------------
            For i = 0 To CheckedListBusqueda.Items.Count - 1
                Dim Sql As String


                ' Unticked items add nothing to the query.
                If CheckedListBusqueda.GetItemChecked(i) = True Then

                    Sql = "Select * from Aux_Busqueda_CONTRATOS where  NombreCampoRetocado=@NombreCampo"
                    dtb = New DataTable
                    cmb = New SqlClient.SqlCommand(Sql, cn)
                    ' The field name is passed as a parameter, not concatenated into the lookup
                    ' query.
                    cmb.Parameters.AddWithValue("@NombreCampo", CheckedListBusqueda.Items(i).ToString)
                    dtb.Load(cmb.ExecuteReader)

                    Dim udpretirable As String

                    For Each row As DataRow In dtb.Rows
                        udpretirable = ""
                        ' A null tipocampo counts as an empty string, so that row is included.
                        If Not IsDBNull(row("tipocampo")) Then udpretirable = UCase(row("tipocampo"))
                        If udpretirable <> "WHERE" Then

                            ' Aliases the real expression with the displayed name. For example,
                            ' real "c.fecha" with displayed "Fecha" gives "c.fecha as [Fecha]".
                            cadena = row("NombreCampoReal") & " as [" & row("NombreCampoRetocado") & "]"
                            Xtabla = ""
                            xwhere = ""

                            If Not IsDBNull(row("TABLAS")) Then
                                Xtabla = row("TABLAS")
                                ' InStr is a substring test, so a table fragment is appended only
                                ' if its text does not already appear in vtablas. For example,
                                ' with vtablas "A B" and Xtabla "B", nothing is appended.
                                anchofijo = InStr(Trim(vtablas), Trim(Xtabla))
                                If anchofijo = 0 Then vtablas = Trim(vtablas & " " & Xtabla)

                            End If
                            If Not IsDBNull(row("WHERE")) Then
                                xwhere = row("WHERE")
                                anchofijo = InStr(Trim(vwhere), Trim(xwhere))
                                ' Same substring-based deduplication for WHERE fragments.
                                If anchofijo = 0 Then vwhere = Trim(vwhere & " " & xwhere)

                            End If

                            ' UP_TABLAS is empty before the first field and ", " afterwards,
                            ' giving "a as [A], b as [B]".
                            sqlNuevo = sqlNuevo & UP_TABLAS & cadena

                            ' The comparison is case-insensitive through UCase, so codexpediente
                            ' is never added to GROUP BY a second time.
                            If UCase(row("NombreCampoReal")) <> "CODEXPEDIENTE" Then
                                CadenaGROUPBY = CadenaGROUPBY & SeparadorGrouBY & row("NombreCampoReal")
                            End If

                            UP_TABLAS = ", "

                        End If

                    Next : dtb = Nothing : cmb = Nothing
                End If


            Next i
            ' Fixed FROM clause with the joins every field can rely on.
            otras_tablas = " FROM contratos  " & _
             "LEFT JOIN ContratosColegiados ON NContrato=CNContrato  " & _
             "left join contratadopor on ncontrato=CPorContrato  " & _
             "left join  colegiados on ccolegiado= CCColegiado  " & _
             "left join  propietarios on CPorPropietario = CodPropietario  " & _
             "left join  ESTADISTICA on NCONTRATO = ENCONTRATO "



            ' A row limit in TxtUltimos turns into TOP (n). Val reads only the leading digits:
            ' "25x" gives 25 and "abc" gives 0.
            If TxtUltimos.Text <> "" Then
                Dim xTotalQuery(5) As String
                xTotalQuery(0) = "Select top ("
                xTotalQuery(1) = CLng(Val(TxtUltimos.Text)).ToString
                xTotalQuery(2) = ") "
                xTotalQuery(3) = sqlNuevo
                xTotalQuery(4) = " "
                xTotalQuery(5) = otras_tablas
                cadena = String.Concat(xTotalQuery)
            Else

                cadena = "Select " & sqlNuevo & " " & otras_tablas
            End If

            ' si ha buscado algo en la pestaña primera, en 1 de estas cajas
            If txt_busqueda0.Text <> "" Then CampoBusqueda(0)
            ' Each filled search box on the first tab adds its criterion through CampoBusqueda,
            ' with the box index as the argument.
            If txt_busqueda1.Text <> "" Then CampoBusqueda(1)
            If txt_busqueda2.Text <> "" Then CampoBusqueda(2)
            If txt_busqueda3.Text <> "" Then CampoBusqueda(3)
            If txt_busqueda4.Text <> "" Then CampoBusqueda(4)
            If txt_busqueda5.Text <> "" Then CampoBusqueda(5)


            ' The field-specific tables are added to those the search criteria produced, unless
            ' their text is already there.
            anchofijo = InStr(Trim(SQLTablas), Trim(vtablas))
            If anchofijo = 0 Then SQLTablas = SQLTablas & " " & vtablas

            ' The two shared WHERE parts are joined in order: SQLWhere first, then SQLWhere2.
            X2Where = SQLWhere & SQLWhere2

            anchofijo = InStr(Trim(X2Where), Trim(vwhere))
            If anchofijo = 0 Then X2Where = X2Where & " " & vwhere

            If CadenaGROUPBY <> "" Then
                CadenaGROUPBY = " GROUP BY " & CadenaGROUPBY
            End If
            ' Part order matters: select list with joins, extra tables, the fixed "Where 1=1"
            ' base, the conditions, GROUP BY, then ORDER BY. With the base condition in place, the
            ' clause is still complete when no conditions were added.
            Dim xTotalQuery2(5) As String
            xTotalQuery2(0) = cadena
            xTotalQuery2(1) = SQLTablas
            xTotalQuery2(2) = " Where 1=1 "
            xTotalQuery2(3) = X2Where
            xTotalQuery2(4) = CadenaGROUPBY
            xTotalQuery2(5) = ORDER_By

            xvsql = String.Concat(xTotalQuery2)

            ' The finished SQL goes to LlenarExcel, which produces the spreadsheet.
            LlenarExcel(xvsql, "syveZo")

        Catch ex As Exception
            ' The log includes the built SQL, so a failing query can be inspected.
            AlmacenarERROR("Incidencia-208", ex.Message & " VSQL= " & xvsql, "VolcarExcel_x_CAMPOS", False)
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Try

            ' Ticking the box reloads every field name, sorted by displayed name. Unticking clears
            ' all ticks but keeps the items.
            If CheckBox1.Checked = True Then
                CargarCheckedListBox_CONTRATOS("SELECT * FROM Aux_Busqueda_contratos ORDER BY NombreCampoRetocado", CheckedListBusqueda)
            Else
                Dim i As Integer

                For i = 0 To CheckedListBusqueda.Items.Count - 1
                    CheckedListBusqueda.SetItemChecked(i, False)
                Next
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-211", ex.Message, "CheckBox1_CheckedChanged", False)
        End Try
    End Sub

    Private Sub EliminarBloqueoDeContratosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminarBloqueoDeContratosToolStripMenuItem.Click
        ' Deletes every row of CONTRATOS_BLOQUEO immediately, without asking for confirmation.
        funcionesGenerales.LanzarSQL("DELETE FROM CONTRATOS_BLOQUEO", "cn")
    End Sub

    Private Sub EliminarBloqueoDeVisadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminarBloqueoDeVisadosToolStripMenuItem.Click
        ' Sets the CalculandoCodigoVisado variable back to 0.
        funcionesGenerales.LanzarSQL("UPDATE   variables SET vvalori=0 where vnombre='CalculandoCodigoVisado'", "cn")
    End Sub

    Private Sub cmbEstados_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEstados.SelectedIndexChanged
        ' The flag skips a search while it is False and is set to True after every call. As a
        ' result, only the first change after it is cleared elsewhere goes without a search.
        If EjecutarEvento_comboEstado_SelectedIndexChanged Then BuscarRegistros()
        EjecutarEvento_comboEstado_SelectedIndexChanged = True
    End Sub

    Private Sub EstadísticaMemoriaAnualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstadísticaMemoriaAnualToolStripMenuItem.Click
        Dim Estadisti As New ESTADISTICA
        ' Shown modally, so this form waits until the statistics window closes.
        Estadisti.ShowDialog()
    End Sub

    Private Sub EstadísticaDiariaConsejoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstadísticaDiariaConsejoToolStripMenuItem1.Click
        ' Configures the default instance of fListadosEntreFechas and shows it as an MDI child of
        ' FORM_PRINCIPAL.
        fListadosEntreFechas.LBLTITULO2.Text = "Historico DIARIO Consejo"
        fListadosEntreFechas.Funcion_aEjecutar = "Historico_Consejo"
        fListadosEntreFechas.Historico_Consejo.Visible = True
        fListadosEntreFechas.MdiParent = FORM_PRINCIPAL
        fListadosEntreFechas.Show()
    End Sub

    Private Sub EstadísticaMensualFomentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstadísticaMensualFomentoToolStripMenuItem.Click
        Dim vhist As New Historicos
        vhist.PanelEstadisticaFomento.Visible = True
        ' The three Historicos menu items differ only in the estado value set before showing the
        ' form.
        vhist.estado = 1
        vhist.MdiParent = FORM_PRINCIPAL
        vhist.Show()
    End Sub

    Private Sub PunteoDeFACTURACIÓNPDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PunteoDeFACTURACIÓNPDFToolStripMenuItem.Click

        Me.Cursor = Cursors.WaitCursor
        Dim Fecha1 = InputBox("Fecha Inicio", "Punteo de Facturacion de Expedientes", G_FechaServidor_S)
        Dim Fecha2 = InputBox("Fecha Fin", "Punteo de Facturacion de Expedientes", G_FechaServidor_S)

        funcionesContratos.imprimir_PunteoFacturas_v1(Fecha1, Fecha2)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub InformeMovimientosColegialesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformeMovimientosColegialesToolStripMenuItem.Click
        ' Builds day 01 of the server date's month and year as a day/month/year string. Assigning
        ' it to the date picker relies on the current culture to parse it.
        fListadosEntreFechas.dtpMovIni.Value = "01/" & Month(G_FechaServidor_S) & "/" & Year(G_FechaServidor_S)

        fListadosEntreFechas.Funcion_aEjecutar = "Movimientos_Colegiales"

        fListadosEntreFechas.PanelIMC.Visible = True
        fListadosEntreFechas.MdiParent = FORM_PRINCIPAL
        fListadosEntreFechas.Show()
    End Sub

    Private Sub DemoMUSAATGenerarDiscoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemoMUSAATGenerarDiscoToolStripMenuItem.Click
        Dim vhist As New Historicos
        vhist.PanelEstadisticaFomento.Visible = True
        vhist.estado = 2
        vhist.MdiParent = FORM_PRINCIPAL
        vhist.Show()
    End Sub

    Private Sub DemoDORTENOGenerarDiscoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemoDORTENOGenerarDiscoToolStripMenuItem.Click
        Dim vhist As New Historicos
        vhist.PanelEstadisticaFomento.Visible = True
        vhist.estado = 3
        vhist.MdiParent = FORM_PRINCIPAL
        vhist.Show()
    End Sub

    Private Sub FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinalesDeObraLlevadosAlColegioDeArquitectosToolStripMenuItem.Click


        Me.Cursor = Cursors.WaitCursor
        Dim Fecha1 = InputBox("Fecha Inicio", "Finales de Obra llevados al Colegio de Arquitectos", G_FechaServidor_S)
        Dim Fecha2 = InputBox("Fecha Fin", "Finales de Obra llevados al Colegio de Arquitectos", G_FechaServidor_S)

        funcionesContratos.imprimir_FinalesArquitectos_CR(Fecha1, Fecha2)

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub PunteoDeFINALESOBRAExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PunteoDeFINALESOBRAExcelToolStripMenuItem.Click

        Me.Cursor = Cursors.WaitCursor
        Dim Fecha1 = InputBox("Fecha Inicio", "Punteo de Finales de Obra", G_FechaServidor_S)
        Dim Fecha2 = InputBox("Fecha Fin", "Punteo de Finales de Obra", G_FechaServidor_S)

        funcionesContratos.imprimir_ListadosPunteo_Excel_V4(Fecha1, Fecha2, "FINALES DE OBRA")
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarTiempoEsperaComprobaciónGalvaTorCloudToolStripMenuItem.Click
        ' Takes GETDATE() from the server and stores it as a short-date string in VvalorF. The
        ' text format comes from the client's culture settings.
        Dim HoraSevidor As Date = LanzarSQL_String("SELECT GETDATE()", "cn")
        Dim FechaServidor As String = HoraSevidor.ToShortDateString
        LanzarSQL("UPDATE variables SET VvalorF='" & FechaServidor & "' where vnombre='FechaUltimaMigraciongalvaTorCloud'", "cn")
    End Sub

End Class

' Runs a form that works on one of three targets, chosen by the integer estado. For that target it
' can generate monthly output files, show stored monthly history in grids, export that history to
' a spreadsheet, and open output folders in Explorer. Every history query filters on one key built
' from the month and year combo boxes: the month index plus one, padded to two digits, followed by
' the year text. On the Musaat path, ProcesoMusaat checks the selection, collects and logs errors
' and warnings, and moves to the next panel. Button8 then stores and shows the month's history and
' creates files only when the shared almacenado flag is True. cambiarPanel moves through three
' panels in a ring and resizes the form for each one.
Imports System.Data.SqlClient

Partial Public Class Historicos
    Inherits System.Windows.Forms.Form

    ''id estado
    Public estado As Integer

    Friend WithEvents PanelEstadisticaFomento As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A single-column grid. LlenarDataGridErrorAvi fills it, and GeneracionDiscoErrores writes it
    ''' out one line per row.
    ''' </summary>
    Public WithEvents datagrid_ErroresAvisos As System.Windows.Forms.DataGridView
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The history grid on Panel2, filled by MostraHistoricoMusaat and MostraHistoricoDorteno.
    ''' </summary>
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' Filled by CargaFinalizacion with the month's rows once they have been stored.
    ''' </summary>
    Public WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' ProcesoMusaat makes this visible when the chosen month already has rows in MUSAAT_historico.
    ''' </summary>
    Friend WithEvents Label20 As System.Windows.Forms.Label

#Region "AcoesJanela"
    ''' <summary>
    ''' Fills the month (January first: its position gives the month number) and year lists, and
    ''' shows the buttons of the disk that estado names: 1 Fomento, 2 MUSAAT, 3 Dorteno.
    ''' </summary>
    Private Sub Historicos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBoxMes.Items.Clear()
        For mes As Integer = 1 To 12
            ComboBoxMes.Items.Add(UCase(MonthName(mes)))
        Next
        ComboBoxAno.Items.Clear()
        ' Counts down from the server date's year, so a server year Y gives eleven entries from Y
        ' down to Y-10, newest first.
        For anio As Integer = Year(G_FechaServidor_S) To Year(G_FechaServidor_S) - 10 Step -1
            ComboBoxAno.Items.Add(anio)
        Next
        ' Each target's buttons are disabled as well as hidden, so only the current estado's
        ' buttons can raise Click. Any estado outside 1 to 3 leaves all four disabled.
        InicioObra.Visible = (estado = 1) : InicioObra.Enabled = (estado = 1)
        finObra.Visible = (estado = 1) : finObra.Enabled = (estado = 1)
        Musaat.Visible = (estado = 2) : Musaat.Enabled = (estado = 2)
        Button12.Visible = (estado = 3) : Button12.Enabled = (estado = 3)
    End Sub

    Private Sub busDiscoFomento()
        ' The subfolder name is appended directly to G_HistoricosDiscos, so that setting must end
        ' with a path separator for Explorer to open the subfolder.
        Process.Start("explorer.exe", variables.G_HistoricosDiscos & "Fomento")
    End Sub

    ''' <summary>
    ''' Moves through three panels as a ring. The default "s" goes forward: statistics panel, then
    ''' Panel1, then Panel3, then back to statistics. Any other value steps backward. The current
    ''' position comes from which panel is visible: PanelEstadisticaFomento is checked first, then
    ''' Panel1, and anything else counts as Panel3. Stepping back from the statistics panel does
    ''' nothing. Each move also sets the form size, e.g. going forward from Panel1 shows Panel3 at
    ''' 268 by 408.
    ''' </summary>
    Private Sub cambiarPanel(Optional sentido As String = "s")
        If PanelEstadisticaFomento.Visible = True Then 'PANEL PRINCIAL
            If sentido = "s" Then
                PanelEstadisticaFomento.Visible = False ''panel estadistica fomento
                Panel1.Visible = True  ''Musaat
                Panel3.Visible = False ''Fin Obra
                Me.Height = 101 'incio musaat
                Me.Width = 382
            End If
        ElseIf Panel1.Visible = True Then ''panel Musaat
            If sentido = "s" Then
                PanelEstadisticaFomento.Visible = False ''panel estadistica fomento
                Panel1.Visible = False  ''Musaat
                Panel3.Visible = True   ''Fin Obra
                Me.Height = 268 'incio Fin obra
                Me.Width = 408
            Else
                PanelEstadisticaFomento.Visible = True
                Panel1.Visible = False  ''Musaat
                Panel3.Visible = False   ''Fin Obra
                Me.Height = 101
                Me.Width = 382
            End If
        Else ''panel Fin de Obra
            If sentido = "s" Then
                PanelEstadisticaFomento.Visible = True
                Panel1.Visible = False  ''Musaat
                Panel3.Visible = False   ''Fin Obra
                Me.Height = 268
                Me.Width = 408
            Else
                PanelEstadisticaFomento.Visible = False
                Panel1.Visible = True  ''Musaat
                Panel3.Visible = False   ''Fin Obra
                Me.Height = 101 'incio musaat
                Me.Width = 382
            End If
        End If
    End Sub

#End Region

#Region "Musaat"
    Private Sub busDiscoMusaat()
        Try
            ' Any exception from starting Explorer is discarded, with no message and no log entry.
            Process.Start("explorer.exe", variables.G_HistoricosDiscos & "Musaat")
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Catalana Occidente"
    Private Sub busDiscoDorteno()
        Try
            Process.Start("explorer.exe", variables.G_HistoricosDiscos & "Catalana")
        Catch ex As Exception

        End Try
    End Sub
#End Region

    Private Sub iniObra_Click(sender As Object, e As EventArgs)
        ProcesarDiscoFomentoIniObra()
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ' 1 is Fomento, 2 is MUSAAT and 3 is Dorteno. Dorteno opens the same help page as Fomento,
        ' and any other value does nothing.
        Select Case estado
            Case 1 ' Fomento
                Process.Start("http://docs.example/c02-01-04-02-disco-estadistica-de-fomento/")
            Case 2 ' MUSAAT
                Process.Start("http://docs.example/c02-01-04-03-musaat-generar-disco/")
            Case 3 ' Dorteno
                Process.Start("http://docs.example/c02-01-04-02-disco-estadistica-de-fomento/")
        End Select
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    Private Sub documentosFomento_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub InicioObra_Click(sender As Object, e As EventArgs) Handles InicioObra.Click
        ProcesarDiscoFomentoIniObra()
    End Sub

    Private Sub finObra_Click(sender As Object, e As EventArgs) Handles finObra.Click
        ProcesarDiscoFomentoFinObra()
    End Sub

    Private Sub documentosMusaat_Click(sender As Object, e As EventArgs) Handles documentosMusaat.Click
        ' The output folder opened depends on estado. Dorteno uses the Catalana folder.
        Select Case estado
            Case 1 ' Fomento
                busDiscoFomento()
            Case 2 ' MUSAAT
                busDiscoMusaat()
            Case 3 ' Dorteno
                busDiscoDorteno()
        End Select
    End Sub

    Private Sub Musaat_Click(sender As Object, e As EventArgs) Handles Musaat.Click
        ProcesoMusaat()
    End Sub

#Region "Dorteno"
    ''' <summary>
    ''' The five expediente counters and the colegiado counter are passed to the two Disco*Dorteno
    ''' calls and shown afterwards in the summary. The Catalana folder opens only if both calls and
    ''' the message box finish without an exception.
    ''' </summary>
    Private Sub ProcesoDorteno()
        Dim vAltas As Integer
        Dim vAnula As Integer
        Dim vRenun As Integer
        Dim vFinObra As Integer
        Dim vMod As Integer
        Dim vDatosColegiados As Integer
        Try
            ' Text that is blank or only spaces stops the run with a message. The year is checked
            ' only after the month passes.
            If Not Trim(ComboBoxMes.Text) = "" Then
                If Not Trim(ComboBoxAno.Text) = "" Then
                    Me.Cursor = Cursors.WaitCursor
                    ' The arguments go in the order altas, modificaciones, finales, renuncias,
                    ' anulaciones, which is not the order of the declarations above. Keep this
                    ' order in line with the callee's parameters.
                    DiscoExpedientesDorteno(vAltas, vMod, vFinObra, vRenun, vAnula)
                    DiscoColegiadosDorteno(vDatosColegiados)
                    Me.Cursor = Cursors.Default
                    MsgBox("Resumen" & vbCrLf & "-Altas: " & vAltas & vbCrLf & "-Modificaciones: " & vMod & vbCrLf & "-Finales de Obra: " & vFinObra & vbCrLf & "-Renuncias: " & vRenun & vbCrLf & "-Anulaciones: " & vAnula & vbCrLf & "-" & vDatosColegiados & " Colegiados de Catalana", vbInformation, "RESUMEN")
                    busDiscoDorteno()
                Else
                    MsgBox("Seleccione un año concreto.", vbInformation, "ERROR")
                End If
            Else
                MsgBox("Seleccione un mes concreto.", vbInformation, "ERROR")
            End If
        Catch ex As Exception
            ' The wait cursor set before the calls is reset here too, so a failure does not leave
            ' it showing. The error is logged as Incidencia-291 and reported to the user.
            Me.Cursor = Cursors.Default
            AlmacenarERROR("Incidencia-291", ex.Message, "ProcesoDorteno", False)
            MsgBox("No se generaron los discos de Catalana: " & ex.Message, vbExclamation, "ERROR")
        End Try
    End Sub
#End Region

#Region "Musaat"
    ''No saco CSV
    ''unifico el disco de Actualizaciones y Anulaciones
    Private Sub ProcesoMusaat()
        ' vFiSal is the fixed error/warning file, deleted at the start of each run. vDiSal starts
        ' as the log folder and later has a timestamped file name appended.
        Dim vFiSal As String = variables.G_HistoricosDiscos & "Musaat\Errores_Avisos_MUSAAT.txt"
        Dim vDiSal As String = variables.G_HistoricosDiscos & "Musaat\log\"
        Dim vErrores() As String, vAvisos() As String

        Dim vFecha As Date

        Try
            If Not Trim(ComboBoxMes.Text) = "" Then
                If Not Trim(ComboBoxAno.Text) = "" Then
                    ' Each list starts with one empty slot at index 0. A Count greater than 1
                    ' further down therefore means the processing steps grew the array.
                    ' LlenarDataGridErrorAvi skips that empty slot.
                    ReDim vAvisos(0)
                    ReDim vErrores(0)

                    inicializarTabla()
                    ' Cleared at the start of each run. Button8 creates the output files only if
                    ' this is True after CargaFinalizacion has run.
                    almacenado = False
                    If System.IO.File.Exists(vFiSal) = True Then
                        My.Computer.FileSystem.DeleteFile(vFiSal)
                    End If
                    If Not System.IO.Directory.Exists(vDiSal) Then
                        My.Computer.FileSystem.CreateDirectory(vDiSal)
                    End If

                    ' Both steps receive the same two arrays. The log and the grid below read
                    ' those arrays only after both steps have finished.
                    ProcesarDiscoMusaat_Altas_CFO(vErrores, vAvisos)
                    ProcesarDiscoMusaat_FACT_Modi_Anula(vErrores, vAvisos)

                    vFecha = funcionesGenerales.LanzarSQL_String("SELECT GETDATE()", conexion)
                    ' The log name uses the server's GETDATE rather than the local clock. Dashes
                    ' and colons are stripped so the name has no separators, e.g. a time of
                    ' 09:30:00 becomes 093000, on a 24-hour clock.
                    vDiSal = vDiSal & Replace(Replace(funcionesAgentes.Funcion_XsdDateTime(vFecha) & "T" & Format(vFecha, "HH:mm:ss"), "-", ""), ":", "") & ".txt"

                    ' Warnings go into the timestamped log before errors. If neither array grew,
                    ' nothing is written to the log.
                    If vAvisos.Count > 1 Then
                        funcionesAgentes.F_VolcadoValores(vDiSal, vAvisos, OpenMode.Append, 0)
                    End If
                    If vErrores.Count > 1 Then
                        funcionesAgentes.F_VolcadoValores(vDiSal, vErrores, OpenMode.Append, 0)
                    End If

                    LlenarDataGridErrorAvi(vErrores, vAvisos)

                    ' Counts the existing rows for the month key. For example, SelectedIndex 2
                    ' gives "03" followed by the year text. Once shown, Label20 is not hidden
                    ' again anywhere in this code.
                    If Not funcionesGenerales.LanzarSQL_Long("Select count(*) From MUSAAT_historico WHERE M_LIQUID = " & PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0") & ComboBoxAno.Text, conexion) = 0 Then
                        Label20.Visible = True
                    End If

                    ' Reached only on a completed run and moves the statistics panel to Panel1. On
                    ' an exception the error is logged as Incidencia-287 with no message, and the
                    ' panel does not move.
                    cambiarPanel()
                Else
                    MsgBox("Seleccione un año concreto.", vbInformation, "Error")
                End If
            Else
                MsgBox("Seleccione un mes concreto.", vbInformation, "Error")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-287", ex.Message, "ProcesoMusaat", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from both arrays, errors first, and skips empty entries. The grid and
    ''' Label21 stay hidden unless at least one non-empty message is added. The column setup runs
    ''' outside the Try, before any rows are cleared.
    ''' </summary>
    Private Sub LlenarDataGridErrorAvi(vErrores() As String, vAvisos() As String)
        Dim vTam As Integer = vErrores.Count + vAvisos.Count
        Dim vMensaje As String, vMensaje2 As String
        datagrid_ErroresAvisos.ColumnCount = 1
        datagrid_ErroresAvisos.ColumnHeadersVisible = True
        datagrid_ErroresAvisos.Columns(0).Name = "Errores/Avisos"
        datagrid_ErroresAvisos.Columns(0).Width = 600

        Try
            datagrid_ErroresAvisos.Rows.Clear()
            Label21.Visible = False
            datagrid_ErroresAvisos.Visible = False
            If vErrores.Count > 1 Then
                For Each vMensaje In vErrores
                    If Not vMensaje = "" Then
                        datagrid_ErroresAvisos.Rows.Add(vMensaje)
                        Label21.Visible = True
                        datagrid_ErroresAvisos.Visible = True
                    End If
                Next
            End If
            If vAvisos.Count > 1 Then
                For Each vMensaje2 In vAvisos
                    If Not vMensaje2 = "" Then
                        datagrid_ErroresAvisos.Rows.Add(vMensaje2)
                        Label21.Visible = True
                        datagrid_ErroresAvisos.Visible = True
                    End If
                Next
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-288", ex.Message, "LlenarDataGridErrorAvi", False)
        End Try
    End Sub

    ''' <summary>
    ''' Calls VolcarDatosMUSAAT_HISTORICOS to store the month's history, shows the month's rows in
    ''' DataGridView2, and moves the panel one step forward. A failure resets the cursor, logs
    ''' Incidencia-292 and shows a message.
    ''' </summary>
    Private Sub CargaFinalizacion()
        Try
            Me.Cursor = Cursors.WaitCursor
            VolcarDatosMUSAAT_HISTORICOS()
            LlenarGrid("Select MEDIADOR,M_LIQUID,MONEDA,T_VISADO_REG,N_VISADO_REG,EMPLAZAM,COD_POST,VISAREG_ANT," &
                       "F_VISADO_REG,F_CALCUL,NIF_ASEG,PREFIJO,NUM_POL,NUM_MUT,PEM," &
                       "T_INTERV,T_OBRA,SEGURID,OBRA_OFI,PORCENT,SUPERFIC,VOLUMEN, " &
                       "  PRIMA_T,NIF_P,NOM_P,DOMIC_P,C_POST_P,GARANTIA,COEF_PER,NOM_APEL,D_COND,COLINDAN,INT_FORZ,DAP,ZONA,OBRA_COM,F_RENUNCIA," &
                       "F_EXTORNO,NIF_PROMO,NOM_PROMO,DIR_PROMO,CP_PROMO,LOC_PROMO," &
                       "PROV_PROMO,NUM_VIV,PL_S_RAS," &
                       "  SU_S_RAS,PL_B_RAS,SU_B_RAS,TIPO_CONS,DURAC_OBRA,F_FIN_OBRA,OBSERVAC,LIBRE " &
                       "FROM MUSAAT_historico WHERE M_LIQUID = " & PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0") & ComboBoxAno.Text, DataGridView2)
            ' This appends to the label's current text instead of replacing it, so each call adds
            ' another month-year suffix.
            Label16.Text = Label16.Text + " " + ComboBoxMes.Text + "-" + ComboBoxAno.Text

            Me.Cursor = Cursors.Default
            cambiarPanel()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            AlmacenarERROR("Incidencia-292", ex.Message, "CargaFinalizacion", False)
            MsgBox("No se cargó el histórico de MUSAAT: " & ex.Message, vbExclamation, "ERROR")
        End Try
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' The history is loaded and the panel advanced before the output files are created, and
        ' these are created only once the month's history has been stored.
        CargaFinalizacion()
        If almacenado Then CrearDiscosMusaat() Else MsgBox("No se guardó el histórico de MUSAAT del mes; no se crean los discos.", vbExclamation, "ERROR")
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        cambiarPanel("a")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MostraHistoricoMusaat(True)
    End Sub

#End Region

    Private Sub cmdHistoricoMes_Click(sender As Object, e As EventArgs) Handles cmdHistoricoMes.Click
        ' Only MUSAAT and Dorteno have a monthly history, so any other estado does nothing here.
        Select Case estado
            Case 2 ' MUSAAT
                MostraHistoricoMusaat(False)
            Case 3 ' Dorteno
                MostraHistoricoDorteno(False)
        End Select

    End Sub

    ''' <summary>
    ''' Picks the connection from the name held in conexion: cnColegio when it equals "cnColegio",
    ''' otherwise cn. The first table of the result is bound to the grid with columns sized to their
    ''' cells. The grid is made visible before the query, so it stays visible if the fill fails.
    ''' Failures are logged as Incidencia-283. The cursor is reset after the Try block in both
    ''' cases.
    ''' </summary>
    Private Sub LlenarGrid(ByVal query As String, ByVal dataGrid As DataGridView)
        Me.Cursor = Cursors.WaitCursor

        Try
            dataGrid.Visible = True
            Dim adapter As New SqlDataAdapter
            Dim source As New DataSet

            If conexion = "cnColegio" Then
                adapter = New SqlDataAdapter(query, cnColegio)
            Else
                adapter = New SqlDataAdapter(query, cn)
            End If
            adapter.Fill(source)
            dataGrid.DataSource = source.Tables(0)
            dataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As System.Exception
            AlmacenarERROR("Incidencia-283", ex.Message, "LlenarGrid", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' False, the default, shows Panel2 at 346 by 572 with the month's rows in DataGridView1. True
    ''' hides Panel2 and returns to the statistics panel at 101 by 382. Any exception here is
    ''' discarded.
    ''' </summary>
    Private Sub MostraHistoricoMusaat(Optional desactivar As Boolean = False)
        Try
            If desactivar = False Then
                Panel2.Visible = True
                PanelEstadisticaFomento.Visible = False
                Me.Height = 346
                Me.Width = 572

                LlenarGrid("Select MEDIADOR,M_LIQUID,MONEDA,T_VISADO_REG,N_VISADO_REG,EMPLAZAM,COD_POST,VISAREG_ANT," &
                       "F_VISADO_REG,F_CALCUL,NIF_ASEG,PREFIJO,NUM_POL,NUM_MUT,PEM," &
                           "T_INTERV,T_OBRA,SEGURID,OBRA_OFI,PORCENT,SUPERFIC,VOLUMEN, " &
                           "  PRIMA_T,NIF_P,NOM_P,DOMIC_P,C_POST_P,GARANTIA,COEF_PER,NOM_APEL,D_COND,COLINDAN,INT_FORZ,DAP,ZONA,OBRA_COM,F_RENUNCIA," &
                           "F_EXTORNO,NIF_PROMO,NOM_PROMO,DIR_PROMO,CP_PROMO,LOC_PROMO," &
                           "PROV_PROMO,NUM_VIV,PL_S_RAS," &
                           "   SU_S_RAS,PL_B_RAS,SU_B_RAS,TIPO_CONS,DURAC_OBRA,F_FIN_OBRA,OBSERVAC,LIBRE " &
                       "FROM MUSAAT_historico WHERE M_LIQUID = " & PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0") & ComboBoxAno.Text, DataGridView1)

                Label16.Text = "HISTORICO: " + ComboBoxMes.Text + "-" + ComboBoxAno.Text
            Else
                Panel2.Visible = False
                PanelEstadisticaFomento.Visible = True
                Me.Height = 101
                Me.Width = 382
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same layout switch as MostraHistoricoMusaat. Here the month key is compared as a
    ''' quoted string against DATA_FITXER, with any single quotes doubled. Rows are sorted by
    ''' CODVISADO, then CCOLEGIADOOFICIAL, then PROM_NOM. There is no Try, so exceptions raised
    ''' outside LlenarGrid reach the caller.
    ''' </summary>
    Private Sub MostraHistoricoDorteno(Optional desactivar As Boolean = False)
        If desactivar = False Then
            Dim vFecha As String
            vFecha = PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0")
            vFecha = vFecha & ComboBoxAno.Text
            Panel2.Visible = True
            PanelEstadisticaFomento.Visible = False
            Me.Height = 346
            Me.Width = 572

            LlenarGrid("select * from DORTENO_REGISTROS WHERE DATA_FITXER='" & Replace(vFecha, "'", "''") & "' ORDER BY CODVISADO ASC, CCOLEGIADOOFICIAL, PROM_NOM", DataGridView1)

            Label16.Text = "HISTORICO: " + ComboBoxMes.Text + "-" + ComboBoxAno.Text
        Else
            Panel2.Visible = False
            PanelEstadisticaFomento.Visible = True
            Me.Height = 101
            Me.Width = 382
        End If
    End Sub

    ''' <summary>
    ''' Opens the Musaat output folder, clears almacenado, and moves the panel one step forward.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Process.Start("explorer.exe", variables.G_HistoricosDiscos & "Musaat")
        almacenado = False
        cambiarPanel()
    End Sub
    ''' <summary>
    ''' Steps the panel ring backward.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        cambiarPanel("a")
    End Sub

    ''' <summary>
    ''' Runs the same three steps as Button10_Click.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Process.Start("explorer.exe", variables.G_HistoricosDiscos & "Musaat")
        almacenado = False
        cambiarPanel()
    End Sub

#Region "Excel"
    ''' <summary>
    ''' Exports the same columns and month filter as the Musaat history grids through LlenarExcel,
    ''' which receives the connection name held in conexion. Exceptions are discarded.
    ''' </summary>
    Private Sub RellenarExcelMusaat()
        Try
            Me.Cursor = Cursors.WaitCursor
            LlenarExcel("SELECT MEDIADOR,M_LIQUID,MONEDA,T_VISADO_REG,N_VISADO_REG,EMPLAZAM,COD_POST,VISAREG_ANT," &
                       "F_VISADO_REG,F_CALCUL,NIF_ASEG,PREFIJO,NUM_POL,NUM_MUT,PEM," &
                        "T_INTERV,T_OBRA,SEGURID,OBRA_OFI,PORCENT,SUPERFIC,VOLUMEN, " &
                        " PRIMA_T, NIF_P, NOM_P, DOMIC_P, C_POST_P, GARANTIA, COEF_PER, NOM_APEL, D_COND, COLINDAN, INT_FORZ, DAP, ZONA, OBRA_COM, F_RENUNCIA, " &
                        "F_EXTORNO, NIF_PROMO, NOM_PROMO, DIR_PROMO, CP_PROMO, LOC_PROMO, " &
                        "PROV_PROMO, NUM_VIV, PL_S_RAS, " &
                        " SU_S_RAS,PL_B_RAS,SU_B_RAS,TIPO_CONS,DURAC_OBRA,F_FIN_OBRA," &
                        "OBSERVAC,LIBRE " &
                        "FROM MUSAAT_historico WHERE M_LIQUID = " & PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0") & ComboBoxAno.Text, conexion)
            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RellenarExcelDorteno()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim vFecha As String

            vFecha = PonerrellenocadIzq(ComboBoxMes.SelectedIndex + 1, 2, "0")
            vFecha = vFecha & ComboBoxAno.Text
            ' The Musaat export passes conexion as the second argument, while this one passes
            ' "syveZo".
            LlenarExcel("select * from DORTENO_REGISTROS WHERE DATA_FITXER='" & Replace(vFecha, "'", "''") & "' ORDER BY CODVISADO ASC, CCOLEGIADOOFICIAL, PROM_NOM", "syveZo")

            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Always exports the Musaat history, whatever estado is.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        RellenarExcelMusaat()
    End Sub

    ''' <summary>
    ''' The export follows estado. Estado 1 has no export, so clicking does nothing.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Select Case estado
            Case 2 ' MUSAAT
                RellenarExcelMusaat()
            Case 3 ' Dorteno
                RellenarExcelDorteno()
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Writes the first cell of each grid row as one line of Errores_Avisos_MUSAAT.txt in the
    ''' Musaat folder, then opens that folder. The folder is created first if it is missing. An
    ''' empty grid gives an information message instead.
    ''' </summary>
    Private Sub GeneracionDiscoErrores()
        ''Cargamos el disco


        Dim vFicheroSalida As String = variables.G_HistoricosDiscos & "Musaat\"
        Try
            If Not System.IO.Directory.Exists(vFicheroSalida) Then
                Dim di As System.IO.DirectoryInfo = _
                    System.IO.Directory.CreateDirectory(vFicheroSalida)
            End If

            Dim vFichero As String = "Errores_Avisos_MUSAAT.txt"
            If System.IO.File.Exists(vFichero) = True Then
                My.Computer.FileSystem.DeleteFile(vFichero)
            End If
            If datagrid_ErroresAvisos.RowCount > 0 Then
                ' OpenMode.Output replaces any earlier content, so the file holds only the current
                ' grid. Convert.ToString turns an empty cell into an empty line.
                FileOpen(15, vFicheroSalida & vFichero, OpenMode.Output)
                Dim row As DataGridViewRow
                For Each row In datagrid_ErroresAvisos.Rows
                    PrintLine(15, Convert.ToString(row.Cells(0).Value))
                Next
                FileClose(15)

                Process.Start("explorer.exe", variables.G_HistoricosDiscos & "Musaat")
            Else
                MsgBox("No se pueden exportar los errores puesto que no existen errores", vbInformation, "INFORMACION")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-271-9", ex.Message, "Procesar disco fomento Inicio Obra", False)
        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        GeneracionDiscoErrores()
    End Sub

    ''' <summary>
    ''' Historicos_Load shows this button only for estado 3, and it starts the whole Dorteno run.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ProcesoDorteno()
    End Sub

    ''' <summary>
    ''' Opens the Musaat help page whatever estado is, unlike cmdImprimir, which follows estado.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Process.Start("http://docs.example/c02-01-04-03-musaat-generar-disco/")
    End Sub

End Class

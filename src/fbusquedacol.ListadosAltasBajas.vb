' Builds member filters and listings for the search form: turns a field name and typed value into
' a WHERE fragment through a lookup table, runs saved advanced queries into the grid, prints
' address labels to PDF and writes semicolon-separated CSV files of members in ALTA or BAJA
' status. CONSULTA_COLEGIADOS_AVANZADA stores the SELECT, FROM, WHERE and ORDER BY parts of the
' chosen saved query in the L_Tipo_Busqueda_Combo fields. DataGrid_ImprimirEtiquetasPDF reuses
' those parts when they are set, and otherwise cuts the FROM…WHERE text out of
' FormarSQLBusquedaV2. Menu handlers build a fixed condition, ask for confirmation or a start
' date, and pass it to the CSV writers. Any change to a search box, search combo or the
' members-only check disables the save-search button.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports ClosedXML
Imports ClosedXML.Excel


Partial Public Class fbusquedacol
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns "" when ValorBuscado is empty. Otherwise it reads every row of
    ''' Aux_busqueda_Colegiados whose NombreCampoRetocado matches NombreCampo and appends the
    ''' fragment funcionesGenerales.WhereComboBusqueda builds from that row's real column, display
    ''' name, type and value.
    ''' </summary>
    Private Function WhereComboBusqueda_fbusquedacol(ByVal NombreCampo As String, ByVal ValorBuscado As String) As String

        WhereComboBusqueda_fbusquedacol = ""

        Dim cmd As New SqlCommand
        Dim ds As New DataTable

        Dim sSql As String
        Dim TipoCampo As String
        Dim NombreCampoReal As String
        Dim Where As String = ""

        Dim NombreCampoRetocado As String
        Dim ValorFinal As String = ""
        Dim contador As Integer = 0

        Dim coma As String = ""
        Dim x As String
        Dim row As DataRow
        Dim datos() As String

        If ValorBuscado <> "" Then

            sSql = "Select NombreCampoReal, TipoCampo, NombreCampoRetocado from Aux_busqueda_Colegiados where  NombreCampoRetocado=@NombreCampo"

            cmd = New SqlCommand(sSql, cn)
            ' If(NombreCampo, "") makes a Nothing field name go in as an empty string, so the
            ' parameter always carries a String value.
            cmd.Parameters.AddWithValue("@NombreCampo", If(NombreCampo, ""))
            ds.TableName = "Tabla"
            ds.Load(cmd.ExecuteReader)

            'Cargar datos

            For Each row In ds.Rows
                x = Trim(row("NombreCampoReal"))
                TipoCampo = Trim(row("tipocampo"))
                NombreCampoRetocado = Trim(row("NombreCampoRetocado"))
                If TipoCampo = "Texto" Then
                    ' For text fields a comma-separated value becomes a quoted list. For example,
                    ' "Madrid, O'Neil" splits into two pieces, each is trimmed and its quotes
                    ' doubled, giving 'Madrid','O''Neil' with contador = 2.
                    datos = ValorBuscado.Split(",".ToCharArray())
                    For x2 As Integer = 0 To datos.Length - 1
                        ValorFinal = ValorFinal & coma & "'" & Trim(datos(x2)).Replace("'", "''") & "'"
                        coma = ","
                        contador = contador + 1
                    Next
                    ' The value is switched to the list and the type to "In" only when there are
                    ' two or more pieces. With a single piece the original ValorBuscado and type
                    ' "Texto" go to the helper unchanged.
                    If contador > 1 Then
                        ValorBuscado = ValorFinal
                        TipoCampo = "In"
                    End If
                End If

                ' Fragments from several matching rows are concatenated with no separator added
                ' here, so any joining keyword has to come from WhereComboBusqueda itself.
                Where = Where & funcionesGenerales.WhereComboBusqueda(x, NombreCampoRetocado, TipoCampo, ValorBuscado)

            Next

            cmd = Nothing
            ds = Nothing

        End If

        WhereComboBusqueda_fbusquedacol = Where


    End Function

    Private Sub txtAnadir_MouseClick(sender As Object, e As MouseEventArgs) Handles txtAnadir.MouseClick
    End Sub

    Private Sub txtAnadir_MouseEnter(sender As Object, e As EventArgs) Handles txtAnadir.MouseEnter
    End Sub

    Private Sub txtAnadir_TextChanged(sender As Object, e As EventArgs) Handles txtAnadir.TextChanged

    End Sub

    Private Sub datagrid_busqueda_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagrid_busqueda.CellContentClick

    End Sub

    ''' <summary>
    ''' The form is hidden rather than closed, so the instance and its search state remain for the
    ''' next time it is shown.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Visible = False
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        DataGrid_ImprimirExcel()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ComprobarNifyContinuar(True)


    End Sub

    Private Sub cmdEtiquetasPDF_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Prints address labels for the current result set. The FROM and WHERE come from the saved
    ''' advanced query when L_Tipo_Busqueda_Combo is set, or else from the ordinary search SQL. Any
    ''' exception is logged as Incidencia-87 and no PDF is made.
    ''' </summary>
    Private Sub DataGrid_ImprimirEtiquetasPDF()

        Me.Cursor = Cursors.WaitCursor

        Dim salto As Integer = 0
        Dim Where As String
        Dim vsqlOrderBY As String = " order by cp,NCOL"

        Try

            Where = ""
            If L_Tipo_Busqueda_Combo <> "" Then
                ' The saved From and Where parts each already begin with their keyword, so joining
                ' them gives a complete "FROM … WHERE …" text. The saved ORDER BY replaces the
                ' default order by postcode and number.
                Where = L_Tipo_Busqueda_Combo_From & L_Tipo_Busqueda_Combo_Where
                vsqlOrderBY = L_Tipo_Busqueda_Combo_orderby

            Else
                Dim vsql As String = FormarSQLBusquedaV2()

                Dim vinicio As Integer

                ' Both searches are case-sensitive: the first lowercase "from" and the first
                ' uppercase "ORDER BY" must be present. For "select a from colegiados where x=1
                ' ORDER BY b", Where becomes "from colegiados where x=1 ". If either word is
                ' missing, IndexOf returns -1, Substring throws and the catch logs it.
                vinicio = vsql.IndexOf("from")
                Dim vsqlResi As String = vsql.Substring(vinicio, vsql.Length - vinicio)

                vinicio = vsqlResi.IndexOf("ORDER BY")

                Where = vsqlResi.Substring(0, vinicio)

            End If


            ' This prefix forces ordering by name even when a saved query supplied its own ORDER
            ' BY.
            If G_ProvinciaColegio_Prefijo = "AL" Then
                vsqlOrderBY = " order by NOMBRE_COL"
            End If


            ' The aliases NCOL and NOMBRE_COL are what both ORDER BY defaults refer to. The listed
            ' columns must exist in whatever tables the reused FROM names.
            Dim vsql1 As String = "SELECT CColegiadoOficial as NCOL, nombre as NOMBRE_COL, Direccion, Poblacion as LOCALIDAD, CP, Provincia " & Where & vsqlOrderBY


            ' The number of label positions to skip on a partly used sheet. Cancel makes no PDF;
            ' text that cannot be read as an Integer skips none.
            Dim valor As String = InputBox("¿Saltar etiquetas para aprovechar huecos?", "galvaTor", 0)
            If valor = "" Then Exit Try
            If Not Integer.TryParse(valor, salto) Then salto = 0

            ' Tenerife gets the separate _1270 label routine; every other value of
            ' G_ProvinciaColegio uses ImprimirEtiquetasPDF. Both routines receive the same query
            ' and skip count.
            If UCase(G_ProvinciaColegio) = "TENERIFE" Then
                ImprimirEtiquetasPDF_1270(vsql1, salto)
            Else
                ImprimirEtiquetasPDF(vsql1, salto)

            End If
        Catch ex As Exception

            AlmacenarERROR("Incidencia-87", Err.Description, "COLEGIADO DataGrid_ImprimirPDF", False)

        End Try

        ' This runs after End Try, so the cursor is restored on success, on Cancel (Exit Try) and
        ' after a logged error.
        Me.Cursor = Cursors.Default


    End Sub


    Private Sub EstadilloColegiadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadilloColegiadosToolStripMenuItem.Click
        ' Both panels are made visible before the dialog is shown modally, so it opens in its
        ' summary-sheet layout.
        fListadosEntreFechas.PanelEstadillo.Visible = True
        fListadosEntreFechas.PanelSituacion.Visible = True
        fListadosEntreFechas.ShowDialog()
    End Sub

    Private Sub txtcifnifcorrecto_MouseClick(sender As Object, e As MouseEventArgs) Handles txtcifnifcorrecto.MouseClick
        ' The search runs on a mouse click in the box, not when its text changes.
        BuscarEincluirRegistros()
    End Sub

    Private Sub txtcifnifcorrecto_TextChanged(sender As Object, e As EventArgs) Handles txtcifnifcorrecto.TextChanged

    End Sub

    Private Sub ImportaciónActivatieToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Writes one line per matching member to a fixed file in G_HistoricosDiscos, using file number
    ''' 2 in Output mode, so any earlier file of that name is overwritten. There is no header row.
    ''' Ten fields are joined by ";" in query order, and a NULL becomes an empty field, so every
    ''' line has nine separators.
    ''' </summary>
    Private Sub imprimir_CSV_Altas(vWhere As String)

        Dim todo_correcto As Boolean = True
        Dim ds As New DataTable

        Dim Contador As Integer = 0

        Try

            FileOpen(2, G_HistoricosDiscos & "Importacion_Activatie_Altas.csv", OpenMode.Output)


            Dim vsSqlSubConsulta As String


            ' vWhere is placed after WHERE exactly as given. Callers must pass a complete
            ' condition, because an empty one leaves "WHERE" with nothing after it and the query
            ' fails.
            vsSqlSubConsulta = "SELECT ccolegiadooficial,vunombre,vuapellidos,dni,vuTelefono1,vuTelefono2,vuCP,vuEmail,vuPoblacion,vuDomicilio FROM colegiados WHERE  " & vWhere

            Dim cmd2 As New SqlCommand(vsSqlSubConsulta, cn)
            ds = New DataTable

            ds.Load(cmd2.ExecuteReader)
            ds.TableName = "TABLALECTURA"

            Dim cabeceras As String
            Dim row As DataRow

            Dim MIRO1 As String
            Dim ConVerIFdni As String

            For Each row In ds.Rows

                cabeceras = ""

                If Not IsDBNull(row("ccolegiadooficial")) Then
                    cabeceras = row("ccolegiadooficial")
                Else
                    cabeceras = ""
                End If

                If Not IsDBNull(row("vunombre")) Then
                    cabeceras = cabeceras & ";" & row("vunombre")
                Else
                    cabeceras = cabeceras & ";"
                End If

                If Not IsDBNull(row("vuapellidos")) Then
                    cabeceras = cabeceras & ";" & row("vuapellidos")
                Else
                    cabeceras = cabeceras & ";"
                End If

                If Not IsDBNull(row("dni")) Then

                    ' The DNI goes through PonerrellenocadIzq with length 9 and "0" before it is
                    ' written, unlike the other fields, which are written as stored.
                    MIRO1 = PonerrellenocadIzq(row("dni"), 9, "0")
                    cabeceras = cabeceras & ";" & MIRO1
                Else
                    cabeceras = cabeceras & ";"
                End If


                If Not IsDBNull(row("vuTelefono1")) Then
                    cabeceras = cabeceras & ";" & row("vuTelefono1")
                Else
                    cabeceras = cabeceras & ";"
                End If

                If Not IsDBNull(row("vuTelefono2")) Then
                    cabeceras = cabeceras & ";" & row("vuTelefono2")
                Else
                    cabeceras = cabeceras & ";"
                End If

                If Not IsDBNull(row("vuCP")) Then
                    cabeceras = cabeceras & ";" & row("vuCP")
                Else
                    cabeceras = cabeceras & ";"
                End If


                If Not IsDBNull(row("vuEmail")) Then
                    cabeceras = cabeceras & ";" & row("vuEmail")
                Else
                    cabeceras = cabeceras & ";"
                End If

                If Not IsDBNull(row("vuPoblacion")) Then
                    cabeceras = cabeceras & ";" & row("vuPoblacion")
                Else
                    cabeceras = cabeceras & ";"
                End If

                If Not IsDBNull(row("vuDomicilio")) Then
                    cabeceras = cabeceras & ";" & row("vuDomicilio")
                Else
                    cabeceras = cabeceras & ";"
                End If


                PrintLine(2, cabeceras)
                Contador = Contador + 1

            Next

            ds = Nothing
            cmd2 = Nothing

        Catch ex As Exception

            Dim error00 As String

            error00 = Err.Description
            todo_correcto = False

            AlmacenarERROR("Incidencia-240-1", error00, "imprimir_CSV_Altas", False)
            MsgBox("Fichero no ha podido generarse " & vbCrLf & error00, MsgBoxStyle.Exclamation, "Fichero CSV")
        End Try

        ' The close comes after the Try, so the file number is also released when the query or a
        ' write fails part way.
        FileClose(2)

        ' Messages depend on two things: an error shows only the failure box, and a successful run
        ' with zero rows reports that nobody qualifies, although an empty file has still been
        ' created. After a success the folder is opened with the shell.
        If todo_correcto = True Then
            If Contador > 0 Then
                MsgBox("Fichero generado correctamente " & vbCrLf & G_HistoricosDiscos & "Importacion_Activatie_Altas.csv", MsgBoxStyle.Information, "Fichero CSV")
                Process.Start(G_HistoricosDiscos)


            Else
                MsgBox("Ningún nuevo colegiado en situación de ser comunicado", MsgBoxStyle.Information)
            End If
        End If

    End Sub


    Private Sub ImportarSábanaPREMAATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarSábanaPREMAATToolStripMenuItem.Click
        Try
            ' Starts the program at G_galvatorV2 with a fixed keyword and the server date as its
            ' command line. A launch failure is logged and not shown to the user.
            Process.Start(G_galvatorV2, "PREMAAT " & G_FechaServidor_S)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-168-5", ex.Message, "Acceso a syveZo v2", False)
        End Try

    End Sub

    Private Sub Button5_Click_1(sender As Object, e As EventArgs) Handles Button5.Click
        ' Opens the help page with the shell's default handler for the address.
        Process.Start("http://ayuda.example/a01-01-00-colegiados/")

    End Sub

    Private Sub AyudaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyudaToolStripMenuItem.Click
        Process.Start("http://ayuda.example/a01-01-00-colegiados/")

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        util_Listas.ShowDialog()
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub ImportaciónMasivaTodasLasAltasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportaciónMasivaTodasLasAltasToolStripMenuItem.Click
        ' Selects members with conactivatie=1, situacion ALTA and one of the three acreditado
        ' values. There is no date limit, which is why the user must confirm with OK first.
        Dim vWherec As String = " conactivatie=1 and situacion='ALTA' and (acreditado='NO RESIDENTE' or acreditado='RESIDENTE' " & _
                                "     or acreditado='PRECOLEGIADO')"


        Dim OKCancel As MsgBoxResult = MsgBox("Se generará un CSV con la información de:" & vbCrLf & "TODOS los colegiados Residentes, No Residentes y PreColegiados" & vbCrLf & "- Que actualmente estén de ALTA y" & vbCrLf & "- Que tengan activada en Ventanilla Única la pestaña 'Volcar datos Activatie'", MsgBoxStyle.OkCancel, "Volcado Activatie")

        If OKCancel = MsgBoxResult.Ok Then
            imprimir_CSV_Altas(vWherec)
        End If
    End Sub

    Private Sub AltasDesdeFechaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AltasDesdeFechaToolStripMenuItem.Click
        Dim vWherec As String = " conactivatie=1 and situacion='ALTA' and (acreditado='NO RESIDENTE' or acreditado='RESIDENTE' " & _
                                "      or acreditado='PRECOLEGIADO') and fecha_alta_activatie>="

        ' Cancel or an empty answer returns "", which fails IsDate, so nothing is generated. The
        ' default answer is 1 January of the server date's year.
        Dim FechaDesde As String = InputBox("Se generará un CSV con la información de:" & vbCrLf & "TODOS los colegiados Residentes, No Residentes y PreColegiados" & vbCrLf & "- Que actualmente estén de ALTA y" & vbCrLf & "- Que tengan activada en Ventanilla Única la pestaña 'Volcar datos Activatie'" & vbCrLf & "- Pero solo colegiados en situación de Alta Activatie (Ver formulario de ventanilla única) desde:", "Volcado Activatie", "01/01/" & Year(G_FechaServidor_S))

        If IsDate(FechaDesde) Then
            ' IsDate checks the text under the local culture, but it is sent as typed inside
            ' quotes. The server then reads the literal under its own language and date-format
            ' settings.
            vWherec = vWherec & "'" & FechaDesde & "'"
            imprimir_CSV_Altas(vWherec)
        End If

    End Sub

    ''' <summary>
    ''' Writes only the DNI of each matching member, one per line, to a fixed file; a NULL DNI gives
    ''' an empty line. Errors in the query or in writing are caught by the inner handler, logged as
    ''' 240-2 and reported with a warning after the file is closed. A failure to open the file
    ''' reaches the outer handler and is only logged, as 240-3.
    ''' </summary>
    Private Sub imprimir_CSV_Bajas(vWhere As String)

        Dim todo_correcto As Boolean = True
        Dim ds As New DataTable

        Dim Contador As Integer = 0

        Try

            FileOpen(2, G_HistoricosDiscos & "Importacion_Activatie_Bajas.csv", OpenMode.Output)

            Dim cabeceras As String
            Dim row As DataRow

            Dim MIRO1 As String
            Dim ConVerIFdni As String

            Dim vsSqlSubConsulta As String


            Try
                vsSqlSubConsulta = "SELECT ccolegiadooficial,vunombre,vuapellidos,dni,vuTelefono1,vuTelefono2,vuCP,vuEmail,vuPoblacion,vuDomicilio FROM colegiados WHERE  " & vWhere

                Dim cmd2 As New SqlCommand(vsSqlSubConsulta, cn)
                ds = New DataTable

                ds.Load(cmd2.ExecuteReader)
                ds.TableName = "TABLALECTURA"


                For Each row In ds.Rows

                    cabeceras = ""

                    If Not IsDBNull(row("dni")) Then

                        MIRO1 = PonerrellenocadIzq(row("dni"), 9, "0")
                        cabeceras = cabeceras & MIRO1
                    Else
                        cabeceras = cabeceras & ""
                    End If

                    PrintLine(2, cabeceras)
                    Contador = Contador + 1

                Next

                ds = Nothing
                cmd2 = Nothing

            Catch ex As Exception

                todo_correcto = False
                AlmacenarERROR("Incidencia-240-2", Err.Description, "imprimir_CSV_Bajas", False)
            End Try

            FileClose(2)
            ' Three outcomes: rows written without error report success and open the folder; any
            ' inner error shows the warning; no rows and no error report that nobody qualifies.
            If Contador > 0 Or todo_correcto = False Then
                If todo_correcto = True Then

                    MsgBox("Fichero generado correctamente " & vbCrLf & G_HistoricosDiscos & "Importacion_Activatie_Bajas.csv", MsgBoxStyle.Information, "Fichero CSV")
                    Process.Start(G_HistoricosDiscos)
                Else
                    MsgBox("Incidencia en listado Activatie", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Ningún nuevo colegiado en situación de ser comunicado", MsgBoxStyle.Information)

            End If

        Catch ex As Exception
            todo_correcto = False
            AlmacenarERROR("Incidencia-240-3", Err.Description, "imprimir_CSV_Bajas", False)
        End Try


    End Sub


    Private Sub BajasDesdeFechaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BajasDesdeFechaToolStripMenuItem.Click
        ' Same members as the ALTA exports but in BAJA status, limited by fechabaja instead of the
        ' special alta date.
        Dim vWherec As String = " conactivatie=1 and situacion='BAJA' and (acreditado='NO RESIDENTE' or acreditado='RESIDENTE' " & _
                                "       or acreditado='PRECOLEGIADO') and fechabaja>="
        Dim FechaDesde As String = InputBox("Se generará un CSV con la información de:" & vbCrLf & "TODOS los colegiados Residentes, No Residentes y PreColegiados" & vbCrLf & "- Que actualmente estén de BAJA y" & vbCrLf & "- Que tengan activada en Ventanilla Única la pestaña 'Volcar datos Activatie'" & vbCrLf & "- Pero solo colegiados en situación de BAJA desde:", "Volcado Activatie", "01/01/" & Year(G_FechaServidor_S))

        If IsDate(FechaDesde) Then
            vWherec = vWherec & "'" & FechaDesde & "'"
            imprimir_CSV_Bajas(vWherec)
        End If

    End Sub

    Private Sub AyudaOnlineActivatieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyudaOnlineActivatieToolStripMenuItem.Click
        Process.Start("http://ayuda.example/a01-01-07-listados-comunicacion-activatie/")

    End Sub

    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click


        ' Saving needs a non-empty L_queryWhere. The filter and this form are handed to
        ' Busqueda_Avanzada before it opens modally, so the dialog can refer back to this form.
        If L_queryWhere <> "" Then

            Busqueda_Avanzada.L_queryWhere = L_queryWhere
            Busqueda_Avanzada.L_fbusquedacol = Me
            Busqueda_Avanzada.ShowDialog()

        Else
            MsgBox("Ningun filtro aplicado", MsgBoxStyle.OkOnly)

        End If

    End Sub

    ''' <summary>
    ''' Editing any search combo disables saving until a search is run again.
    ''' </summary>
    Private Sub CambioDesactivarGuardarBusqueda(sender As Object, e As EventArgs) Handles cbo_busqueda2.TextChanged, cbo_busqueda1.TextChanged, cbo_busqueda0.TextChanged
        btn_guardar.Enabled = False

    End Sub

    Private Sub CambioDesactivarGuardarBusqueda1(sender As Object, e As EventArgs) Handles BuscarSoloColegiados.CheckedChanged
        btn_guardar.Enabled = False

    End Sub
    Private Sub CambioDesactivarGuardarBusqueda2(sender As Object, e As EventArgs) Handles txt_busqueda2.TextChanged, txt_busqueda1.TextChanged, txt_busqueda0.TextChanged
        btn_guardar.Enabled = False


    End Sub


    ''' <summary>
    ''' Not attached with Handles here; it only forwards to CONSULTA_COLEGIADOS_AVANZADA.
    ''' </summary>
    Private Sub SubBusquedaColegiadosAvanzada(sender As Object, e As EventArgs)


        CONSULTA_COLEGIADOS_AVANZADA()


    End Sub

    ''' <summary>
    ''' Loads the saved query named in the combo, fills the grid with it and stores its four parts
    ''' for the label printer. An empty combo does nothing.
    ''' </summary>
    Private Sub CONSULTA_COLEGIADOS_AVANZADA()

        Dim cmd As New SqlCommand
        Dim ds As New DataTable

        Dim sSql As String
        Dim vcampos As String = ""
        Dim vfroms As String = ""
        Dim vwheres As String = ""
        Dim vorderbys As String = ""
        Dim vSigla As String = ""

        'Cargar datos
        Dim row As DataRow

        If cmbBusquedaColegiadosAvanzada.Text <> "" Then

            Try


                sSql = "Select * from Aux_Busqueda_Colegiados_sql WHERE consulta_nombre=@consulta_nombre"

                cmd = New SqlCommand(sSql, cn)
                cmd.Parameters.AddWithValue("@consulta_nombre", Trim(cmbBusquedaColegiadosAvanzada.Text))
                ds.Load(cmd.ExecuteReader)

                For Each row In ds.Rows
                    ' A stored select of "*" is replaced by a fixed column list with display
                    ' aliases; any other value is placed after "Select" as stored.
                    If Trim(row("consulta_select")) = "*" Then
                        vcampos = "Select ccolegiado, ccolegiadooficial as NºCOL, nombre as NOMBRE_COL, dni as CIF, poblacion AS LOCALIDAD, acreditado AS [T.PROFESIONAL], situacion AS ESTADO,CSITUACION AS SITUACION, conmusat AS SRC "
                    Else
                        vcampos = "Select " & row("consulta_select")
                    End If

                    ' Each part is stored with its leading keyword. If several saved rows share
                    ' the name, the last one read wins.
                    vfroms = " FROM " & row("consulta_from")
                    vwheres = " WHERE " & row("consulta_where")
                    vorderbys = " ORDER BY " & row("consulta_orderby")

                Next

                cmd = Nothing
                ds = Nothing

            Catch ex As Exception
                AlmacenarERROR("Incidencia-248-1", ex.Message, "CONSULTA_COLEGIADOS_AVANZADA", False)

            End Try


            ' The grid now shows a saved query instead of the typed filter, so saving the typed
            ' filter is disabled.
            btn_guardar.Enabled = False

            ' If no saved row matched or the read failed, all parts stay empty. LlenarGrid then
            ' gets "", and L_Tipo_Busqueda_Combo is cleared, so label printing falls back to the
            ' ordinary search SQL.
            LlenarGrid(vcampos & vfroms & vwheres & vorderbys)

            L_Tipo_Busqueda_Combo = vcampos & vfroms & vwheres & vorderbys
            L_Tipo_Busqueda_Combo_Select = vcampos
            L_Tipo_Busqueda_Combo_From = vfroms
            L_Tipo_Busqueda_Combo_Where = vwheres
            L_Tipo_Busqueda_Combo_orderby = vorderbys


        End If


    End Sub

    Private Sub cmbBusquedaColegiadosAvanzada_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbBusquedaColegiadosAvanzada.SelectedIndexChanged
        ' Every new selection reruns the saved query and replaces the stored parts.
        CONSULTA_COLEGIADOS_AVANZADA()


    End Sub


End Class

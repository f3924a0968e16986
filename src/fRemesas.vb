' Runs a SEPA direct-debit batch in a three-panel form: the user enters a batch number, the form
' works out from the batch rows which of three companies it belongs to, lists that company's
' banks, then builds a pain.008.001.02 XML file, marks the included rows as paid and opens an
' Excel listing. The form-level DS_Generica holds the staging table "Generica", which
' VolcarRemesas_Generica refills from the batch. GenerarXML, PagadasRemesas and RemesasExcel read
' that table, so VolcarRemesas_Generica must run before them. cambiarPanel moves between the
' panels, and most methods catch their exceptions and pass them to AlmacenarERROR instead of
' raising them.
Imports System.Data.SqlClient
Imports System.IO

Public Class fRemesas

    Private vfechaasiento As String
    ''' <summary>
    ''' Only gives DS_Generica the column layout of Generica. CargarEstructura rebuilds it each time
    ''' the staging table is reset.
    ''' </summary>
    Dim DA_Generica As SqlDataAdapter
    ''' <summary>
    ''' Staging table shared by the form. It is declared without a type, so it is an Object and
    ''' member calls on it are late bound. It is replaced on every call to CargarEstructura.
    ''' </summary>
    Dim DS_Generica = New DataSet()


    ''' <summary>
    ''' Disposes the form as soon as it closes, so a closed instance cannot be shown again.
    ''' </summary>
    Private Sub fRemesas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Sets the form to its first step. The three panels share one origin, so visibility alone
    ''' decides which one shows. Label4 hints at the highest batch number so far, and the company
    ''' list gets the three nicknames that IniProcesoRemesar later picks from.
    ''' </summary>
    Private Sub fRemesas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SQL As String
        Dim Cmd As New SqlCommand
        Dim dt As New DataTable
        Try

            ' All panels sit at the same point and overlap. cambiarPanel then only toggles Visible
            ' and resizes the form.
            Me.Panel1.Location = New Point(4, 4)
            Me.Panel2.Location = New Point(4, 4)
            Me.Panel3.Location = New Point(4, 4)

            Me.Panel1.Visible = True
            Me.Height = 268
            Me.Width = 518
            ' Shows max(RNumRemesa) as a hint. An empty Remesas table gives whatever
            ' LanzarSQL_String returns for a NULL result.
            Me.Label4.Text = "(Última remesa: " & funcionesGenerales.LanzarSQL_String("Select max(RNumRemesa) from remesas", "cn") & ")"
            ' Setting ComboBoxEmpresa.Text later fires actualizarDatEmpresa through its
            ' TextChanged handler. The order of these items does not matter to that lookup.
            Me.ComboBoxEmpresa.Items.Add(G_nickColegio)
            Me.ComboBoxEmpresa.Items.Add(G_nickColegio2)
            Me.ComboBoxEmpresa.Items.Add(G_nickColegio3)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - fRemesas_Load", False)
        End Try
    End Sub

    ''' <summary>
    ''' First-step button. It checks the batch and moves to the bank and date panel.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        IniProcesoRemesar()

    End Sub

    ''' <summary>
    ''' Three-step wizard. "s" moves forward and any other value moves back. Each state also sets
    ''' the form size. Moving back from Panel1 does nothing, and moving forward from Panel3 wraps to
    ''' Panel1. Example: with Panel2 visible and sentido "a", Panel1 shows and the form becomes 518
    ''' by 268.
    ''' </summary>
    Private Sub cambiarPanel(Optional ByVal sentido As String = "s")
        Try

            ' The branch depends on the first visible panel in the order 1, 2, 3. The final Else
            ' covers Panel3 and the case where no panel is visible.
            If Panel1.Visible = True Then
                If sentido = "s" Then
                    Panel1.Visible = False
                    Panel2.Visible = True
                    Panel3.Visible = False
                    Me.Height = 306
                    Me.Width = 440
                End If
            ElseIf Panel2.Visible = True Then
                If sentido = "s" Then
                    Panel1.Visible = False
                    Panel2.Visible = False
                    Panel3.Visible = True
                    Me.Height = 161
                    Me.Width = 402
                Else
                    Panel1.Visible = True
                    Panel2.Visible = False
                    Panel3.Visible = False
                    Me.Height = 268
                    Me.Width = 518
                End If
            Else
                If sentido = "s" Then
                    Panel1.Visible = True
                    Panel2.Visible = False
                    Panel3.Visible = False
                    Me.Height = 268
                    Me.Width = 518
                Else
                    Panel1.Visible = False
                    Panel2.Visible = True
                    Panel3.Visible = False
                    Me.Height = 306
                    Me.Width = 440
                End If
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - cambiarPanel", False)
        End Try

    End Sub


    ''' <summary>
    ''' Validates the batch number and reads RCuentaSalida from every row of that batch to pick the
    ''' owning company. Setting ComboBoxEmpresa.Text triggers the bank lookup. It then proposes a
    ''' collection date from G_SEPA_CORE and advances to the second panel. If no row has a non-null
    ''' RCuentaSalida, it only warns.
    ''' </summary>
    Private Sub IniProcesoRemesar()
        Dim sql As String
        Dim cmd As New SqlCommand
        Dim cmd2 As New SqlCommand
        Dim dt As New DataTable
        Dim dt2 As New DataTable
        Dim hayregistros As Boolean = False
        Dim banco As String
        Dim vbusqueda As String
        Try
            If Not Trim(Nremesa.Text) = "" Then
                ' The batch number is passed as a parameter. Rows come in rclave order, so "last
                ' row" below means the highest rclave.
                sql = "SELECT RCUENTASALIDA FROM Remesas WHERE rnumremesa = @nremesa  Order by rclave"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@nremesa", Nremesa.Text)
                dt.Load(cmd.ExecuteReader)
                For Each row As DataRow In dt.Rows
                    If Not IsDBNull(row("rCuentaSalida")) Then
                        ' Mapping: "COLEGIO3" gives the third nickname, the listed accounts give
                        ' the second, and anything else gives the first. Matching is upper-cased.
                        ' banco is overwritten on every row, so the last non-null row decides.
                        ' Example: rows "COLEGIO2" then "OTRA" give G_nickColegio.
                        Select Case UCase(row("rCuentaSalida"))
                            Case "COLEGIO3"
                                banco = G_nickColegio3
                                hayregistros = True
                            Case "COLEGIO2", "MUSAATGG", "MUSAATGR", "MUSAATPP", "MUSAATPR", "FACTMUSAAT", "FACTMUSAATABONOS", "APAREJADORESALBACETE", "SRC", "SRC1", "SRC2"
                                banco = G_nickColegio2
                                hayregistros = True
                            Case Else
                                banco = G_nickColegio
                                hayregistros = True
                        End Select
                    End If
                Next
                dt = Nothing : cmd = Nothing

                ' hayregistros is set only by a row with a non-null RCuentaSalida. A batch whose
                ' rows all have NULL there is reported as having nothing to remit.
                If hayregistros = True Then
                    ' The bank list is cleared first. The actualizarDatEmpresa handler refills it,
                    ' and TextChanged fires only when the company text actually changes.
                    Me.ComboBoxBanco.Items.Clear()
                    Me.ComboBoxEmpresa.Text = banco
                    Me.Label18.Text = "Remesa: " & Nremesa.Text
                    'Para las nuevas remesas 'Core', añadir 4 días
                    vbusqueda = UCase(G_SEPA_CORE)
                    ' CORE proposes the server date plus 4 days, for example day 10 becomes day
                    ' 14. COR1 warns and proposes the server date itself. Any other value leaves
                    ' TextBox1 as it was. The date is turned into text with the current culture.
                    Select Case vbusqueda
                        Case "CORE"
                            Me.TextBox1.Text = DateAdd(DateInterval.Day, 4, G_FechaServidor_S)  'Antes de las festividades hay que estar más días'
                        Case "COR1"
                            MsgBox("Desde el pasado 17 de noviembre de 2017 el formato COR1 ha desaparecido para su presentación, siendo el nuevo CORE ( el tiempo de cobro se reduce igualmente a 1 día). " & vbNewLine & "Si su banco genera problemas o avisa acerca de un cambio en normativa, debeis cambiar el formato en parámetros. Enviad incidencia de galvaTor." & vbNewLine & "El proceso continua.")
                            Me.TextBox1.Text = G_FechaServidor_S
                    End Select

                    ' Called with the default "s", so it moves from Panel1 to Panel2.
                    cambiarPanel()
                Else
                    MsgBox("No existen Registros a pendientes a remesar", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal)
                End If
            Else
                MsgBox("Introduzca un numero de remesa", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, "GESCOAAT")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - IniProcesoRemesar", False)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the form-level dataset an empty Generica table. "WHERE 0&gt;1" returns no rows but
    ''' still supplies the full column schema. VolcarRemesas_Generica calls this first, so each run
    ''' starts from an empty staging table.
    ''' </summary>
    Private Sub CargarEstructura()
        Try
            DS_Generica = New DataSet
            DA_Generica = New SqlDataAdapter("Select * from Generica WHERE 0>1", cn)
            DA_Generica.Fill(DS_Generica, "Generica")
            Dim cmdBuilder As SqlCommandBuilder = New SqlCommandBuilder(DA_Generica)
            DA_Generica.InsertCommand = cmdBuilder.GetInsertCommand
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - CargarEstructura", False)
        End Try

    End Sub


    ''' <summary>
    ''' Returns a blank row added to a table in its own local dataset, which shadows the form
    ''' fields. VolcarRemesas_Generica uses it as one scratch row for every receipt and copies it
    ''' into DS_Generica with ImportRow. Values from one receipt stay in the row until overwritten.
    ''' If the query fails, fila stays Nothing.
    ''' </summary>
    Private Function newRegistroAux() As DataRow
        Dim fila As DataRow
        Dim DS_Generica = New DataSet()
        Try
            Dim DA_Generica As SqlDataAdapter = New SqlDataAdapter("Select * from Generica WHERE 0>1", cn)
            DA_Generica.Fill(DS_Generica, "Generica")
            Dim cmdBuilder As SqlCommandBuilder = New SqlCommandBuilder(DA_Generica)
            DA_Generica.InsertCommand = cmdBuilder.GetInsertCommand
            fila = DS_Generica.Tables("Generica").Rows.Add()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - newRegistroAux", False)
        End Try
        newRegistroAux = fila
    End Function

    ''' <summary>
    ''' Closing also disposes the form through the FormClosed handler.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Back button. It moves one panel backwards through cambiarPanel.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        cambiarPanel("a")
    End Sub

    ''' <summary>
    ''' Loads the IBAN, BIC, ledger subaccount and AT02 value for the bank named in ComboBoxBanco.
    ''' NULL columns become empty text. If several bank rows share the name, the last one read wins.
    ''' If none match, the text boxes keep their previous contents.
    ''' </summary>
    Private Sub actualizarDatBanco()
        Dim cmd As New SqlCommand
        Dim sql As String
        Dim dt As New DataTable

        Try
            sql = "Select * from bancos WHERE GBbanco=@banco"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@banco", Me.ComboBoxBanco.Text)
            dt.Load(cmd.ExecuteReader)
            For Each row As DataRow In dt.Rows
                If Not IsDBNull(row("gbcuenta")) Then
                    Me.TextBoxIban.Text = row("gbcuenta")
                Else
                    Me.TextBoxIban.Text = ""
                End If

                If Not IsDBNull(row("gbBIC")) Then
                    Me.TextBoxBIC.Text = row("gbBIC")
                Else
                    Me.TextBoxBIC.Text = ""
                End If

                If Not IsDBNull(row("gbsubcuentacontable")) Then
                    Me.TextBoxCContable.Text = row("gbsubcuentacontable")
                Else
                    Me.TextBoxCContable.Text = ""
                End If

                If Not IsDBNull(row("Remesas_AT02")) Then
                    ' Trimmed because ProcesarRemesa treats any non-blank txtAT02 as an override
                    ' of the creditor identifiers.
                    Me.txtAT02.Text = Trim(row("Remesas_AT02"))
                Else
                    Me.txtAT02.Text = ""
                End If

            Next
            dt = Nothing : cmd = Nothing

        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - actualizarDatBanco", False)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the bank fields and lists the banks whose GBEmpresa starts with the first five
    ''' characters of the selected company. It preselects the one flagged as preferred. Clearing
    ''' ComboBoxBanco.Text and later setting it both fire actualizarDatBanco through TextChanged.
    ''' txtAT02 is not cleared here and is only replaced when a bank row is read.
    ''' </summary>
    Private Sub actualizarDatEmpresa()
        Dim cmd As New SqlCommand
        Dim sql As String
        Dim dt As New DataTable

        Try
            Me.ComboBoxBanco.Text = ""
            Me.TextBoxIban.Text = ""
            Me.TextBoxBIC.Text = ""
            Me.TextBoxCContable.Text = ""
            Me.ComboBoxBanco.Items.Clear()
            sql = "Select GBBANCO,gbpreferido from bancos WHERE GBEmpresa LIKE @empresa"
            cmd = New SqlCommand(sql, cn)
            ' Only the first five characters are matched. For example, "BELLAREXIe" searches
            ' "CYLEV%", which also matches "BELLAREX".
            cmd.Parameters.AddWithValue("@empresa", Mid(Me.ComboBoxEmpresa.Text, 1, 5) & "%")
            dt.Load(cmd.ExecuteReader)
            For Each row As DataRow In dt.Rows
                ' Column 0 is GBBANCO, which becomes the list entry. Column 1 is gbpreferido.
                Me.ComboBoxBanco.Items.Add(row(0))
                If Not IsDBNull(row(1)) Then
                    ' The preferred flag is converted to Boolean. If several banks are preferred,
                    ' the last one listed stays selected.
                    If row(1) Then Me.ComboBoxBanco.Text = row("GBBanco")
                End If

            Next
            dt = Nothing : cmd = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - actualizarDatEmpresa", False)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to TextChanged, not SelectedIndexChanged, so typing a bank name also reloads its
    ''' details on every keystroke.
    ''' </summary>
    Private Sub ComboBoxBanco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBanco.TextChanged

        actualizarDatBanco()


    End Sub

    ''' <summary>
    ''' Also wired to TextChanged. Picking a company or setting its Text in code both rebuild the
    ''' bank list.
    ''' </summary>
    Private Sub ComboBoxEmpresa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEmpresa.TextChanged

        actualizarDatEmpresa()

    End Sub


    ''' <summary>
    ''' Second-step action. It requires a bank and a valid date and refills the staging table. It
    ''' fills campos with the header values for the selected company, writes the XML, then marks the
    ''' rows paid, advances the panel and opens the listing. Indexes that GenerarXML reads: 0 group
    ''' id, 1 initiating party name, 2 initiating party id, 3 creditor IBAN, 4 output path, 6
    ''' creditor BIC, 11 creditor name, 12 creditor scheme id. Index 5 holds the company nickname.
    ''' </summary>
    Private Sub ProcesarRemesa()
        Dim vCuentaContableBanco As String
        ' Upper bound 20 gives 21 slots. Only the indexes listed above are ever filled.
        Dim campos(20) As String
        Dim InfEmpresa, vPrefijoCOL, vPrefijoAP, vPrefijoFUND, vNumRemesa, vTipoColegio, AT02 As String
        Dim BuscDatosRemesa As String = ""
        ' Stays empty, so PagadasRemesas always looks the ledger subaccount up itself from the
        ' bank name.
        vCuentaContableBanco = ""
        vTipoColegio = ""
        InfEmpresa = ""
        AT02 = ""

        Try
            If Not Trim(Me.ComboBoxBanco.Text) = "" Then
                ' IsDate uses the current culture. GenerarXML converts this same text with CDate.
                If IsDate(Me.TextBox1.Text) Then

                    'vamos a componer el sql para buscar las remesas que hay que sacar de la tabla,
                    'buscar datos del colegiado y CC para sacar el formato de la remesa
                    BuscDatosRemesa = "SELECT * FROM Remesas WHERE rnumremesa = @nremesa  Order by rclave"

                    vNumRemesa = Nremesa.Text

                    ' Refills DS_Generica as a side effect. It returns the last non-null
                    ' RCuentaSalida of the batch, or an empty value when nothing was found.
                    vTipoColegio = VolcarRemesas_Generica(BuscDatosRemesa)

                    ' When the result is empty, no header value is set. GenerarXML below still
                    ' runs, and with campos(4) Nothing its file write throws, so it returns False
                    ' and the error message shows.
                    If Not vTipoColegio = "" Then
                        'prefijos del nombre del fichero de salida
                        Select Case G_ProvinciaColegio
                            Case "CIUDAD REAL", "Ciudad Real"
                                vPrefijoCOL = "COL"
                                vPrefijoAP = G_nickColegio2
                                vPrefijoFUND = "FUND"
                            Case Else
                                vPrefijoCOL = "COL"
                                vPrefijoAP = "AP"
                                vPrefijoFUND = "FUND"
                        End Select

                        '--Le ponemos la puta AT02 que habia que poner siempre para sortear una inpecion puntual.
                        AT02 = Trim(txtAT02.Text)
                        ' A non-blank txtAT02 overrides the creditor identifiers for every
                        ' company. Each company's stored default applies only when the box is
                        ' blank.
                        If AT02 <> "" Then
                            campos(2) = AT02
                            campos(12) = AT02
                        End If

                        ' The company comes from the exact ComboBoxEmpresa text, not from
                        ' vTipoColegio. Any text other than the first two cases falls to the
                        ' default branch.
                        Select Case Me.ComboBoxEmpresa.Text
                            Case "BELLAREX", "BELLAREXIe"
                                campos(0) = G_CIFColegio
                                campos(1) = G_NombreColegio
                                campos(11) = G_NombreColegio


                                If AT02 = "" Then
                                    campos(2) = G_AT02_1
                                    campos(12) = G_AT02_1
                                End If

                                campos(3) = TextBoxIban.Text
                                ' Example: batch 125 with prefix COL gives Rmsa_COL_125.xml in the
                                ' Remesas folder under G_HistoricosDiscos.
                                campos(4) = G_HistoricosDiscos & "Remesas\Rmsa_" & vPrefijoCOL & "_" & vNumRemesa & ".xml"

                                campos(5) = G_nickColegio
                                campos(6) = TextBoxBIC.Text

                                InfEmpresa = "COL"
                                ' This runs after the AT02 override, so for this province the
                                ' fixed names and identifiers replace even a typed AT02.
                                Select Case UCase(G_ProvinciaColegio)
                                    Case "ALICANTE"
                                        campos(1) = "ENTIDAD ACREEDORA MODELO"
                                        campos(2) = "ES00000X0000000A"
                                        campos(11) = "ACREEDOR MODELO SUR"
                                        campos(12) = "ES00001X0000000A"

                                End Select
                            Case "FUNDACION"
                                campos(0) = G_CIFColegio3
                                campos(1) = G_NombreColegio3
                                campos(11) = G_NombreColegio3

                                If AT02 = "" Then
                                    campos(2) = G_AT02_3
                                    campos(12) = G_AT02_3
                                End If
                                campos(3) = TextBoxIban.Text
                                campos(4) = G_HistoricosDiscos & "Remesas\Rmsa_" & vPrefijoFUND & "_" & vNumRemesa & ".xml"

                                campos(5) = G_nickColegio3
                                campos(6) = TextBoxBIC.Text
                                InfEmpresa = "FUND"
                            Case Else

                                'por defecto entendemos que es la cuenta de AP
                                campos(0) = G_CIFColegio2
                                campos(1) = G_NombreColegio2
                                campos(11) = G_NombreColegio2

                                If AT02 = "" Then
                                    campos(2) = G_AT02_2
                                    campos(12) = G_AT02_2
                                End If

                                campos(3) = TextBoxIban.Text

                                campos(4) = G_HistoricosDiscos & "Remesas\Rmsa_" & vPrefijoAP & "_" & vNumRemesa & ".xml"

                                campos(5) = G_nickColegio2
                                campos(6) = TextBoxBIC.Text
                                InfEmpresa = "AP"
                        End Select

                    End If
                    ' The rows are marked paid only after the file has been written.
                    ' PagadasRemesas uses the staging table just filled to choose which batch rows
                    ' to update.
                    If GenerarXML(campos) Then
                        PagadasRemesas(BuscDatosRemesa, vCuentaContableBanco)
                        cambiarPanel()
                        ' InfEmpresa is empty only when no company branch ran, so no listing is
                        ' opened then.
                        If Not InfEmpresa = "" Then
                            RemesasExcel(InfEmpresa, ComboBoxBanco.Text, TextBoxIban.Text)
                        End If
                    Else
                        MsgBox("ERROR AL GENERAR DISCO, REVISE INCIDENCIAS Y VUELVA A GENERAR EL DISCO", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal)
                        'incidencia por no generar el fichero 
                    End If
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("El campo banco no puede estar vacio", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - ProcesarRemesa", False)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the batch with an updatable adapter and marks as paid only the rows whose Rclave is
    ''' in the staging table. It writes the changes back in one Update call. Receipts that
    ''' VolcarRemesas_Generica rejected, for example for a bad account, stay pending for a later
    ''' batch. SqlCommandBuilder needs the SELECT to return the table's key columns to build the
    ''' UPDATE.
    ''' </summary>
    Private Sub PagadasRemesas(ByVal vSQL As String, ByVal vCuentaContableBanco As String)
        Dim DA_Generica_Aux As SqlDataAdapter
        Dim DS_Generica_Aux = New DataSet()
        Dim vsub As String
        Try

            DA_Generica_Aux = New SqlDataAdapter(vSQL, cn)
            ' The same query used to build the file is run again with the batch number. Only the
            ' rows that went into the file (their Rclave is in Generica) are updated.
            DA_Generica_Aux.SelectCommand.Parameters.AddWithValue("@nremesa", Nremesa.Text)
            DA_Generica_Aux.Fill(DS_Generica_Aux, "Remesas")

            Dim cmdBuilder_aux As SqlCommandBuilder = New SqlCommandBuilder(DA_Generica_Aux)
            DA_Generica_Aux.UpdateCommand = cmdBuilder_aux.GetUpdateCommand

            For Each row As DataRow In DS_Generica_Aux.Tables("Remesas").Rows
                ' Builds a DataTable filter such as "Numerico2 = 57" and skips rows with no match
                ' in the staging table.
                If DS_Generica.Tables("Generica").Select("Numerico2 = " & row("Rclave")).Length = 0 Then Continue For
                row("rpendiente") = False
                row("rpagado") = True
                row("RDevolucionPendiente") = False
                row("Rcontabilizar") = True
                ' Creation and payment dates both get the same server date.
                row("RFechaCreacion") = G_FechaServidor_S
                row("RFechaPago") = G_FechaServidor_S
                row("RBanco") = Me.ComboBoxBanco.Text
                If Not vCuentaContableBanco = "" Then
                    row("Rcuentacontablebanco") = vCuentaContableBanco
                Else
                    'Vamos a añadirle este control por si no hubiera la cuenta de 
                    'contable del banco seleccionado
                    If Not Me.ComboBoxBanco.Text = "" Then
                        ' Looks up the ledger subaccount by bank name for each row. Single quotes
                        ' are doubled so a name such as O'Brien stays a valid literal.
                        vsub = funcionesGenerales.LanzarSQL_String("Select GBSubcuentaContable from bancos where GBBanco='" & Replace(Me.ComboBoxBanco.Text, "'", "''") & "'", "cn")

                        If Not vsub = "" Then
                            row("Rcuentacontablebanco") = vsub
                        Else
                            ' The row is still marked paid, only without an account. The message
                            ' repeats for every such row.
                            MsgBox("Contabilidad no puede efectuarse. Incidencia-147")
                        End If
                    Else
                        MsgBox("Contabilidad no puede efectuarse. Incidencia-147")
                    End If
                End If
            Next

            ' Sends only the rows changed above. Skipped rows are left untouched in the database.
            DA_Generica_Aux.Update(DS_Generica_Aux, "Remesas")

        Catch Ex As Exception
            AlmacenarERROR("Incidencia-lucas", Ex.Message, "fRemesas - PagadasRemesas", False)
        End Try


    End Sub



    ''' <summary>
    ''' Writes the pain.008.001.02 document as an array of lines: the XML declaration, the
    ''' initiation opening tag, the group header with a single PmtInf header, one DrctDbtTxInf per
    ''' staging row, and the closing tags. Both header counts and control sums equal the totals of
    ''' the one payment block. It returns True only when every step up to the file write succeeded.
    ''' Any exception is logged and returns False.
    ''' </summary>
    Private Function GenerarXML(ByVal InforNecesaria() As String) As Boolean
        Dim CadenFinal As String
        Dim ImporteTotalEnviado As Double
        Dim VNumTotalRecibos As String
        Dim FechaCreacion, FechaFirma As String
        Dim FechaServidor, FechaVencimiento As Date
        Dim vCadenVencimiento, VId, VCategoriaPago, VFechaVencimiento As String

        Dim vDCControlCuenta, vEntidadBanco As String

        Dim VOrdenDebitoTotal, DtmFeCreFich, vImporteVariable, VImportevariable2 As String

        Dim vBIC_Banco As String

        Dim CamposSalida() As String
        Dim optX As Integer = 1

        Dim VLugar As String = G_HistoricosDiscos & "Remesas\"

        Try
            'El N total de registros
            VNumTotalRecibos = DS_Generica.Tables("Generica").Rows.Count
            'Hay que recorrernos la tabla de Generica buscando datos
            'sumamos el total que son todos los  importes a sumar
            For Each row As DataRow In DS_Generica.Tables("Generica").Rows
                ' Each amount is rounded to two decimals before it is added. CtrlSum then equals
                ' the sum of the InstdAmt values written below. Example: 12.5 and 7.25 give 19.75.
                ImporteTotalEnviado += CDbl(Format(row("Numerico1"), "####0.00"))
            Next
            vImporteVariable = Format(ImporteTotalEnviado, "####0.00")
            ' "####0.00" has no grouping, so a comma can only be the culture's decimal separator.
            ' Example: "19,75" becomes "19.75", as the XML decimal type requires.
            vImporteVariable = Replace(vImporteVariable, ",", ".")
            ' A single fixed payment block id suffix, and sequence type RCUR for every transaction
            ' in the file.
            VOrdenDebitoTotal = "ORD1"
            VCategoriaPago = "RCUR"

            'Fecha para ord 
            FechaServidor = CDate(funcionesGenerales.LanzarSQL_String("SELECT GETDATE()", "cn"))
            ' Compact stamp with dashes and colons removed. It is reused in MsgId, PmtInfId and
            ' every EndToEndId, which ties them to this run.
            FechaCreacion = Replace(funcionesAgentes.Funcion_XsdDateTime(FechaServidor) & Format(FechaServidor, "HH:mm:ss"), "-", "")
            FechaCreacion = Replace(FechaCreacion, ":", "")

            ' CreDtTm joins the date part, a literal "T" and the time to the second.
            DtmFeCreFich = funcionesAgentes.Funcion_XsdDateTime(FechaServidor) & "T" & Format(FechaServidor, "HH:mm:ss")

            ' The requested collection date that the user confirmed on the second panel.
            FechaVencimiento = CDate(Me.TextBox1.Text)
            VFechaVencimiento = funcionesAgentes.Funcion_XsdDateTime(FechaVencimiento)

            ' The same mandate signature date is written for every debtor.
            FechaFirma = "2013-01-01"

            ReDim CamposSalida(0)
            CamposSalida(0) = "<?xml version=""1.0"" encoding=""UTF-8"" ?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.008.001.02"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">"

            ' The array grows by one element for each appended line. The last element always holds
            ' the newest line.
            ReDim Preserve CamposSalida(UBound(CamposSalida) + 1)
            CamposSalida(UBound(CamposSalida)) = "<CstmrDrctDbtInitn>"
            ' The group header carries the same count and control sum as the payment block.
            ' InforNecesaria(2) is the initiating party id.
            CadenFinal = "<GrpHdr><MsgId>" & InforNecesaria(0) & "-" & FechaCreacion & "</MsgId><CreDtTm>" & DtmFeCreFich & "</CreDtTm><NbOfTxs>" & VNumTotalRecibos & "</NbOfTxs><CtrlSum>" & vImporteVariable & "</CtrlSum><InitgPty><Nm>" & InforNecesaria(1) & "</Nm><Id><OrgId><Othr><Id>" & InforNecesaria(2) & "</Id></Othr></OrgId></Id></InitgPty></GrpHdr>"

            'Primera cabezera de cargo
            CadenFinal = CadenFinal & "<PmtInf><PmtInfId>" & InforNecesaria(0) & "-" & FechaCreacion & "-" & VOrdenDebitoTotal & "</PmtInfId><PmtMtd>DD</PmtMtd><NbOfTxs>" & VNumTotalRecibos & "</NbOfTxs><CtrlSum>" & vImporteVariable & "</CtrlSum>" & _
               "<PmtTpInf><SvcLvl><Cd>SEPA</Cd></SvcLvl><LclInstrm><Cd>" & G_SEPA_CORE & "</Cd></LclInstrm>" & _
               "<SeqTp>" & VCategoriaPago & "</SeqTp></PmtTpInf><ReqdColltnDt>" & VFechaVencimiento & "</ReqdColltnDt><Cdtr><Nm>" & InforNecesaria(11) & "</Nm></Cdtr><CdtrAcct>" & _
               "<Id><IBAN>" & InforNecesaria(3) & "</IBAN></Id></CdtrAcct><CdtrAgt><FinInstnId><BIC>" & InforNecesaria(6) & "</BIC></FinInstnId></CdtrAgt>" & _
               "<ChrgBr>SLEV</ChrgBr><CdtrSchmeId><Id><PrvtId><Othr><Id>" & InforNecesaria(12) & "</Id><SchmeNm><Prtry>SEPA</Prtry></SchmeNm></Othr></PrvtId></Id></CdtrSchmeId>"

            ReDim Preserve CamposSalida(UBound(CamposSalida) + 1)
            CamposSalida(UBound(CamposSalida)) = CadenFinal
            ' Every staging row becomes one transaction, in the order VolcarRemesas_Generica
            ' imported them.
            For Each row As DataRow In DS_Generica.Tables("Generica").Rows

                vCadenVencimiento = ""
                ' InstrId and MndtId both use Numerico2, which holds the batch row's Rclave.
                ' EndToEndId adds "-R" and a counter starting at 1, so the second row ends in
                ' "-ORD1-R2".
                vCadenVencimiento = "<DrctDbtTxInf><PmtId><InstrId>" & row("numerico2") & "</InstrId>" & _
                               "<EndToEndId>" & InforNecesaria(0) & "-" & FechaCreacion & "-" & VOrdenDebitoTotal & "-R" & optX & "</EndToEndId>" & _
                                "</PmtId>"

                'Importe del recibo
                VImportevariable2 = Format(row("numerico1"), "####0.00")
                VImportevariable2 = Replace(VImportevariable2, ",", ".")
                vCadenVencimiento = vCadenVencimiento & "<InstdAmt Ccy=""EUR"">" & VImportevariable2 & "</InstdAmt>"

                vCadenVencimiento = vCadenVencimiento & "<DrctDbtTx><MndtRltdInf>"
                VId = row.Item("TEXTO1")
                If row.Item("TEXTO5") = "Colegiado" Then
                    VId = funcionesGenerales.PonerrellenocadIzq(VId, 10, "0")
                ElseIf row.Item("TEXTO5") = "Cliente" Then
                    VId = "C" & funcionesGenerales.PonerrellenocadIzq(VId, 9, "0")
                End If

                vDCControlCuenta = row("numintger1")
                vDCControlCuenta = funcionesGenerales.PonerrellenocadIzq(vDCControlCuenta, 10, "0")
                vCadenVencimiento = vCadenVencimiento & "<MndtId>" & row("numerico2") & "</MndtId>" & _
                    "<DtOfSgntr>" & FechaFirma & "</DtOfSgntr>" & _
                    "</MndtRltdInf></DrctDbtTx>"


                ' Characters 5 to 8 of the debtor IBAN, which in a Spanish IBAN are the bank
                ' entity code. Calcular_Bic gives "XX" when it finds no BIC.
                vEntidadBanco = Mid(Trim(row("TEXTO3")), 5, 4)
                vBIC_Banco = Calcular_Bic(vEntidadBanco)
                vCadenVencimiento = vCadenVencimiento & "<DbtrAgt><FinInstnId><BIC>" & vBIC_Banco & "</BIC></FinInstnId></DbtrAgt>"

                ' Debtor name and remittance text go through SecurityElement.Escape so that &, <
                ' and > cannot break the XML. Remittance text is cut to 140 characters, the Ustrd
                ' limit.
                vCadenVencimiento = vCadenVencimiento & "<Dbtr><Nm>" & System.Security.SecurityElement.Escape(Trim(row("texto2"))) & "</Nm></Dbtr>" & _
            "<DbtrAcct><Id><IBAN>" & Trim(row("TEXTO3")) & "</IBAN></Id></DbtrAcct>" & _
            "<RmtInf><Ustrd>" & System.Security.SecurityElement.Escape(Mid(Trim(row("TEXTO4")), 1, 140)) & "</Ustrd></RmtInf>" & _
            "</DrctDbtTxInf>"
                'aumentamos el numero de recibos
                optX = optX + 1
                'escribimos las lineas
                ReDim Preserve CamposSalida(UBound(CamposSalida) + 1)
                CamposSalida(UBound(CamposSalida)) = vCadenVencimiento
            Next

            ReDim Preserve CamposSalida(UBound(CamposSalida) + 1)
            CamposSalida(UBound(CamposSalida)) = "</PmtInf></CstmrDrctDbtInitn></Document>"


            ' Shows the count and the total, with the decimal comma restored for display.
            Label1.Text = "Recibos: " & VNumTotalRecibos
            Label2.Text = "Importe total: " & Replace(vImporteVariable, ".", ",")

            ' The Remesas folder is created on first use so the write below does not fail on a
            ' missing path.
            If Not Directory.Exists(VLugar) Then
                Directory.CreateDirectory(VLugar)
            End If

            ' The file name holds the prefix and the batch number, so generating the same batch
            ' again targets the same file. It is written in the encoding its header declares,
            ' whatever the system's.
            File.WriteAllLines(InforNecesaria(4), CamposSalida, New System.Text.UTF8Encoding(False))

            ' True is returned only once the file write has succeeded.
            GenerarXML = True

        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - GenerarXML", False)
            GenerarXML = False

        End Try

    End Function

    ''' <summary>
    ''' Second-panel button that runs the whole generation.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        ProcesarRemesa()

    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        cambiarPanel("a")

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        cambiarPanel()

    End Sub

    ''' <summary>
    ''' Advances one panel.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        cambiarPanel()

    End Sub


    ''' <summary>
    ''' Refills the staging table from the batch and opens the Excel listing without generating a
    ''' file or changing any rows. The company type is chosen with the same account lists as in
    ''' IniProcesoRemesar. Here the value is not upper-cased, so only exact-case matches reach AP or
    ''' FUND.
    ''' </summary>
    Private Sub ImprimirRemesas()
        Dim vtabla As String
        Dim vSql As String
        Dim vtipoEmpresa As String
        Try
            If Not Trim(Me.Nremesa.Text) = "" Then
                vSql = "SELECT * FROM Remesas WHERE rnumremesa = @nremesa  Order by rclave"
                vtabla = VolcarRemesas_Generica(vSql)
                If Not vtabla = "" Then
                    vtipoEmpresa = ""
                    Select Case vtabla

                        Case "COLEGIO2", "MUSAATGG", "MUSAATGR", "MUSAATPP", "MUSAATPR", "FACTMUSAAT", "FACTMUSAATABONOS", "APAREJADORESALBACETE", "SRC", "SRC1", "SRC2"
                            vtipoEmpresa = "AP"

                        Case "COLEGIO3"
                            vtipoEmpresa = "FUND"
                        Case Else
                            vtipoEmpresa = "COL"
                    End Select
                    ' Empty bank and IBAN values leave the listing header without the bank text.
                    RemesasExcel(vtipoEmpresa, "", "")
                End If


            Else
                MsgBox("Introduzca un numero de remesa", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, "GESCOAAT")
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-300", ex.Message, "fRemesas - ImprimirRemesas", False)
        End Try
    End Sub


    Private Function VolcarRemesas_Generica(ByVal vSQL As String) As String
        Dim es As Boolean, Cmd As New SqlCommand, Cmd2 As New SqlCommand, _
        vtexto, VEntidad, vAutorizacion, VCCC1, vCodEntidad As String

        Dim vconcepto2, vconcepto3, vconcepto4 As String


        Dim R_Generica, R_Colegiados, R_ClienteCorriente As DataRow
        Dim dt_Colegiados, Dt_ClienteCorriente As New DataTable
        Dim rebajaEfectuada As String = ""
        Dim esValido, esErroneo As Boolean
        esValido = False
        esErroneo = False
        es = False
        VEntidad = ""
        Try
            'Para el tipo de criterio de remesa seleccionado comprobamos que no haya cuentas nulas ya que el 
            'banco no va a aceptarlas.
            CargarEstructura()
            R_Generica = newRegistroAux()

            Cmd = New SqlCommand(vSQL, cn)
            Cmd.Parameters.AddWithValue("@nremesa", Nremesa.Text)
            dt_Colegiados.Load(Cmd.ExecuteReader)
            If dt_Colegiados.Rows.Count > 0 Then
                For Each R_Colegiados In dt_Colegiados.Rows
                    ' Overwritten on each row, so the last non-null value is the one returned.
                    If Not IsDBNull(R_Colegiados("RCuentaSalida")) Then rebajaEfectuada = R_Colegiados("RCuentaSalida")
                    esValido = True
                    ' Reset for every receipt, so the identity check below reflects only this
                    ' row's lookup.
                    VEntidad = ""

                    ' A non-null, non-zero ROrigen points to a member with that code. Zero or NULL
                    ' means a client identified by RCliente. Example: ROrigen 42 reads member 42,
                    ' and ROrigen 0 reads the client.
                    If Not IsDBNull(R_Colegiados("ROrigen")) Then
                        If R_Colegiados("ROrigen") <> 0 Then 'depende de datos
                            es = False
                        Else
                            es = True
                        End If
                    Else
                        es = True
                    End If

                    'Tenemos la tabla de recibos pendientes de remesar para un determinado banco
                    'ahora lo que hay que hacer es leer los recibos buscando el colegiado o el cliente
                    If es = False Then ' i.e. es un colegiado
                        R_Generica.Item("Texto5") = "Colegiado"
                        Cmd2 = New SqlCommand
                        Dt_ClienteCorriente = New DataTable
                        Dim sql As String = "SELECT * FROM COLEGIADOS WHERE Ccolegiado = " & R_Colegiados("ROrigen")
                        Cmd2 = New SqlCommand(sql, cn)
                        Dt_ClienteCorriente.Load(Cmd2.ExecuteReader)
                        For Each R_colegiado As DataRow In Dt_ClienteCorriente.Rows

                            ' Set only when the member row exists. If the lookup finds nothing,
                            ' VEntidad stays empty and the receipt is rejected below, even though
                            ' Texto3 may still hold the previous receipt's account.
                            VEntidad = Trim(R_colegiado("CColegiado"))
                            'datos extraidos de colegiados necesarios 
                            R_Generica.Item("NumIntger1") = R_colegiado("CColegiado")
                            'para los existentes ponemos el n ofic, y nuevos el codigo.
                            Dim Cifcolegiado As String = Trim(R_colegiado("CColegiadoOficial"))
                            R_Generica.Item("Texto1") = Cifcolegiado


                            ' Turns a non-numeric official code into a number for the listing's
                            ' first column. Example: "AB1234567" has "1234567" at position 3 and
                            ' gives 20000 + 1234567 = 1254567. "ABCDE12345" fails there and gives
                            ' 30000 + 12345 = 42345 from position 6. A code that is already
                            ' numeric is stored as is.
                            If Not IsNumeric(Cifcolegiado) Then
                                If IsNumeric(Mid(Cifcolegiado, 3, 7)) Then
                                    Cifcolegiado = 20000 + CLng(Mid(Cifcolegiado, 3, 7))
                                ElseIf IsNumeric(Mid(Cifcolegiado, 6, 5)) Then
                                    Cifcolegiado = 30000 + CLng(Mid(Cifcolegiado, 6, 5))
                                ElseIf IsNumeric(Mid(Cifcolegiado, 4, 3)) Then
                                    Cifcolegiado = 21000 + CLng(Mid(Cifcolegiado, 4, 3))
                                Else
                                    ' Falls back to the leading numeric part. No such part gives
                                    ' an empty result, which is stored as 0.
                                    Cifcolegiado = ParteNumerica(Cifcolegiado)
                                    If Cifcolegiado = "" Then
                                        Cifcolegiado = 0
                                    End If
                                End If

                            End If
                            R_Generica.Item("Numerico3") = Cifcolegiado
                            R_Generica.Item("Texto2") = Trim(R_colegiado("Nombre"))
                            '
                            If Not IsDBNull(R_colegiado("CCCargos")) Then
                                R_Generica.Item("Texto3") = Trim(R_colegiado("CCCargos"))
                            Else
                                ' The "NO CONSTA" marker has 8 characters, so the 24-character
                                ' check rejects the receipt after this warning.
                                MsgBox("ATENCIÓN: El colegiado " & Trim(R_colegiado("CColegiadoOficial")) & " no tiene cuenta de banco asignada.", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal)
                                R_Generica.Item("Texto3") = "NO CONSTA"
                            End If
                            R_Generica.Item("Texto8") = Trim(R_colegiado("DNI"))
                        Next
                        Dt_ClienteCorriente = Nothing : Cmd2 = Nothing

                    Else 'Es un cliente
                        R_Generica.Item("Texto5") = "Cliente"
                        Cmd2 = New SqlCommand
                        Dt_ClienteCorriente = New DataTable
                        ' Builds the client query by concatenating RCliente. A NULL RCliente would
                        ' produce an incomplete WHERE clause and end up in the Catch.
                        Dim sql As String = "SELECT * FROM CLIENTES WHERE Ccliente = " & R_Colegiados("RCliente")
                        Cmd2 = New SqlCommand(sql, cn)
                        Dt_ClienteCorriente.Load(Cmd2.ExecuteReader)
                        For Each R_ClienteCorriente In Dt_ClienteCorriente.Rows
                            VEntidad = Trim(R_ClienteCorriente("DNI"))
                            R_Generica.Item("Texto1") = R_ClienteCorriente("cCliente") 'este CAMBIAMOS el 12-09-2013
                            VCCC1 = R_ClienteCorriente("cCliente")
                            R_Generica.Item("NumIntger1") = R_ClienteCorriente("cCliente")
                            R_Generica.Item("Numerico3") = R_ClienteCorriente("Ccliente")
                            R_Generica.Item("Texto2") = Trim(R_ClienteCorriente("Nombre"))
                            R_Generica.Item("Texto8") = Trim(R_ClienteCorriente("DNI"))
                            'si no hay CC bloqueamos las transferencias
                            If Not IsDBNull(R_ClienteCorriente("CCCargos")) Then
                                R_Generica.Item("Texto3") = R_ClienteCorriente("CCCargos")
                            Else
                                MsgBox("CLIENTE:  " & Trim(R_ClienteCorriente("Nombre")) & " NO TIENE CUENTA CORRIENTE CORRECTA", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal)
                                ' An empty account also fails the length check, so the receipt is
                                ' rejected.
                                R_Generica.Item("Texto3") = ""
                            End If
                        Next
                        Dt_ClienteCorriente = Nothing : Cmd2 = Nothing
                    End If

                    'Solo se procesan los recibos con una cuenta de 24 caracteres
                    If Len(R_Generica.Item("Texto3")) = 24 And Not VEntidad = "" Then
                        R_Generica.Item("Numerico1") = R_Colegiados("RImporte")
                        If Not IsDBNull(R_Colegiados("Rclave")) Then R_Generica.Item("Numerico2") = R_Colegiados("Rclave")

                        If Not IsDBNull(R_Colegiados.Item("Rconcepto1")) Then
                            vtexto = R_Colegiados("Rconcepto1")
                        Else
                            vtexto = ""
                        End If

                        '---------------- Para sacar el número de la entidad de la cuenta
                        'Incidencia-143

                        vCodEntidad = Mid(R_Generica.Item("Texto3"), 5, 4)

                        ' An unknown entity only triggers a warning. The receipt is still
                        ' included, and GenerarXML then writes "XX" as its BIC.
                        vAutorizacion = Calcular_Bic(vCodEntidad)
                        If vAutorizacion = "XX" Then
                            MsgBox("Esta entidad " & vCodEntidad & " no tiene un bic registrado avisar administrador del programa para incorporarlo")
                        End If

                    Else
                        ' The rejected receipt is not imported and its details are shown so the
                        ' account can be corrected. PagadasRemesas later leaves it pending.
                        esValido = False
                        esErroneo = True
                        MsgBox("Recibo: " & R_Colegiados("Rclave") & " Colegiado cc: " & R_Generica.Item("Texto1") & " nombre: " & R_Generica.Item("Texto2") & " y CC: " & R_Generica.Item("Texto3"), MsgBoxStyle.OkOnly)
                    End If

                    '--- Obtenemos los Conceptos para la remesa ----
                    vconcepto2 = "" : vconcepto3 = "" : vconcepto4 = ""
                    If Not esErroneo Then


                        ' For rows with 2 to 4 concepts, the non-null extra concepts are appended
                        ' with " ** ". Example: "Cuota" and "Seguro" give "Cuota ** Seguro". Any
                        ' other count keeps only the first concept.
                        Select Case R_Colegiados("Rconceptos")
                            'Recibos con varios conceptos: anotamos todos los conceptos de la remesa
                            Case 2, 3, 4
                                '--- CONCEPTO 2
                                If Not IsDBNull(R_Colegiados("Rconcepto2")) Then
                                    vconcepto2 = " ** " & R_Colegiados("Rconcepto2")
                                End If
                                '--- CONCEPTO 3
                                If Not IsDBNull(R_Colegiados("Rconcepto3")) Then
                                    vconcepto3 = " ** " & R_Colegiados("Rconcepto3")
                                End If
                                '--- CONCEPTO 4
                                If Not IsDBNull(R_Colegiados("Rconcepto4")) Then
                                    vconcepto4 = " ** " & R_Colegiados("Rconcepto4")
                                End If
                        End Select

                    End If


                    If esValido Then
                        ' Cut to 140 characters first, then the characters < > ' and " are
                        ' removed, so the final text can be shorter than 140.
                        R_Generica.Item("Texto4") = Mid(vtexto & vconcepto2 & vconcepto3 & vconcepto4, 1, 140)
                        'Hay una lista negra de caracteres que no se puede utilizar, y que ha generado incidencias
                        R_Generica.Item("Texto4") = funcionesGenerales.quitaCaracteres(R_Generica.Item("Texto4"), "<>'""")

                        R_Generica.Item("Texto10") = "Remesa Nº " & Nremesa.Text
                        ' ImportRow copies the current values, so reusing R_Generica for the next
                        ' receipt does not change rows already imported.
                        DS_Generica.Tables("Generica").ImportRow(R_Generica)
                    End If

                    ' Cleared so the next receipt's concepts are read again. esValido is reset at
                    ' the top of the loop.
                    esErroneo = False

                Next
                dt_Colegiados = Nothing : Cmd = Nothing
                VolcarRemesas_Generica = rebajaEfectuada
            Else
                MsgBox("No existen Registros a pendientes a remesar", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal)
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-301", ex.Message, "fRemesas - VolcarRemesas_Generica", False)
        End Try
    End Function

    '--Esta funcion solo nos sirve cuando vamos a imprimir en pantalla o tratar los datos de salida sin 
    'guardarlos. Para guardarlos en tabla hay que hacer otra función que los actualice por el id de cada registro
    'procesado
    Public Sub RemesasExcel(ByVal Prefijo As String, ByVal Banco As String, ByVal CCCBANCO As String)
        Dim fila As Integer
        Dim rutaLocal As String = ""
        Dim textoAdicional As String = ""


        Dim oExcel As Object
        Dim oBook As Object
        Dim oSheet As Object

        Try

            ' An empty staging table, for example after every receipt was rejected, only shows a
            ' message and opens no workbook.
            If DS_Generica.Tables("Generica").Rows.Count > 0 Then
                Select Case UCase(Prefijo)
                    Case "AP"
                        rutaLocal = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "remesas_plant_a4_ver_Agencia.xlsx", "xlsx") 'No puede tener speciales
                    Case "FUND"
                        rutaLocal = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "remesas_plant_a4_ver_Fundacion.xlsx", "xlsx") 'No puede tener speciales
                    Case "COL"
                        rutaLocal = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "remesas_plant_a4_ver_Colegio.xlsx", "xlsx") 'No puede tener speciales
                End Select


                ' Needs Excel installed on the machine. Any COM failure goes to the Catch.
                oExcel = CreateObject("Excel.Application")

                oBook = oExcel.Workbooks.Add(rutaLocal)


                oSheet = oBook.ActiveSheet
                Dim X As DataRow

                fila = 5

                ' The bank name and IBAN appear in the header only when both are given, as they
                ' are from ProcesarRemesa but not from ImprimirRemesas.
                If Not Trim(Banco) = "" And Not Trim(CCCBANCO) = "" Then
                    textoAdicional = " " & Banco & " IBAN:" & CCCBANCO
                End If
                'cabezera del listado
                oExcel.Cells(2, 1) = "LISTADO REMESA BANCARIA " & G_FechaServidor_S & " Remesa Nº " & Nremesa.Text & textoAdicional

                For Each X In DS_Generica.Tables("Generica").Rows

                    oExcel.Cells(fila, 1) = X.Item("numerico3")
                    oExcel.Cells(fila, 2) = X.Item("texto2")
                    oExcel.Cells(fila, 3) = X.Item("Texto8")
                    oExcel.Cells(fila, 4) = X.Item("TEXTO3")
                    oExcel.Cells(fila, 5) = X.Item("numerico2")
                    oExcel.Cells(fila, 6) = X.Item("numerico1")

                    'Fila correspondiente al concepto del recibo
                    oExcel.Cells(fila + 1, 1) = X.Item("TEXTO4")
                    oExcel.Range("A" & fila & ":F" & fila).Font.Size = 8
                    oExcel.Range("A" & fila & ":F" & fila).Font.Name = "Arial"
                    'Configuramos la columnas del concepto
                    oExcel.Range("A" & fila + 1 & ":E" & fila + 1).HorizontalAlignment = 2
                    oExcel.Range("A" & fila + 1 & ":F" & fila + 1).Interior.ColorIndex = 34
                    oExcel.Range("A" & fila + 1 & ":F" & fila + 1).Font.Size = 8
                    ' Concept text longer than 97 characters gets a taller row so it can show on
                    ' two lines.
                    If Len(X.Item("TEXTO4")) > 97 Then oExcel.Range("A" & fila + 1 & ":F" & fila + 1).RowHeight = 25.5

                    ' Moves past the data row and its concept row. After the loop, fila points two
                    ' rows below the last concept row.
                    fila = fila + 2

                Next

                oExcel.Range("B:B").ColumnWidth = 28
                oExcel.Range("C:C").ColumnWidth = 9
                oExcel.Range("E:E").ColumnWidth = 5
                oExcel.Range("D:D").entirecolumn.autofit
                oExcel.Range("F:F").ColumnWidth = 8
                oExcel.Range("B:B").HorizontalAlignment = 1
                oExcel.Range("C:E").HorizontalAlignment = 3
                oExcel.Cells(fila + 1, 5).Font.Bold = True
                oExcel.Cells(fila + 1, 5).HorizontalAlignment = 4
                oExcel.Cells(fila + 1, 5) = "Total Remesado = "
                oExcel.Cells(fila + 1, 6).Font.Bold = True
                oExcel.Cells(fila + 1, 6).HorizontalAlignment = 4
                ' fila - 2 is the last receipt's concept row, so the range covers every data row.
                oExcel.Cells(fila + 1, 6).Formula = "=SUM(F5:F" & fila - 2 & ")"

                oExcel.Visible = True
            Else
                MsgBox("No existen registros con este criterio de busqueda", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-302", ex.Message, "fRemesas - RemesasExcel", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the longest prefix that IsNumeric accepts. Every prefix is tested and the last one
    ''' that passes is kept. Example: "12A3" gives "12". With no numeric prefix, or an empty string,
    ''' the result is Nothing.
    ''' </summary>
    Function ParteNumerica(ByVal cadena As String) As String
        Dim loscaracteres As String

        For caracter As Integer = 1 To Len(cadena)
            'busca los caracteres numericos en la cadena hasta el final de la
            'cadena
            loscaracteres = Mid(cadena, 1, caracter)
            If IsNumeric(loscaracteres) = True Then
                ParteNumerica = loscaracteres
            End If
        Next
    End Function


    ''' <summary>
    ''' Returns "XX" unless the code has exactly 4 characters and BancosListado has a non-null LBBIC
    ''' for it. If several rows match, the last one read wins.
    ''' </summary>
    Function Calcular_Bic(ByVal CodigoEntidad As String) As String
        Dim cmd As New SqlCommand
        Dim cadenaarestar As String
        Dim sql As String
        Dim dt As New DataTable

        Try
            Calcular_Bic = "XX"

            cadenaarestar = CodigoEntidad

            If Len(cadenaarestar) = 4 Then
                sql = "SELECT * FROM BancosListado WHERE LBEntidad=@entidad"

                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@entidad", cadenaarestar)
                dt.Load(cmd.ExecuteReader)
                For Each row As DataRow In dt.Rows
                    If Not IsDBNull(row("LBBIC")) Then
                        Calcular_Bic = row("LBBIC")
                    End If
                Next
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-lucas", ex.Message, "fRemesas - Calcular_Bic", False)
            ' On failure it keeps whatever value was already set, "XX" or a BIC found before the
            ' error.
            Calcular_Bic = Calcular_Bic
        End Try


    End Function

    ''' <summary>
    ''' Opens the folder where GenerarXML writes the batch files.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Process.Start("explorer.exe", G_HistoricosDiscos & "Remesas")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ImprimirRemesas()
    End Sub

    Private Sub TextBoxIban_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxIban.TextChanged

    End Sub

    Private Sub ComboBoxBanco_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBanco.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same folder as Button2. It is opened from the last panel after generation.
    ''' </summary>
    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Process.Start("explorer.exe", G_HistoricosDiscos & "Remesas")
    End Sub
End Class

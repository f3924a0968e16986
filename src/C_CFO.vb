Imports System.Data.SqlClient
Imports System.Globalization

Public Class C_CFO

    ''' <summary>
    ''' Owning contract form: receives the cleaned dates, the movement entry and its
    ''' L_ContratoVisado is passed on to the Dorteno dialog.
    ''' </summary>
    Public FormContrato As fCONTRATOS
    ''' <summary>
    ''' L_rutaexp is the folder under which a CFO subfolder is opened; L_ncontrato is concatenated
    ''' into every query, quoted in the CONTRATOS_CFO queries and unquoted in the estadistica
    ''' queries.
    ''' </summary>
    Public L_rutaexp, L_ncontrato As String
    ''' <summary>
    ''' Replaced on each CargarGridCFO call; GuardarGridCFO calls Update on it, so saving before any
    ''' successful load throws and ends in the catch.
    ''' </summary>
    Public ADAPTADOR As SqlDataAdapter
    ''' <summary>
    ''' Its DataSource holds the current DataTable, which GuardarGridCFO casts back to DataTable for
    ''' the update.
    ''' </summary>
    Dim MiEnlazador As New BindingSource
    ''' <summary>
    ''' The header, combo and width block in CargarGridCFO runs only while this is True; the delete
    ''' and end-of-work reloads set it False first.
    ''' </summary>
    Private sw As Boolean = True   'APOYO PARA MODIFICAR NOMBRE DE CABECERAS DE COLUMNAS
    ''' <summary>
    ''' Set by every finished cell edit and cleared only by a successful save; CmdSalir asks for
    ''' confirmation while it is True.
    ''' </summary>
    Private vModificado As Boolean = False

    Private Sub C_CFO_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim lSQL As String
        Dim lejecucion As Long

        Try

            ' Ordering by visado date and then denominación lists the partials in the order they
            ' were certified.
            lSQL = "SELECT * FROM CONTRATOS_CFO where CFONcontrato='" & L_ncontrato & "' order by CFOFechaVisado, CFODenominacion"
            '_______________________________________________________________________________
            '________        CARGAR DATAGRID CON LOS DATOS                      ____________
            '_______________________________________________________________________________
            CargarGridCFO(lSQL)

            ' The value is shown only when it is above zero; otherwise the box stays as it was,
            ' and an empty box is saved later as 0.
            lejecucion = LanzarSQL_Long("Select Ejecucion from estadistica where encontrato=" & L_ncontrato, "cn")
            If lejecucion > 0 Then txtEjecucion.Text = lejecucion
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", "Error: " & Err.Description, "C_CFO_Load - C_CFO", False)
        End Try
    End Sub

    ''' <summary>
    ''' The fixed column indexes assume the table's column order: 0 is the CFOID key used by delete,
    ''' 1 the contract number filled in CellEndEdit, 2 the denominación and 3 and 4 the two dates.
    ''' </summary>
    Public Sub CargarGridCFO(query As String)
        Try
            ADAPTADOR = New SqlDataAdapter(query, cn)
            ' The builder derives the commands ADAPTADOR.Update needs from this SELECT, which is
            ' why the query must return the key column.
            Dim BUILDERDATOS As New SqlCommandBuilder(ADAPTADOR)
            Dim TABLADATOS As New DataTable
            ' The invariant locale keeps the DataTable's own string comparisons and sorting
            ' independent of the machine culture.
            TABLADATOS.Locale = CultureInfo.InvariantCulture
            ADAPTADOR.Fill(TABLADATOS)
            MiEnlazador.DataSource = TABLADATOS
            GridCFO.DataSource = MiEnlazador
            If sw = True Then
                GridCFO.Columns(2).HeaderText = "Denominación Parcial"
                GridCFO.Columns(3).HeaderText = "Fecha Parcial/Fin Obra"
                GridCFO.Columns(4).HeaderText = "Fecha VISADO CFO"
                GridCFO.Columns(5).HeaderText = "RCR"
                GridCFO.Columns(6).HeaderText = "Porcentaje"
                GridCFO.Columns(7).HeaderText = "Nº Viviendas"
                GridCFO.Columns(8).HeaderText = "Otros"

                GridCFO.Columns(0).Visible = False
                GridCFO.Columns(1).Visible = False

                GridCFO.Columns.Remove("CFODenominacion")
                Dim NuevaColumna As DataGridViewComboBoxColumn = CrearComboBoxGrid("CFODenominacion")
                GridCFO.Columns.Insert(2, NuevaColumna)

                GridCFO.RowHeadersWidth = 20
                GridCFO.Columns(2).Width = 120
                GridCFO.Columns(3).Width = 120
                GridCFO.Columns(4).Width = 110
                GridCFO.Columns(5).Width = 40
                GridCFO.Columns(6).Width = 80
                GridCFO.Columns(7).Width = 80
                GridCFO.Columns(8).Width = 270
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", "Error: " & Err.Description, "CargarGridCFO - C_CFO", False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a combo column bound to the given field, with FIN DE OBRA plus partials 1 to 10, or 1
    ''' to 40 when the province is Alicante, giving 11 or 41 items; any exception is swallowed and
    ''' the partly built column is still returned.
    ''' </summary>
    Private Function CrearComboBoxGrid(NombreColuma As String) As DataGridViewComboBoxColumn
        Dim COMBO As New DataGridViewComboBoxColumn
        Try
            With COMBO
                .DataPropertyName = NombreColuma
                .HeaderText = "Denominación Parcial"
                .DropDownWidth = 160
                .Width = 120
                .MaxDropDownItems = 10
                .FlatStyle = FlatStyle.Flat
                .Items.Add("FIN DE OBRA")
                .Items.Add("1er PARCIAL")
                .Items.Add("2º PARCIAL")
                .Items.Add("3er PARCIAL")
                .Items.Add("4º PARCIAL")
                .Items.Add("5º PARCIAL")
                .Items.Add("6º PARCIAL")
                .Items.Add("7º PARCIAL")
                .Items.Add("8º PARCIAL")
                .Items.Add("9º PARCIAL")
                .Items.Add("10º PARCIAL")
                ' UCase makes the match case-insensitive, so "Alicante" also gets the thirty extra
                ' partials.
                Select Case UCase(G_ProvinciaColegio)
                    Case "ALICANTE"
                        .Items.Add("11º PARCIAL")
                        .Items.Add("12º PARCIAL")
                        .Items.Add("13º PARCIAL")
                        .Items.Add("14º PARCIAL")
                        .Items.Add("15º PARCIAL")
                        .Items.Add("16º PARCIAL")
                        .Items.Add("17º PARCIAL")
                        .Items.Add("18º PARCIAL")
                        .Items.Add("19º PARCIAL")
                        .Items.Add("20º PARCIAL")
                        .Items.Add("21º PARCIAL")
                        .Items.Add("22º PARCIAL")
                        .Items.Add("23º PARCIAL")
                        .Items.Add("24º PARCIAL")
                        .Items.Add("25º PARCIAL")
                        .Items.Add("26º PARCIAL")
                        .Items.Add("27º PARCIAL")
                        .Items.Add("28º PARCIAL")
                        .Items.Add("29º PARCIAL")
                        .Items.Add("30º PARCIAL")
                        .Items.Add("31º PARCIAL")
                        .Items.Add("32º PARCIAL")
                        .Items.Add("33º PARCIAL")
                        .Items.Add("34º PARCIAL")
                        .Items.Add("35º PARCIAL")
                        .Items.Add("36º PARCIAL")
                        .Items.Add("37º PARCIAL")
                        .Items.Add("38º PARCIAL")
                        .Items.Add("39º PARCIAL")
                        .Items.Add("40º PARCIAL")
                End Select
            End With
        Catch ex As Exception

        End Try
        Return COMBO
    End Function

    ''' <summary>
    ''' Runs the caller's query directly on cn with ExecuteReader, and the result must contain all
    ''' five columns read below; each row overwrites the text boxes, so with several rows the last
    ''' non-null value wins.
    ''' </summary>
    Public Sub cargardatos(vSQL As String)
        Dim Tabla As New DataTable
        Try
            Dim DATACOMMAND As New SqlCommand(vSQL, cn)
            Tabla = New DataTable
            Tabla.Load(DATACOMMAND.ExecuteReader)
            Tabla.TableName = "TABLALECTURA"

            For Each ROW As DataRow In Tabla.Rows
                If Not IsDBNull(ROW("FechaFin")) Then TxtFechaFin.Text = ROW("FechaFin")
                If Not IsDBNull(ROW("FechaCertificado")) Then TxtFechaCertificado.Text = ROW("FechaCertificado")
                ' A true value checks the box; false or null leaves it as it was, so this method
                ' never unchecks anything.
                If Not IsDBNull(ROW("cchkCFOConjunto")) Then If CBool(ROW("cchkCFOConjunto")) = True Then ChkConjunto.Checked = True
                If Not IsDBNull(ROW("cchkCFOUnico")) Then If CBool(ROW("cchkCFOUnico")) = True Then ChkUnico.Checked = True
                If Not IsDBNull(ROW("cchkCFOSoloAparejador")) Then If CBool(ROW("cchkCFOSoloAparejador")) = True Then cchkCFOSoloAparejador.Checked = True
            Next

            Tabla = Nothing
            DATACOMMAND = Nothing
        Catch ex As Exception
            AlmacenarERROR("Incidencia-285", "Error: " & Err.Description, "CargarDatos - C_CFO", False)
        End Try
    End Sub

    ''' <summary>
    ''' Closes at once when nothing was edited; with unsaved edits, Cancel keeps the form open.
    ''' </summary>
    Private Sub CmdSalir_Click(sender As System.Object, e As System.EventArgs) Handles CmdSalir.Click
        If vModificado = True Then
            If MsgBox("¿ Deseas salir sin guardar cambios ?", MsgBoxStyle.OkCancel, "Guardar") = MsgBoxResult.Ok Then
                Me.Close()
                Me.Close()
            End If
        Else
            Me.Close()
            Me.Close()
        End If
    End Sub

    Private Sub CmdCarpeta_Click(sender As System.Object, e As System.EventArgs) Handles CmdCarpeta.Click
        Try
            ' Creates the CFO subfolder when it is missing and opens it through the shell; any
            ' failure only shows a message on the label.
            If Not IO.Directory.Exists(L_rutaexp & "\" & "CFO") Then IO.Directory.CreateDirectory(L_rutaexp & "\" & "CFO")
            System.Diagnostics.Process.Start(L_rutaexp & "\" & "CFO")
        Catch ex As Exception
            LblMensajes.Visible = True
            LblMensajes.Text = "No se puede hallar la ruta especificada"
        End Try
    End Sub

    Private Sub CmdGuardar_Click(sender As System.Object, e As System.EventArgs) Handles CmdGuardar.Click
        GuardarGridCFO()
    End Sub

    ''' <summary>
    ''' Saves Ejecucion first and then the grid; a number strictly between 0 and 4 is kept, so 2
    ''' saves 2 and 3.5 is rounded by CInt to 4, while empty, text, 0 or 4 all save 0.
    ''' </summary>
    Private Sub GuardarGridCFO()
        Dim SQL As String
        Dim NuevaEjecucion As Integer = 0

        Try
            If txtEjecucion.Text <> "" Then
                If IsNumeric(txtEjecucion.Text) Then
                    If CDbl(txtEjecucion.Text) > 0 And CDbl(txtEjecucion.Text) < 4 Then
                        NuevaEjecucion = CInt(txtEjecucion.Text)
                    End If
                End If
            End If

            ' This statement runs before the grid update, so if ADAPTADOR.Update then fails, the
            ' estadistica change has already been sent.
            SQL = "update estadistica SET EJECUCION=" & NuevaEjecucion & " where encontrato = " & L_ncontrato
            LanzarSQL(SQL, "cn")

            ' Sends every added, changed and deleted row of the bound table with the builder's
            ' commands.
            ADAPTADOR.Update(CType(MiEnlazador.DataSource, DataTable))
            LblMensajes.Text = "GUARDADO CORRECTAMENTE"
            LblMensajes.Visible = True
            vModificado = False
        Catch ex As Exception
            LblMensajes.Text = "No se ha podido guardar"
            LblMensajes.Visible = True
            AlmacenarERROR("Incidencia-XX", ex.Message, "C_CFO GuardarGridCFO", False)
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' Any cell click enables deletion; CmdEliminar_Click disables it again after every attempt.
    ''' </summary>
    Private Sub GridCFO_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridCFO.CellClick
        CmdEliminar.Enabled = True
    End Sub

    Private Sub GridCFO_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridCFO.CellEndEdit
        Dim COL_ACTUAL As Integer = GridCFO.CurrentCell.ColumnIndex
        Dim REGISTRO_ACTUAL As Integer = GridCFO.CurrentRow.Index
        Dim vCadena As String
        vModificado = True

        ' Once a denominación is chosen, the row gets the contract number in hidden column 1 and
        ' today's server date in any date cell that does not hold a valid date, so a new row can
        ' be saved with its contract link.
        If Not IsDBNull(GridCFO.Rows(e.RowIndex).Cells(2).Value) Then
            GridCFO.Rows(e.RowIndex).Cells(1).Value = L_ncontrato
            If Not IsDate(GridCFO.Rows(e.RowIndex).Cells(3).Value) Then GridCFO.Rows(e.RowIndex).Cells(3).Value = Format(G_FechaServidor_S, "dd/MM/yyyy")
            If Not IsDate(GridCFO.Rows(e.RowIndex).Cells(4).Value) Then GridCFO.Rows(e.RowIndex).Cells(4).Value = Format(G_FechaServidor_S, "dd/MM/yyyy")
        Else
            MsgBox("Selecciona una denominación parcial", MsgBoxStyle.Information, "Aviso")
        End If

        ' Uses the current cell rather than e's column; a numeric value such as "12.5" is
        ' rewritten as "12,5", with a comma as the decimal separator.
        If IsNumeric(GridCFO.Rows(REGISTRO_ACTUAL).Cells(COL_ACTUAL).Value) Then
            vCadena = GridCFO.Rows(REGISTRO_ACTUAL).Cells(COL_ACTUAL).Value
            vCadena = Replace(GridCFO.Rows(REGISTRO_ACTUAL).Cells(COL_ACTUAL).Value, ".", ",")
            GridCFO.Rows(REGISTRO_ACTUAL).Cells(COL_ACTUAL).Value = vCadena
        End If
    End Sub

    ''' <summary>
    ''' Deletes the row by its CFOID straight in the database and then reloads, which replaces the
    ''' bound table and drops any grid edits not yet saved.
    ''' </summary>
    Private Sub CmdEliminar_Click(sender As System.Object, e As System.EventArgs) Handles CmdEliminar.Click
        Dim SQL As String
        Try
            If MsgBox("Va a eliminar la denominación parcial: " & GridCFO.CurrentRow.Cells(2).Value, MsgBoxStyle.OkCancel, "Eliminar Denominación parcial") = MsgBoxResult.Ok Then
                SQL = "DELETE FROM CONTRATOS_CFO WHERE CFOID=" & GridCFO.CurrentRow.Cells(0).Value
                LanzarSQL(SQL, "cn")
                SQL = "Select * from CONTRATOS_CFO where CFONcontrato='" & L_ncontrato & "' order by CFOFechaVisado, CFODenominacion"
                sw = False
                CargarGridCFO(SQL)
                LblMensajes.Text = "DENOMINACIÓN PARCIAL ELIMINADA CORRECTAMENTE"
                LblMensajes.Visible = True
            End If
        Catch ex As Exception
            LblMensajes.Text = "No se ha podido eliminar"
            LblMensajes.Visible = True
            AlmacenarERROR("Incidencia-XX", ex.Message, "C_CFO CmdEliminar_Click", False)
            Beep()
        End Try
        CmdEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' Handling this event stops the grid from showing its own error dialog; every binding error is
    ''' reported as an invalid date.
    ''' </summary>
    Private Sub GridCFO_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles GridCFO.DataError
        Try
            LblMensajes.Text = "Fecha no válida. Introduce una fecha correcta"
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "C_CFO - GridCFO_DataError", False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the connection only when it is not already open and closes only what it opened, so a
    ''' connection left open elsewhere stays open.
    ''' </summary>
    Private Sub EjecutarComando(comando As SqlCommand)
        Dim abrir As Boolean = (comando.Connection.State <> ConnectionState.Open)
        If abrir Then comando.Connection.Open()
        Try
            comando.ExecuteNonQuery()
        Finally
            If abrir Then comando.Connection.Close()
        End Try
    End Sub

    Private Sub CmdFinObra_Click(sender As System.Object, e As System.EventArgs) Handles CmdFinObra.Click
        Dim vFIN As Object
        Dim vVISADO As Object
        Dim SQL As String
        Dim vCONJUNTO As Integer = 0
        Dim vUNICO As Integer = 0
        Dim vSoloAparejador As Integer = 0
        Dim BD As Boolean = False

        Try
            ' Saving first keeps pending grid edits from being lost when the grid is reloaded
            ' below.
            GuardarGridCFO()

            ' A text that is not a valid date becomes DBNull and its box is cleared; BD is True
            ' when at least one of the two dates is valid.
            If IsDate(TxtFechaFin.Text) Then
                vFIN = TxtFechaFin.Text
                BD = True
            Else
                vFIN = DBNull.Value
                TxtFechaFin.Text = ""
            End If

            If IsDate(TxtFechaCertificado.Text) Then
                vVISADO = TxtFechaCertificado.Text
                BD = True
            Else
                vVISADO = DBNull.Value
                TxtFechaCertificado.Text = ""
            End If

            If BD = True Then
                ' Each click with a valid date inserts another row with the fixed denominación
                ' 'FIN DE OBRA'; a missing date is stored as NULL.
                SQL = "INSERT INTO CONTRATOS_CFO (CFONcontrato,CFODenominacion,CFOFechaParcial,CFOFechaVisado) VALUES (@NCONTRATO,'FIN DE OBRA',@FIN,@VISADO)"
                Using CMD As New SqlCommand(SQL, cn)
                    CMD.Parameters.AddWithValue("@NCONTRATO", If(L_ncontrato, ""))
                    CMD.Parameters.AddWithValue("@FIN", vFIN)
                    CMD.Parameters.AddWithValue("@VISADO", vVISADO)
                    EjecutarComando(CMD)
                End Using

                FormContrato.Agregar_Movimiento_Contrato("C.F.O.", False, "Fecha Fin de Obra: " & TxtFechaFin.Text & " y Fecha Certificado: " & TxtFechaCertificado.Text)

                'ACTUALIZAR EL GRID CON LOS CFO
                SQL = "Select * from CONTRATOS_CFO where CFONcontrato='" & L_ncontrato & "' order by CFOFechaVisado, CFODenominacion"
                sw = False
                CargarGridCFO(SQL)
            Else
                LblMensajes.Text = ""
            End If

            If ChkConjunto.Checked = True Then vCONJUNTO = 1
            If ChkUnico.Checked = True Then vUNICO = 1
            If cchkCFOSoloAparejador.Checked = True Then vSoloAparejador = 1

            ' Runs even when neither date is valid, which sets both dates to NULL, and writes each
            ' check box as 1 or 0.
            SQL = "UPDATE contratos SET FechaFin=@FIN, FechaCertificado=@VISADO, cchkCFOConjunto=" & vCONJUNTO & ",  cchkCFOUnico=" & vUNICO & ",  cchkCFOSoloAparejador=" & vSoloAparejador & " where Ncontrato=@NCONTRATO"
            Using CMD As New SqlCommand(SQL, cn)
                CMD.Parameters.AddWithValue("@FIN", vFIN)
                CMD.Parameters.AddWithValue("@VISADO", vVISADO)
                CMD.Parameters.AddWithValue("@NCONTRATO", If(L_ncontrato, ""))
                EjecutarComando(CMD)
            End Using

            ' Copies the cleaned texts back so the owning form shows what was stored, including
            ' empty boxes for dates set to NULL.
            FormContrato.FechaCertificado.Text = TxtFechaCertificado.Text
            FormContrato.FechaFin.Text = TxtFechaFin.Text

            ' The Dorteno check runs only when at least one date was valid.
            If BD = True Then SUB_ComprobarCatalana()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-204", "Error: " & Err.Description, "CmdFinObra_Click - C_CFO", False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page in the default browser.
    ''' </summary>
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Process.Start("http://ayuda.example/c02-02-09-01-cfo/")
    End Sub

    ''' <summary>
    ''' When Pertenece_a_DORTENO returns True for the contract, opens a modal Dorteno form, giving
    ''' it the contract, the visado contract and the owning form; errors are shown in a message box
    ''' instead of being passed to AlmacenarERROR.
    ''' </summary>
    Private Sub SUB_ComprobarCatalana()
        Try
            If Pertenece_a_DORTENO(L_ncontrato) Then

                Dim Z As New Dorteno
                Z.L_ContratoVisado = FormContrato.L_ContratoVisado
                Z.CargarGridDorteno(L_ncontrato)
                Z.formcontratos = FormContrato
                Z.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Mutua")
        End Try
    End Sub
End Class

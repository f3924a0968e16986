''' <summary>
''' Lets the user search the pueblos table by province, town, postal code and municipality code,
''' then add, edit or delete one row. Two panels share the form: a search panel with linked combos
''' and a results grid, and a detail panel with five text boxes, swapped by cambiarPanel. Opening a
''' grid row copies its values into the text boxes and into the Ori fields, and the TextChanged
''' handlers compare against those to choose between the delete button (Button2) and the save button
''' (Button5). Guardar inserts or updates through a SqlDataAdapter, borrar deletes by Clave, and
''' Salir goes back to searching, refreshing combos and grid when something was saved.
''' </summary>
Public Class fmodificarpueblos
    ''' <summary>
    ''' modificadoSalir turns True after a successful insert or update and tells Salir to refresh.
    ''' The other four record which loaded field currently differs from its Ori value.
    ''' </summary>
    Public modificadoSalir, modificadoProvincia, modificadoPoblacion, modificadoCP, modificadoCod_municipio As Boolean
    ''' <summary>
    ''' Copied from the matching modificado flags when an update succeeds, just before those flags
    ''' are cleared, so Salir still knows which combo lists to reload.
    ''' </summary>
    Public SalirPoblacion, SalirCP, SalirCod_municipio As Boolean
    ''' <summary>
    ''' True while the detail panel holds a new row. Guardar then inserts instead of updating, and
    ''' the TextChanged handlers stop toggling the buttons.
    ''' </summary>
    Public agregarPue As Boolean
    ''' <summary>
    ''' Values of the row as loaded or last saved, the baseline that the TextChanged handlers
    ''' compare against.
    ''' </summary>
    Public OriProvincia, OriPoblacion, OriCP, OriCod_municipio, OriAyuntamiento As String
    ''' <summary>
    ''' Key of the row opened from the grid; both the update in Guardar and the delete in borrar
    ''' target it.
    ''' </summary>
    Public Clave As String
    ''' <summary>
    ''' Both panels sit at the same point so cambiarPanel can swap them in place. Both action
    ''' buttons start disabled until a row is opened or an add begins. Assigning CB_Provincia.Text
    ''' last fires its TextChanged handler when the text changes, which loads the town list for that
    ''' province.
    ''' </summary>
    Private Sub fmodificarpueblos_Load(sender As Object, e As EventArgs) Handles Me.Load
        PanelPoblaciones.Location = New Point(4, 4)
        PanelPoblacion.Location = New Point(4, 4)
        Button5.Enabled = False
        Button2.Enabled = False
        funcionesGenerales.RellenarCombo("SELECT DISTINCT Provincia FROM pueblos", CB_Provincia, "cn")
        modificadoSalir = False
        agregarPue = False
        PanelPoblaciones.Visible = True
        PanelPoblacion.Visible = False
        Me.Height = 429
        Me.Width = 655
        CB_Provincia.Text = G_Provincia_s
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. a'b becomes
    ''' a''b. Every query in this form that is built from combo or Clave text passes that text
    ''' through here.
    ''' </summary>
    Private Function EscaparSQL(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    Private Sub CB_Provincia_TextChanged(sender As Object, e As EventArgs) Handles CB_Provincia.TextChanged
        ' Grouping by Provincia and Poblacion gives one entry per town, matched with an accent-
        ' and case-insensitive collation. The town, CP and code are then emptied so nothing from
        ' the previous province stays selected; emptying CB_poblacion fires its own handler in
        ' turn.
        funcionesGenerales.RellenarCombo("Select Poblacion From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "'   COLLATE Modern_Spanish_CI_AI group by Provincia,Poblacion", CB_poblacion, "cn")
        CB_poblacion.Text = "" : CB_cp.Text = "" : CB_codmunicipio.Text = ""
    End Sub

    Private Sub CB_poblacion_TextChanged(sender As Object, e As EventArgs) Handles CB_poblacion.TextChanged
        ' Runs only with a province chosen. Each GROUP BY yields the distinct CPs or municipality
        ' codes of the chosen town, and the chosen values are emptied so the user picks from the
        ' new lists.
        If CB_Provincia.Text <> "" Then
            funcionesGenerales.RellenarCombo("Select CP From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,CP", CB_cp, "cn")
            funcionesGenerales.RellenarCombo("Select codigo_municipio From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,codigo_municipio", CB_codmunicipio, "cn")
            CB_cp.Text = "" : CB_codmunicipio.Text = ""
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Opening a row puts the form in edit mode: delete on, save off until a field changes. A
    ''' double-click on the column header gives RowIndex -1, Rows(-1) throws, and the empty Catch
    ''' drops the exception.
    ''' </summary>
    Private Sub datagrid_busqueda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles datagrid_busqueda.CellDoubleClick
        Try
            Button2.Enabled = True
            Button5.Enabled = False
            agregarPue = False
            AbrirFormularioDatos(datagrid_busqueda.Rows(e.RowIndex))
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Fills the detail panel from a grid row. Cells are looked up by column name, so a missing
    ''' clave, Provincia, Poblacion, cp, codigo_municipio or ayuntamiento column throws and is
    ''' logged as Incidencia-273.
    ''' </summary>
    Sub AbrirFormularioDatos(ByVal datos As DataGridViewRow)
        Try
            ' Cleared so that leaving without saving takes the plain return path in Salir.
            modificadoSalir = False
            ' A null column leaves its Ori value and flag blank, not the previous row's.
            OriProvincia = "" : OriPoblacion = "" : OriCP = "" : OriCod_municipio = "" : OriAyuntamiento = ""
            modificadoProvincia = False : modificadoPoblacion = False : modificadoCP = False : modificadoCod_municipio = False
            TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = "" : TextBox5.Text = ""
            ' A null clave leaves Clave at the key of the previously opened row.
            If Not IsDBNull(datos.Cells("clave").Value) Then Clave = datos.Cells("clave").Value
            ' Each Ori value is set before its text box, so the TextChanged that follows finds the
            ' two equal and leaves the modificado flags False and delete enabled.
            If Not IsDBNull(datos.Cells("Provincia").Value) Then OriProvincia = datos.Cells("Provincia").Value
            If Not IsDBNull(datos.Cells("Provincia").Value) Then TextBox1.Text = datos.Cells("Provincia").Value
            If Not IsDBNull(datos.Cells("Poblacion").Value) Then OriPoblacion = datos.Cells("Poblacion").Value
            If Not IsDBNull(datos.Cells("Poblacion").Value) Then TextBox2.Text = datos.Cells("Poblacion").Value
            If Not IsDBNull(datos.Cells("cp").Value) Then OriCP = datos.Cells("cp").Value
            If Not IsDBNull(datos.Cells("cp").Value) Then TextBox3.Text = datos.Cells("cp").Value
            If Not IsDBNull(datos.Cells("codigo_municipio").Value) Then OriCod_municipio = datos.Cells("codigo_municipio").Value
            If Not IsDBNull(datos.Cells("codigo_municipio").Value) Then TextBox4.Text = datos.Cells("codigo_municipio").Value
            If Not IsDBNull(datos.Cells("ayuntamiento").Value) Then OriAyuntamiento = datos.Cells("ayuntamiento").Value
            If Not IsDBNull(datos.Cells("ayuntamiento").Value) Then TextBox5.Text = datos.Cells("ayuntamiento").Value
            ' The grid lives on the search panel, so cambiarPanel takes the branch that shows the
            ' detail panel.
            cambiarPanel()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-273", ex.Message, "AbrirFormularioDatos", False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SELECT on pueblos from the search combos and passes it to LlenarGrid. Example:
    ''' province MADRID and CP 28001 give WHERE Provincia = 'MADRID' COLLATE Modern_Spanish_CI_AI
    ''' AND CP = '28001' Order BY Provincia, Poblacion ASC.
    ''' </summary>
    Private Sub Buscar()
        Dim FaltaProvincia As Boolean = False
        Try
            Dim query = "Select * FROM pueblos"
            ' Replace removes spaces, so a value made only of spaces counts as blank. The later
            ' AND clauses rely on this WHERE; when it is missing, FaltaProvincia keeps the query
            ' from running.
            If CB_Provincia.Text <> "" And Replace(CB_Provincia.Text, " ", "") <> "" Then
                query = query + " WHERE Provincia = '" & EscaparSQL(CB_Provincia.Text) & "'  COLLATE Modern_Spanish_CI_AI  "
            Else
                MsgBox("Indique Almenos la Provincia", MsgBoxStyle.Information, "Error")
                FaltaProvincia = True
            End If
            If CB_poblacion.Text <> "" And Replace(CB_poblacion.Text, " ", "") <> "" Then
                query = query + " AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "'  COLLATE Modern_Spanish_CI_AI  "
            End If
            If CB_cp.Text <> "" And Replace(CB_cp.Text, " ", "") <> "" Then
                query = query + " AND CP = '" & EscaparSQL(CB_cp.Text) & "'"
            End If
            If CB_codmunicipio.Text <> "" And Replace(CB_codmunicipio.Text, " ", "") <> "" Then
                query = query + " AND codigo_municipio = '" & EscaparSQL(CB_codmunicipio.Text) & "'"
            End If
            query += " Order BY Provincia, Poblacion ASC"
            ' Without a province the user gets the message and the grid keeps its previous rows.
            If Not FaltaProvincia Then LlenarGrid(query)
        Catch ex As Exception
            AlmacenarERROR("Incidencia-274", ex.Message, "Buscar", False)
        End Try
    End Sub
    ''' <summary>
    ''' Provincia, Poblacion and CP are required; codigo_municipio and Ayuntamiento may be empty.
    ''' Province, town and Ayuntamiento are stored upper-case, CP and code as typed.
    ''' </summary>
    Private Sub Guardar()
        Dim dr As DataRow
        Dim sqldat As SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Dim Error_sql As String = ""
        Dim Mensaje_sql As String = ""
        Dim Campos_vacios As Boolean = False
        Dim CantidadCampos_vacios As Integer = 0
        Try
            'CONTROL SI NO HA DEJADO NINGUN CAMPO SIN RELLENAR.....................
            If TextBox1.Text = "" Or Replace(TextBox1.Text, " ", "") = "" Then
                Error_sql = Error_sql & "Provincia, "
                CantidadCampos_vacios = CantidadCampos_vacios + 1
                Campos_vacios = True
            End If
            If TextBox2.Text = "" Or Replace(TextBox2.Text, " ", "") = "" Then
                Error_sql = Error_sql & "Poblacion, "
                CantidadCampos_vacios = CantidadCampos_vacios + 1
                Campos_vacios = True
            End If
            If TextBox3.Text = "" Or Replace(TextBox3.Text, " ", "") = "" Then
                Error_sql = Error_sql & "CP, "
                CantidadCampos_vacios = CantidadCampos_vacios + 1
                Campos_vacios = True
            End If
            'EN CASO DE QUE NO SE HAYAN DEJADO CAMPOS VACIOS EJECUTA EL UPDATE O EL INSERT.....................
            If Not Campos_vacios Then
                If agregarPue Then
                    'EN CASO DE SER UN NUEVO REGISTRO, MUESTRA EL SIGUIENTE MENSAJE ANTES DE EMPEZAR:.................
                    If MsgBox("Esta apunto de agregar la información, ¿Esta Seguro de que quiere hacerlo?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                        ' WHERE 0>1 returns no rows but still loads the table's columns, which
                        ' SqlCommandBuilder needs to build the INSERT and Rows.Add needs for the
                        ' column names.
                        sqldat = New SqlClient.SqlDataAdapter("Select * FROM pueblos WHERE 0>1", cn)
                        sqldat.Fill(ds, "TABLA_P")
                        Dim cb As New SqlClient.SqlCommandBuilder(sqldat)
                        sqldat.InsertCommand = cb.GetInsertCommand()
                        dr = ds.Tables("TABLA_P").Rows.Add()
                        'LAS COMPARATIVAS PARA SABER QUE INSERTAR
                        dr("Provincia") = UCase(TextBox1.Text)
                        dr("Poblacion") = UCase(TextBox2.Text)
                        dr("CP") = TextBox3.Text
                        dr("codigo_municipio") = TextBox4.Text
                        dr("Ayuntamiento") = UCase(TextBox5.Text)

                        ' Update sends the one Added row as an INSERT. The Ori fields then take
                        ' the text as typed, not the upper-cased stored form.
                        sqldat.Update(ds, "TABLA_P")
                        OriProvincia = TextBox1.Text
                        OriPoblacion = TextBox2.Text
                        OriCP = TextBox3.Text
                        OriCod_municipio = TextBox4.Text
                        OriAyuntamiento = TextBox5.Text
                        ' After an insert both buttons are off, so Button6 (Salir) is the way
                        ' back, and modificadoSalir makes it reload the lists and the grid.
                        Button2.Enabled = False
                        Button5.Enabled = False
                        ' agregarPue stays True until Salir, so Salir takes the add branch and the
                        ' TextChanged handlers keep save and delete disabled.
                        agregarPue = True
                        modificadoSalir = True
                    End If
                Else
                    If MsgBox("Esta apunto de modificar la información, ¿Esta Seguro de que quiere hacerlo?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                        ' Reloads the single row by Clave so the builder can generate an UPDATE
                        ' for it. If no row comes back, Rows(0) throws and the error is logged as
                        ' Incidencia-275.
                        sqldat = New SqlClient.SqlDataAdapter("Select * FROM pueblos WHERE clave = '" & EscaparSQL(Clave) & "'", cn)
                        sqldat.Fill(ds, "TABLA_P")
                        Dim cb As New SqlClient.SqlCommandBuilder(sqldat)
                        sqldat.InsertCommand = cb.GetInsertCommand()
                        sqldat.UpdateCommand = cb.GetUpdateCommand()
                        dr = ds.Tables("TABLA_P").Rows(0)
                        'LAS COMPARATIVAS PARA SABER QUE INSERTAR
                        dr("Provincia") = UCase(TextBox1.Text)
                        dr("Poblacion") = UCase(TextBox2.Text)
                        dr("CP") = TextBox3.Text
                        dr("codigo_municipio") = TextBox4.Text
                        dr("Ayuntamiento") = UCase(TextBox5.Text)
                        sqldat.Update(ds, "TABLA_P")
                        ' The saved text becomes the new baseline. Each Salir flag keeps whether
                        ' its field was changed before the modificado flag is cleared; editing
                        ' only the CP, for example, leaves SalirCP True and SalirPoblacion and
                        ' SalirCod_municipio False.
                        OriProvincia = TextBox1.Text
                        modificadoProvincia = False
                        OriPoblacion = TextBox2.Text
                        If modificadoPoblacion Then
                            SalirPoblacion = True
                        Else
                            SalirPoblacion = False
                        End If
                        modificadoPoblacion = False
                        OriCP = TextBox3.Text
                        If modificadoCP Then
                            SalirCP = True
                        Else
                            SalirCP = False
                        End If
                        modificadoCP = False
                        OriCod_municipio = TextBox4.Text
                        OriAyuntamiento = TextBox5.Text
                        If modificadoCod_municipio Then
                            SalirCod_municipio = True
                        Else
                            SalirCod_municipio = False
                        End If
                        modificadoCod_municipio = False
                        ' Back to the edit state: delete on, save off until another change.
                        Button5.Enabled = False
                        Button2.Enabled = True
                        modificadoSalir = True
                    End If
                End If
            Else
                ' Example: with Provincia and CP empty, Error_sql is "Provincia, CP, " and the
                ' count is 2, giving "Los campos Provincia, CP, no pueden estar vacios". With only
                ' CP empty, the comma is removed: "El campo CP no puede estar vacio".
                If CantidadCampos_vacios > 1 Then
                    MsgBox("Los campos " & Error_sql & "no pueden estar vacios", MsgBoxStyle.Information, "ERROR")
                Else
                    MsgBox("El campo " & Replace(Error_sql, ",", "") & "no puede estar vacio", MsgBoxStyle.Information, "ERROR")
                End If
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-275", ex.Message, "Guardar", False)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the opened row through a parameterized command. ExecuteNonQuery needs cn to be open
    ''' already, since unlike the adapters' Fill it does not open the connection itself.
    ''' </summary>
    Private Sub borrar()
        Try
            If MsgBox("Esta apunto de Borrar la información, ¿Esta Seguro de que quiere hacerlo?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ' Only the row with Clave, the one opened from the grid, is removed.
                Dim cmdBorrar As New SqlClient.SqlCommand("DELETE FROM pueblos WHERE clave = @clave", cn)
                cmdBorrar.Parameters.AddWithValue("@clave", Clave)
                cmdBorrar.ExecuteNonQuery()
                TextBox1.Clear() : TextBox2.Clear() : TextBox3.Clear() : TextBox4.Clear()
                ' After the delete, the town list is reloaded, and with a town chosen also the CP
                ' and code lists. Buscar then runs again so the deleted row leaves the grid. With
                ' no province chosen, nothing is reloaded.
                If CB_Provincia.Text <> "" And Replace(CB_Provincia.Text, " ", "") <> "" Then
                    Cursor = Cursors.WaitCursor
                    funcionesGenerales.RellenarCombo("Select Poblacion From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "'group by Provincia,Poblacion", CB_poblacion, "cn")
                    If CB_poblacion.Text <> "" And Replace(CB_poblacion.Text, " ", "") <> "" Then
                        funcionesGenerales.RellenarCombo("Select CP From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,CP", CB_cp, "cn")
                        funcionesGenerales.RellenarCombo("Select codigo_municipio From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,codigo_municipio", CB_codmunicipio, "cn")
                    End If
                    Buscar()
                    Cursor = Cursors.Default
                End If
                ' Returns to the search panel.
                cambiarPanel()
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-276", ex.Message, "Borrar", False)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the detail panel for a new row with save on and delete off. TextBox5 is the only box
    ''' that Salir and borrar do not clear, so it is cleared here.
    ''' </summary>
    Private Sub agregar()
        cambiarPanel()
        Button5.Enabled = True
        Button2.Enabled = False
        ' agregarPue is set before TextBox5 is cleared, so the TextChanged it fires skips the
        ' button logic and keeps save enabled.
        agregarPue = True
        TextBox5.Clear()
    End Sub
    ''' <summary>
    ''' Returns to the search panel. Without a save it only switches panels and clears the boxes.
    ''' After an insert it reloads the lists for the chosen province and reruns Buscar. After an
    ''' update it reloads only the lists named by the Salir flags, points filled combos at the saved
    ''' values, then reruns Buscar.
    ''' </summary>
    Private Sub Salir()
        Try
            If Not modificadoSalir Then
                PanelPoblacion.Visible = False
                cambiarPanel()
                TextBox1.Clear() : TextBox2.Clear() : TextBox3.Clear() : TextBox4.Clear()
            Else
                If agregarPue Then
                    PanelPoblacion.Visible = False
                    If CB_Provincia.Text <> "" And Replace(CB_Provincia.Text, " ", "") <> "" Then
                        Cursor = Cursors.WaitCursor
                        funcionesGenerales.RellenarCombo("Select Poblacion From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "'group by Provincia,Poblacion", CB_poblacion, "cn")
                        If CB_poblacion.Text <> "" And Replace(CB_poblacion.Text, " ", "") <> "" Then
                            funcionesGenerales.RellenarCombo("Select CP From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,CP", CB_cp, "cn")
                            funcionesGenerales.RellenarCombo("Select codigo_municipio From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,codigo_municipio", CB_codmunicipio, "cn")
                        End If
                        Buscar()
                        Cursor = Cursors.Default
                    End If
                    ' Ends add mode, so the TextChanged handlers track changes again for the next
                    ' opened row.
                    agregarPue = False
                Else
                    Cursor = Cursors.WaitCursor
                    ' A changed town reloads only the town list. The CP and code lists are
                    ' reloaded only when the town stayed the same: editing CP alone reloads CB_cp,
                    ' while editing town and CP reloads only CB_poblacion.
                    If SalirPoblacion Then
                        funcionesGenerales.RellenarCombo("Select Poblacion From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "'group by Provincia,Poblacion", CB_poblacion, "cn")
                    Else
                        If SalirCP Then
                            funcionesGenerales.RellenarCombo("Select CP From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,CP", CB_cp, "cn")
                        End If
                        If SalirCod_municipio Then
                            funcionesGenerales.RellenarCombo("Select codigo_municipio From pueblos Where Provincia = '" & EscaparSQL(CB_Provincia.Text) & "' AND Poblacion = '" & EscaparSQL(CB_poblacion.Text) & "' group by Provincia,Poblacion,codigo_municipio", CB_codmunicipio, "cn")
                        End If
                    End If
                    ' Only combos that already held a value are pointed at the saved value, so the
                    ' search filters the same way as before and now matches the edited row. When
                    ' the town text really changes, its handler empties CB_cp and CB_codmunicipio,
                    ' so the two checks below find them blank and skip them.
                    If CB_poblacion.Text <> "" And Replace(CB_poblacion.Text, " ", "") <> "" Then
                        CB_poblacion.Text = TextBox2.Text
                    End If
                    If CB_cp.Text <> "" And Replace(CB_cp.Text, " ", "") <> "" Then
                        CB_cp.Text = TextBox3.Text
                    End If
                    If CB_codmunicipio.Text <> "" And Replace(CB_codmunicipio.Text, " ", "") <> "" Then
                        CB_codmunicipio.Text = TextBox4.Text
                    End If
                    Buscar()
                    Cursor = Cursors.Default
                End If
                TextBox1.Clear() : TextBox2.Clear() : TextBox3.Clear() : TextBox4.Clear()
                cambiarPanel()
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-277", ex.Message, "Salir", False)
        End Try
    End Sub
    ''' <summary>
    ''' Decides the direction from which panel is visible, so two calls return to the starting
    ''' panel. The detail panel uses a 384x283 form and the search panel 655x429. Exceptions are
    ''' dropped.
    ''' </summary>
    Private Sub cambiarPanel()
        Try
            If PanelPoblaciones.Visible Then
                PanelPoblaciones.Visible = False
                PanelPoblacion.Visible = True
                Me.Height = 283
                Me.Width = 384
            Else
                PanelPoblacion.Visible = False
                PanelPoblaciones.Visible = True
                Me.Height = 429
                Me.Width = 655
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' query has no type, so it arrives as Object and is passed to the adapter. The adapter fills a
    ''' new DataSet on cn, and its first table is bound to the grid.
    ''' </summary>
    Private Sub LlenarGrid(ByVal query)
        Cursor = Cursors.WaitCursor
        Try
            datagrid_busqueda.Visible = True
            Dim adapter As New SqlClient.SqlDataAdapter
            Dim ds As New DataSet
            adapter = New SqlClient.SqlDataAdapter(query, cn)
            adapter.Fill(ds)
            datagrid_busqueda.DataSource = ds.Tables(0)
            datagrid_busqueda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            ' clave is only hidden, not removed, because AbrirFormularioDatos reads it from the
            ' row's cells.
            datagrid_busqueda.Columns("clave").Visible = False
        Catch ex As Exception
            AlmacenarERROR("Incidencia-278", ex.Message, "LlenarGrid", False)
        End Try
        ' Outside the Try, so the cursor is restored even when the fill fails.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Wired to Button4, which closes the form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Button2 is the delete button.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        borrar()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' In edit mode, a Provincia that differs from OriProvincia enables save and disables delete.
    ''' Matching it again re-enables delete only when no other flagged field still differs.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If Not agregarPue Then
            If TextBox1.Text <> OriProvincia Then
                modificadoProvincia = True
                Button5.Enabled = True
                Button2.Enabled = False
            Else
                modificadoProvincia = False
                If Not modificadoCP And Not modificadoPoblacion And Not modificadoCod_municipio Then
                    Button2.Enabled = True
                    Button5.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Example: changing the town from A to B sets modificadoPoblacion. Typing A back clears it,
    ''' and delete returns if Provincia, CP and code also match.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        If Not agregarPue Then
            If TextBox2.Text <> OriPoblacion Then
                modificadoPoblacion = True
                Button5.Enabled = True
                Button2.Enabled = False
            Else
                modificadoPoblacion = False
                If Not modificadoCP And Not modificadoCod_municipio And Not modificadoProvincia Then
                    Button2.Enabled = True
                    Button5.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The modificadoCP flag set here is what Guardar turns into SalirCP for the later reload in
    ''' Salir.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        If Not agregarPue Then
            If TextBox3.Text <> OriCP Then
                modificadoCP = True
                Button5.Enabled = True
                Button2.Enabled = False
            Else
                modificadoCP = False
                If Not modificadoCod_municipio And Not modificadoPoblacion And Not modificadoProvincia Then
                    Button2.Enabled = True
                    Button5.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The modificadoCod_municipio flag set here becomes SalirCod_municipio in Guardar.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        If Not agregarPue Then
            If TextBox4.Text <> OriCod_municipio Then
                modificadoCod_municipio = True
                Button5.Enabled = True
                Button2.Enabled = False
            Else
                modificadoCod_municipio = False
                If Not modificadoCP And Not modificadoPoblacion And Not modificadoProvincia Then
                    Button2.Enabled = True
                    Button5.Enabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' btn_guardar starts an add; the actual write happens on Button5.
    ''' </summary>
    Private Sub btn_guardar_Click(sender As Object, e As EventArgs) Handles btn_guardar.Click
        agregar()
    End Sub
    ''' <summary>
    ''' Button6 leaves the detail panel.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Salir()
    End Sub

    ''' <summary>
    ''' Button5 is the save button, for both inserts and updates.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Guardar()
    End Sub
    ''' <summary>
    ''' Opens the help page in the default browser.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        System.Diagnostics.Process.Start("http://ayuda.example/c02-01-04-99-disco-estadistica-de-fomento/")
    End Sub

    Private Sub datagrid_busqueda_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles datagrid_busqueda.CellContentClick

    End Sub

    ''' <summary>
    ''' A value that differs from OriAyuntamiento enables save and disables delete. Typing back the
    ''' loaded value restores delete when no other field differs.
    ''' </summary>
    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged
        ' While adding, the button states set by agregar are left untouched.
        If Not agregarPue Then
            If TextBox5.Text <> OriAyuntamiento Then
                Button2.Enabled = False
                Button5.Enabled = True
            ElseIf Not modificadoProvincia And Not modificadoPoblacion And Not modificadoCP And Not modificadoCod_municipio Then
                Button2.Enabled = True
                Button5.Enabled = False
            End If
        End If
    End Sub
End Class

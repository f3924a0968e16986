' Builds SQL text for searching the Colegiados table, and for exporting chosen columns to a
' spreadsheet, from up to three label/value pairs on the form; it also adds a record by tax id,
' opens the detail form and copies grid cells. Each non-empty search box has its combo label
' looked up in Aux_busqueda_Colegiados to get the real column name and a type, and that type
' decides the WHERE fragment it adds. The fragments from all boxes are joined with AND after
' "WHERE 1=1". The search and the new-record check run their queries on the shared connection cn,
' and the global server date string supplies date defaults. Numeric and date fields open an
' InputBox for an upper bound, so building the search query can stop and wait for the user.
Option Strict Off
Partial Public Class fbusquedacol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the finished SELECT statement as an Object. Each box adds its real column to the
    ''' select list as well as a filter, so searched columns appear in the result grid. Example: box
    ''' 0 holding "gar" against a Texto field whose real column is Nombre gives a statement that
    ''' ends ",Nombre from Colegiados WHERE 1=1 and Nombre like '%gar%' ORDER BY NOMBRE_COL".
    ''' </summary>
    Public Function FormarSQLBusqueda()
        Dim resultado As Object
        Dim T_Tabla0, T_Tabla1, T_Tabla2 As DataTable
        Dim CampoBuscado0 As String = ""
        Dim CampoBuscado1 As String = ""
        Dim CampoBuscado2 As String = ""
        Dim CampoBuscadoRetocado0, CampoBuscadoRetocado1, CampoBuscadoRetocado2 As String

        Dim FromSQL As String
        Dim MiComando As New SqlClient.SqlCommand
        T_Tabla0 = New DataTable
        T_Tabla1 = New DataTable
        T_Tabla2 = New DataTable

        Dim SelectSQL As String
        Dim TipoCampo0, TipoCampo1, TipoCampo2 As String
        ' These fixed columns carry display aliases, and the ORDER BY below sorts by the alias
        ' NOMBRE_COL rather than by the column name.
        SelectSQL = "Select ccolegiado, ccolegiadooficial as NºCOL, nombre as NOMBRE_COL, dni as CIF, poblacion AS LOCALIDAD, acreditado AS [T.PROFESIONAL], situacion AS SITU, conmusat AS SRC "
        ' "WHERE 1=1" lets every later filter start with " and " whether or not an earlier filter
        ' was added.
        FromSQL = " from Colegiados WHERE 1=1"

        Dim OrderBy_SQL As String = " ORDER BY NOMBRE_COL"

        Dim SQL_0 As String
        Dim LeerCampo_0 As String
        Dim Where_0 As String
        Dim MiRowCampo_0 As System.Data.DataRow
        Dim SQL_1 As String
        Dim LeerCampo_1 As String
        Dim Where_1 As String
        Dim MiRowCampo_1 As System.Data.DataRow
        Dim SQL_2 As String
        Dim LeerCampo_2 As String
        Dim Where_2 As String
        Dim MiRowCampo_2 As System.Data.DataRow
        Dim LimSupNum As String
        Dim limsup_fech As String

        Dim FecDes As String

        ' With the checkbox on, only rows whose Acreditado is exactly 'Residente' or 'No
        ' Residente' are kept.
        If BuscarSoloColegiados.Checked = True Then
            FromSQL &= " AND (Acreditado='Residente' OR Acreditado='No Residente') "
        End If

        ' A blank text box skips its pair entirely, so a label chosen in the combo does not filter
        ' anything on its own.
        If txt_busqueda0.Text <> "" Then
            ' The label is passed as a parameter, and the lookup returns the column's real name,
            ' its type and the label itself.
            SQL_0 = "Select NombreCampoReal, TipoCampo, NombreCampoRetocado from Aux_busqueda_Colegiados where  NombreCampoRetocado=@Campo"
            MiComando = New SqlClient.SqlCommand(SQL_0, cn)
            MiComando.Parameters.AddWithValue("@Campo", cbo_busqueda0.Text)

            T_Tabla0.TableName = "Tabla"
            ' ExecuteReader needs cn to be open already, and Load reads the reader to its end.
            T_Tabla0.Load(MiComando.ExecuteReader)
            ' When no metadata row matches the label, the box adds nothing. When several rows
            ' match, each one adds its own column and filter.
            For Each MiRowCampo_0 In T_Tabla0.Rows
                LeerCampo_0 = Trim(MiRowCampo_0("NombreCampoReal"))
                TipoCampo0 = Trim(MiRowCampo_0("tipocampo"))
                CampoBuscadoRetocado0 = Trim(MiRowCampo_0("NombreCampoRetocado"))
                ' The real column name comes from the lookup table and is placed into the SQL text
                ' as stored, without quoting.
                SelectSQL = SelectSQL & "," & LeerCampo_0


                Select Case TipoCampo0
                    Case "Texto"
                        ' The keywords NULO and VACIO both become IS NULL, and LLENO becomes <>''.
                        ' Any other text is matched with LIKE after single quotes are doubled.
                        If txt_busqueda0.Text = "NULO" Or txt_busqueda0.Text = "VACIO" Then
                            Where_0 = Where_0 & " and " & LeerCampo_0 & " IS NULL"
                        ElseIf txt_busqueda0.Text = "LLENO" Then
                            Where_0 = Where_0 & " and " & LeerCampo_0 & "<>''"
                        ElseIf LeerCampo_0 = "Acreditado" Or LeerCampo_0 = "cEjerciente" Then
                            Where_0 = Where_0 & " and " & LeerCampo_0 & " like '" & Replace(txt_busqueda0.Text, "'", "''") & "%'"
                        Else
                            Where_0 = Where_0 & " and " & LeerCampo_0 & " like '%" & Replace(txt_busqueda0.Text, "'", "''") & "%'"
                        End If

                    ' The lower bound is added only when the text is numeric. It is written in
                    ' invariant culture so the decimal point is a dot; under a comma culture,
                    ' "1,5" becomes ">=1.5".
                    Case "Numerico"
                        If IsNumeric(txt_busqueda0.Text) = True Then
                            Where_0 = Where_0 & " and " & LeerCampo_0 & ">=" & CDbl(txt_busqueda0.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        End If
                        ' The upper-bound prompt appears even when the lower bound was not
                        ' numeric. It defaults to the typed value, so accepting it searches for
                        ' that exact value. Cancelling returns "", which fails IsNumeric, so no
                        ' upper bound is added.
                        LimSupNum = InputBox(CampoBuscadoRetocado0 & " intervalo máximo:", "Selección del intervalo", txt_busqueda0.Text)
                        If IsNumeric(LimSupNum) = True Then
                            Where_0 = Where_0 & " AND " & LeerCampo_0 & "<=" & CDbl(LimSupNum).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        End If
                    Case "Fecha"
                        ' Dates go into the SQL as quoted text exactly as typed, apart from
                        ' doubled quotes, so the server must be able to parse the format.
                        FecDes = txt_busqueda0.Text
                        If FecDes <> "" Then
                            Where_0 = Where_0 & " and " & LeerCampo_0 & ">='" & Replace(FecDes, "'", "''") & "'"
                        End If
                        ' The upper date bound defaults to the server date string. Clearing the
                        ' box or cancelling leaves the range open at the top.
                        limsup_fech = InputBox(CampoBuscadoRetocado0 & " intervalo máximo:", "Selección del intervalo", G_FechaServidor_S)
                        If limsup_fech <> "" Then
                            Where_0 = Where_0 & " and " & LeerCampo_0 & "<='" & Replace(limsup_fech, "'", "''") & "'"
                        End If

                    Case "Booleano"
                        ' Only these exact spellings mean TRUE. Any other text, such as "no", "1"
                        ' or "yes", filters for 'FALSE'.
                        If txt_busqueda0.Text = "s" Or txt_busqueda0.Text = "S" Or txt_busqueda0.Text = "SI" Or txt_busqueda0.Text = "SÍ" Or txt_busqueda0.Text = "Si" Or txt_busqueda0.Text = "si" Or txt_busqueda0.Text = "Sí" Or txt_busqueda0.Text = "true" Or txt_busqueda0.Text = "True" Or txt_busqueda0.Text = "Verdadero" Then
                            Where_0 = Where_0 & " and " & LeerCampo_0 & " = 'TRUE'"

                        Else
                            Where_0 = Where_0 & " and " & LeerCampo_0 & " = 'FALSE'"

                        End If
                End Select
            Next
            ' Both references are dropped once the rows have been read, and T_Tabla0 is not used
            ' again.
            MiComando = Nothing
            T_Tabla0 = Nothing

        End If

        ' This block repeats the box 0 logic for the second pair, and its filters are ANDed with
        ' those of the other boxes.
        If txt_busqueda1.Text <> "" Then
            SQL_1 = "Select NombreCampoReal, TipoCampo, NombreCampoRetocado from Aux_busqueda_Colegiados where  NombreCampoRetocado=@Campo"
            MiComando = New SqlClient.SqlCommand(SQL_1, cn)
            MiComando.Parameters.AddWithValue("@Campo", cbo_busqueda1.Text)

            T_Tabla1.TableName = "Tabla"
            T_Tabla1.Load(MiComando.ExecuteReader)
            For Each MiRowCampo_1 In T_Tabla1.Rows
                LeerCampo_1 = Trim(MiRowCampo_1("NombreCampoReal"))
                TipoCampo1 = Trim(MiRowCampo_1("tipocampo"))
                CampoBuscadoRetocado1 = Trim(MiRowCampo_1("NombreCampoRetocado"))
                SelectSQL = SelectSQL & "," & LeerCampo_1


                Select Case TipoCampo1
                    Case "Texto"
                        If txt_busqueda1.Text = "NULO" Or txt_busqueda1.Text = "VACIO" Then
                            Where_1 = Where_1 & " and " & LeerCampo_1 & " IS NULL"
                        ElseIf txt_busqueda1.Text = "LLENO" Then
                            Where_1 = Where_1 & " and " & LeerCampo_1 & "<>''"
                        ElseIf LeerCampo_1 = "Acreditado" Or LeerCampo_1 = "cEjerciente" Then
                            Where_1 = Where_1 & " and " & LeerCampo_1 & " like '" & Replace(txt_busqueda1.Text, "'", "''") & "%'"
                        Else
                            Where_1 = Where_1 & " and " & LeerCampo_1 & " like '%" & Replace(txt_busqueda1.Text, "'", "''") & "%'"
                        End If
                    Case "Numerico"
                        If IsNumeric(txt_busqueda1.Text) = True Then
                            Where_1 = Where_1 & " and " & LeerCampo_1 & ">=" & CDbl(txt_busqueda1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        End If
                        ' As with box 0, this prompt always appears for Numerico fields, whatever
                        ' was typed as the lower bound.
                        LimSupNum = InputBox(CampoBuscadoRetocado1 & " intervalo máximo:", "Selección del intervalo", txt_busqueda1.Text)
                        If IsNumeric(LimSupNum) = True Then
                            Where_1 = Where_1 & " AND " & LeerCampo_1 & "<=" & CDbl(LimSupNum).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        End If
                    Case "Fecha"
                        FecDes = txt_busqueda1.Text
                        If FecDes <> "" Then
                            Where_1 = Where_1 & " and " & LeerCampo_1 & ">='" & Replace(FecDes, "'", "''") & "'"
                        End If
                        limsup_fech = InputBox(CampoBuscadoRetocado1 & " intervalo máximo:", "Selección del intervalo", G_FechaServidor_S)
                        If limsup_fech <> "" Then
                            Where_1 = Where_1 & " and " & LeerCampo_1 & "<='" & Replace(limsup_fech, "'", "''") & "'"
                        End If
                    Case "Booleano"
                        If txt_busqueda1.Text = "s" Or txt_busqueda1.Text = "S" Or txt_busqueda1.Text = "SI" Or txt_busqueda1.Text = "SÍ" Or txt_busqueda1.Text = "Si" Or txt_busqueda1.Text = "si" Or txt_busqueda1.Text = "Sí" Or txt_busqueda1.Text = "true" Or txt_busqueda1.Text = "True" Or txt_busqueda1.Text = "Verdadero" Then
                            Where_1 = Where_1 & " and " & LeerCampo_1 & " = 'TRUE'"

                        Else
                            Where_1 = Where_1 & " and " & LeerCampo_1 & " = 'FALSE'"

                        End If
                End Select
            Next
            MiComando = Nothing
            T_Tabla1 = Nothing

        End If

        ' This block repeats the same logic for the third pair.
        If txt_busqueda2.Text <> "" Then
            SQL_2 = "Select NombreCampoReal, TipoCampo, NombreCampoRetocado from Aux_busqueda_Colegiados where  NombreCampoRetocado=@Campo"
            MiComando = New SqlClient.SqlCommand(SQL_2, cn)
            MiComando.Parameters.AddWithValue("@Campo", cbo_busqueda2.Text)

            T_Tabla2.TableName = "Tabla"
            T_Tabla2.Load(MiComando.ExecuteReader)
            For Each MiRowCampo_2 In T_Tabla2.Rows
                LeerCampo_2 = Trim(MiRowCampo_2("NombreCampoReal"))
                TipoCampo2 = Trim(MiRowCampo_2("tipocampo"))
                CampoBuscadoRetocado2 = Trim(MiRowCampo_2("NombreCampoRetocado"))
                SelectSQL = SelectSQL & "," & LeerCampo_2


                Select Case TipoCampo2
                    Case "Texto"
                        If txt_busqueda2.Text = "NULO" Or txt_busqueda2.Text = "VACIO" Then
                            Where_2 = Where_2 & " and " & LeerCampo_2 & " IS NULL"
                        ElseIf txt_busqueda2.Text = "LLENO" Then
                            Where_2 = Where_2 & " and " & LeerCampo_2 & "<>''"
                        ElseIf LeerCampo_2 = "Acreditado" Or LeerCampo_2 = "cEjerciente" Then
                            Where_2 = Where_2 & " and " & LeerCampo_2 & " like '" & Replace(txt_busqueda2.Text, "'", "''") & "%'"
                        Else
                            Where_2 = Where_2 & " and " & LeerCampo_2 & " like '%" & Replace(txt_busqueda2.Text, "'", "''") & "%'"
                        End If
                    Case "Numerico"
                        If IsNumeric(txt_busqueda2.Text) = True Then
                            Where_2 = Where_2 & " and " & LeerCampo_2 & ">=" & CDbl(txt_busqueda2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        End If
                        LimSupNum = InputBox(CampoBuscadoRetocado2 & " intervalo máximo:", "Selección del intervalo", txt_busqueda2.Text)
                        If IsNumeric(LimSupNum) = True Then
                            Where_2 = Where_2 & " AND " & LeerCampo_2 & "<=" & CDbl(LimSupNum).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        End If
                    Case "Fecha"
                        FecDes = txt_busqueda2.Text
                        If FecDes <> "" Then
                            Where_2 = Where_2 & " and " & LeerCampo_2 & ">='" & Replace(FecDes, "'", "''") & "'"
                        End If
                        limsup_fech = InputBox(CampoBuscadoRetocado2 & " intervalo máximo:", "Selección del intervalo", G_FechaServidor_S)
                        If limsup_fech <> "" Then
                            Where_2 = Where_2 & " and " & LeerCampo_2 & "<='" & Replace(limsup_fech, "'", "''") & "'"
                        End If
                    Case "Booleano"
                        If txt_busqueda2.Text = "s" Or txt_busqueda2.Text = "S" Or txt_busqueda2.Text = "SI" Or txt_busqueda2.Text = "SÍ" Or txt_busqueda2.Text = "Si" Or txt_busqueda2.Text = "si" Or txt_busqueda2.Text = "Sí" Or txt_busqueda2.Text = "true" Or txt_busqueda2.Text = "True" Or txt_busqueda2.Text = "Verdadero" Then
                            Where_2 = Where_2 & " and " & LeerCampo_2 & " = 'TRUE'"

                        Else
                            Where_2 = Where_2 & " and " & LeerCampo_2 & " = 'FALSE'"

                        End If
                End Select
            Next
            MiComando = Nothing
            T_Tabla2 = Nothing

        End If


        ' The WHERE fragments follow the FROM text in box order, and ORDER BY comes last. A box
        ' that added nothing contributes an empty string.
        resultado = SelectSQL & FromSQL & Where_0 & Where_1 & Where_2 & OrderBy_SQL
        ' This restores the default cursor; this method never sets the wait cursor itself.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Return resultado
    End Function
    ''' <summary>
    ''' If the tax id typed in txtAnadir already exists, the matching rows are shown with a warning.
    ''' Otherwise the grid is hidden and a blank record form opens. A blank box does nothing.
    ''' </summary>
    Private Sub BuscarEincluirRegistros()
        Dim R As Long

        If txtAnadir.Text <> "" Then
            ' The second argument is the connection name passed as a string. Quotes in the typed
            ' id are doubled before it is put into the SQL.
            R = LanzarSQL_Long("SELECT COUNT(DNI) from Colegiados WHERE DNI='" & Replace(txtAnadir.Text, "'", "''") & "'", "cn")
            If R > 0 Then
                LlenarGrid("Select ccolegiado, CCOLEGIADOOFICIAL, NOMBRE, DNI, DIRECCION, POBLACION, PROVINCIA, CP, MOVIL, [E-MAIL] from Colegiados WHERE dni='" & Replace(txtAnadir.Text, "'", "''") & "'")
                lbl_Resultados.Text = "YA EXISTE UN COLEGIADO/A CON ESTE MISMO NIF/CIF"
            Else
                datagrid_busqueda.Visible = False
                lbl_Resultados.Text = "Total resultados: 0"
                CrearRegistro_FormularioDatos()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the record form as an MDI child in new-record mode, pre-filled with the typed id and
    ''' the server date, and then hides this search form. Any exception only sets the results label.
    ''' </summary>
    Private Sub CrearRegistro_FormularioDatos()
        Try

            Dim MI As New fcolegiados

            MI.MdiParent = FORM_PRINCIPAL
            MI.MDngalvaTordo.Text = txtAnadir.Text
            ' EsNUEVO and vWsActualizar are set before HabilitarTodoslosControles runs and before
            ' Show.
            MI.EsNUEVO = True
            MI.vWsActualizar = 1
            MI.PanelFechaNacimiento.Visible = True
            MI.PanelSociedad.Visible = False
            MI.cmdVentanillaUnica.Enabled = False
            MI.OSituacion0.Checked = True
            MI.HabilitarTodoslosControles()
            ' Both date boxes start at the server date string.
            MI.tcolegiado53.Text = G_FechaServidor_S
            MI.cFechaPrimeraColegiacion.Text = G_FechaServidor_S
            MI.Show()

            ' The search form is hidden rather than closed, so its state is kept.
            Me.Visible = False
        Catch EX As Exception
            lbl_Resultados.Text = "¡Total resultados: 0!"
        End Try
    End Sub

    ''' <summary>
    ''' The index is joined into the SQL as a number, and the form loads that record before it is
    ''' shown.
    ''' </summary>
    Private Sub AbrirFormularioDatos(ByVal indice As Long)
        Dim MI As New fcolegiados
        With MI
            .MdiParent = FORM_PRINCIPAL
            .Mostrarcolegiado("Select * from Colegiados WHERE ccolegiado=" & indice)
            .Show()
        End With
    End Sub
    Private Sub ContextMenuStrip1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Click
        ' Copying happens only when at least one cell is selected. A clipboard ExternalException
        ' is swallowed silently.
        If (datagrid_busqueda.GetCellCount(DataGridViewElementStates.Selected) > 0) Then

            Try
                ' Copy the contents of the selected cells to the Windows Clipboard.
                Clipboard.SetDataObject(datagrid_busqueda.GetClipboardContent())
            Catch errorPortapapeles As System.Runtime.InteropServices.ExternalException
                ' For debugging, it can be very useful to expose this error. 
                ' However, users do not expect to see this error message.
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Has two export paths. When a stored custom search exists, its SELECT text has the checked
    ''' columns added and is reused with its stored FROM, WHERE and ORDER BY. Otherwise the query
    ''' comes from FormarSQLBusquedaExcel, but only when at least one item is checked.
    ''' </summary>
    Private Sub DataGrid_ImprimirExcel()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim TABLASqlCampo As String
        Dim TABLASql As String = "Aux_Busqueda_Colegiados"
        Dim nombretabla As String = "COLEGIADOS"
        Dim largaSQL As String = ""
        Dim largaWhere As String = ""
        Dim Orden As String = ""
        Dim InserViene As String
        Dim InsertComa As String

        InserViene = L_Tipo_Busqueda_Combo_Select
        InsertComa = ", "

        Try

            If L_Tipo_Busqueda_Combo <> "" Then ' SI VIENE DE UNA BUSQUEDA PERSONALIZADA
                Dim Ú_Item As Integer

                For Ú_Item = 0 To CheckedListBusqueda.Items.Count - 1
                    Dim ComboColegiado As String

                    If CheckedListBusqueda.GetItemChecked(Ú_Item) = True Then
                        ComboColegiado = CheckedListBusqueda.Items(Ú_Item).ToString

                        TABLASqlCampo = funcionesGenerales.LanzarSQL_String("Select NombreCampoReal from " & TABLASql & " where  NombreCampoRetocado='" & Replace(ComboColegiado, "'", "''") & "'", "cn")
                        ' This is a substring test on the uppercased text gathered so far. A name
                        ' that appears anywhere inside it, even as part of a longer name or an
                        ' alias, is skipped.
                        If InserViene.Contains(UCase(TABLASqlCampo)) = True Then
                            'NO LO METE EN EL SELECT
                        Else
                            ' Each new column is appended twice, once with the label as alias and
                            ' once bare. The whole string is then uppercased, aliases included.
                            InserViene = InserViene & InsertComa & TABLASqlCampo & " AS '" & ComboColegiado & "'"
                            InserViene = InserViene & InsertComa & TABLASqlCampo
                            InserViene = UCase(InserViene)
                        End If
                    End If
                Next
                ' The four stored parts are joined with no separators, so each must carry its own
                ' spacing and keywords.
                funcionesGenerales.LlenarExcel(InserViene & L_Tipo_Busqueda_Combo_From & L_Tipo_Busqueda_Combo_Where & L_Tipo_Busqueda_Combo_orderby, "syveZo")

            ElseIf CheckedListBusqueda.CheckedItems.Count = 0 Then
                lbl_Resultados.Text = "Debe seleccionar al menos un campo para exportar"
            Else
                funcionesGenerales.LlenarExcel(FormarSQLBusquedaExcel(), "syveZo")

            End If

        Catch EX As Exception
            ' The error is logged and not rethrown, so the cursor reset below still runs.
            funcionesGenerales.AlmacenarERROR("Incidencia-20", Err.Description, "COLEGIADO DataGrid_ImprimirExcel", False)
        End Try

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns a SELECT of the checked columns, each aliased by its label and taken in check order,
    ''' with the same columns in the same order as the ORDER BY list.
    ''' </summary>
    Private Function FormarSQLBusquedaExcel()
        Dim TABLASqlCampo As String
        Dim TABLASql As String = "Aux_Busqueda_Colegiados"
        Dim nombretabla As String = "COLEGIADOS"
        Dim InserViene As String = ""
        Dim InsertCOMA As String = ""
        Dim FrView As String = ""
        Dim Camposelect As String
        Dim fromSQL As String
        Dim Orden As String

        InserViene = ""
        InsertCOMA = ""

        Dim Ú_Item As Integer
        Dim ComboColegiado As String

        For Ú_Item = 0 To CheckedListBusqueda.Items.Count - 1

            If CheckedListBusqueda.GetItemChecked(Ú_Item) = True Then

                ComboColegiado = CheckedListBusqueda.Items(Ú_Item).ToString


                ' Each checked label is mapped to its real column name with a separate query.
                ' Quotes in the label are doubled.
                TABLASqlCampo = funcionesGenerales.LanzarSQL_String("Select NombreCampoReal from " & TABLASql & " where  NombreCampoRetocado='" & Replace(ComboColegiado, "'", "''") & "'", "cn")
                If InserViene.Contains(UCase(TABLASqlCampo)) = True Then
                    'NO LO METE EN EL SELECT
                Else
                    InserViene = InserViene & InsertCOMA & TABLASqlCampo & " AS '" & ComboColegiado & "'"
                    InserViene = UCase(InserViene)

                    FrView = FrView & InsertCOMA & TABLASqlCampo
                    ' The separator is empty for the first column added and ", " for every column
                    ' after it, so the list never starts with a comma.
                    InsertCOMA = ", "
                End If
            End If
        Next

        Camposelect = "SELECT " & InserViene
        fromSQL = " FROM " & nombretabla & " WHERE 1=1"

        If BuscarSoloColegiados.Checked = True Then
            ' This export filter is stricter than the one used for searching: it also requires
            ' SITUACION='Alta'.
            fromSQL = fromSQL & " AND (Acreditado='Residente' OR Acreditado='No Residente') AND SITUACION='Alta' "
        End If


        ' The ORDER BY list has the same real columns as the select list. The caller only reaches
        ' this method when at least one item is checked.
        Orden = " ORDER BY " & FrView


        Dim VienereturnLCR As String = ""
        Dim VieneLCR_1 As String = ""
        Dim VieneLCR_2 As String = ""

        ' The fragments are appended straight after "WHERE 1=1", so each one must start with its
        ' own connector.
        If txt_busqueda0.Text <> "" Then
            VienereturnLCR = WhereComboBusqueda_fbusquedacol(cbo_busqueda0.Text, txt_busqueda0.Text)
        End If
        If txt_busqueda1.Text <> "" Then
            VieneLCR_1 = WhereComboBusqueda_fbusquedacol(cbo_busqueda1.Text, txt_busqueda1.Text)
        End If
        If txt_busqueda2.Text <> "" Then
            VieneLCR_2 = WhereComboBusqueda_fbusquedacol(cbo_busqueda2.Text, txt_busqueda2.Text)
        End If

        ' Example: one checked label Nombre mapped to column nombre, no filters and the checkbox
        ' off give "SELECT NOMBRE AS 'NOMBRE' FROM COLEGIADOS WHERE 1=1 ORDER BY nombre".
        Return Camposelect & fromSQL & VienereturnLCR & VieneLCR_1 & VieneLCR_2 & Orden

    End Function

End Class

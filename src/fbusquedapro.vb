Imports System.Data.SqlClient

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.OleDb

Imports ClosedXML
Imports ClosedXML.Excel

''' <summary>
''' Form that searches the PROPIETARIOS table using up to three field-and-text pairs and shows the
''' matches in a grid. From a chosen row it either sends the owner code back to a calling form or
''' opens that owner's record. It also checks a typed tax id before opening a new owner record, and
''' exports the matches to Excel or to PDF labels.
''' </summary>
Public Class fbusquedapro

    ''' <summary>
    ''' Set by the caller together with QuienMeLlamo. It is only used when QuienMeLlamo selects one
    ''' of the contracts branches on double-click, so it may stay Nothing otherwise.
    ''' </summary>
    Public FormContratos As fCONTRATOS
    Public FormC_Liquidaciones As C_LIQUIDACIONES
    ''' <summary>
    ''' Routing key read on grid double-click. "fcontratos", "fcontratos-clientes" and
    ''' "fliquidaciones-clientes" send the code to a caller form, and any other value, including the
    ''' default, opens the record form. It is also passed on to a new fpropietarios.
    ''' </summary>
    Public QuienMeLlamo As String = "Nadie"

    ''' <summary>
    ''' Clears the module-level reference to this form once it has closed.
    ''' </summary>
    Private Sub fbusquedapro_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Public_form_fBusquedasPropietarios = Nothing
    End Sub

    ''' <summary>
    ''' Each of the three field selectors gets every display name from Aux_Busqueda_Propietarios and
    ''' then preselects the row whose ORDEN is 0, 1 or 2 respectively. The checked list gets the
    ''' same names, used to choose the export columns.
    ''' </summary>
    Private Sub fbusquedapro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)


        Dim consulta As String = "Select NombreCampoRetocado from Aux_Busqueda_Propietarios ORDER BY NombreCampoRetocado"

        RellenarCombo(consulta, cbo_busqueda0, "cn")
        cbo_busqueda0.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Propietarios WHERE ORDEN=0", "cn")

        RellenarCombo(consulta, cbo_busqueda1, "cn")
        cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Propietarios WHERE ORDEN=1", "cn")

        RellenarCombo(consulta, cbo_busqueda2, "cn")
        cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Propietarios WHERE ORDEN=2", "cn")


        CargarCheckedListBox("SELECT * FROM Aux_Busqueda_propietarios ORDER BY NombreCampoRetocado", CheckedListBusqueda)

    End Sub
    
    ''' <summary>
    ''' Runs the query on the shared connection cn, binds its first table to the grid and shows the
    ''' row count. On any failure the label shows zero results and the error is logged instead of
    ''' thrown. The cursor is reset after the Try in both cases.
    ''' </summary>
    Private Sub LlenarGrid(ByVal query)
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.datagrid_busqueda.Visible = True

            Dim dataadapter As New SqlClient.SqlDataAdapter
            Dim Ds As New DataSet
            dataadapter = New SqlDataAdapter(query, cn)
            dataadapter.Fill(Ds)
            datagrid_busqueda.DataSource = Ds.Tables(0)
            lbl_Resultados.Text = "Total resultados: " & Ds.Tables(0).Rows.Count
            datagrid_busqueda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As Exception
            lbl_Resultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-10", ex.Message, "fbusquedaspro_LlenarGrid", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Index 9 is CodPropietario, because both grid queries in this form list it tenth. Any
    ''' exception ends in the "not found" message, including a double-click on the header row, where
    ''' RowIndex is -1.
    ''' </summary>
    Private Sub datagrid_busqueda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagrid_busqueda.CellDoubleClick

        Dim Pertence As String = QuienMeLlamo
        Try
            If Pertence = "fcontratos" Then
                Me.FormContratos.AgregarPropietario(datagrid_busqueda.Rows(e.RowIndex).Cells(9).Value)
                Me.Close()
            ElseIf Pertence = "fcontratos-clientes" Then
                Me.FormContratos.AgregarCliente(datagrid_busqueda.Rows(e.RowIndex).Cells(9).Value)
                Me.Close()
            ElseIf Pertence = "fliquidaciones-clientes" Then
                Me.FormC_Liquidaciones.AgregarCliente(datagrid_busqueda.Rows(e.RowIndex).Cells(9).Value)
                Me.Close()
            Else
                ' In this mode the search stays open and a separate record form opens beside it.
                AbrirFormularioDatos(datagrid_busqueda.Rows(e.RowIndex).Cells(9).Value)
            End If
        Catch
            lbl_Resultados.Text = "No se encontró al propietario"
        End Try


    End Sub

    ''' <summary>
    ''' Enter in any of the three criteria boxes runs the same search as the search button.
    ''' </summary>
    Private Sub txt_busqueda0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda0.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then BuscarRegistros()
    End Sub
    Private Sub txt_busqueda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda1.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then BuscarRegistros()
    End Sub
    Private Sub txt_busqueda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then BuscarRegistros()
    End Sub

    ''' <summary>
    ''' Enter validates the typed id and, if it is valid, continues to the duplicate check. Any
    ''' other key is upper-cased as it is typed.
    ''' </summary>
    Private Sub txtAnadir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnadir.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ComprobarNifyContinuar(True)
        Else
            e.KeyChar = UCase(e.KeyChar)
        End If

    End Sub

#Region "Buscar Registros"
    ''' <summary>
    ''' At least one non-blank criterion is required, so this form never runs a search over the
    ''' whole table.
    ''' </summary>
    Private Sub BuscarRegistros()
        If Trim(txt_busqueda0.Text) <> "" Or (Trim(txt_busqueda1.Text) <> "") Or (Trim(txt_busqueda2.Text) <> "") Then
            Dim SQL As String = FormarSQLBusqueda()
            LlenarGrid(SQL)
        Else
            lbl_Resultados.Text = "¡Consulta demasiado extensa!, debe seleccionar al menos un criterio"
        End If

    End Sub

    ''' <summary>
    ''' Maps each non-blank box's selected display name to its real column and type through
    ''' Aux_busqueda_Propietarios, and WhereComboBusqueda turns these into a clause. Blank boxes add
    ''' nothing, and the result is "" when all three boxes are blank.
    ''' </summary>
    Private Function FormarSQLBusqueda()
        Dim TipoCampo As String, NombreCampo As String, Consulta As String
        Dim tempoWhere0 As String = ""
        Dim tempoWhere1 As String = ""
        Dim tempoWhere2 As String = ""

        ' WHERE 1=1 lets every criterion be appended as its own fragment. The column order matters
        ' because the double-click handler reads index 9, and the label export cuts this text at
        ' its lowercase "from".
        Dim tempoSQL As String = "Select Nombre, Cif, Direccion, municipio, CP, Telefono, Provincia, Fax, Email, CodPropietario from PROPIETARIOS WHERE 1=1"
        Dim tempoOrder As String = " ORDER BY Nombre, CIF, Direccion, municipio"

        If (Trim(txt_busqueda0.Text) <> "") Then
            Consulta = "Select NombreCampoReal from Aux_busqueda_Propietarios where  NombreCampoRetocado='" & cbo_busqueda0.Text & "'"
            NombreCampo = LanzarSQL_String(Consulta, "cn")

            Consulta = "Select TipoCampo from Aux_busqueda_Propietarios where  NombreCampoRetocado='" & cbo_busqueda0.Text & "'"
            TipoCampo = LanzarSQL_String(Consulta, "cn")

            tempoWhere0 = WhereComboBusqueda(NombreCampo, cbo_busqueda0.Text, TipoCampo, txt_busqueda0.Text)
        End If

        If (Trim(txt_busqueda1.Text) <> "") Then
            Consulta = "Select NombreCampoReal from Aux_busqueda_Propietarios where  NombreCampoRetocado='" & cbo_busqueda1.Text & "'"
            NombreCampo = LanzarSQL_String(Consulta, "cn")

            Consulta = "Select TipoCampo from Aux_busqueda_Propietarios where  NombreCampoRetocado='" & cbo_busqueda1.Text & "'"
            TipoCampo = LanzarSQL_String(Consulta, "cn")

            tempoWhere1 = WhereComboBusqueda(NombreCampo, cbo_busqueda1.Text, TipoCampo, txt_busqueda1.Text)

        End If

        If (Trim(txt_busqueda2.Text) <> "") Then
            Consulta = "Select NombreCampoReal from Aux_busqueda_Propietarios where  NombreCampoRetocado='" & cbo_busqueda2.Text & "'"
            NombreCampo = LanzarSQL_String(Consulta, "cn")

            Consulta = "Select TipoCampo from Aux_busqueda_Propietarios where  NombreCampoRetocado='" & cbo_busqueda2.Text & "'"
            TipoCampo = LanzarSQL_String(Consulta, "cn")

            tempoWhere2 = WhereComboBusqueda(NombreCampo, cbo_busqueda2.Text, TipoCampo, txt_busqueda2.Text)

        End If

        If (Trim(txt_busqueda0.Text) <> "") Or (Trim(txt_busqueda1.Text) <> "") Or (Trim(txt_busqueda2.Text) <> "") Then
            Return tempoSQL & tempoWhere0 & tempoWhere1 & tempoWhere2 & tempoOrder
        Else
            Return ""
        End If
    End Function
#End Region

#Region "Buscar obligatoriamente NIFCIF y en todos los contratos"
    ''' <summary>
    ''' Builds the export query from the checked items in CheckedListBusqueda. Each checked item is
    ''' mapped to its real column, and together they form both the SELECT list and the ORDER BY, in
    ''' list order. For example, checking two items gives "SELECT a, b FROM PROPIETARIOS WHERE 1=1
    ''' ... ORDER BY a, b". Criteria are plain LIKE '%text%' on the mapped column, whatever the
    ''' field type. The boxes are not trimmed here, so a box holding only spaces still adds a
    ''' filter.
    ''' </summary>
    Private Function FormarSQLBusquedaExcel()

        Dim TablaPrincipal As String = "Aux_Busqueda_Propietarios"
        Dim TablaDatos As String = "PROPIETARIOS"
        Dim campoLeft As String
        Dim tempoWhere0 As String = ""
        Dim tempoWhere1 As String = ""
        Dim tempoWhere2 As String = ""

        Dim nombreCampoReal As String
        Dim Consulta As String
        Dim InicioSQL As String
        Dim Con As String = ""
        Dim CampoList As String = ""
        Dim tempoOrder As String

        ' Con starts empty and becomes ", " after the first checked item, so the list never starts
        ' with a comma.
        For i As Integer = 0 To CheckedListBusqueda.Items.Count - 1
            If CheckedListBusqueda.GetItemChecked(i) Then
                Consulta = "Select NombreCampoReal from " & TablaPrincipal & " where  NombreCampoRetocado='" & CheckedListBusqueda.Items.Item(i).ToString & "'"
                nombreCampoReal = LanzarSQL_String(Consulta, "cn")
                CampoList = CampoList & Con & nombreCampoReal
                Con = ", "
            End If
        Next i


        InicioSQL = "SELECT " & CampoList & " FROM " & TablaDatos & " WHERE 1=1"
        tempoOrder = " ORDER BY " & CampoList


        If txt_busqueda0.Text <> "" Then
            Consulta = "Select NombreCampoReal from " & TablaPrincipal & " where  NombreCampoRetocado='" & cbo_busqueda0.Text & "'"
            campoLeft = LanzarSQL_String(Consulta, "cn")

            ' Doubling single quotes keeps typed text inside the literal; for example, A'B is sent
            ' as A''B.
            tempoWhere0 = " AND " & campoLeft & " LIKE '%" & Replace(txt_busqueda0.Text, "'", "''") & "%'"
        End If

        If txt_busqueda1.Text <> "" Then
            Consulta = "Select NombreCampoReal from " & TablaPrincipal & " where  NombreCampoRetocado='" & cbo_busqueda1.Text & "'"
            campoLeft = LanzarSQL_String(Consulta, "cn")

            tempoWhere1 = " AND " & campoLeft & " LIKE '%" & Replace(txt_busqueda1.Text, "'", "''") & "%'"
        End If

        If txt_busqueda2.Text <> "" Then
            Consulta = "Select NombreCampoReal from " & TablaPrincipal & " where  NombreCampoRetocado='" & cbo_busqueda2.Text & "'"
            campoLeft = LanzarSQL_String(Consulta, "cn")

            tempoWhere2 = " AND " & campoLeft & " LIKE '%" & Replace(txt_busqueda2.Text, "'", "''") & "%'"

        End If

        Return InicioSQL & tempoWhere0 & tempoWhere1 & tempoWhere2 & tempoOrder

    End Function
#End Region

#Region "Buscar Y Incluir Registros"
    ''' <summary>
    ''' Counts rows with the typed CIF. If any exist, it lists them and turns the status label into
    ''' a prompt instead of creating a record. If none exist, or CONTINUAR arrives True, it hides
    ''' the grid and opens a blank record. An empty txtAnadir skips the count, so only CONTINUAR
    ''' decides.
    ''' </summary>
    Private Sub BuscarEincluirRegistros(Optional ByVal CONTINUAR As Boolean = False)
        Dim Numero As Long = 0
        If txtAnadir.Text <> "" Then
            Numero = LanzarSQL_Long("SELECT COUNT(cif) from PROPIETARIOS WHERE CIF='" & Replace(txtAnadir.Text, "'", "''") & "'", "cn")
            If Numero > 0 Then
                LlenarGrid("Select Nombre, Cif, Direccion, municipio, CP, Telefono, Provincia, Fax, Email, CodPropietario  from PROPIETARIOS WHERE CIF='" & Replace(txtAnadir.Text, "'", "''") & "'")
                ' This text is the prompt itself: clicking the label calls this method again with
                ' CONTINUAR True, which opens a new record for the same id.
                txtcifnifcorrecto.Text = "CIF/DNI Existente, para duplicar click aquí"
            Else
                CONTINUAR = True
            End If
        End If

        If CONTINUAR Then
            Me.datagrid_busqueda.Visible = False
            lbl_Resultados.Text = "Total resultados: 0"
            CrearRegistro_FormularioDatos()
        End If
    End Sub

    ''' <summary>
    ''' Opens a new fpropietarios inside FORM_PRINCIPAL, prefilled with the typed id and marked as
    ''' new. It forwards both caller forms and QuienMeLlamo so the new record can report to the same
    ''' caller. The search form is only hidden, so it stays loaded.
    ''' </summary>
    Private Sub CrearRegistro_FormularioDatos()
        Try
            Dim form As New fpropietarios
            form.MdiParent = FORM_PRINCIPAL
            form.Mcifpropietario.Text = txtAnadir.Text
            form.EsNUEVO = True
            form.FormContratos = Me.FormContratos
            form.FormC_Liquidaciones = Me.FormC_Liquidaciones
            form.QuienMeLlamo = QuienMeLlamo
            form.Show()
            Me.Visible = False

        Catch ex As Exception
            lbl_Resultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-10", ex.Message, "fbusquedaspro_CrearRegistro_FormularioDatos", False)
            MsgBox("No se pudo abrir la ficha del propietario: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The code is appended to the SQL as a number, matching the Long parameter.
    ''' </summary>
    Private Sub AbrirFormularioDatos(ByVal indice As Long)
        Dim form As New fpropietarios
        form.MdiParent = FORM_PRINCIPAL
        form.MostrarPropietario("Select * from PROPIETARIOS WHERE codpropietario=" & indice)
        form.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Copies the selected grid cells. An ExternalException from the clipboard, for example when
    ''' another process holds it, is swallowed so the copy simply does nothing.
    ''' </summary>
    Private Sub ContextMenuStrip1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Click
        If datagrid_busqueda.GetCellCount(DataGridViewElementStates.Selected) > 0 Then
            Try
                Clipboard.SetDataObject(datagrid_busqueda.GetClipboardContent())
            Catch ex As System.Runtime.InteropServices.ExternalException
            End Try

        End If
    End Sub
#Region "imprimir XLS"
    ''' <summary>
    ''' Export needs at least one checked column and at least one non-empty criterion. Otherwise it
    ''' only sets the status message.
    ''' </summary>
    Private Sub DataGrid_ImprimirExcel()
        Me.Cursor = Cursors.WaitCursor

        Try
            If CheckedListBusqueda.CheckedItems.Count = 0 Then
                lbl_Resultados.Text = "Debe seleccionar al menos un campo para exportar"
            ElseIf (txt_busqueda0.Text <> "") Or (txt_busqueda1.Text <> "") Or (txt_busqueda2.Text <> "") Then
                LlenarExcel(FormarSQLBusquedaExcel(), "syveZo")
            Else
                lbl_Resultados.Text = "¡Consulta demasiado extensa!, debe seleccionar al menos un criterio"
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-19", Err.Description, "PROPIETARIO DataGrid_ImprimirExcel", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
#End Region

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ComprobarNifyContinuar(True)
    End Sub
    ''' <summary>
    ''' Trims and upper-cases the id and writes it back, so later queries use exactly this text; for
    ''' example, " 12345678z " becomes "12345678Z". A leading digit sends it to ComprobarNIF,
    ''' otherwise to ComprobarCIF. Any result other than "OK" is shown with an offer to continue
    ''' anyway. With CONTINUAR False, a valid id only shows "OK".
    ''' </summary>
    Private Sub ComprobarNifyContinuar(ByVal CONTINUAR As Boolean)
        Dim CIFanalizado As String = ""
        Dim tempocif15 As String = txtAnadir.Text
        'Pasos previos
        tempocif15 = Trim(tempocif15)
        tempocif15 = tempocif15.ToUpper
        txtAnadir.Text = tempocif15


        If tempocif15 <> "" Then
            If IsNumeric(Mid(tempocif15, 1, 1)) Then
                CIFanalizado = ComprobarNIF(tempocif15)
            Else
                CIFanalizado = ComprobarCIF(tempocif15)
            End If

            If CIFanalizado = "OK" Then
                If CONTINUAR Then
                    BuscarEincluirRegistros()
                Else
                    txtcifnifcorrecto.Text = CIFanalizado
                End If
            Else
                txtcifnifcorrecto.Text = CIFanalizado & vbCrLf & "Continuar de todos modos, click aquí"
            End If
        Else
            txtcifnifcorrecto.Text = "Debe rellenar primero el campo CIF/NIF"
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Hiding keeps the instance and its fields alive; FormClosed does not run, so the
        ' module-level reference stays set.
        Me.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BuscarRegistros()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        DataGrid_ImprimirExcel()
    End Sub

    Private Sub cmdEtiquetasPDF_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtAnadir_TextChanged(sender As Object, e As EventArgs) Handles txtAnadir.TextChanged

    End Sub

    ''' <summary>
    ''' Uses the same non-blank rule as the search, which also keeps FormarSQLBusqueda from
    ''' returning "" to the label export.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Trim(txt_busqueda0.Text) <> "" Or (Trim(txt_busqueda1.Text) <> "") Or (Trim(txt_busqueda2.Text) <> "") Then
            DataGrid_ImprimirEtiquetasPDF()
        Else
            lbl_Resultados.Text = "¡Consulta demasiado extensa!, debe seleccionar al menos un criterio"
        End If
    End Sub
    ''' <summary>
    ''' Reuses the search's FROM, WHERE and ORDER BY with a label column list, where NCOL is a blank
    ''' column. It asks how many label positions to skip: cancelling the box returns "" and prints
    ''' nothing, and non-numeric input counts as 0. Errors are logged, not shown.
    ''' </summary>
    Private Sub DataGrid_ImprimirEtiquetasPDF()
        Me.Cursor = Cursors.WaitCursor
        Dim SaltarEtiquetas As Integer

        Try

            Dim mISQL As String
            Dim tempoSQL As String
            mISQL = FormarSQLBusqueda()
            ' The match is case-sensitive and finds the lowercase "from" just after
            ' CodPropietario, because no column name before it contains that word.
            Dim n As Integer = mISQL.IndexOf("from")
            tempoSQL = mISQL.Substring(n, mISQL.Length - n)

            Dim consulta As String = "SELECT ' ' as NCOL, Nombre as NOMBRE_COL, Direccion, Municipio as LOCALIDAD, CP, Provincia " & tempoSQL

            Dim valor As String = InputBox("¿Saltar etiquetas para aprovechar huecos?", "galvaTor", 0)
            If valor <> "" Then
                If Not Integer.TryParse(valor, SaltarEtiquetas) Then SaltarEtiquetas = 0
                ImprimirEtiquetasPDF(consulta, SaltarEtiquetas)
            End If


        Catch ex As Exception
            AlmacenarERROR("Incidencia-87", Err.Description, "PROPIETARIO DataGrid_ImprimirPDF", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub datagrid_busqueda_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles datagrid_busqueda.CellContentClick

    End Sub

    ''' <summary>
    ''' Clicking the status label forces the create step, even when the id already exists or failed
    ''' validation.
    ''' </summary>
    Private Sub txtcifnifcorrecto_MouseClick(sender As Object, e As MouseEventArgs) Handles txtcifnifcorrecto.MouseClick
        BuscarEincluirRegistros(True)
    End Sub

    Private Sub txtcifnifcorrecto_TextChanged(sender As Object, e As EventArgs) Handles txtcifnifcorrecto.TextChanged

    End Sub
End Class

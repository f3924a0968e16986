Imports System.Data.SqlClient

''' <summary>
''' A client search form. Up to three criteria fill the grid. A double-click either hands the chosen
''' client to the form named in QuienMeLlamo or opens that client's record. The lower area validates
''' a CIF/NIF and creates a new client.
''' </summary>
Public Class fbusquedacli

    ''' <summary>
    ''' Chooses what a grid double-click does. "Nadie", or any value not listed in the Select Case,
    ''' opens the client record. The branches that return a client to the invoice, cobro and avisos
    ''' callers reset it to "".
    ''' </summary>
    Public QuienMeLlamo As String = "Nadie"
    ''' <summary>
    ''' The next three references are called directly by the double-click branches. The caller must
    ''' set the one matching QuienMeLlamo. Only the invoice reference is checked for Nothing first.
    ''' </summary>
    Public form_econ_NuevaFactura_v2 As econ_NuevaFactura_v2
    Public FNuevaTransferencia As fNuevaTransferencia
    Public FormFormacion As fFormacion

    ''' <summary>
    ''' Campos de CLIENTES por los que se puede buscar: texto del combo y columna real.
    ''' </summary>
    Private ReadOnly CamposBusqueda(,) As String = {{"Nombre", "Nombre"}, {"CIF/NIF", "DNI"}, {"Dirección", "Direccion"}, {"Localidad", "Localidad"}, {"C.P.", "CP"}, {"Provincia", "Provincia"}, {"Email", "[e-mail]"}, {"Código", "CCliente"}}

    Private Sub fbusquedacli_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The shared reference is cleared only when it still points to this instance, so closing
        ' an older search form does not drop a newer one registered there.
        If Public_form_fBusquedasClientes Is Me Then Public_form_fBusquedasClientes = Nothing
    End Sub

    Private Sub fbusquedacli_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Double buffering with user painting cuts flicker while the grid refills.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        For Each cbo As ComboBox In New ComboBox() {cbo_busqueda0, cbo_busqueda1, cbo_busqueda2}
            ' The combos are cleared first so a second Load does not list each field twice. All
            ' three get the same display labels from column 0 of CamposBusqueda.
            cbo.Items.Clear()
            For i As Integer = 0 To CamposBusqueda.GetUpperBound(0)
                cbo.Items.Add(CamposBusqueda(i, 0))
            Next
        Next
        ' These defaults are display labels. CampoReal turns them into column names when the query
        ' is built.
        cbo_busqueda0.Text = "Nombre"
        cbo_busqueda1.Text = "CIF/NIF"
        cbo_busqueda2.Text = "Localidad"
    End Sub

    ''' <summary>
    ''' The command must already carry its parameters and the shared connection cn. On any error the
    ''' label shows zero results and the error is logged, but the grid keeps whatever it showed
    ''' before.
    ''' </summary>
    Private Sub LlenarGrid(ByVal comando As SqlCommand)
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.datagrid_busqueda.Visible = True
            Dim dataadapter As New SqlDataAdapter(comando)
            Dim Ds As New DataSet
            dataadapter.Fill(Ds)
            datagrid_busqueda.DataSource = Ds.Tables(0)
            lbl_Resultados.Text = "Total resultados: " & Ds.Tables(0).Rows.Count
            datagrid_busqueda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As Exception
            lbl_Resultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-10", ex.Message, "fbusquedacli_LlenarGrid", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Maps a combo label to its CLIENTES column. Text typed freely into the combo matches no label
    ''' and falls back to Nombre, so "Teléfono" searches by name. The column name put into the SQL
    ''' text therefore always comes from CamposBusqueda, never from what was typed.
    ''' </summary>
    Private Function CampoReal(ByVal NombreCampoRetocado As String) As String
        For i As Integer = 0 To CamposBusqueda.GetUpperBound(0)
            If CamposBusqueda(i, 0) = NombreCampoRetocado Then Return CamposBusqueda(i, 1)
        Next
        Return "Nombre"
    End Function

#Region "Buscar Registros"
    Private Sub BuscarRegistros()
        ' Whitespace-only criteria count as empty, so at least one real value is needed before
        ' CLIENTES is queried.
        If Trim(txt_busqueda0.Text) <> "" Or Trim(txt_busqueda1.Text) <> "" Or Trim(txt_busqueda2.Text) <> "" Then
            LlenarGrid(FormarSQLBusqueda())
        Else
            lbl_Resultados.Text = "¡Consulta demasiado extensa!, debe seleccionar al menos un criterio"
        End If
    End Sub

    Private Function FormarSQLBusqueda() As SqlCommand
        Dim comando As New SqlCommand
        Dim tempoSQL As String = "Select Nombre, DNI, Direccion, Localidad, CP, Provincia, Movil, [e-mail] as Email, CCliente from CLIENTES WHERE 1=1"
        Dim txts() As TextBox = {txt_busqueda0, txt_busqueda1, txt_busqueda2}
        Dim cbos() As ComboBox = {cbo_busqueda0, cbo_busqueda1, cbo_busqueda2}

        For i As Integer = 0 To 2
            If Trim(txts(i).Text) <> "" Then
                If CampoReal(cbos(i).Text) = "CCliente" Then
                    tempoSQL = tempoSQL & " AND CCliente = @valor" & i
                    ' The client code is compared exactly, using Val's numeric reading of the
                    ' text. "15abc" gives 15, and text with no leading digits gives 0.
                    comando.Parameters.AddWithValue("@valor" & i, Val(txts(i).Text))
                Else
                    tempoSQL = tempoSQL & " AND " & CampoReal(cbos(i).Text) & " LIKE @valor" & i
                    ' Every other field is a substring match; the value is trimmed and wrapped in
                    ' % wildcards.
                    comando.Parameters.AddWithValue("@valor" & i, "%" & Trim(txts(i).Text) & "%")
                End If
            End If
        Next
        comando.CommandText = tempoSQL & " ORDER BY Nombre, DNI"
        comando.Connection = cn
        Return comando
    End Function
#End Region

    ''' <summary>
    ''' Header clicks have RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub datagrid_busqueda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagrid_busqueda.CellDoubleClick
        Try
            If e.RowIndex >= 0 Then
                ' The CCliente column is always in the grid, because both queries that fill it
                ' select it.
                Dim codCliente As Long = datagrid_busqueda.Rows(e.RowIndex).Cells("CCliente").Value
                Select Case QuienMeLlamo
                    Case "econ_NuevaFactura"
                        ' The code goes through the shared global G_Temp_codCliente.
                        ' Cargar_Colegiado_cliente on the invoice form then loads it.
                        G_Temp_codCliente = codCliente
                        If form_econ_NuevaFactura_v2 IsNot Nothing Then form_econ_NuevaFactura_v2.Cargar_Colegiado_cliente()
                        QuienMeLlamo = ""
                        Me.Close()
                    Case "econ_CobroSinFactura", "C_Avisos_Facturas"
                        ' El formulario que llamó recoge el cliente al activarse.
                        G_Temp_codCliente = codCliente
                        QuienMeLlamo = ""
                        Me.Close()
                    Case "fnuevaTransferencia"
                        FNuevaTransferencia.AgregarCliente(codCliente)
                        Me.Close()
                    Case "fFormacion"
                        FormFormacion.AgregarPonente(codCliente)
                        Me.Close()
                    ' Without a known caller, the client record opens as a new MDI child and the
                    ' search form stays open.
                    Case Else
                        AbrirFormularioDatos(codCliente)
                End Select
            End If
        Catch ex As Exception
            ' QuienMeLlamo is cleared after any failure, so later double-clicks open the record
            ' instead of returning a client.
            lbl_Resultados.Text = "No se encontró el cliente: " & ex.Message
            QuienMeLlamo = ""
        End Try
    End Sub

    Private Sub txt_busqueda0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda0.KeyPress, txt_busqueda1.KeyPress, txt_busqueda2.KeyPress
        ' Enter in any of the three criterion boxes runs the search.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then BuscarRegistros()
    End Sub

    Private Sub txtAnadir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnadir.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ComprobarNifyContinuar(True)
        Else
            ' Other keys are upper-cased as they are typed, so the CIF/NIF is stored in capitals.
            e.KeyChar = UCase(e.KeyChar)
        End If
    End Sub

#Region "Buscar Y Incluir Registros"
    Private Sub BuscarEincluirRegistros(Optional ByVal CONTINUAR As Boolean = False)
        ' Without CONTINUAR, an existing client with the same DNI is looked for first. An empty
        ' box with CONTINUAR False does nothing.
        If txtAnadir.Text <> "" And Not CONTINUAR Then
            Dim comando As New SqlCommand("Select Nombre, DNI, Direccion, Localidad, CP, Provincia, Movil, [e-mail] as Email, CCliente from CLIENTES WHERE DNI=@dni", cn)
            comando.Parameters.AddWithValue("@dni", txtAnadir.Text)
            Dim Numero As Long = 0
            Try
                Dim cuenta As New SqlCommand("SELECT COUNT(dni) from CLIENTES WHERE DNI=@dni", cn)
                cuenta.Parameters.AddWithValue("@dni", txtAnadir.Text)
                ' ExecuteScalar needs cn to be open already. If the count fails, Numero stays 0
                ' and the flow goes on to create a new client.
                Numero = cuenta.ExecuteScalar()
            Catch ex As Exception
                AlmacenarERROR("Incidencia-10", ex.Message, "fbusquedacli_BuscarEincluirRegistros", False)
            End Try
            If Numero > 0 Then
                LlenarGrid(comando)
                ' Matches are listed in the grid. Clicking txtcifnifcorrecto calls back with
                ' CONTINUAR True to create a duplicate anyway.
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
    ''' The new record opens with the typed CIF/NIF and marked as new.
    ''' </summary>
    Private Sub CrearRegistro_FormularioDatos()
        Try
            Dim form As New fclientes
            form.MdiParent = FORM_PRINCIPAL
            form.mcifcliente.Text = txtAnadir.Text
            form.EsNUEVO = True
            form.Show()
            ' This form is hidden only when it was not opened modally.
            If Not Me.Modal Then Me.Visible = False
        Catch ex As Exception
            lbl_Resultados.Text = "¡Total resultados: 0!"
        End Try
    End Sub

    Private Sub AbrirFormularioDatos(ByVal indice As Long)
        Dim form As New fclientes
        form.MdiParent = FORM_PRINCIPAL
        ' indice is a Long, so it goes into the SQL text as digits only.
        form.Mostrarcliente("Select * from CLIENTES WHERE ccliente=" & indice)
        form.Show()
    End Sub
#End Region

    ''' <summary>
    ''' The text is trimmed, upper-cased and written back before it is checked. For example "
    ''' 12345678z" becomes "12345678Z", and its leading digit sends it to ComprobarNIF; a leading
    ''' letter goes to ComprobarCIF. Only the result "OK" counts as valid. Any other text is shown
    ''' with an offer to continue by clicking the label.
    ''' </summary>
    Private Sub ComprobarNifyContinuar(ByVal CONTINUAR As Boolean)
        Dim CIFanalizado As String = ""
        Dim tempocif15 As String = Trim(txtAnadir.Text).ToUpper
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

    Private Sub ContextMenuStrip1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Click
        If datagrid_busqueda.GetCellCount(DataGridViewElementStates.Selected) > 0 Then
            Try
                ' Copies the selected grid cells. If the clipboard cannot be accessed, the
                ' ExternalException is ignored and nothing is copied.
                Clipboard.SetDataObject(datagrid_busqueda.GetClipboardContent())
            Catch ex As System.Runtime.InteropServices.ExternalException
            End Try
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ComprobarNifyContinuar(True)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BuscarRegistros()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub txtcifnifcorrecto_MouseClick(sender As Object, e As MouseEventArgs) Handles txtcifnifcorrecto.MouseClick
        ' Clicking the status text skips both the validation and the duplicate lookup and goes
        ' straight to creating the record.
        BuscarEincluirRegistros(True)
    End Sub

    Private Sub lblOcultarNuevo_VisibleChanged(sender As Object, e As EventArgs) Handles lblOcultarNuevo.VisibleChanged
        ' La etiqueta tapa el alta de clientes cuando quien llama sólo quiere elegir uno.
        txtAnadir.Enabled = Not lblOcultarNuevo.Visible
        Button4.Enabled = Not lblOcultarNuevo.Visible
        txtcifnifcorrecto.Enabled = Not lblOcultarNuevo.Visible
    End Sub
End Class

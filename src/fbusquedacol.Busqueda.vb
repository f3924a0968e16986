Imports System.Data.SqlClient
Partial Public Class fbusquedacol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clearing the shared reference makes the next request create a new search form.
    ''' </summary>
    Private Sub fbusquedacol_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Public_form_fBusquedasColegiados = Nothing

    End Sub

    Private Sub fbusquedacol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Width = 1000
        ' The advanced-search combo lists the saved query names; picking one runs
        ' CONSULTA_COLEGIADOS_AVANZADA.
        RellenarCombo("SELECT consulta_nombre FROM Aux_Busqueda_Colegiados_sql ORDER BY consulta_nombre", cmbBusquedaColegiadosAvanzada, "cn")
        Dim SQL$

        'NOTA: LOS FITROS DE BUSQUEDAS SE SEARS EN busquedacolegiado

        Select Case UCase(G_ProvinciaColegio)
            Case "ALBACETE"
        End Select
        lblOcultarNuevo.Width = 738

        'ocultar menu et
        PREMAATToolStripMenuItem.Visible = False


        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        ' All three criterion combos share one list of display names from Aux_Busqueda_Colegiados.
        ' Each default comes from the row whose ORDEN equals the slot number.
        SQL = "Select NombreCampoRetocado from Aux_Busqueda_Colegiados ORDER BY NombreCampoRetocado"
        RellenarCombo(SQL, cbo_busqueda0, "cn")
        cbo_busqueda0.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Colegiados WHERE ORDEN=0", "cn")
        RellenarCombo(SQL, cbo_busqueda1, "cn")
        cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Colegiados WHERE ORDEN=1", "cn")
        RellenarCombo(SQL, cbo_busqueda2, "cn")
        cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Colegiados WHERE ORDEN=2", "cn")
        CargarCheckedListBox("SELECT * FROM Aux_Busqueda_colegiados ORDER BY NombreCampoRetocado", CheckedListBusqueda)

        ' Both menu items start hidden; only the ALAVA case below shows CedeDatos again.
        CedeDatosToolStripMenuItem.Visible = False
        FacturarToolStripMenuItem.Visible = False

        Select Case UCase(G_ProvinciaColegio)
            Case "ALAVA"
                CedeDatosToolStripMenuItem.Visible = True
        End Select

        ToolTip1.SetToolTip(Button3, "Volcar consulta a Excel")
        ToolTip1.SetToolTip(cmdLibroConEtiqueta, "El modelo de etiquetas generado es: 'APLI-1782'")
        ToolTip1.SetToolTip(CmdEnviar, "Volcar consulta a Mail Masivo")


    End Sub

    Private Sub fbusquedacol_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Focus returns to the first criterion every time the form is activated, not just on first
        ' load.
        txt_busqueda0.Focus()
    End Sub
    ''' <summary>
    ''' Takes raw SQL text and runs it on the shared connection cn. The query must return a
    ''' ccolegiado column, which is hidden here. It must also be first, because the double-click
    ''' reads the code from cell 0.
    ''' </summary>
    Sub LlenarGrid(query)



        Me.Cursor = Cursors.WaitCursor
        Try

            datagrid_busqueda.Visible = True


            Dim da As New SqlDataAdapter
            Dim ds As New DataSet


            da = New SqlDataAdapter(query, cn)

            da.Fill(ds)
            datagrid_busqueda.DataSource = ds.Tables(0)


            datagrid_busqueda.Columns("ccolegiado").Visible = False
            datagrid_busqueda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            lbl_Resultados.Text = "Total resultados: " & ds.Tables(0).Rows.Count()
        Catch ex As Exception
            lbl_Resultados.Text = "¡Total resultados: 0!"
            ' The failing query text is logged together with the error message.
            AlmacenarERROR("Incidencia-11", query & " " & ex.Message, "fbusquedascol_LlenarGrid", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Cells(0) holds ccolegiado in both the standard and the "*" advanced select lists. A header
    ''' double-click (RowIndex -1) does nothing.
    ''' </summary>
    Private Sub datagrid_busqueda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagrid_busqueda.CellDoubleClick
        Try
            If e.RowIndex >= 0 Then
                Select Case QuienMeLlamo
                    Case "econ_NuevaFactura"
                        ' The invoice form reads the code from the shared global
                        ' G_Temp_codColegiado inside Cargar_Colegiado_cliente.
                        G_Temp_codColegiado = datagrid_busqueda.Rows(e.RowIndex).Cells(0).Value
                        form_econ_NuevaFactura_v2.Cargar_Colegiado_cliente()
                        QuienMeLlamo = ""
                        Me.Close()
                    Case "econ_CobroSinFactura"
                        G_Temp_codColegiado = datagrid_busqueda.Rows(e.RowIndex).Cells(0).Value
                        QuienMeLlamo = ""
                        Me.Close()
                    Case "fcontratos"
                        FormContratos.AgregarColegiado(datagrid_busqueda.Rows(e.RowIndex).Cells(0).Value)
                        Me.Close()
                    Case "fnuevaTransferencia"
                        FNuevaTransferencia.AgregarColegiado(datagrid_busqueda.Rows(e.RowIndex).Cells(0).Value)
                        Me.Close()
                    Case Else
                        ' Without a known caller, the member's own record form opens.
                        AbrirFormularioDatos(datagrid_busqueda.Rows(e.RowIndex).Cells(0).Value)
                End Select
            End If
        Catch ex As Exception
            ' QuienMeLlamo is cleared after any failure, so later double-clicks open the record
            ' instead.
            lbl_Resultados.Text = "No se encontró el colegiado: " & ex.Message
            QuienMeLlamo = ""
        End Try
    End Sub
    Private Sub cmdAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ComprobarNifyContinuar(ByVal CONTINUAR As Boolean)
        ' The hand cursor is set only when validation fails, to show that the status text can be
        ' clicked to continue. It is reset here on every check.
        txtcifnifcorrecto.Cursor = Cursors.Default
        Dim CIFNIFCORRECTO$ = ""
        Dim nifcomprobrar$
        nifcomprobrar = txtAnadir.Text
        nifcomprobrar = Trim(nifcomprobrar)
        nifcomprobrar = nifcomprobrar.ToUpper
        txtAnadir.Text = nifcomprobrar

        If nifcomprobrar <> "" Then

            If IsNumeric(Mid(nifcomprobrar, 1, 1)) Then
                CIFNIFCORRECTO = ComprobarNIF(nifcomprobrar)
            Else
                CIFNIFCORRECTO = ComprobarCIF(nifcomprobrar)

            End If

            If CIFNIFCORRECTO = "OK" Then

                If CONTINUAR = True Then

                    BuscarEincluirRegistros()
                Else
                    txtcifnifcorrecto.Text = CIFNIFCORRECTO
                End If
            Else
                txtcifnifcorrecto.Text = CIFNIFCORRECTO & vbNewLine & "Continuar de todos modos, click aquí"
                txtcifnifcorrecto.Cursor = Cursors.Hand

            End If

        Else
            txtcifnifcorrecto.Text = "Debe rellenar primero el campo CIF/NIF"
        End If

    End Sub

    Private Sub PulsarTecla_TextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda0.KeyPress, txt_busqueda1.KeyPress, txt_busqueda2.KeyPress
        If e.KeyChar = ChrW(13) Then
            BuscarRegistros()
            ' Marking Enter as handled keeps the text box from processing the key itself.
            e.Handled = True
        End If


    End Sub

    Private Sub txtAnadir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnadir.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' Enter here only validates and shows the result. Creating the record is left to
            ' Button4 or to clicking the status text.
            ComprobarNifyContinuar(False)
        Else
            e.KeyChar = UCase(e.KeyChar)

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        BuscarRegistros()
    End Sub
    ''' <summary>
    ''' Unlike the client search, this runs even with every criterion empty, listing all members
    ''' that pass the base filter. Clearing L_Tipo_Busqueda_Combo makes labels and e-mail use this
    ''' plain search instead of an earlier advanced one.
    ''' </summary>
    Sub BuscarRegistros()
        Dim SQLBusqueda As String


        SQLBusqueda = FormarSQLBusquedaV2()
        LlenarGrid(SQLBusqueda)
        btn_guardar.Enabled = True
        L_Tipo_Busqueda_Combo = ""
    End Sub
    ''' <summary>
    ''' The criterion fragments are appended right after the base condition with no connector, so
    ''' each fragment must start with its own AND. L_queryWhere keeps the same condition without the
    ''' WHERE keyword for saving the search.
    ''' </summary>
    Private Function FormarSQLBusquedaV2() As String
        Dim SQL, SQLFrom, SQLOrderby As String
        Dim SQLWhere As String = ""
        SQLWhere = clausula_Where()

        ' The lowercase "from" and uppercase "ORDER BY" produced here are what
        ' FormarSQLBusquedaParaEmail and the label routine search for when they cut out the
        ' FROM/WHERE part.
        SQL = "Select ccolegiado, ccolegiadooficial as NºCOL, nombre as NOMBRE_COL, dni as CIF, poblacion AS LOCALIDAD, acreditado AS [T.PROFESIONAL], situacion AS ESTADO,CSITUACION AS SITUACION, conmusat AS SRC "
        If BuscarSoloColegiados.Checked = True Then
            SQLFrom = " from Colegiados WHERE Situacion='Alta' and (Acreditado='Residente' OR Acreditado='No Residente') "
            L_queryWhere = " Situacion='Alta' and (Acreditado='Residente' OR Acreditado='No Residente') " & SQLWhere
        Else
            SQLFrom = " from Colegiados WHERE 1=1 "
            L_queryWhere = " 1=1 " & SQLWhere
        End If
        SQLOrderby = " ORDER BY NOMBRE_COL"
        FormarSQLBusquedaV2 = SQL & SQLFrom & SQLWhere & SQLOrderby
    End Function


    ''' <summary>
    ''' Returns a query with code, name, e-mail and a fixed Agente of 'Colegiado'. Its FROM/WHERE
    ''' comes from the active advanced query, or is cut from the grid query between "from" and
    ''' "ORDER BY". Any failure returns "" and is logged.
    ''' </summary>
    Private Function FormarSQLBusquedaParaEmail() As String
        Dim SQLOrderby, SQL As String
        Dim SQLWhere As String = ""
        SQL = "Select  ccolegiadooficial as codigo, nombre as nombre, [e-mail] as email, 'Colegiado' as Agente "


        SQLOrderby = " order by nombre"

        Try

            Dim whereConcadenado As String = ""

            If L_Tipo_Busqueda_Combo <> "" Then
                whereConcadenado = L_Tipo_Busqueda_Combo_From & L_Tipo_Busqueda_Combo_Where

                ' The advanced query's own ORDER BY, keyword included, replaces the default order
                ' by name.
                SQLOrderby = L_Tipo_Busqueda_Combo_orderby
            Else
                Dim query As String = FormarSQLBusquedaV2()
                Dim indice As Integer = query.IndexOf("from")
                Dim QueryParte As String = query.Substring(indice, query.Length - indice)
                indice = QueryParte.IndexOf("ORDER BY")
                whereConcadenado = QueryParte.Substring(0, indice)

            End If

            SQLWhere = SQL & whereConcadenado & SQLOrderby

        Catch ex As Exception
            SQLWhere = ""
            AlmacenarERROR("Incidencia-433", Err.Description, "COLEGIADO FormarSQLBusquedaParaEmail", False)
        End Try

        FormarSQLBusquedaParaEmail = SQLWhere
    End Function
    ''' <summary>
    ''' Criterion text is not trimmed, so a box holding only spaces still adds a condition.
    ''' </summary>
    Private Function clausula_Where() As String
        Dim W0 As String
        Dim W1 As String = ""
        Dim W2 As String = ""
        W0 = ""
        If txt_busqueda0.Text <> "" Then
            W0 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda0.Text, txt_busqueda0.Text)
        End If
        If txt_busqueda1.Text <> "" Then
            W1 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda1.Text, txt_busqueda1.Text)
        End If
        If txt_busqueda2.Text <> "" Then
            W2 = WhereComboBusqueda_fbusquedaFactura(cbo_busqueda2.Text, txt_busqueda2.Text)
        End If
        clausula_Where = W0 & W1 & W2
    End Function
    ''' <summary>
    ''' The display name is looked up in Aux_busqueda_Colegiados to get the real column and type.
    ''' For Texto fields, a value with commas becomes a quoted list typed "In". For example "Cuenca,
    ''' Soria" becomes 'Cuenca','Soria' with contador 2. WhereComboBusqueda then builds the
    ''' fragment.
    ''' </summary>
    Private Function WhereComboBusqueda_fbusquedaFactura(ByVal NombreCampo As String, ByVal ValorBuscado As String) As String
        Dim Valores() As String
        Dim SQLSELECT As String
        Dim where As String = ""
        Dim campo As String
        Dim tipocampo As String
        Dim signo As String = ""
        Dim coma As String = ""
        Dim contador As Integer = 0
        Dim i As Integer
        Dim signocombo As String = ""
        Dim da As SqlDataAdapter
        Dim dt As New DataTable
        Dim cmd As SqlCommand

        If ValorBuscado <> "" Then
            Try
                SQLSELECT = "Select NombreCampoReal, TipoCampo, NombreCampoRetocado from Aux_busqueda_Colegiados where  NombreCampoRetocado=@NombreCampo"
                cmd = New SqlCommand(SQLSELECT, cn)
                cmd.Parameters.AddWithValue("@NombreCampo", NombreCampo)
                dt.TableName = "Tabla"
                ' ExecuteReader needs cn open; a closed connection throws here and goes to the
                ' recovery below.
                dt.Load(cmd.ExecuteReader())

                Dim row As DataRow
                For Each row In dt.Rows
                    campo = Trim(row.Item("NombreCampoReal"))
                    tipocampo = Trim(row.Item("tipocampo"))
                    signocombo = Trim(row.Item("NombreCampoRetocado"))
                    If tipocampo = "Texto" Then
                        Valores = ValorBuscado.Split(",")
                        For i = 0 To Valores.Length - 1
                            signo = signo & coma & "'" & Replace(Trim(Valores(i)), "'", "''") & "'"
                            coma = ","
                            contador = contador + 1
                        Next

                        If contador > 1 Then
                            ValorBuscado = signo
                            tipocampo = "In"
                        End If
                    End If
                    where = where & WhereComboBusqueda(campo, signocombo, tipocampo, ValorBuscado)
                Next

                cmd = Nothing
                dt = Nothing

            Catch ex As Exception
                AlmacenarERROR("Incidencia-59", ex.Message, "WhereComboBusqueda_fbusquedaFactura", False)
                ' " AND 1=0 " makes the whole search return no rows instead of an unfiltered list.
                where = " AND 1=0 "
                ' The shared connection is rebuilt from netccsyveZo and reopened, so later
                ' queries, including those from other forms using cn, get the new open connection.
                cn.Close()
                cn.Dispose()
                cn = New SqlConnection(netccsyveZo)
                cn.Open()
                AlmacenarERROR("Incidencia-59", "CERRAMOS Y ABRIMOS CONEXIÓN PARA CONTINUAR", "WhereComboBusqueda_fbusquedaFactura", False)


            End Try
        End If
        WhereComboBusqueda_fbusquedaFactura = where


    End Function

End Class

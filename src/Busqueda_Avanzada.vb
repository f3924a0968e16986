' Lets the user tick columns of Colegiados in a grid and save them as a named query definition. On
' load the grid is filled from Aux_Busqueda_colegiados. On save, CamposElegidos turns the ticked
' rows into a SELECT list. guardar_Query then checks that the name is unused and an order is
' chosen, and appends one row to Aux_Busqueda_Colegiados_sql. The WHERE text is taken from
' L_queryWhere as set on this form.
Imports System.Data.SqlClient

Public Class Busqueda_Avanzada

    ''' <summary>
    ''' Owning search form; it must be assigned before saving, because its combo is reloaded after
    ''' every save.
    ''' </summary>
    Public L_fbusquedacol As fbusquedacol
    Public L_queryWhere As String = ""

    Private Sub Busqueda_Avanzada_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LblMensajes.Text = ""
        CargarGridCkeck("SELECT * FROM Aux_Busqueda_colegiados ORDER BY NombreCampoRetocado", DataGridView1)
    End Sub

    Private Sub guardar_Query()
        Dim dAdapt As SqlDataAdapter
        Dim dDataSet As DataSet
        Dim idcentroAlq As Long
        Dim strSQL As String

        Dim L_Select, L_From, L_Where, L_OrderBy As String
        L_Select = ""
        L_From = ""
        L_Where = ""
        L_OrderBy = ""

        dDataSet = New DataSet

        If Trim(txtNombre.Text) <> "" Then
            ' Counts existing queries with this name, so duplicate names are rejected; quotes are
            ' doubled so names containing apostrophes compare literally.
            idcentroAlq = LanzarSQL_Long("Select count(id) from  Aux_Busqueda_Colegiados_sql where consulta_nombre='" & Replace(Trim(txtNombre.Text), "'", "''") & "'", "cn")
            If idcentroAlq <= 0 Then

                're-construyo L_Select a partir del grid
                L_Select = CamposElegidos()
                L_From = "Colegiados"
                L_Where = L_queryWhere
                L_OrderBy = cmbOrden.Text

                ' CamposElegidos always prefixes the key columns, so this is empty only when it
                ' failed before building anything, and then nothing is saved or reported.
                If L_Select <> "" Then
                    If L_OrderBy <> "" Then
                        Try
                            ' The whole table is loaded so the adapter has a schema for the
                            ' command builder and a table to add the new row to.
                            strSQL = "SELECT * FROM Aux_Busqueda_Colegiados_sql"
                            dAdapt = New SqlDataAdapter(strSQL, cn)
                            dAdapt.Fill(dDataSet, "NuevoRegistro")
                            Dim custCB As SqlCommandBuilder = New SqlCommandBuilder(dAdapt)
                            dAdapt.InsertCommand = custCB.GetInsertCommand()

                            Dim MiFila As DataRow = dDataSet.Tables("NuevoRegistro").Rows.Add()

                            MiFila("consulta_nombre") = Trim(txtNombre.Text)
                            MiFila("consulta_select") = L_Select
                            MiFila("consulta_from") = L_From
                            MiFila("consulta_where") = L_Where
                            MiFila("consulta_orderby") = L_OrderBy
                            MiFila("tipo") = "1"

                            ' Sends only the added row, through the generated insert command.
                            dAdapt.Update(dDataSet, "NuevoRegistro")
                            LblMensajes.Text = "GUARDADO CORRECTAMENTE"

                        Catch ex As Exception
                            AlmacenarERROR("Incidencia-247", ex.Message, "econ_NuevaFactura - cmdGuardarFactura_Click", False)
                            LblMensajes.Text = "¡¡¡¡No se guardó la consulta !!!!"
                        End Try

                    Else
                        LblMensajes.Text = "Debe rellenar todos los campos (Nombre de la consulta y Ordenada por)"
                    End If
                End If

            Else
                LblMensajes.Text = "¡¡NO INSERTADO!! ya existe una consulta con ese nombre"
            End If
        Else
            LblMensajes.Text = "Debe poner un nombre a la consulta"
        End If


    End Sub
    Private Function CamposElegidos() As String
        Dim L_Campos, L_soloCampos As String
        Dim NumFilas, v As Integer
        Dim bValor As Boolean

        L_Campos = ""
        L_soloCampos = ""

        Try

            NumFilas = DataGridView1.Rows.Count
            For v = 0 To NumFilas - 1
                ' Column 0 holds the checkbox, column 1 the display alias and column 2 the SQL
                ' column expression.
                bValor = CBool(DataGridView1.Rows(v).Cells(0).Value)
                If bValor = True Then
                    ' The code, official number and name columns are skipped here because they are
                    ' always prepended below.
                    If UCase(DataGridView1.Rows(v).Cells(2).Value) <> "NOMBRE" And UCase(DataGridView1.Rows(v).Cells(2).Value) <> "CCOLEGIADO" And UCase(DataGridView1.Rows(v).Cells(2).Value) <> "CCOLEGIADOOFICIAL" Then
                        ' For example, ticked rows (dni, DNI) and (email, Correo) give "dni as
                        ' [DNI]  , email as [Correo] ".
                        L_soloCampos = L_soloCampos & L_Campos & DataGridView1.Rows(v).Cells(2).Value & " as [" & DataGridView1.Rows(v).Cells(1).Value & "] "
                        L_Campos = " , "
                    End If
                End If
            Next v

            If L_soloCampos <> "" Then
                ' The three key columns always come first, so a saved query lists them even when
                ' nothing else is ticked.
                L_soloCampos = "ccolegiado, ccolegiadooficial as NºCOL, nombre as NOMBRE_COL, " & L_soloCampos
            Else
                L_soloCampos = "ccolegiado, ccolegiadooficial as NºCOL, nombre as NOMBRE_COL "
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-246", ex.Message, "CamposElegidos", False)
        End Try

        CamposElegidos = L_soloCampos
    End Function

    Private Sub CmdGuardar_Click_1(sender As System.Object, e As System.EventArgs) Handles CmdGuardar.Click
        guardar_Query()
        ' The combo is reloaded whether or not the save succeeded.
        RellenarCombo("SELECT consulta_nombre FROM Aux_Busqueda_Colegiados_sql ORDER BY consulta_nombre", L_fbusquedacol.cmbBusquedaColegiadosAvanzada, "cn")
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AyudaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AyudaToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://ayuda.example/a01-01-02-01-lista-por-busqueda/")
    End Sub
End Class

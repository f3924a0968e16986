Imports System.Data.SqlClient
''' <summary>
''' Lets the user pick a stored SQL query from a grid filled from the aux_busqueda_compleja_sql
''' table and run it as an Excel export or a PDF report. On load the grid is filled and the first
''' row's SQL and image become the defaults. Each button click reads the selected row into the
''' shared fields, asks the user for a value for every "@" in its SQL, and launches the output only
''' if no prompt was left blank.
''' </summary>
Public Class FrmInformes
    Dim L_SQL As String
    Dim L_Imagen As String
    ''' <summary>
    ''' Set by FormarSQLparametros; it becomes False when any parameter prompt is answered with an
    ''' empty string.
    ''' </summary>
    Dim LanzarListado As Boolean = True
    ''' <summary>
    ''' Replaced only when the selected row's ConsultaBDD is not null, so a row without one keeps
    ''' the database of the previous selection.
    ''' </summary>
    Dim L_Bdd As String = "iColegioDesktop"


    Private Sub FrmInformes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub FrmInformes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GridConsultas.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        GridConsultas.Columns("CONSULTA").Visible = False
        GridConsultas.Columns("IMAGEN").Visible = False

        CargarGridConsultas()
        ' Cell 1 holds consulta_sql and cell 2 holds imagen, following the column order used in
        ' CargarGridConsultas.
        L_SQL = GridConsultas.Rows(0).Cells(1).Value
        L_Imagen = GridConsultas.Rows(0).Cells(2).Value
    End Sub

    Private Sub CargarGridConsultas()
        Dim TablaLectura As DataTable
        Try
            Dim L_Select As String
            Dim ComandoLectura As SqlClient.SqlCommand
            TablaLectura = New DataTable
            L_Select = "Select * from aux_busqueda_compleja_sql order by consulta_nombre"
            ComandoLectura = New SqlClient.SqlCommand(L_Select, cn)
            TablaLectura = New DataTable
            TablaLectura.Load(ComandoLectura.ExecuteReader())
            TablaLectura.TableName = "TABLALECTURA"

            GridConsultas.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            For Each unFila As DataRow In TablaLectura.Rows
                ' The column order matters because other methods read cells by index: 0 is the
                ' name, 1 the SQL, 2 the image, 3 to 7 the parameter prompts, and 8 the database.
                GridConsultas.Rows.Add(unFila("consulta_nombre"), unFila("consulta_sql"), unFila("imagen"), unFila("parametro1"), unFila("parametro2"), unFila("parametro3"), unFila("parametro4"), unFila("parametro5"), unFila("consulta_bdd"))
            Next
            TablaLectura = Nothing
            ComandoLectura = Nothing
        Catch ex As Exception
            ' On failure the error is logged and the grid keeps whatever rows were already added.
            AlmacenarERROR("Incidencia-91", ex.Message, "INFORMES - CargarGridConsultas", False)
        End Try
    End Sub

    Private Sub CmdExcel_Click(sender As Object, e As EventArgs) Handles CmdExcel.Click
        Dim l_sqlGeneradoParametros As String = ""

        Me.Cursor = Cursors.WaitCursor
        Try
            SeleccionActual()
            l_sqlGeneradoParametros = FormarSQLparametros()
            If LanzarListado = True Then
                LlenarExcel(l_sqlGeneradoParametros, L_Bdd)
            Else
                MsgBox("Debes introducir los parámetros correctamente", MsgBoxStyle.Information, "Informes")
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-92", Err.Description, "INFORMES - CmdExcel_Click", False)
        End Try
        ' This follows the Try block, so the cursor is restored even when the export fails.
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub SeleccionActual()
        ' The row of the first selected cell is used, so clicking any cell in a row selects that
        ' query.
        L_SQL = GridConsultas.Rows(GridConsultas.SelectedCells(0).RowIndex).Cells(1).Value
        L_Imagen = GridConsultas.Rows(Me.GridConsultas.SelectedCells(0).RowIndex).Cells(2).Value
        If IsDBNull(Me.GridConsultas.Rows(Me.GridConsultas.SelectedCells(0).RowIndex).Cells("ConsultaBDD").Value) = False Then
            L_Bdd = Me.GridConsultas.Rows(Me.GridConsultas.SelectedCells(0).RowIndex).Cells("ConsultaBDD").Value
        End If
    End Sub
    Private Sub CmdInforme_Click(sender As Object, e As EventArgs) Handles CmdInforme.Click
        Dim l_sqlGeneradoParametros As String = ""
        SeleccionActual()
        l_sqlGeneradoParametros = FormarSQLparametros()
        If LanzarListado = True Then
            ImprimirInformePDF(l_sqlGeneradoParametros, L_Imagen, L_Bdd)
        Else
            MsgBox("Debes introducir los parámetros correctamente", MsgBoxStyle.Information, "Informes")
        End If

    End Sub
    Private Function FormarSQLparametros()
        Dim SQLinsertar As String = ""
        Dim valor_SQLinsertar As String = ""
        Dim posicion As Integer = 0
        Dim LongitudCadena As Integer = 0
        Dim Ant As String = ""
        Dim Post As String = ""
        Dim col As Integer = 1
        LanzarListado = True
        Try
            SQLinsertar = GridConsultas.Rows(GridConsultas.SelectedCells(0).RowIndex).Cells(1).Value
            ' Each pass replaces only the first "@" character. For example, "where curso='@'" with
            ' the input 2B becomes "where curso='2B'".
            Do While InStr(SQLinsertar, "@") <> 0
                posicion = InStr(SQLinsertar, "@")
                LongitudCadena = Len(SQLinsertar)
                Ant = Mid(SQLinsertar, 1, posicion - 1)
                ' The length passed is the whole string length, which is enough to take everything
                ' after the "@".
                Post = Mid(SQLinsertar, posicion + 1, LongitudCadena)
                ' The prompt text comes from column col + 2, so the first "@" shows parametro1
                ' (column 3), the second shows parametro2, and so on.
                valor_SQLinsertar = InputBox(GridConsultas.Rows(GridConsultas.SelectedCells(0).RowIndex).Cells(col + 2).Value, "Pregunta Parametro", "")

                ' A blank answer is still substituted and the loop continues, so every prompt is
                ' shown; the flag only stops the launch.
                If valor_SQLinsertar = "" Then
                    LanzarListado = False
                End If

                ' Doubling single quotes keeps the typed value inside a quoted SQL literal.
                SQLinsertar = Ant & valor_SQLinsertar.Replace("'", "''") & Post
                col = col + 1
            Loop
        Catch ex As Exception
            AlmacenarERROR("Incidencia-93", ex.Message, "INFORMES - FormarSQLparametros", False)
        End Try
        Return SQLinsertar
    End Function

    Private Sub GridConsultas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridConsultas.CellClick

    End Sub

    Private Sub GridConsultas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridConsultas.CellContentClick

    End Sub
End Class

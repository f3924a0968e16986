Partial Public Class Marcadores
    Inherits Form

    ''' <summary>
    ''' Lista las plantillas de marcadores guardadas (Aux_Busqueda_Colegiados_Marcadores).
    ''' </summary>
    Private Sub CargarGrid()
        ' Any failure in the query or the column setup is logged under "Incidencia-360" and not
        ' raised; a failing query leaves the grid showing its earlier rows.
        Try
            Dim dt As New DataTable
            Using da As New SqlClient.SqlDataAdapter("SELECT archivo, descripcion FROM Aux_Busqueda_Colegiados_Marcadores ORDER BY descripcion", cn)
                da.Fill(dt)
            End Using
            GridMarcadores.DataSource = dt
            ' Columns are found by the names in the SELECT list, which the double-click handler
            ' also reads through the "archivo" column.
            GridMarcadores.Columns("archivo").HeaderText = "Archivo"
            GridMarcadores.Columns("descripcion").HeaderText = "Descripción"
            GridMarcadores.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            AlmacenarERROR("Incidencia-360", ex.Message, "Marcadores - CargarGrid", False)
        End Try
    End Sub

End Class

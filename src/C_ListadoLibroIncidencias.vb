Imports System.Data.SqlClient

''' <summary>
''' Listado de Libros de Incidencias: los libros dados entre dos fechas (tabla libroincidencias).
''' </summary>
Public Class C_ListadoLibroIncidencias

    Private Sub C_ListadoLibroIncidencias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dtpDesde.Value = New Date(Year(Now), 1, 1)
        dtpHasta.Value = Today
        CargarGrid()
    End Sub

    Private Sub CargarGrid()
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim cmd As New SqlCommand("SELECT * FROM libroincidencias WHERE lifecha >= @desde AND lifecha < @hasta ORDER BY lifecha DESC", cn)
            cmd.Parameters.AddWithValue("@desde", dtpDesde.Value.Date)
            cmd.Parameters.AddWithValue("@hasta", dtpHasta.Value.Date.AddDays(1))
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            gridLibros.DataSource = dt
            lblResultados.Text = "Total resultados: " & dt.Rows.Count
        Catch ex As Exception
            lblResultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-434", ex.Message, "C_ListadoLibroIncidencias - CargarGrid", False)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        CargarGrid()
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

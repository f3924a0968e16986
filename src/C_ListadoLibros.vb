Imports System.Data.SqlClient

''' <summary>
''' Listado de los libros dados entre dos fechas: el de Órdenes (C_ListadoLibroOrdenes) y el de
''' Incidencias (C_ListadoLibroIncidencias) eligen su tabla y su campo de fecha.
''' </summary>
Public Class C_ListadoLibros

    ''' <summary>
    ''' Each subclass constructor sets these two names, and they are concatenated into the query
    ''' text as the table and date column. They must be set before Load runs CargarGrid.
    ''' </summary>
    Protected Tabla, CampoFecha As String

    Private Sub C_ListadoLibros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form opens showing the range from 1 January of the current year to today, and loads
        ' it straight away.
        dtpDesde.Value = New Date(Year(Now), 1, 1)
        dtpHasta.Value = Today
        CargarGrid()
    End Sub

    Private Sub CargarGrid()
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim cmd As New SqlCommand("SELECT * FROM " & Tabla & " WHERE " & CampoFecha & " >= @desde AND " & CampoFecha & " < @hasta ORDER BY " & CampoFecha & " DESC", cn)
            cmd.Parameters.AddWithValue("@desde", dtpDesde.Value.Date)
            ' The upper bound is exclusive and one day past Hasta, so all of that day counts
            ' whatever the time part. For example, Desde 1 Mar and Hasta 5 Mar give >= 1 Mar 00:00
            ' and < 6 Mar 00:00.
            cmd.Parameters.AddWithValue("@hasta", dtpHasta.Value.Date.AddDays(1))
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            gridLibros.DataSource = dt
            lblResultados.Text = "Total resultados: " & dt.Rows.Count
        Catch ex As Exception
            ' On failure the grid keeps what it showed before. The exclamation marks set this
            ' apart from a real empty result.
            lblResultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-434", ex.Message, Me.Name & " - CargarGrid", False)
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

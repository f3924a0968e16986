''' <summary>
''' Form that lists the movement records of one course from form_Movimientos and lets the user add
''' and delete them. The Load handler fills the grid, fills the combo and sets a default date. The
''' insert and delete handlers then run their commands on the shared connection cn and reload the
''' grid so it shows the change. L_ncurso must be set before the form loads, because it filters the
''' grid and is stored with every new row.
''' </summary>
Public Class F_Movimientos
    Public FormFormacion As fFormacion
    Public L_ncurso As Long

    Private Sub F_Movimientos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(Me.cmdEliminarMovimiento, "Eliminar Movimiento Seleccionado")
        ToolTip1.SetToolTip(Me.cmdNuevoMovimiento, "Crear Nuevo Movimiento")

        CargarGridMovimientos()
        ' GROUP BY collapses repeated denominations, so each existing name appears once in the
        ' combo, alphabetically.
        RellenarCombo("SELECT mov_denominacion FROM form_Movimientos group by mov_denominacion order by mov_denominacion", Me.cmbMov, "cn")
        ' The default date comes from the server date value rather than the local clock.
        Me.txtMovFecha.Text = G_FechaServidor_S

    End Sub

    Private Sub CargarGridMovimientos()
        Dim SQLgrid As String

        ' The course number is concatenated into the query, and the newest movements come first.
        SQLgrid = "SELECT mov_fecha as Fecha, mov_denominacion as Denominación, mov_descripcion as Descripción, clave from form_Movimientos " &
            "where mov_ncurso=" & L_ncurso & " " &
            "ORDER BY mov_fecha DESC"

        Try
            Dim da As New SqlClient.SqlDataAdapter()
            Dim ds As New DataSet()

            da = New SqlClient.SqlDataAdapter(SQLgrid, cn)
            da.Fill(ds)
            Me.GridMovimientos.DataSource = ds.Tables(0)

            Me.GridMovimientos.AllowUserToAddRows = False
            Me.GridMovimientos.AllowUserToDeleteRows = False
            Me.GridMovimientos.RowHeadersWidth = 15
            ' Column indexes follow the SELECT order (Fecha, Denominación, Descripción, clave).
            ' Reordering the query would break these widths and the delete handler, which reads
            ' the hidden key at index 3.
            Me.GridMovimientos.Columns.Item(0).Width = 105
            Me.GridMovimientos.Columns.Item(1).Width = 300
            Me.GridMovimientos.Columns.Item(2).Width = 490
            Me.GridMovimientos.Columns.Item(3).Visible = False

        Catch errsql As Exception
            ' Errors are logged without a message box, and the grid keeps whatever it showed
            ' before.
            AlmacenarERROR("Incidencia-132", errsql.Message, "F_Movimientos CargarGridMovimientos", False)
        End Try
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdNuevoMovimiento_Click(sender As Object, e As EventArgs) Handles cmdNuevoMovimiento.Click
        Dim SQLPrecio As String
        Dim cmdPrecio As SqlClient.SqlCommand

        Try

            SQLPrecio = "INSERT INTO form_Movimientos (mov_fecha, mov_ncurso, mov_denominacion, mov_descripcion) VALUES (@fecha," _
                & "@ncurso,@denominacion,@descripcion)"
            cmdPrecio = New SqlClient.SqlCommand
            cmdPrecio.Connection = cn
            cmdPrecio.CommandText = SQLPrecio
            ' The date is sent as typed text, so the server does the conversion.
            cmdPrecio.Parameters.AddWithValue("@fecha", Me.txtMovFecha.Text)
            cmdPrecio.Parameters.AddWithValue("@ncurso", L_ncurso)
            cmdPrecio.Parameters.AddWithValue("@denominacion", Me.cmbMov.Text)
            ' The user name is appended to the description, so "Alta" becomes "Alta -urs: "
            ' followed by the name.
            cmdPrecio.Parameters.AddWithValue("@descripcion", Me.txtMovDescripcion.Text & " -urs: " & G_Usuario_Nombre)
            cmdPrecio.ExecuteNonQuery()

            CargarGridMovimientos()

        Catch myerror As Exception
            AlmacenarERROR("Incidencia-134", myerror.Message, "F_Movimientos ", False)
        End Try

    End Sub

    Private Sub cmdEliminarMovimiento_Click(sender As Object, e As EventArgs) Handles cmdEliminarMovimiento.Click
        Dim movimiento As Long
        Dim texto As String
        Dim SQLform As String
        Dim cmdform As SqlClient.SqlCommand

        Try
            ' The row of the first selected cell is used. With nothing selected, this throws, and
            ' the catch shows the error.
            movimiento = CLng(Me.GridMovimientos.Rows(Me.GridMovimientos.SelectedCells(0).RowIndex).Cells(3).Value)
            texto = Me.GridMovimientos.Rows(Me.GridMovimientos.SelectedCells(0).RowIndex).Cells(1).Value & " " & Me.GridMovimientos.Rows(Me.GridMovimientos.SelectedCells(0).RowIndex).Cells(2).Value
            If IsNumeric(movimiento) Then
                If MsgBox("¿Desea eliminar " & texto, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    SQLform = "Delete from form_Movimientos where clave=" + CStr(movimiento)
                    cmdform = New SqlClient.SqlCommand
                    cmdform.Connection = cn
                    cmdform.CommandText = SQLform
                    cmdform.ExecuteNonQuery()

                    CargarGridMovimientos()
                End If
            End If

        Catch myerror As Exception
            ' Unlike the other handlers, this one shows errors to the user instead of logging
            ' them.
            MsgBox(myerror.Message)
        End Try
    End Sub


End Class

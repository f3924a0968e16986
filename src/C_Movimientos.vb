Imports System.Data.SqlClient

''' <summary>
''' Histórico de movimientos de un contrato (Contrato_Movimientos) con la posibilidad de
''' anotar uno nuevo a mano.
''' </summary>
Public Class C_Movimientos

    ''' <summary>
    ''' When FormContrato is set, new movements go through its Agregar_Movimiento_Contrato.
    ''' Otherwise cmdAgregar inserts the row itself.
    ''' </summary>
    Public FormContrato As fCONTRATOS
    ''' <summary>
    ''' The caller must set L_ncontrato before the form loads, since Load queries by it.
    ''' </summary>
    Public L_ncontrato As Long

    Private Sub C_Movimientos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarGrid()
    End Sub

    Private Sub CargarGrid()
        Try
            ' Ordering by clave descending puts the most recently inserted movement first,
            ' whatever its mov_fecha.
            Dim cmd As New SqlCommand("SELECT mov_fecha, mov_denominacion, mov_descripcion, mov_usuario FROM Contrato_Movimientos WHERE mov_ncontrato=@ncontrato ORDER BY clave DESC", cn)
            cmd.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            gridMovimientos.DataSource = dt
            ' Headers are renamed by position, so they follow the SELECT column order. Change both
            ' together.
            gridMovimientos.Columns(0).HeaderText = "Fecha"
            gridMovimientos.Columns(1).HeaderText = "Movimiento"
            gridMovimientos.Columns(2).HeaderText = "Descripción"
            gridMovimientos.Columns(3).HeaderText = "Usuario"
        Catch ex As Exception
            AlmacenarERROR("Incidencia-104", ex.Message, "C_Movimientos - CargarGrid", False)
        End Try
    End Sub

    Private Sub cmdAgregar_Click(sender As Object, e As EventArgs) Handles cmdAgregar.Click
        ' A blank denomination is ignored, but the description may be empty.
        If Trim(txtDenominacion.Text) = "" Then Exit Sub
        If FormContrato IsNot Nothing Then
            FormContrato.Agregar_Movimiento_Contrato(Trim(txtDenominacion.Text), False, Trim(txtDescripcion.Text))
        Else
            Dim cmd As New SqlCommand("INSERT INTO Contrato_Movimientos (mov_ncontrato,mov_denominacion,mov_descripcion,mov_usuario,mov_fecha) VALUES (@n,@d,@desc,@u,@f)", cn)
            cmd.Parameters.AddWithValue("@n", L_ncontrato)
            cmd.Parameters.AddWithValue("@d", Trim(txtDenominacion.Text))
            cmd.Parameters.AddWithValue("@desc", Trim(txtDescripcion.Text))
            ' The user falls back to an empty string when G_Usuario_Nombre is Nothing. The date is
            ' the moment of the click.
            cmd.Parameters.AddWithValue("@u", If(G_Usuario_Nombre, ""))
            cmd.Parameters.AddWithValue("@f", Now)
            cmd.ExecuteNonQuery()
        End If
        ' Both paths clear the inputs and reload, so the new movement appears at the top.
        txtDenominacion.Text = ""
        txtDescripcion.Text = ""
        CargarGrid()
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

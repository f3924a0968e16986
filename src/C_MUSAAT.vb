Imports System.Data.SqlClient

''' <summary>
''' Comunicaciones MUSAAT de un contrato (MUSAAT_historico_mensual): borrar una comunicación o
''' anotarle la fecha de renuncia (fecha de extorno).
''' </summary>
Public Class C_MUSAAT

    ''' <summary>
    ''' FormContrato is optional. When it is set, each renuncia or delete is also recorded as a
    ''' contract movement through it. When it is Nothing, nothing is recorded.
    ''' </summary>
    Public FormContrato As fCONTRATOS
    Dim L_codExpediente As String
    Dim L_ncontrato As Long

    ''' <summary>
    ''' The expediente code is used only for the title, and ncontrato picks the rows shown.
    ''' </summary>
    Public Sub New(ByVal codExpediente As String, ByVal ncontrato As Long)
        InitializeComponent()
        L_codExpediente = codExpediente
        L_ncontrato = ncontrato
    End Sub

    Private Sub C_MUSAAT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblTitulo.Text = "Expediente " & L_codExpediente
        dtpFecha.Value = Today
        CargarGrid()
    End Sub

    Private Sub CargarGrid()
        Try
            Dim cmd As New SqlCommand("SELECT clave, fecha, ccolegiadooficial, nom_apel, porcetage, importe, generada, musaat_modifi, musaat_fact, musaat_anula, fecha_extorno FROM MUSAAT_historico_mensual WHERE ncontrato=@ncontrato ORDER BY clave", cn)
            cmd.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            gridMusaat.DataSource = dt
            ' clave stays in the SELECT, hidden, because ClaveSeleccionada reads it from the
            ' current row to target the UPDATE and DELETE.
            gridMusaat.Columns("clave").Visible = False
        Catch ex As Exception
            AlmacenarERROR("Incidencia-350", ex.Message, "C_MUSAAT - CargarGrid", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 after warning when no row is current. Both buttons treat 0 as nothing to act on.
    ''' </summary>
    Private Function ClaveSeleccionada() As Long
        If gridMusaat.CurrentRow Is Nothing Then
            MsgBox("Seleccione primero una comunicación")
            Return 0
        End If
        Return CLng(gridMusaat.CurrentRow.Cells("clave").Value)
    End Function

    Private Sub cmdFechaRenuncia_Click(sender As Object, e As EventArgs) Handles cmdFechaRenuncia.Click
        Dim clave As Long = ClaveSeleccionada()
        If clave = 0 Then Exit Sub
        Dim cmd As New SqlCommand("UPDATE MUSAAT_historico_mensual SET fecha_extorno=@fecha WHERE clave=@clave", cn)
        ' Only the date part is stored as fecha_extorno. The same date, formatted dd/MM/yyyy, goes
        ' into the movement description.
        cmd.Parameters.AddWithValue("@fecha", dtpFecha.Value.Date)
        cmd.Parameters.AddWithValue("@clave", clave)
        cmd.ExecuteNonQuery()
        If FormContrato IsNot Nothing Then FormContrato.Agregar_Movimiento_Contrato("MUSAAT FECHA RENUNCIA", False, Format(dtpFecha.Value, "dd/MM/yyyy"))
        ' The reload shows the new fecha_extorno in the grid.
        CargarGrid()
    End Sub

    Private Sub cmdBorrar_Click(sender As Object, e As EventArgs) Handles cmdBorrar.Click
        Dim clave As Long = ClaveSeleccionada()
        If clave = 0 Then Exit Sub
        ' Any answer other than Yes leaves before the database is touched.
        If MsgBox("¿Borrar la comunicación MUSAAT seleccionada?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim cmd As New SqlCommand("DELETE FROM MUSAAT_historico_mensual WHERE clave=@clave", cn)
        cmd.Parameters.AddWithValue("@clave", clave)
        cmd.ExecuteNonQuery()
        ' The movement is recorded only after the DELETE has run.
        If FormContrato IsNot Nothing Then FormContrato.Agregar_Movimiento_Contrato("MUSAAT BORRADO", False)
        CargarGrid()
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

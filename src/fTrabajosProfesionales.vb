' A pick-list form: the caller fills the grid with MostrarTrabajosProfesionales and sets L_Boton,
' and double-clicking a row copies its first cell into the matching field on FormEstadistica or
' FormContratos, then closes.
Imports System.Data.SqlClient
Public Class fTrabajosProfesionales

    ''' <summary>
    ''' Chooses the destination field; an unmatched value fills nothing but still closes the form.
    ''' </summary>
    Public L_Boton As String
    Public FormEstadistica As New festadistica
    Public FormContratos As New fCONTRATOS

    Public Sub MostrarTrabajosProfesionales(ByVal query As String)
        Dim sda As New SqlDataAdapter
        Dim ds As New DataSet
        sda = New SqlDataAdapter(query, cn)
        sda.Fill(ds)
        ' Only the first result table is shown, so the query must return a result set.
        DGTrabajosProfesionales.DataSource = ds.Tables(0)
    End Sub
    
    Private Sub DGTrabajosProfesionales_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGTrabajosProfesionales.CellDoubleClick

        ' A header double-click gives row index -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Select Case L_Boton

            Case "CmdTipo0"
                FormEstadistica.TColegiado37.Text = DGTrabajosProfesionales.Rows(e.RowIndex).Cells(0).Value
            Case "CmdTipo1"
                FormEstadistica.TColegiado38.Text = DGTrabajosProfesionales.Rows(e.RowIndex).Cells(0).Value
            Case "CmdTipo2"
                FormEstadistica.TColegiado45.Text = DGTrabajosProfesionales.Rows(e.RowIndex).Cells(0).Value
            Case "CmdTipo3"
                FormEstadistica.TColegiado46.Text = DGTrabajosProfesionales.Rows(e.RowIndex).Cells(0).Value
            Case "TARIFA"
                FormContratos.Norma.Text = DGTrabajosProfesionales.Rows(e.RowIndex).Cells(0).Value

        End Select

        Me.Close()
    End Sub

    Private Sub fTrabajosProfesionales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub DGTrabajosProfesionales_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGTrabajosProfesionales.CellContentClick

    End Sub
End Class

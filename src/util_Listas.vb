Imports System.Data.SqlClient

''' <summary>
''' Listas de colegiados guardadas desde la búsqueda avanzada (Aux_Busqueda_Colegiados_sql):
''' elegir una, ver sus colegiados, pasarla a Excel o enviarle un SMS.
''' </summary>
Public Class util_Listas

    ''' <summary>
    ''' Loads every saved list name, sorted by name, into the combo; the same query runs again after
    ''' a delete so that the combo matches the table.
    ''' </summary>
    Private Sub util_Listas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RellenarCombo("SELECT consulta_nombre FROM Aux_Busqueda_Colegiados_sql ORDER BY consulta_nombre", cmbListas, "cn")
    End Sub

    ''' <summary>
    ''' La consulta de la lista elegida, tal y como la guardó Busqueda_Avanzada.
    ''' </summary>
    Private Function ConsultaLista() As String
        Dim aux As String = ""
        Try
            ' Rebuilds the list's SQL from four stored parts. For example, select "Nombre", from
            ' "Colegiados", where "Baja=0" and an empty order give "Select Nombre from Colegiados
            ' where Baja=0". If several rows share the name, the last one read wins. With no row,
            ' or on an error, the result is "" and every caller stops there.
            Dim cmd As New SqlCommand("Select * from Aux_Busqueda_Colegiados_sql WHERE consulta_nombre=@consulta_nombre", cn)
            ' Trimmed, so spaces typed around the name in the combo still match the stored name.
            cmd.Parameters.AddWithValue("@consulta_nombre", Trim(cmbListas.Text))
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            For Each dr As DataRow In dt.Rows
                aux = "Select " & dr("consulta_select") & " from " & dr("consulta_from") & " where " & dr("consulta_where")
                ' An empty or null order column adds no ORDER BY clause.
                If "" & dr("consulta_orderby").ToString <> "" Then aux = aux & " order by " & dr("consulta_orderby")
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-367", ex.Message, "util_Listas - ConsultaLista", False)
        End Try
        Return aux
    End Function

    ''' <summary>
    ''' Also handles the selection change, so picking a list shows it at once; an empty query exits
    ''' before the cursor changes.
    ''' </summary>
    Private Sub cmdVer_Click(sender As Object, e As EventArgs) Handles cmdVer.Click, cmbListas.SelectedIndexChanged
        Dim vSQL As String = ConsultaLista()
        If vSQL = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim da As New SqlDataAdapter(vSQL, cn)
            Dim ds As New DataSet
            da.Fill(ds)
            gridlistas.DataSource = ds.Tables(0)
            lblResultados.Text = "Total resultados: " & ds.Tables(0).Rows.Count
        Catch ex As Exception
            ' The grid keeps whatever it showed before; only the label reports the failure.
            lblResultados.Text = "¡Total resultados: 0!"
            AlmacenarERROR("Incidencia-367", ex.Message, "util_Listas - Ver", False)
        End Try
        ' Placed after the Try, so the cursor is restored on success and on failure.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdExcel_Click(sender As Object, e As EventArgs) Handles cmdExcel.Click
        Dim vSQL As String = ConsultaLista()
        If vSQL <> "" Then LlenarExcel(vSQL, "syveZo")
    End Sub

    Private Sub cmdSMS_Click(sender As Object, e As EventArgs) Handles cmdSMS.Click
        If Trim(cmbListas.Text) = "" Then Exit Sub
        Dim fLista As New ListaSMS
        ' The SMS form receives only the list name, not the rebuilt query, and is set up before
        ' ShowDialog displays it.
        fLista.NombreLista(Trim(cmbListas.Text))
        fLista.HaySoloColegiados()
        fLista.ShowDialog()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        If Trim(cmbListas.Text) = "" Then Exit Sub
        If MsgBox("¿Eliminar la lista " & cmbListas.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim cmd As New SqlCommand("DELETE FROM Aux_Busqueda_Colegiados_sql WHERE consulta_nombre=@consulta_nombre", cn)
            cmd.Parameters.AddWithValue("@consulta_nombre", Trim(cmbListas.Text))
            cmd.ExecuteNonQuery()
            ' The grid is emptied because the list it showed no longer exists.
            gridlistas.DataSource = Nothing
            RellenarCombo("SELECT consulta_nombre FROM Aux_Busqueda_Colegiados_sql ORDER BY consulta_nombre", cmbListas, "cn")
        End If
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

' Fills two combo boxes: one with trimmed names read from a table over connection cn, the other
' with two fixed consent choices.
Imports System.Data.SqlClient

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

#Region "rellenarcombos"

    Private Sub RellenarComboEscuelaUniversitaria()
        ' The order by clause makes the names appear alphabetically, and cn must already be open.
        Dim cd As New SqlCommand("Select * from Escuela_Universitaria order by nombrecodigo asc", cn)
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            dt.Load(cd.ExecuteReader)
            For Each dr In dt.Rows
                cmbEscuelaUniversitaria.Items.Add(Trim(dr("nombrecodigo")))
            Next
            dt = Nothing
            cd = Nothing
            cmbEscuelaUniversitaria.DropDownWidth = 600
        Catch ex As Exception
            ' Errors are logged rather than thrown, so the combo keeps any items added before the
            ' failure.
            AlmacenarERROR("Incidencia-12", ex.Message, "RellenarComboEscuelaUniversitaria", False)
        End Try
    End Sub

    Private Sub RellenarComboRGPD()
        cmbRGPD1.Items.Add("Acepta")
        cmbRGPD1.Items.Add("Rechaza")
    End Sub

#End Region

End Class

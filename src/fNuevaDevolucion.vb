' Looks up one remittance row by its numeric key, shows the payer's name from the colegiados or
' CLIENTES table, and on save adds a manual return row to the parent fDevoluciones grid and adds
' its amount to that form's total. Buscar fills the shared fields nreg, coleg, Concepto and
' vImporte and enables Button5 only when a row was found. guardar reads those same fields, so it
' depends on a successful Buscar having run first.
Imports System.Data.SqlClient

Public Class fNuevaDevolucion
    Dim nreg As Long
    Dim colegN As String
    Dim colegCP As String
    Dim colegD As String
    Dim colegPB As String
    Dim colegPR As String
    Dim coleg As String
    Dim Concepto As String
    Public fDevoluciones As fDevoluciones
    Dim vImporte As Double

    Private Sub fNuevaDevolucion_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Panel1.Location = New Point(4, 4)
            Height = 23
            Width = 101

        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fNuevaDevoluciones - fNuevaDevoluciones_Load", False)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        guardar()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs)
        Buscar()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Char = e.KeyChar
        ' Pressing Enter in the key box runs the same search as the search button.
        If key = (ChrW(Keys.Enter)) Then
            Buscar()
        End If
    End Sub

    Private Sub Buscar()
        Dim rs As New SqlCommand
        Dim dt As New DataTable
        Dim DRrs As DataRow

        Try
            ' Clearing nreg and coleg first means a search that finds nothing leaves nreg at 0, so
            ' Button5 stays disabled.
            nreg = 0
            coleg = Nothing
            Button5.Enabled = False
            If IsNumeric(TextBox1.Text) Then

                rs = New SqlCommand("SELECT * FROM REMESAS WHERE RCLAVE=@RCLAVE", cn)
                rs.Parameters.AddWithValue("@RCLAVE", TextBox1.Text)
                dt.Load(rs.ExecuteReader)
                ' Each matching row overwrites the fields, so if there are several rows the last
                ' one's values remain.
                For Each DRrs In dt.Rows
                    nreg = DRrs.Item("Rclave")
                    ' RORIGEN is checked before RCLIENTE. If neither is a positive number, coleg
                    ' stays Nothing.
                    If Not IsDBNull(DRrs.Item("RORIGEN")) AndAlso DRrs.Item("RORIGEN") > 0 Then
                        coleg = LanzarSQL_String("Select nombre from colegiados where ccolegiado=" & DRrs.Item("RORIGEN"), "cn")
                    ElseIf Not IsDBNull(DRrs.Item("RCLIENTE")) AndAlso DRrs.Item("RCLIENTE") > 0 Then
                        coleg = LanzarSQL_String("Select nombre from CLIENTES where cCLIENTE=" & DRrs.Item("RCLIENTE"), "cn")
                    End If
                    Concepto = DRrs.Item("RConcepto1")
                    vImporte = DRrs.Item("RIMPORTE")
                Next
                rs = Nothing
                dt = Nothing
                ' A row counts as found only when its key is above zero.
                If nreg > 0 Then
                    Label3.Text = "Se han encontrado coincidencias"
                    Label3.Visible = True
                    Button5.Enabled = True
                Else
                    Label3.Visible = True
                    Label3.Text = "No existen coincidencias"
                    Button5.Enabled = False
                End If

            Else
                Button5.Enabled = False
                MsgBox("Nº No valido")
            End If
        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fNuevaDevoluciones - Buscar", False)
        End Try
    End Sub

    Private Sub guardar()
        Dim texto As String
        Dim otraIncidencia As String
        Try
            ' If Concepto or the text box is blank, the variable stays Nothing, and the
            ' description becomes just "MANUAL: ".
            If Not Trim(Me.Concepto) = "" Then
                otraIncidencia = Me.Concepto
            End If
            If Not Trim(Me.tcolegiado63.Text) = "" Then
                texto = Me.tcolegiado63.Text
            End If
            Me.fDevoluciones.DataGridView1.Rows.Add(Me.nreg, coleg, otraIncidencia, "MANUAL: " & texto, Format(vImporte, "####0.00"))
            ' The amount is rounded to two decimals before it is parsed back, so the total matches
            ' the grid cell. For example, 7.129 becomes "7.13" and then 7.13.
            Me.fDevoluciones.actuImporte(Double.Parse(Format(vImporte, "####0.00")))
            Close()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-marta", ex.Message, "fNuevaDevoluciones - Guardar", False)
        End Try
    End Sub
End Class

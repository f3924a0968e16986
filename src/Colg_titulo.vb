Imports System.Data.SqlClient

''' <summary>
''' Registro del título de un colegiado: titulación, nº de registro del título y fecha de fin
''' de la titulación, guardados en COLEGIADOS.
''' </summary>
Public Class Colg_titulo

    ''' <summary>
    ''' Holds the colegiado id loaded by Mostrar. While it is still 0, cmdGuardar_Click does
    ''' nothing, so Mostrar must run with a numeric id before saving.
    ''' </summary>
    Dim L_ccolegiado As Long = 0

    Public Sub Mostrar(ByVal ccolegiado As String)
        ' A non-numeric id returns at once, leaving the fields and the previously loaded id
        ' unchanged.
        If Not IsNumeric(ccolegiado) Then Exit Sub
        L_ccolegiado = CLng(ccolegiado)
        Try
            Dim cmd As New SqlCommand("SELECT ccolegiadooficial, nombre, regtitulo, cfechafintitulacion0 FROM colegiados WHERE ccolegiado=@ccolegiado", cn)
            cmd.Parameters.AddWithValue("@ccolegiado", L_ccolegiado)
            Dim dt As New DataTable
            ' ExecuteReader does not open cn, so the connection must already be open.
            dt.Load(cmd.ExecuteReader())
            For Each row As DataRow In dt.Rows
                lblColegiado.Text = row("ccolegiadooficial").ToString & " - " & row("nombre").ToString
                txtRegTitulo.Text = row("regtitulo").ToString
                ' A NULL end date leaves whatever text the box already held.
                If Not IsDBNull(row("cfechafintitulacion0")) Then txtFechaTitulo.Text = Format(row("cfechafintitulacion0"), "dd/MM/yyyy")
            Next
            ' The degree text comes from f_TitulacionColegiado, and saving never writes it back.
            txtTitulacion.Text = f_TitulacionColegiado(L_ccolegiado, False)
        Catch ex As Exception
            ' A failed load is only logged, and the user sees no message.
            AlmacenarERROR("Incidencia-350", ex.Message, "Colg_titulo - Mostrar", False)
        End Try
    End Sub

    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
        If L_ccolegiado = 0 Then Exit Sub
        Try
            Dim cmd As New SqlCommand("UPDATE colegiados SET regtitulo=@regtitulo, cfechafintitulacion0=@fecha WHERE ccolegiado=@ccolegiado", cn)
            cmd.Parameters.AddWithValue("@regtitulo", Trim(txtRegTitulo.Text))
            Dim Fecha As Date
            ' Parsing uses es-ES, so day-first text in the same dd/MM/yyyy form Mostrar writes
            ' reads back correctly. Empty or unparseable text saves NULL and clears the stored
            ' date.
            If Date.TryParse(txtFechaTitulo.Text, System.Globalization.CultureInfo.GetCultureInfo("es-ES"), System.Globalization.DateTimeStyles.None, Fecha) Then
                cmd.Parameters.AddWithValue("@fecha", Fecha)
            Else
                cmd.Parameters.AddWithValue("@fecha", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@ccolegiado", L_ccolegiado)
            cmd.ExecuteNonQuery()
            ' The form closes only after the update succeeds. On failure it stays open and shows
            ' the message.
            Me.Close()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-350", ex.Message, "Colg_titulo - Guardar", False)
            MsgBox("¡¡¡ NO SE GUARDÓ EL REGISTRO ACTUAL !!!")
        End Try
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class

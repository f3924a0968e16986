Partial Class fcolegiados
    Inherits System.Windows.Forms.Form

    Private Sub AyudaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyudaToolStripMenuItem.Click, PictureBox1.Click, PictureBox2.Click, PictureBox3.Click, PictureBox4.Click, PictureBox5.Click, PictureBox6.Click, PictureBox7.Click
        System.Diagnostics.Process.Start("http://ayuda.example/a01-02-00-ventana-colegiado/")
    End Sub

    ' For an administrator: unlocks the fields that stay locked on an existing member.
    Private Sub EditarAdministradorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarAdministradorToolStripMenuItem.Click
        HabilitarTodoslosControles()
    End Sub

    ' As the search's INCLUIR: the NIF asked for is checked there and, if no member has it, a blank record opens.
    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        Dim nif As String = InputBox("CIF/NIF del nuevo colegiado: ", "Nuevo colegiado", "")
        funcionesGenerales.Abrir_Form_Busquedas_Colegiados()
        Public_form_fBusquedasColegiados.txtAnadir.Text = nif
        Public_form_fBusquedasColegiados.Button4.PerformClick()
    End Sub

    ' As the contract's Duplicar: the data on screen stay as a new member, without number and NIF, that Guardar stores.
    Private Sub DuplicarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicarToolStripMenuItem.Click
        If MsgBox("¿Desea duplicar el colegiado actual?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            EsNUEVO = True
            tcolegiado0.Text = ""
            tcolegiado1.Text = ""
            MDngalvaTordo.Text = ""
            HabilitarTodoslosControles()
            label.Text = "-------------- DUPLICANDO COLEGIADO -------------"
            label.Visible = True
        End If
    End Sub

#Region "Registro"
    ' As the Fundación items do: the member's entries in each register.
    Private Sub RegistroEntradasCOAATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroEntradasCOAATToolStripMenuItem.Click
        AbrirRegistro("Entrada", "RECColegiadoOficial")
    End Sub

    Private Sub RegistroSalidasCOAATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroSalidasCOAATToolStripMenuItem.Click
        AbrirRegistro("Salida", "RSCColegiadoOficial")
    End Sub

    Private Sub RegistroEntradasAGENCIAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroEntradasAGENCIAToolStripMenuItem.Click
        AbrirRegistro("Entrada Agencia", "RECColegiadoOficial")
    End Sub

    Private Sub RegistroSalidasAgenciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroSalidasAgenciaToolStripMenuItem.Click
        AbrirRegistro("Salida Agencia", "RSCColegiadoOficial")
    End Sub

    Private Sub AbrirRegistro(ByVal Tipo As String, ByVal Campo As String)
        Dim num_col As String = tcolegiado1.Text
        Dim f As New frm_registros_generales(Tipo, " WHERE " & Campo & "='" & Replace(num_col, "'", "''") & "'")
        f.TB_Ccolegiadooficial.Text = num_col
        f.Show()
    End Sub
#End Region

End Class

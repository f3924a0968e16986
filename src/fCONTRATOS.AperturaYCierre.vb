Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MostrarContrato/NuevoContrato run before Show, so the texts they put in the combos are kept
    ''' while the lists are filled.
    ''' </summary>
    Private Sub fCONTRATOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The four texts are read before the lists are filled and written back after them. A combo
        ' added to the refill calls must also be read here and restored with the others, or its
        ' text can be lost.
        Dim tProvincia As String = Provincia.Text
        Dim tEstado As String = cmbcEstadoDigital.Text
        Dim tVia As String = CnewVia.Text
        Dim tAutor As String = RefAutor.Text

        ' The visa-type boxes are shown where the college uses them, as in the internal contracts.
        Select Case UCase(variables.G_ProvinciaColegio)
            ' The name is upper-cased first, so the match ignores case. Baleares shows only CIT,
            ' and colleges not listed leave all three boxes as the designer set them.
            Case "CIUDAD REAL", "TENERIFE", "LA RIOJA"
                CIT.Visible = True
                CVCTP.Visible = True
                cchkvo.Visible = True
            Case "BALEARES"
                CIT.Visible = True
            Case "CUENCA", "BADAJOZ", "CORDOBA"
                CVCTP.Visible = True
                cchkvo.Visible = True
        End Select

        funcionesContratos.LlenarCombo_de_EstadoColegial(cmbcEstadoDigital)
        ' GROUP BY gives each province once, in alphabetical order.
        funcionesGenerales.RellenarCombo("Select Provincia from PUEBLOS group by Provincia order by provincia", Provincia, "cn")
        funcionesGenerales.RellenarCombo_Via(CnewVia)
        funcionesGenerales.RellenarCombo_Autor(RefAutor)
        Provincia.Text = tProvincia
        cmbcEstadoDigital.Text = tEstado
        CnewVia.Text = tVia
        RefAutor.Text = tAutor

        ToolTip1.SetToolTip(PictureBox1, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox2, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox3, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox4, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox5, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox6, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(PictureBox7, "Clic aquí para ver ayuda de esta sección")
        ToolTip1.SetToolTip(CVCTP, "Visado Voluntario")
        ToolTip1.SetToolTip(cchkvo, "Visado Obligatorio")

        ' The setup above is no change made by the user.
        L_Modificacion = False
        cmdGuardar.Enabled = False
    End Sub

    Private Sub fCONTRATOS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, not only the first, so the row colours are worked out
        ' again each time the form regains focus.
        pintar_Grid()
    End Sub

    ''' <summary>
    ''' Locks the contract while it is open; FormClosed removes the lock.
    ''' </summary>
    Private Sub fCONTRATOS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = Nothing
        Try
            ' The lock row carries both keys. The check on opening looks it up by cbCodExpediente,
            ' while DesbloquearContrato deletes it by ncontratobloqueado.
            sql = "INSERT INTO CONTRATOS_BLOQUEO (ncontratobloqueado,usuario,cbCodExpediente) values (@ncontrato,@usuario,@codExpediente)"
            cmd.Connection = cn
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@ncontrato", L_ncontrato)
            ' Nothing is sent as an empty string so each parameter has a value.
            cmd.Parameters.AddWithValue("@usuario", If(variables.G_Usuario_Nombre, ""))
            cmd.Parameters.AddWithValue("@codExpediente", If(L_codExpediente, ""))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed insert is only logged, and the form stays open without a lock row.
            funcionesGenerales.AlmacenarERROR("Incidencia-199-1", sql & " " & ex.Message, "fCONTRATOS_Shown", False)
        End Try
    End Sub

    Private Sub fCONTRATOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Every way of closing reaches this handler, so the lock is removed whether the form
        ' closes through Salir, a menu or the window itself.
        DesbloquearContrato()
    End Sub

End Class

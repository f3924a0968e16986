' Sets up the invoice-editing form: loading fills the payment-method combo and shows Panel1 only
' for Alicante, activation focuses the total field, and closing disposes the form.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class econ_ModificarFactura
    Inherits System.Windows.Forms.Form

    Private Sub econ_ModificarFactura_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        TEXTTOTAL.Focus()
    End Sub

    Private Sub econ_ModificarFactura_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()

    End Sub


    Private Sub econ_ModificarFactura_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' UCase makes the match case-insensitive; for any other value, Panel1 keeps its designer
        ' visibility.
        Select Case UCase(G_ProvinciaColegio)
            Case "ALICANTE"
                Panel1.Visible = True
        End Select

        ' Payment methods come sorted ascending by formapago.
        RellenarCombo("Select formapago from _adm_formaspago order by formapago", cmbNuevaFormaPago, "cn")

    End Sub

End Class

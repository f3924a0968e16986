' Wires this form's print menu items and a few controls to document generators. Each handler reads
' the selected member's values from the form's text boxes and options, and sometimes asks for
' extra input. It then hands them to a routine such as CartaTraslado_v1 or Certificado_SRC_Word,
' or opens a secondary form preloaded with them.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math

Imports System
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web.Mail

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    Private Sub CertificadoTrasladoExpedienteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadoTrasladoExpedienteToolStripMenuItem.Click
        Dim id_colegiado As String
        Dim String_Colegio As String
        Dim bMusaat As Boolean
        Dim String_observaciones As String
        id_colegiado = tcolegiado1.Text
        ' The checkbox state is copied into a Boolean so the letter routine receives a plain flag
        ' rather than the control.
        If CMusaat.Checked = True Then
            bMusaat = True
        Else
            bMusaat = False
        End If

        String_Colegio = InputBox("Colegio de: ", "Traslado de Expediente", "")
        ' InputBox returns an empty string both for blank input and for Cancel, so either one
        ' stops generation and shows the error message.
        If String_Colegio <> "" Then
            ' Observations are optional, so a blank or cancelled answer is still passed on and the
            ' letter is still produced.
            String_observaciones = InputBox("Observaciones: ", "Traslado de Expediente", "")

            CartaTraslado_v1(String_Colegio, id_colegiado, String_observaciones, bMusaat)
        Else
            MsgBox("No se ha generado el documento." + vbCrLf + "Debes introducir el colegio de traslado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Traslado de Expediente")
        End If
    End Sub

    Private Sub cboAcreditado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAcreditado.SelectedIndexChanged

    End Sub


    Private Sub CertificadoTrasladoExpedienteWordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadoTrasladoExpedienteWordToolStripMenuItem.Click

        ImprimirCertificadoTrasladoExpedienteGR()
    End Sub

    Private Sub labelEmail2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelEmail2.Click
        Dim emailForm As New email()

        emailForm.MdiParent = FORM_PRINCIPAL
        ' The recipient field is prefilled from the tweb text box, so the email form opens
        ' addressed to whatever that box currently holds.
        emailForm.txtPara.Text = tweb.Text
        emailForm.Show()
    End Sub

    Private Sub Label81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label81.Click

    End Sub

    Private Sub gridPREMAAT_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPREMAAT.CellContentClick

    End Sub

    Private Sub CertificadoDeExpedientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadoDeExpedientesToolStripMenuItem.Click
        Dim CCP As New Certificados_Contratos


        ' The start date defaults to 1 January of the server's year, built as "01/01/" plus the
        ' year and converted implicitly to a date.
        CCP.DTPincio.Value = "01/01/" & Year(G_FechaServidor_S)
        If IsDate(tcolegiado53.Text) = True Then
            CCP.DTPincio.Text = tcolegiado53.Text
        End If
        ' Assigned after the tcolegiado53 check, so a valid first-registration date overrides both
        ' the default and that field.
        If IsDate(cFechaPrimeraColegiacion.Text) = True Then
            CCP.DTPincio.Text = cFechaPrimeraColegiacion.Text
        End If
        CCP.mostrarcolegiado(tcolegiado1.Text, tcolegiado2.Text)
        ' Shown modally, so this handler waits until the certificate form closes.
        CCP.ShowDialog()
    End Sub

    Private Sub CertificadoSRCWordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadoSRCWordToolStripMenuItem.Click
        Dim TipoDoc As String
        TipoDoc = G_ProvinciaColegio_Prefijo
        ' Only the "AL" prefix asks separately for a certificate and a report, and either, both or
        ' neither may be printed; any other prefix makes one call with an empty type.
        If TipoDoc = "AL" Then
            If MsgBox("¿Desea imprimir el CERTIFICADO?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then Certificado_SRC_Word("CERTIFICADO")
            If MsgBox("¿Desea imprimir el INFORME?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then Certificado_SRC_Word("INFORME")
        Else
            Certificado_SRC_Word("")
        End If
    End Sub

    Private Sub HojaDeEncargoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HojaDeEncargoToolStripMenuItem.Click
        ImprimirCertificadoColegiadoGR()
    End Sub

    Private Sub CertificadoSRCDortenoWordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadoSRCDortenoWordToolStripMenuItem.Click
        CertificadoSRCDortenoWord()
    End Sub

End Class

Imports System.Data.SqlClient

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Abre los datos del seguro SRC de Catalana Occidente (Dorteno) del colegiado actual.
    ''' </summary>
    Private Sub AbrirFormDorteno()
        ' tcolegiado0 holds the internal record code. Almacenar fills it in after a successful
        ' save, so an empty value means the record has never been saved and there is no key to
        ' load the insurance data from.
        If Trim(tcolegiado0.Text) = "" Then
            MsgBox("¡Atención! debe guardar primero los datos del colegiado", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim f As New Colg_Dorteno
        f.FormOrigenColegiado = Me
        ' The dialog opens only when Cargardatos reports success for the internal code and the
        ' official member number; otherwise nothing is shown from here.
        If f.Cargardatos(CLng(tcolegiado0.Text), tcolegiado1.Text) Then f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Escribe un texto en un marcador de la plantilla si el marcador existe.
    ''' </summary>
    Private Sub PonerMarcadorWord(ByVal wrdDocumento As Object, ByVal Marcador As String, ByVal Texto As String)
        ' Empty text leaves the bookmark untouched, so the template's own placeholder remains. A
        ' bookmark the template lacks is skipped instead of raising an error, and because the
        ' document is a late-bound Word object these calls are resolved at run time.
        If Texto <> "" Then
            If wrdDocumento.Bookmarks.Exists(Marcador) = True Then wrdDocumento.Bookmarks.Item(Marcador).Range.Text = Texto
        End If
    End Sub

    ''' <summary>
    ''' Certificado (o informe, Tipo "INFORME") del seguro de responsabilidad civil del colegiado
    ''' en Word, desde la plantilla certificado_src[_TIPO]_v1.docx de G_PathReportsNET.
    ''' </summary>
    Private Sub Certificado_SRC_Word(ByVal Tipo As String)
        Dim sPlantilla As String = "certificado_src_v1.docx"
        Dim sFichero As String
        Dim wrdAplicacion, wrdDocumento As Object
        ' A type selects a template variant written in lower case, e.g. Tipo "INFORME" gives
        ' certificado_src_informe_v1.docx; an empty type keeps the default name.
        If Tipo <> "" Then sPlantilla = "certificado_src_" & Tipo.ToLower & "_v1.docx"
        Try
            ' The template is copied to a fresh temporary .docx and only the copy is opened and
            ' filled, so the shared template in G_PathReportsNET is never modified.
            sFichero = funcionesGenerales.NuevoFicheroTemporal("docx")
            FileCopy(G_PathReportsNET & sPlantilla, sFichero)

            ' Each call starts its own Word instance through COM, which requires Word to be
            ' installed on the machine.
            wrdAplicacion = CreateObject("Word.Application")
            wrdDocumento = wrdAplicacion.Documents.open(sFichero)

            PonerMarcadorWord(wrdDocumento, "nombre", tcolegiado2.Text)
            PonerMarcadorWord(wrdDocumento, "dni", MDngalvaTordo.Text)
            PonerMarcadorWord(wrdDocumento, "ncolegiado", tcolegiado1.Text)
            PonerMarcadorWord(wrdDocumento, "compania", cmbMUSAATPLUS.Text)
            PonerMarcadorWord(wrdDocumento, "poliza", tcolegiado34.Text)
            PonerMarcadorWord(wrdDocumento, "nmusaat", tcolegiado32.Text)
            PonerMarcadorWord(wrdDocumento, "cobertura", cboPrimaComplementaria.Text)
            PonerMarcadorWord(wrdDocumento, "fechaefecto", txtfechaefectosrc.Text)
            PonerMarcadorWord(wrdDocumento, "fechabaja", txtfechabajasrc.Text)
            PonerMarcadorWord(wrdDocumento, "colegio", G_NombreColegio)
            PonerMarcadorWord(wrdDocumento, "poblacioncolegio", G_PoblacionColegio)
            PonerMarcadorWord(wrdDocumento, "fecha", G_FechaServidor_S_larga)

            ' Saving, closing and quitting come before Process.Start so Word releases the file and
            ' no hidden instance stays running; the user then sees the filled copy in whatever
            ' program is associated with .docx.
            wrdDocumento.SaveAs()
            wrdDocumento.close()
            wrdAplicacion.quit()
            Process.Start(sFichero)
        Catch ex As Exception
            ' The message names the template whatever step failed, and the actual cause is kept
            ' only through AlmacenarERROR.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & sPlantilla)
            AlmacenarERROR("Incidencia-428", ex.Message, "fcolegiados - Certificado_SRC_Word", False)
            ' Closing Word is attempted in its own Try so a failure while cleaning up cannot raise
            ' a second exception out of the handler.
            Try
                CerrarWord(wrdAplicacion)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Certificado de traslado de expediente en Word (plantilla
    ''' certificado_traslado_expediente_v1.docx), con el colegio de destino y las observaciones
    ''' que se piden como en la versión PDF.
    ''' </summary>
    Private Sub ImprimirCertificadoTrasladoExpedienteGR()
        Dim sPlantilla As String = "certificado_traslado_expediente_v1.docx"
        Dim sFichero As String
        Dim wrdAplicacion, wrdDocumento As Object
        Dim String_Colegio, String_observaciones As String

        ' InputBox returns an empty string on Cancel, so cancelling and leaving the field blank
        ' both stop here before any file is created.
        String_Colegio = InputBox("Colegio de: ", "Traslado de Expediente", "")
        If String_Colegio = "" Then
            MsgBox("No se ha generado el documento." + vbCrLf + "Debes introducir el colegio de traslado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Traslado de Expediente")
            Exit Sub
        End If
        ' Observations are optional, and blank text leaves the template's observaciones bookmark
        ' as it is.
        String_observaciones = InputBox("Observaciones: ", "Traslado de Expediente", "")
        Try
            sFichero = funcionesGenerales.NuevoFicheroTemporal("docx")
            FileCopy(G_PathReportsNET & sPlantilla, sFichero)

            wrdAplicacion = CreateObject("Word.Application")
            wrdDocumento = wrdAplicacion.Documents.open(sFichero)

            PonerMarcadorWord(wrdDocumento, "nombre", tcolegiado2.Text)
            PonerMarcadorWord(wrdDocumento, "dni", MDngalvaTordo.Text)
            PonerMarcadorWord(wrdDocumento, "ncolegiado", tcolegiado1.Text)
            PonerMarcadorWord(wrdDocumento, "fechacolegiacion", tcolegiado53.Text)
            PonerMarcadorWord(wrdDocumento, "situacion", cmbcSituacion.Text)
            PonerMarcadorWord(wrdDocumento, "titulacion", txtTitulacion.Text)
            ' This bookmark always receives "Sí" or "No", so unlike the other fields it is never
            ' left with the template text.
            PonerMarcadorWord(wrdDocumento, "musaat", IIf(CMusaat.Checked, "Sí", "No"))
            PonerMarcadorWord(wrdDocumento, "colegiodestino", String_Colegio)
            PonerMarcadorWord(wrdDocumento, "observaciones", String_observaciones)
            PonerMarcadorWord(wrdDocumento, "colegio", G_NombreColegio)
            PonerMarcadorWord(wrdDocumento, "fecha", G_FechaServidor_S_larga)

            wrdDocumento.SaveAs()
            wrdDocumento.close()
            wrdAplicacion.quit()
            Process.Start(sFichero)
        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & sPlantilla)
            AlmacenarERROR("Incidencia-428", ex.Message, "fcolegiados - ImprimirCertificadoTrasladoExpedienteGR", False)
            Try
                CerrarWord(wrdAplicacion)
            Catch
            End Try
        End Try
    End Sub

End Class

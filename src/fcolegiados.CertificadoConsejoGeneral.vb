' Fills a Word certificate template with the member data shown on this form, then opens the
' finished document. The click handler copies the template to a new temporary .docx file and
' starts Word through late-bound COM. It writes text-box values into named bookmarks, then reads
' the member's rows from the colegiados table to pick a graduation year and a school. Finally it
' saves the copy, quits Word and opens the file with its associated program. An exception shows a
' message naming the template path, logs it and tries to close Word.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math


Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    Private Sub CertificadoConsejoGeneraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificadoConsejoGeneraToolStripMenuItem.Click
        Dim sSQL As String
        Dim cmd As SqlCommand
        Dim drVisado As DataRow
        Dim lYear, lContador As Integer
        Dim dtLecturaVisado As DataTable
        Dim sFicheroRemesa, sCadena, sCadena1, sTituulacion As String
        Dim bEsFechaCorrecta, bEscuelaAsignada As Boolean
        Dim wrdAplicacion, wrdDocumento As Object
        Try
            ' The template is copied to a new temporary name, so every run edits its own copy and
            ' the template itself stays unchanged.
            sFicheroRemesa = funcionesGenerales.NuevoFicheroTemporal("docx")
            sCadena1 = "" : sCadena = ""
            sTituulacion = ""
            ' Both flags start True and drop to False once their value is found, so only the first
            ' match found by the loops below is kept.
            bEsFechaCorrecta = True : bEscuelaAsignada = True
            dtLecturaVisado = New DataTable
            'Copio el documento con nombre unico
            FileCopy(G_PathReportsNET & "certificado_consejo_general_v1.docx", sFicheroRemesa)

            ' Inicializamos WORD
            wrdAplicacion = CreateObject("Word.Application")
            ' Word is held in Object variables, so members such as open, SaveAs and quit are
            ' resolved only at run time.
            wrdDocumento = wrdAplicacion.Documents.open(sFicheroRemesa)

            ' The first name and the surnames are both derived from this one text box; the surname
            ' bookmark keeps its template text when no surnames are derived.
            If tcolegiado2.Text <> "" Then
                ' Setting Range.Text replaces the bookmark's range; checking Exists first lets a
                ' template without that bookmark be filled without error.
                If wrdDocumento.Bookmarks.Exists("nombre") = True Then wrdDocumento.Bookmarks.Item("nombre").Range.Text = funcionesAgentes.SacarNombre(tcolegiado2.Text)

                If wrdDocumento.Bookmarks.Exists("apellido1") = True Then
                    If funcionesAgentes.SacarApellidos(tcolegiado2.Text) <> "" Then wrdDocumento.Bookmarks.Item("apellido1").Range.Text = funcionesAgentes.SacarApellidos(tcolegiado2.Text)
                End If
            End If
            If wrdDocumento.Bookmarks.Exists("dni") = True Then
                ' An empty field leaves the template's own text at this bookmark.
                If MDngalvaTordo.Text <> "" Then wrdDocumento.Bookmarks.Item("dni").Range.Text = MDngalvaTordo.Text
            End If
            If wrdDocumento.Bookmarks.Exists("fechaNacimiento") = True Then
                If tcolegiado17.Text <> "" Then wrdDocumento.Bookmarks.Item("fechaNacimiento").Range.Text = tcolegiado17.Text
            End If

            If tcolegiado3.Text <> "" Then
                'Texto Modificado para la nueva direccion
                If wrdDocumento.Bookmarks.Exists("direccion") = True Then wrdDocumento.Bookmarks.Item("direccion").Range.Text = tcolegiado3.Text
                ' The address goes to two bookmarks so the same value appears in two places of the
                ' certificate.
                If wrdDocumento.Bookmarks.Exists("direccion2") = True Then wrdDocumento.Bookmarks.Item("direccion2").Range.Text = tcolegiado3.Text
            End If
            If Cbpoblacion1.Text <> "" Then
                If wrdDocumento.Bookmarks.Exists("poblacion") = True Then wrdDocumento.Bookmarks.Item("poblacion").Range.Text = Cbpoblacion1.Text
                If wrdDocumento.Bookmarks.Exists("poblacion2") = True Then wrdDocumento.Bookmarks.Item("poblacion2").Range.Text = Cbpoblacion1.Text
            End If
            If CboProvincia_Principal.Text <> "" Then
                If wrdDocumento.Bookmarks.Exists("provincia") = True Then wrdDocumento.Bookmarks.Item("provincia").Range.Text = CboProvincia_Principal.Text
                If wrdDocumento.Bookmarks.Exists("provincia2") = True Then wrdDocumento.Bookmarks.Item("provincia2").Range.Text = CboProvincia_Principal.Text
            End If
            If cbocp1.Text <> "" Then
                wrdDocumento.Bookmarks.Item("codP").Range.Text = cbocp1.Text
            End If
            If tcolegiado8.Text <> "" Then
                'Texto Modificado para la nueva direccion
                If wrdDocumento.Bookmarks.Exists("telefono") = True Then wrdDocumento.Bookmarks.Item("telefono").Range.Text = tcolegiado8.Text
                If wrdDocumento.Bookmarks.Exists("telefono2") = True Then wrdDocumento.Bookmarks.Item("telefono2").Range.Text = tcolegiado8.Text
            End If
            If wrdDocumento.Bookmarks.Exists("email") = True Then
                If tcolegiado12.Text <> "" Then wrdDocumento.Bookmarks.Item("email").Range.Text = tcolegiado12.Text
            End If
            'FAX00003.... 22/01/2010
            If wrdDocumento.Bookmarks.Exists("fax") = True Then
                If tcolegiado11.Text <> "" Then wrdDocumento.Bookmarks.Item("fax").Range.Text = tcolegiado11.Text
            End If
            'Recupreramos las titulaciones
            sTituulacion = funcionesGenerales.f_TitulacionColegiado(funcionesGenerales.LanzarSQL_Long("SELECT ccolegiado FROM COLEGIADOS WHERE CColegiadoOficial='" & Replace(tcolegiado1.Text, "'", "''") & "'", "cn"), True)

            ' The degree text comes from the internal ccolegiado looked up by the official number,
            ' and it is written in upper case.
            If wrdDocumento.Bookmarks.Exists("titulacion") = True Then
                If sTituulacion <> "" Then wrdDocumento.Bookmarks.Item("titulacion").Range.Text = sTituulacion.ToUpper
            End If

            ' The official number is passed as a parameter, so quotes in the text box need no
            ' escaping here.
            sSQL = "SELECT * FROM colegiados WHERE CColegiadoOficial=@CColegiadoOficial"
            cmd = New SqlClient.SqlCommand(sSQL, cn)
            cmd.Parameters.AddWithValue("@CColegiadoOficial", tcolegiado1.Text)
            dtLecturaVisado = New DataTable
            dtLecturaVisado.Load(cmd.ExecuteReader)
            dtLecturaVisado.TableName = "TABLALECTURA"

            ' The flags are not reset between rows, so the year comes from the first valid date
            ' scanning slots 1 to 9 of the first row, then the later rows; for example, if
            ' vufechatitulacion1 is null and vufechatitulacion2 holds 30/06/2005, sCadena becomes
            ' "2005" and later slots are ignored.
            For Each drVisado In dtLecturaVisado.Rows
                'Recuperamos el anio y escuela del visado para el titulo
                For lContador = 1 To 9
                    If bEsFechaCorrecta = True Then
                        If IsDBNull(drVisado("vufechatitulacion" & lContador.ToString)) = False Then
                            If IsDate(drVisado("vufechatitulacion" & lContador.ToString)) = True Then
                                lYear = Year(drVisado("vufechatitulacion" & lContador.ToString))
                                sCadena = lYear.ToString
                                bEsFechaCorrecta = False
                            End If
                        End If
                    End If
                    If bEscuelaAsignada = True Then
                        If IsDBNull(drVisado("Escuela0" & lContador.ToString)) = False Then
                            ' The DBNull check must come first, because comparing DBNull with ""
                            ' would throw.
                            If drVisado("Escuela0" & lContador.ToString) <> "" Then
                                sCadena1 = drVisado("Escuela0" & lContador.ToString).ToString.ToUpper
                                bEscuelaAsignada = False
                            End If
                        End If
                    End If
                Next
            Next
            'Buscamos la titulaciíon en los bookmarks
            If wrdDocumento.Bookmarks.Exists("anioFinTitulo") = True Then
                ' With no valid date or school found, these bookmarks keep the template's text.
                If sCadena <> "" Then wrdDocumento.Bookmarks.Item("anioFinTitulo").Range.Text = sCadena
            End If
            If wrdDocumento.Bookmarks.Exists("escuelaTitulo") = True Then
                If sCadena1 <> "" Then wrdDocumento.Bookmarks.Item("escuelaTitulo").Range.Text = sCadena1
            End If

            dtLecturaVisado = Nothing
            cmd = Nothing

            ' SaveAs without arguments saves under the document's current path, which is the
            ' temporary copy.
            wrdDocumento.SaveAs()
            wrdDocumento.close()
            ' Word is closed before the file is opened, so the shell opens a document that Word no
            ' longer holds open.
            wrdAplicacion.quit()
            Process.Start(sFicheroRemesa)

        Catch ex As Exception
            ' The message names the template even when the failure happened in a later step.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "certificado_consejo_general_v1.docx")
            AlmacenarERROR("Incidencia-428", ex.Message, "fcolegiados - Imprimir_Certificado_Consejo_General", False)
            Try
                ' Word may never have been started if the failure came earlier; the empty inner
                ' Catch keeps any cleanup error from escaping.
                CerrarWord(wrdAplicacion)
            Catch
            End Try
        End Try
    End Sub


End Class

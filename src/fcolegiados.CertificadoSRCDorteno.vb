' Builds a civil-liability certificate for the selected member by opening a Word template through
' late-bound COM automation. It fills the template's bookmarks from form controls, global settings
' and one database lookup, then shows the document to the user. The same partial form also holds
' handlers that require pending edits to be saved before the incompatibility or disqualification
' dialog opens, a handler that toggles the insurer panel, and one that routes the PREMAAT
' certificate by province prefix. Word is made visible only after every bookmark is written; any
' failure closes the Word instance instead.
Imports System.Data.SqlClient

Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

#Region "Impresion"

    Private Sub CertificadoSRCDortenoWord(Optional ByVal tipo As String = "")
        ' All three checks run, and each failure overwrites the message, so only the last failing
        ' one is shown: an inactive member with no insurer ticked sees the BAJA message, not the
        ' others.
        Dim DP_Correcto As Boolean = True
        Dim DP_msgError As String = ""
        If UCase(cmbMUSAATPLUS.Text) = "CATALANA OCCIDENTE" Then
        Else
            DP_Correcto = False
            DP_msgError = "El colegiado no pertenece a CATALANA OCCIDENTE"
        End If
        If CMusaat.Checked = False Then
            DP_Correcto = False
            DP_msgError = "El colegiado no tiene activa ninguna compañia SRC"
        End If
        If OSituacion0.Checked = False Then
            DP_Correcto = False
            DP_msgError = "El colegiado está en situación de BAJA"
        End If
        If DP_Correcto = False Then
            MsgBox(DP_msgError, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Declared outside the Try so that the Catch can pass the Word instance to CerrarWord when
        ' any later step fails.
        Dim app As Object = Nothing
        Try
            Dim doc As Object
            Dim DP_Texto_encabezado As String = ""
            Dim DP_Texto_Tipo As String = ""
            Dim DP_Texto_Texto1 As String = ""
            Dim DP_Texto_firma As String = ""
            Dim DP_Texto_modalidad As String = ""
            app = CreateObject("Word.Application")
            ' Documents.Add creates a new document based on the template file rather than opening
            ' the file itself, so the template on disk is not modified.
            doc = app.Documents.Add(G_PathReportsNET & "certificadoDorteno.docx")

            ' Only the "AL" prefix fills the header, type, text and signature bookmarks; for any
            ' other prefix they keep whatever the template holds. Under "AL", a tipo other than
            ' CERTIFICADO or INFORME writes empty strings into those four bookmarks.
            Select Case G_ProvinciaColegio_Prefijo
                Case "AL"
                    Select Case tipo
                        Case "CERTIFICADO"
                            DP_Texto_encabezado = "Dª. MARÍA GARCÍA LÓPEZ, SECRETARIA DE LA JUNTA DE GOBIERNO DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE VALDEMORA, DEL QUE ES PRESIDENTE DON JOSÉ FERNÁNDEZ DÍAZ"
                            DP_Texto_Tipo = "C E R T I F I C A:"
                            DP_Texto_Texto1 = "la presente certificación"
                            DP_Texto_firma = "Vº Bº:" & vbCrLf & vbCrLf & vbCrLf & "Dª. MARÍA GARCÍA LÓPEZ" & vbCrLf & "SECRETARIA"
                        Case "INFORME"
                            DP_Texto_encabezado = "D. ANTONIO PÉREZ GÓMEZ, EN CALIDAD DE JEFE DE ADMINISTRACION DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE VALDEMORA, DEL QUE ES PRESIDENTE DON JOSÉ FERNÁNDEZ DÍAZ"
                            DP_Texto_Tipo = "I N F O R M A:"
                            DP_Texto_Texto1 = "el presente informe"
                            DP_Texto_firma = "FDO.:" & vbCrLf & vbCrLf & vbCrLf & "D. ANTONIO PÉREZ GÓMEZ" & vbCrLf & "JEFE DE ADMINISTRACION"
                    End Select
                    doc.Bookmarks.Item("encabezado").Range.Text = DP_Texto_encabezado
                    doc.Bookmarks.Item("tipo").Range.Text = DP_Texto_Tipo
                    doc.Bookmarks.Item("texto1").Range.Text = DP_Texto_Texto1
                    doc.Bookmarks.Item("firma").Range.Text = DP_Texto_firma
            End Select


            ' The header and type variables are reused here to hold the first name and surnames,
            ' and again below to hold policy and coverage. That is why they are cleared before the
            ' query.
            DP_Texto_encabezado = SacarNombre(tcolegiado2.Text)
            DP_Texto_Tipo = SacarApellidos(tcolegiado2.Text)

            ' If Osexo1 is checked, the feminine title and wording are used; otherwise the
            ' masculine ones. For example, member number 1234 gives "de la Colegiada Nº 1234" or
            ' "del Colegiado Nº 1234".
            If Osexo1.Checked = True Then
                DP_Texto_Texto1 = "Dña. "
                doc.Bookmarks.Item("ColegiadoNum").Range.Text = "de la Colegiada Nº " & tcolegiado1.Text
            Else
                DP_Texto_Texto1 = "D. "
                doc.Bookmarks.Item("ColegiadoNum").Range.Text = "del Colegiado Nº " & tcolegiado1.Text
            End If

            DP_Texto_Texto1 = DP_Texto_Texto1 & DP_Texto_encabezado & " " & DP_Texto_Tipo
            doc.Bookmarks.Item("Colegiado").Range.Text = DP_Texto_Texto1

            doc.Bookmarks.Item("Mutua").Range.Text = "CATALANA OCCIDENTE"
            ' Cleared so that, when the query returns no rows or only nulls, the policy and
            ' coverage bookmarks are written empty instead of with the member's name parts.
            DP_Texto_encabezado = ""
            DP_Texto_Tipo = ""
            Try
                Dim comando As SqlCommand
                comando = New SqlCommand("Select * from colegiados_dorteno where ccolegiado=@ccolegiado", cn)
                comando.Parameters.AddWithValue("@ccolegiado", tcolegiado0.Text)
                Dim DP_DATAtable As DataTable
                DP_DATAtable = New DataTable
                DP_DATAtable.Load(comando.ExecuteReader)
                Dim DP_Columna As DataRow
                ' With several rows, each non-null column overwrites the previous value, so the
                ' last row read wins for each column. For example, a tramo value of " b " becomes
                ' "TRAMO B".
                For Each DP_Columna In DP_DATAtable.Rows
                    If IsDBNull(DP_Columna.Item("zur_tram")) = False Then
                        DP_Texto_modalidad = "TRAMO " & UCase(Trim(DP_Columna.Item("zur_tram")))
                    End If
                    If IsDBNull(DP_Columna.Item("zur_POL")) = False Then
                        DP_Texto_encabezado = UCase(Trim(DP_Columna.Item("zur_POL")))
                    End If
                    If IsDBNull(DP_Columna.Item("zur_COB")) = False Then
                        DP_Texto_Tipo = UCase(Trim(DP_Columna.Item("zur_COB")))
                    End If
                Next
                DP_DATAtable = Nothing
                comando = Nothing
                cmbEscuelaUniversitaria.DropDownWidth = 600
            Catch ex As Exception
                AlmacenarERROR("Incidencia-321-2", ex.Message, "fcolegiados - CertificadoSRCDortenoWord", False)
                ' Rethrowing after logging sends control to the outer Catch, which closes Word and
                ' shows the file message, so a query failure is logged twice under two incident
                ' codes.
                Throw
            End Try


            doc.Bookmarks.Item("Modalidad").Range.Text = DP_Texto_modalidad
            doc.Bookmarks.Item("Poliza").Range.Text = DP_Texto_encabezado
            doc.Bookmarks.Item("Garantia").Range.Text = DP_Texto_Tipo
            doc.Bookmarks.Item("Provincia").Range.Text = variables.G_PoblacionColegio
            doc.Bookmarks.Item("Fecha").Range.Text = variables.G_FechaServidor_S_larga
            ' Reached only when every bookmark write succeeded; a bookmark name absent from the
            ' template throws and lands in the outer Catch.
            app.Visible = True
        Catch ex As Exception
            CerrarWord(app)
            ' This message appears for any failure in the block, including query errors, not only
            ' an unreadable template.
            MsgBox("No puede abrirse el fichero: " & variables.G_PathReportsNET & "certificadoDORTENO.docx")
            AlmacenarERROR("Incidencia-231", ex.Message, "fcolegiados - ImprimirCertificadoSRC", False)
        End Try
    End Sub


#End Region

#Region "Comprobaciones MUTUAS"
    Private Sub cmd_Incom_Activo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Incom_Activo.Click
        Dim DP_Correcto As Boolean = True
        ' Nothing happens unless the checkbox is ticked. With unsaved edits, choosing Cancel or a
        ' failed Almacenar stops before the dialog opens.
        If Incom_Activo.Checked = True Then
            If Modificacion = True Then
                If MsgBoxResult.Ok = MsgBox("Se produjo una modificación en la ficha actual" & vbCrLf & "¿Desea guardar cambios antes de seguir?", MsgBoxStyle.OkCancel) Then
                    If Almacenar() = False Then DP_Correcto = False
                Else
                    DP_Correcto = False
                End If
            End If

            If DP_Correcto = True Then
                Inhab_Incom.L_Tipo = "Incompatibilidad"
                ' CLng raises an exception if the member code text is empty or not numeric.
                Inhab_Incom.L_ccolegiado = CLng(tcolegiado0.Text)
                Inhab_Incom.ShowDialog()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same flow as the incompatibility handler; the only difference is the L_Tipo value passed to
    ''' the shared dialog.
    ''' </summary>
    Private Sub cmd_Inhab_Activo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Inhab_Activo.Click
        Dim DP_Correcto As Boolean = True
        If Inhab_Activo.Checked = True Then
            If Modificacion = True Then
                If MsgBoxResult.Ok = MsgBox("Se produjo una modificación en la ficha actual" & vbCrLf & "¿Desea guardar cambios antes de seguir?", MsgBoxStyle.OkCancel) Then
                    If Almacenar() = False Then DP_Correcto = False
                Else
                    DP_Correcto = False
                End If
            End If
            If DP_Correcto = True Then
                Inhab_Incom.L_Tipo = "Inhabilitacion"
                Inhab_Incom.L_ccolegiado = CLng(tcolegiado0.Text)
                Inhab_Incom.ShowDialog()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Wired to both the button and the menu item, so either one opens the same form.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click, DortenoToolStripMenuItem.Click
        AbrirFormDorteno()
    End Sub

    Private Sub cmbMUSAATPLUS_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMUSAATPLUS.SelectedValueChanged
        ' UCase makes the comparison case-insensitive, so "dorteno" also shows the panel.
        If UCase(cmbMUSAATPLUS.Text) = "DORTENO" Then
            pnlSRCDorteno.Visible = True
        Else
            pnlSRCDorteno.Visible = False
        End If
    End Sub

    Private Sub CertificadoPREMAATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadoPREMAATToolStripMenuItem.Click
        ' For "AL" the two prompts are independent, so the user can produce the certificate, the
        ' report, both or neither; other prefixes call it with an empty type.
        Select Case G_ProvinciaColegio_Prefijo
            Case "AL"
                If MsgBox("¿Desea imprimir el CERTIFICADO?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    Certificado_PREMAAT("CERTIFICADO")
                End If
                If MsgBox("¿Desea imprimir el INFORME?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    Certificado_PREMAAT("INFORME")
                End If
            Case Else
                Certificado_PREMAAT("")
        End Select
    End Sub

#End Region

End Class

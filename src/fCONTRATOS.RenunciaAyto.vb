' Builds a council notice, either a renunciation or a stoppage of works, by copying a Word
' template to the given folder and filling its bookmarks with data from this contract form. Word
' is driven through late-bound automation. Each bookmark's range is replaced with text built from
' the form: council address, surveyors with their professional title, site, promoters, file code
' and a footer that depends on the college prefix. Each surveyor's title and sex are read row by
' row from the colegiados table over the form's connection cn. The function returns True on
' success; on any exception it logs the error, closes Word and returns False.
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rutafichero is a folder prefix, and the template file name is appended to it. The result
    ''' starts as True and is set to False only in the Catch block.
    ''' </summary>
    Private Function ImprimirRenunciaAyto(ByVal rutafichero As String, Optional ByVal documento As String = "RENUNCIA") As Boolean
        ImprimirRenunciaAyto = True
        Dim wrdApp As Object = Nothing

        Try
            ' UCase makes this choice case-insensitive, like the BZ footer check below.
            Select Case UCase(documento)
                Case "RENUNCIA"
                    rutafichero = rutafichero & "RenunciaAyto.docx"
                    ' The template is copied before Word opens it, so only the copy is filled and
                    ' saved and the file in G_PathReportsNET is left unchanged.
                    FileCopy(G_PathReportsNET & "RenunciaAyto.docx", rutafichero)
                Case "PARALIZACION"
                    rutafichero = rutafichero & "ParalizacionobraAyto.docx"
                    FileCopy(G_PathReportsNET & "ParalizacionobraAyto.docx", rutafichero)
            End Select

            Dim tbColegiado = New DataTable, Sqldtcolegiados As SqlClient.SqlCommand
            Dim direccayto As String
            Dim wrdDoc
            Dim presentado As String, contador As Integer, colegiados As String, firma As String, nombreColegiado As String,
                presentadopor As String, vez As Boolean, preg As String
            Dim direccExp As String, dataDirexp As String
            Dim iTurno As Integer

            presentado = ""
            nombreColegiado = ""
            vez = False
            firma = ""
            colegiados = ""

            wrdApp = CreateObject("Word.Application")
            wrdDoc = wrdApp.Documents.open(rutafichero)

            ' introducimos los datos al final del existente
            If cmbAyuntamiento.Text <> "" Then direccayto = "Ayuntamiento de " & cmbAyuntamiento.Text & vbCrLf & Provincia.Text
            ' The municipality is used only when no council is chosen. For example, with Municipio
            ' "Lugo", CodPos "27001" and Provincia "Lugo" the text is "Ayuntamiento de Lugo", a
            ' line break, then "27001 Lugo, Lugo".
            If Municipio.Text <> "" AndAlso direccayto = "" Then direccayto = "Ayuntamiento de " & Municipio.Text & vbCrLf & CodPos.Text & " " & Municipio.Text & ", " & Provincia.Text

            ' Each named bookmark must exist in both templates; a missing one raises an error that
            ' ends in the Catch block.
            wrdDoc.Bookmarks.Item("direccionayto").Range.Text = direccayto

            ' mostramos el nombre de los aparejadores que intervienen
            If GridColegiados.Rows.Count > 0 Then
                ' The loop counter starts at 1, so rows are read at iTurno - 1. Cell 0 holds the
                ' code used in the query and cell 2 the full name.
                For iTurno = 1 To GridColegiados.Rows.Count
                    preg = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    Sqldtcolegiados = New SqlClient.SqlCommand(preg, cn)
                    Sqldtcolegiados.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(iTurno - 1).Cells(0).Value)

                    tbColegiado = New DataTable
                    tbColegiado.Load(Sqldtcolegiados.ExecuteReader)
                    tbColegiado.TableName = "TABLALECTURA"
                    ' The " y " separator goes before each surveyor after the first.
                    nombreColegiado = nombreColegiado & colegiados
                    For Each rwColegiado As DataRow In tbColegiado.Rows
                        If Not IsDBNull(rwColegiado.Item("vuAparejador")) Then
                            ' Titles are checked in a fixed order: Aparejador, then Arquitecto
                            ' Técnico, then Ingeniero de Edificación. The first true flag wins, so
                            ' a row with only vuArquitectoTecnico true gives "Arquitecto Técnico
                            ' ".
                            If rwColegiado.Item("vuAparejador") Then
                                presentado = "Aparejador "
                                vez = True
                            End If
                        End If
                        If vez = False Then
                            If Not IsDBNull(rwColegiado.Item("vuArquitectoTecnico")) Then
                                If rwColegiado.Item("vuArquitectoTecnico") Then
                                    presentado = "Arquitecto Técnico "
                                    vez = True
                                End If
                            End If
                        End If
                        If vez = False Then
                            If Not IsDBNull(rwColegiado.Item("vuIngenieroEdificacion")) Then
                                If rwColegiado.Item("vuIngenieroEdificacion") Then
                                    presentado = "Ingeniero de Edificación "
                                    vez = True
                                End If
                            End If
                        End If
                        ' Resetting vez makes each row start with no title.
                        If vez Then
                            nombreColegiado = nombreColegiado & presentado
                            vez = False
                        End If
                        If Not IsDBNull(rwColegiado.Item("sexo")) Then
                            ' Any non-null sex other than HOMBRE, compared case-insensitively,
                            ' gives "Dña."; a null sex adds no honorific.
                            If UCase(rwColegiado.Item("sexo")) = "HOMBRE" Then
                                nombreColegiado = nombreColegiado & " D. "
                            Else
                                nombreColegiado = nombreColegiado & " Dña. "
                            End If
                        End If
                    Next
                    tbColegiado = Nothing : Sqldtcolegiados = Nothing
                    ' The name follows the title and honorific, so each entry reads title,
                    ' honorific, first name and surnames.
                    nombreColegiado = nombreColegiado & SacarNombre(GridColegiados.Rows(iTurno - 1).Cells(2).Value) & " " & SacarApellidos(GridColegiados.Rows(iTurno - 1).Cells(2).Value)

                    colegiados = " y "
                Next
            End If

            wrdDoc.Bookmarks.Item("colegiado").Range.Text = nombreColegiado
            ' Empty address parts leave spaces and separators inside the text, and Trim removes
            ' only the leading and trailing ones.
            dataDirexp = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            direccExp = " de " & Municipio.Text & ", " & Provincia.Text
            wrdDoc.Bookmarks.Item("emplazamiento").Range.Text = ClaseTrabajo.Text & " en " & Trim(dataDirexp) & direccExp

            '--------------------
            colegiados = ""
            If GridPropietarios.Rows.Count > 0 Then
                For contador = 1 To GridPropietarios.Rows.Count
                    ' Owner names come from cell 2 and are joined as "A y B y C", the separator
                    ' coming before every name but the first.
                    presentadopor = presentadopor & colegiados & GridPropietarios.Rows(contador - 1).Cells(2).Value
                    colegiados = " y "
                Next
            End If
            wrdDoc.Bookmarks.Item("promotor").Range.Text = presentadopor

            wrdDoc.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text

            ' The footer is written only for BZ stoppage notices and for CO. Any other case leaves
            ' the template's pie bookmark as it is.
            Select Case G_ProvinciaColegio_Prefijo
                Case "BZ"
                    If UCase(documento) = "PARALIZACION" Then
                        firma = G_PoblacionColegio3 & ", " & G_FechaServidor_S_larga &
                                vbCrLf & "LA SECRETARIA" &
                                vbCrLf & vbCrLf & vbCrLf & "Fdo.: Ana Pérez López"
                        wrdDoc.Bookmarks.Item("pie").Range.Text = firma
                    End If
                Case "CO"
                    firma = "Lo que te comunicamos para tu conocimiento y efectos." & vbCrLf &
                                G_ProvinciaColegio & ", " & G_FechaServidor_S_larga &
                                vbCrLf & "POR EL COLEGIO"
                    wrdDoc.Bookmarks.Item("pie").Range.Text = firma
            End Select
            ' salvamos el fichero
            wrdDoc.SaveAs()
            wrdDoc.close()
            ' Quitting after close leaves no Word instance running once the saved copy is written.
            wrdApp.quit()

        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaAyto.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaAyto", False)
            ImprimirRenunciaAyto = False
            ' The result is False here. CerrarWord receives wrdApp, which is still Nothing if the
            ' failure came before Word was created.
            CerrarWord(wrdApp)
        End Try
    End Function

End Class

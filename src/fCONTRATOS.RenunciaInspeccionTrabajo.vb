' Produces a labour-inspection letter, either a renunciation or a works-stoppage letter, as a Word
' document. The function copies a template from the reports folder to a file name built from the
' given path and index. It opens the copy through late-bound Word automation and fills named
' bookmarks with text from the form's grids and fields and from the colegiados table. It then
' saves the copy in place. On any exception it shows a message, logs the error, closes Word and
' returns False.
Imports ClosedXML.Excel
Imports System.Data.SqlClient
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rutafichero is a path prefix to which the file name is appended. The documento argument only
    ''' chooses the template when the college prefix is not "CC".
    ''' </summary>
    Private Function ImprimirRenunciaInspeccionTrabajo(ByVal rutafichero As String, ByVal indice As Integer, ByVal vDireccionPro As String, Optional documento As String = "RENUNCIA") As Boolean
        ' The result stays True unless the Catch block runs.
        ImprimirRenunciaInspeccionTrabajo = True
        Dim apli As Object = Nothing

        Try

            ' With prefix "CC" the template is always RenunciaInspeccion.docx. Otherwise a
            ' documento that matches neither case copies nothing and leaves rutafichero unchanged.
            Select Case G_ProvinciaColegio_Prefijo
                Case "CC"
                    ' For example, rutafichero "C:\tmp\" and indice 3 give
                    ' "C:\tmp\RenunciaInspeccionTrabajo3.docx".
                    rutafichero = rutafichero & "RenunciaInspeccionTrabajo" & indice & ".docx"
                    FileCopy(G_PathReportsNET & "RenunciaInspeccion.docx", rutafichero)
                Case Else
                    Select Case UCase(documento)
                        Case "RENUNCIA"
                            rutafichero = rutafichero & "RenunciaInspeccionTrabajo" & indice & ".docx"
                            FileCopy(G_PathReportsNET & "RenunciaPromotor.docx", rutafichero)

                        Case "PARALIZACION"
                            rutafichero = rutafichero & "ParalizacionobraInspeccionTrabajo" & indice & ".docx"
                            FileCopy(G_PathReportsNET & "ParalizacionobraInspeccionTrabajo.docx", rutafichero)

                    End Select
            End Select

            Dim tsql As String, sf As String, campo As String
            Dim cmd As SqlCommand

            Dim DT As New DataTable
            Dim Text_Interes, colegiados, domotmp, concejo As String
            Dim Boolcolegiados As Boolean
            Dim Boolpropietario As Boolean


            campo = ""
            colegiados = ""
            Boolcolegiados = False
            sf = ""
            Dim doc As Object

            ' apli is declared outside the Try so that the Catch block can hand it to CerrarWord.
            apli = CreateObject("Word.Application")

            doc = apli.Documents.Open(rutafichero)

            Select Case G_ProvinciaColegio_Prefijo

                Case "CC"
                Case Else
                    doc.bookmarks.item("direccionpromotor").range.text = vDireccionPro
            End Select

            '-------PARTE DEL TEXTO REFERENTE A LOS COLEGIADOS
            If GridColegiados.Rows.Count > 0 Then

                ' There is one query per grid row, reading rows 0 to Count-1. Column 0 holds the
                ' colegiado code and column 2 the full name.
                For i = 1 To GridColegiados.Rows.Count

                    tsql = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    cmd = New SqlCommand(tsql, cn)
                    cmd.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(i - 1).Cells(0).Value)
                    DT = New DataTable
                    DT.Load(cmd.ExecuteReader)
                    DT.TableName = "TABLALECTURA"
                    colegiados = colegiados + sf

                    For Each dr As DataRow In DT.Rows

                        ' The title is chosen in a fixed order: Aparejador, then Arquitecto
                        ' Técnico, then Ingeniero de Edificación. Boolpropietario marks that a
                        ' title was found, so later checks are skipped, and it is reset once the
                        ' title is appended.
                        If Not IsDBNull(dr("vuAparejador")) Then
                            Boolcolegiados = dr("vuAparejador")
                            If Boolcolegiados = True Then
                                campo = "Aparejador "
                                Boolpropietario = True
                            End If
                        End If

                        If Not Boolpropietario Then
                            If Not IsDBNull(dr("vuArquitectoTecnico")) Then
                                Boolcolegiados = dr("vuArquitectoTecnico")
                                If Boolcolegiados = True Then
                                    campo = "Arquitecto Técnico "
                                    Boolpropietario = True
                                End If
                            End If
                        End If

                        If Not Boolpropietario Then
                            If Not IsDBNull(dr("vuIngenieroEdificacion")) Then
                                Boolcolegiados = dr("vuIngenieroEdificacion")
                                If Boolcolegiados = True Then
                                    campo = "Ingeniero de Edificación "
                                    Boolpropietario = True
                                End If
                            End If
                        End If

                        ' The title follows the separator, which is empty for the first
                        ' professional and " y " after that. Because campo ends in a space, the
                        ' text reads like "Aparejador  D. Name Surname".
                        If Boolpropietario Then 'El campo
                            colegiados = colegiados + campo
                            Boolpropietario = False
                        End If

                        ' A null sexo adds no honorific. Any value other than HOMBRE, in any case,
                        ' adds "Dña.".
                        If Not IsDBNull(dr("sexo")) Then
                            If UCase(dr("sexo")) = "HOMBRE" Then
                                colegiados = colegiados + " D. "
                            Else
                                colegiados = colegiados + " Dña. "
                            End If
                        End If

                    Next

                    DT = Nothing
                    cmd = Nothing

                    ' The name is appended even if the query returned no row, in which case no
                    ' title or honorific precedes it.
                    colegiados = colegiados + SacarNombre(GridColegiados.Rows(i - 1).Cells(2).Value) + " " + SacarApellidos(GridColegiados.Rows(i - 1).Cells(2).Value)

                    sf = " y "

                Next

            End If

            ' With an empty grid this bookmark receives an empty string.
            doc.bookmarks.item("colegiado").range.text = colegiados

            ' For example, "Calle", "Mayor", "5", "2", "B" with empty portal and escalera give
            ' "Calle Mayor, 5 2-B  ". Trim below removes only the trailing spaces, and inner
            ' double spaces remain.
            domotmp = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            concejo = " de " & Municipio.Text & ", " & Provincia.Text

            ' For example: "Reforma en Calle Mayor, 5 2-B de Villa, Provincia".
            doc.bookmarks.item("emplazamiento").range.text = ClaseTrabajo.Text & " en " & Trim(domotmp) & concejo

            '-------PARTE DEL TEXTO REFERENTE A LOS PROPIETARIOS
            sf = ""

            ' Owners' names come from column 2 and are joined with " y ", as the professionals
            ' are.
            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count
                    Text_Interes = Text_Interes + sf + GridPropietarios.Rows(i - 1).Cells(2).Value
                    sf = " y "
                Next
            End If

            doc.bookmarks.item("promotor").range.text = Text_Interes

            doc.bookmarks.item("expediente").range.text = CodExpediente.Text

            ' A signature footer is written only for a stoppage letter from the BADAJOZ college.
            ' It holds the town and long server date, a title line, three blank lines for the
            ' signature and then the signatory.
            If UCase(documento) = "PARALIZACION" And G_ProvinciaColegio = "BADAJOZ" Then
                Dim fechacorta As String
                fechacorta = G_PoblacionColegio3 & ", " & G_FechaServidor_S_larga & vbCrLf & "LA SECRETARIA" & vbCrLf & vbCrLf & vbCrLf & "Fdo.: Ana Ruiz Torres"
                doc.bookmarks.item("pie").range.text = fechacorta
            End If

            ' Save, close and quit run only on success. On failure the Catch block calls
            ' CerrarWord instead.
            doc.SaveAs()
            doc.close()
            apli.quit()

        Catch e As Exception
            ' This catches any failure in the copy, the queries or a missing bookmark. The result
            ' is False, and Word is closed if it was started.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaPromotor.docx")
            AlmacenarERROR("Incidencia-XX", e.Message, "fContratos - ImprimirRenunciaPromotor")
            ImprimirRenunciaInspeccionTrabajo = False
            CerrarWord(apli)
        End Try


    End Function
End Class

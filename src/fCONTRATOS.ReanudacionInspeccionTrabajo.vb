' Builds a Word notice of resumption of work from a template: copies the template to a numbered
' file, opens it through late-bound Word automation and fills its bookmarks. The text comes from
' the form's controls, the colegiado and propietario grids, and a per-row database lookup of each
' colegiado's title and sex over the form's connection cn. The document is saved and Word quits on
' success. Any exception logs an incident, closes Word through CerrarWord and makes the function
' return False.
Imports System.Web.UI
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML.Excel

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rutafichero is a folder prefix and indice keeps output files apart; fechaP and fechaR are
    ''' written verbatim, and documento only decides whether the signature footer is filled.
    ''' </summary>
    Private Function ImprimirReanudacionInspeccionTrabajo(ByVal rutafichero As String, ByVal indice As Integer, ByVal vDireccionPro As String, ByVal fechaP As String, ByVal fechaR As String, Optional ByVal documento As String = "REANUDACION") As Boolean


        ' Stays True unless the Catch block returns False.
        ImprimirReanudacionInspeccionTrabajo = True
        Dim oWord As Object = Nothing
        Try
            ' The prefix is joined directly, so it must end with a separator: "C:\tmp\" with
            ' indice 3 gives "C:\tmp\ReanudacionobraInspeccionTrabajo3.docx".
            rutafichero = rutafichero & "ReanudacionobraInspeccionTrabajo" & indice & ".docx"

            FileCopy(G_PathReportsNET & "ReanudacionobraInspeccionTrabajo.docx", rutafichero)
            Dim tablaColegiado As New DataTable
            Dim j As SqlClient.SqlCommand
            Dim sb As String


            Dim ColegiadoRepre As String = ""
            Dim Colegiados As String = ""
            Dim Promotor As String

            Dim tipoCol As Boolean = False
            Dim tipoAux As String = ""


            Dim oDoc As Object

            ' oWord is declared before Try so the Catch block can close a Word instance that was
            ' already started.
            oWord = CreateObject("Word.Application")

            oDoc = oWord.Documents.open(rutafichero)
            ' With prefix "CC" the direccionpromotor bookmark keeps its template text; any other
            ' prefix needs that bookmark, or Item throws and control goes to Catch.
            Select Case G_ProvinciaColegio_Prefijo
                Case "CC"
                Case Else
                    oDoc.Bookmarks.Item("direccionpromotor").Range.Text = vDireccionPro
            End Select

            If GridColegiados.Rows.Count > 0 Then
                ' Grid rows are zero-based, hence i - 1; cell 0 is the key for the lookup and cell
                ' 2 is the full name split by SacarNombre and SacarApellidos.
                For i As Integer = 1 To GridColegiados.Rows.Count
                    sb = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    j = New SqlClient.SqlCommand(sb, cn)
                    j.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(i - 1).Cells(0).Value)
                    tablaColegiado = New DataTable
                    tablaColegiado.Load(j.ExecuteReader)
                    tablaColegiado.TableName = "TABLALECTURA"
                    Colegiados = Colegiados & ColegiadoRepre

                    ' Only the first true flag in the order Aparejador, Arquitecto Técnico,
                    ' Ingeniero de Edificación sets the title, so a row with the first two both
                    ' true reads "Aparejador ". Null flags count as not set.
                    For Each row As DataRow In tablaColegiado.Rows
                        If Not IsDBNull(row("vuAparejador")) Then
                            If CBool(row("vuAparejador")) Then
                                tipoAux = "Aparejador "
                                tipoCol = True
                            End If
                        End If
                        If Not tipoCol Then
                            If Not IsDBNull(row("vuArquitectoTecnico")) Then
                                If CBool(row("vuArquitectoTecnico")) Then
                                    tipoAux = "Arquitecto Técnico "
                                    tipoCol = True
                                End If
                            End If
                        End If
                        If Not tipoCol Then
                            If Not IsDBNull(row("vuIngenieroEdificacion")) Then
                                If CBool(row("vuIngenieroEdificacion")) Then
                                    tipoAux = "Ingeniero de Edificación "
                                    tipoCol = True
                                End If
                            End If
                        End If
                        ' ColegiadoRepre, added before the loop, is empty before the first
                        ' professional and " y " afterwards, so names join as "A y B". Resetting
                        ' tipoCol lets the next row be checked from scratch.
                        If tipoCol Then
                            Colegiados = Colegiados & tipoAux
                            tipoCol = False
                        End If
                        ' The comparison is upper-cased, so "hombre" also gives "D."; any other
                        ' non-null value gives "Dña." and null adds no honorific.
                        If Not IsDBNull(row("sexo")) Then
                            If UCase(row("sexo")) = "HOMBRE" Then
                                Colegiados = Colegiados & " D. "
                            Else
                                Colegiados = Colegiados & " Dña. "
                            End If
                        End If
                    Next

                    tablaColegiado = Nothing
                    j = Nothing

                    Colegiados = Colegiados & funcionesAgentes.SacarNombre(GridColegiados.Rows(i - 1).Cells(2).Value) & " " & funcionesAgentes.SacarApellidos(GridColegiados.Rows(i - 1).Cells(2).Value)
                    ColegiadoRepre = " y "

                Next

            End If
            ' Two colegiados come out as "Aparejador  D. <name> y Arquitecto Técnico  Dña.
            ' <name>", with a double space after each title.
            oDoc.Bookmarks.Item("colegiado").Range.Text = Colegiados
            ' Empty fields leave inner spaces and a lone "-"; the Trim on the next line removes
            ' only leading and trailing blanks.
            Dim direc As String = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            Dim dirPobla As String = " de " & Municipio.Text & ", " & Provincia.Text
            oDoc.Bookmarks.Item("emplazamiento").Range.Text = ClaseTrabajo.Text & " en " & Trim(direc) & dirPobla

            ' The separator is reset so the first promoter name has no leading " y ".
            ColegiadoRepre = ""
            If GridPropietarios.Rows.Count > 0 Then
                For i As Integer = 1 To GridPropietarios.Rows.Count
                    Promotor = Promotor & ColegiadoRepre & GridPropietarios.Rows(i - 1).Cells(2).Value
                    ColegiadoRepre = " y "

                Next

            End If
            oDoc.Bookmarks.Item("promotor").Range.Text = Promotor
            oDoc.Bookmarks.Item("fechaParalizacion").Range.Text = fechaP
            oDoc.Bookmarks.Item("fechaReanudacion").Range.Text = fechaR
            oDoc.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text

            Dim firma As String = ""
            ' The pie bookmark is written only for this document type in this province; otherwise
            ' it keeps its template text.
            If documento = "REANUDACION" AndAlso G_ProvinciaColegio = "BADAJOZ" Then
                firma = G_PoblacionColegio3 & ", " & G_FechaServidor_S_larga & vbCrLf & "LA SECRETARIA" & vbCrLf & vbCrLf & vbCrLf & "Fdo.: Ana Ruiz Soto"

                oDoc.Bookmarks.Item("pie").Range.Text = firma
            End If

            ' Save and close come before quit, so Word releases the output file when the function
            ' returns True.
            oDoc.SaveAs()

            oDoc.close()

            oWord.quit()

        Catch ex As Exception
            ' Reached on any failure, including the copy, Word automation, the SQL query or a
            ' missing bookmark.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "ReanudacionPromotor.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirReanudacionPromotor", False)
            CerrarWord(oWord)

            Return False
        End Try
    End Function


End Class

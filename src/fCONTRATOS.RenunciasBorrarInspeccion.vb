' Fills a Word letter template through COM automation with data from the contracts form, and
' writes the result to a numbered copy of the template. Each of the two functions copies the
' template first, opens the copy, and then writes into its bookmarks: the promoter address passed
' in, the list of members from GridColegiados, the site address, the owners from GridPropietarios,
' and the case code. After that it saves the copy, closes it and quits Word. Both functions read
' the shared connection cn, the form's grids and text boxes, and the report folder
' G_PathReportsNET. Any exception inside the Word steps is logged and turns the result into False.
Imports System

Imports ClosedXML.Excel

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every bookmark is filled and the copy is saved. The rutafichero argument
    ''' is a folder prefix, and indice keeps the copies apart when several letters go to the same
    ''' folder.
    ''' </summary>
    Private Function ImprimirRenunciaInspeccionTrabajo_BORRAR(ByVal rutafichero As String, ByVal indice As Integer, ByVal vDireccionPro As String) As Boolean
        Dim res As Boolean = True

        ' With a prefix of "base\" and indice 3, the output file becomes
        ' "base\RenunciaInspeccionTrabajo3.docx".
        rutafichero = rutafichero & "RenunciaInspeccionTrabajo" & indice & ".docx"

        ' The copy is made outside the Try block, so a failure here reaches the caller as an
        ' exception instead of returning False.
        FileCopy(G_PathReportsNET & "RenunciaPromotor.docx", rutafichero)

        Dim dt As New DataTable
        Dim cm As SqlClient.SqlCommand
        Dim consulta As String

        Dim appWord As Object
        Dim wrdDoc As Object

        Try

            ' The Word objects are late-bound Object variables, so member names such as Bookmarks
            ' and Range are only resolved at run time, and each named bookmark must exist in the
            ' template.
            appWord = CreateObject("Word.Application")
            wrdDoc = appWord.Documents.open(rutafichero)

            wrdDoc.Bookmarks.Item("direccionpromotor").Range.Text = vDireccionPro

            Dim aparejador As Boolean
            Dim txtaparejador As String
            Dim vColegiados As String
            vColegiados = ""
            txtaparejador = ""
            aparejador = False
            Dim cadenavalores As String = ""
            Dim vFila As DataRow

            If GridColegiados.Rows.Count > 0 Then
                ' The loop counts from 1, so each row is read at index i - 1.
                For i = 1 To GridColegiados.Rows.Count
                    consulta = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    cm = New SqlClient.SqlCommand(consulta, cn)
                    ' Cell 0 of the member row is the key for the query, and the shared connection
                    ' cn must already be open for ExecuteReader to run.
                    cm.Parameters.AddWithValue("@ccolegiado", Me.GridColegiados.Rows(i - 1).Cells(0).Value)
                    dt = New DataTable
                    dt.Load(cm.ExecuteReader())
                    dt.TableName = "TABLALECTURA"
                    ' On the first member cadenavalores is still empty, so nothing comes before
                    ' that member.
                    vColegiados = vColegiados & cadenavalores
                    For Each vFila In dt.Rows
                        ' The title checks go in a fixed order: Aparejador first, then Arquitecto
                        ' Técnico, then Ingeniero de Edificación. A row with vuAparejador False
                        ' and vuArquitectoTecnico True therefore gets "Arquitecto Técnico ". A
                        ' null or False flag gives no title.
                        If IsDBNull(vFila!vuAparejador) = False Then
                            If vFila!vuAparejador Then
                                txtaparejador = "Aparejador "
                                aparejador = True
                            End If
                        End If

                        If aparejador = False Then
                            If IsDBNull(vFila!vuArquitectoTecnico) = False Then
                                If vFila!vuArquitectoTecnico Then
                                    txtaparejador = "Arquitecto Técnico "
                                    aparejador = True
                                End If
                            End If
                        End If

                        If aparejador = False Then
                            If IsDBNull(vFila!vuIngenieroEdificacion) = False Then
                                If vFila!vuIngenieroEdificacion Then
                                    txtaparejador = "Ingeniero de Edificación "
                                    aparejador = True
                                End If
                            End If
                        End If

                        ' The " y " separator is written before each later member, and the flag
                        ' is cleared so the next row starts from no title.
                        If aparejador = True Then
                            vColegiados = vColegiados & txtaparejador
                            aparejador = False
                        End If

                        ' UCase makes the test ignore case, so "hombre" gives " D. ". Any other
                        ' value that is not null gives " Dña. ", and a null sexo adds nothing. A
                        ' title followed by an honorific leaves two spaces, as in "Aparejador  D.
                        ' ".
                        If IsDBNull(vFila!sexo) = False Then
                            If UCase(vFila!sexo) = "HOMBRE" Then
                                vColegiados = vColegiados & " D. "
                            Else
                                vColegiados = vColegiados & " Dña. "
                            End If
                        End If
                    Next

                    dt = Nothing
                    cm = Nothing

                    ' The name and surnames both come from cell 2 of the grid row, split by
                    ' funcionesAgentes. They are appended even when the query found no row for
                    ' that member.
                    vColegiados = vColegiados & funcionesAgentes.SacarNombre(Me.GridColegiados.Rows(i - 1).Cells(2).Value) & " " & funcionesAgentes.SacarApellidos(Me.GridColegiados.Rows(i - 1).Cells(2).Value)
                    cadenavalores = " y "

                Next i
            End If

            ' Two members come out as "<title>  D. <name> <surnames> y <title>  Dña. <name>
            ' <surnames>".
            wrdDoc.Bookmarks.Item("colegiado").Range.Text = vColegiados

            Dim cadena1, cadena2 As String

            ' Empty fields keep their separators, and Trim only removes spaces at the ends. Vía
            ' "Calle", Dirección "Mayor", Número "5" and the rest empty give "Calle Mayor, 5 -  ",
            ' which Trim turns into "Calle Mayor, 5 -".
            cadena2 = Me.CnewVia.Text + " " + Me.CnewDireccion.Text + ", " + CnewNumero.Text + " " + _
                   CnewPiso.Text + "-" + CnewPuerta.Text + " " + CnewPortal.Text + " " + CnewEscalera.Text

            cadena1 = " de " + Me.Municipio.Text + ", " + Me.Provincia.Text

            ' The result reads "<ClaseTrabajo> en <address> de <Municipio>, <Provincia>".
            wrdDoc.Bookmarks.Item("emplazamiento").Range.Text = Me.ClaseTrabajo.Text + " en " + Trim(cadena2) + cadena1

            Dim propietarios As String
            cadenavalores = ""
            If GridPropietarios.Rows.Count > 0 Then
                ' Owner names come from cell 2 and are joined with " y ", so the owners A, B and C
                ' become "A y B y C".
                For i = 1 To GridPropietarios.Rows.Count
                    propietarios = propietarios & cadenavalores & Me.GridPropietarios.Rows(i - 1).Cells(2).Value
                    cadenavalores = " y "
                Next i
            End If

            wrdDoc.Bookmarks.Item("promotor").Range.Text = propietarios

            wrdDoc.Bookmarks.Item("expediente").Range.Text = Me.CodExpediente.Text

            ' The document is saved, then closed, and only after that does Word quit. When the
            ' steps run in this order, no document is left open in the Word instance that is
            ' shutting down.
            wrdDoc.SaveAs()
            wrdDoc.close()
            appWord.quit()
        Catch ex As Exception
            ' When any step inside the Try fails, the Word instance goes to CerrarWord before the
            ' message and the log entry.
            CerrarWord(appWord)
            ' The message always names the template path, whatever step actually failed.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaPromotor.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaPromotor", False)

            res = False
        End Try

        Return res

    End Function


    ''' <summary>
    ''' Does the same steps as ImprimirRenunciaInspeccionTrabajo_BORRAR, and also copies
    ''' RenunciaPromotor.docx. Only the name of the output file differs.
    ''' </summary>
    Private Function ImprimirRenunciaPromotor_BORRAR(ByVal rutafichero As String, ByVal indice As Integer, ByVal vDireccionPro As String) As Boolean
        Dim res As Boolean = True

        ' With a prefix of "base\" and indice 2, the output file becomes
        ' "base\RenunciaPromotor2.docx".
        rutafichero = rutafichero & "RenunciaPromotor" & indice & ".docx"

        FileCopy(G_PathReportsNET & "RenunciaPromotor.docx", rutafichero)

        Dim dt As New DataTable
        Dim cm As SqlClient.SqlCommand
        Dim consulta As String

        Dim appWord As Object
        Dim wrdDoc As Object

        Try

            appWord = CreateObject("Word.Application")
            wrdDoc = appWord.Documents.open(rutafichero)

            wrdDoc.Bookmarks.Item("direccionpromotor").Range.Text = vDireccionPro

            Dim aparejador As Boolean
            Dim txtaparejador As String
            Dim vColegiados As String
            vColegiados = ""
            txtaparejador = ""
            aparejador = False
            Dim cadenavalores As String = ""
            Dim vFila As DataRow

            If GridColegiados.Rows.Count > 0 Then
                For i = 1 To GridColegiados.Rows.Count
                    consulta = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    cm = New SqlClient.SqlCommand(consulta, cn)
                    cm.Parameters.AddWithValue("@ccolegiado", Me.GridColegiados.Rows(i - 1).Cells(0).Value)
                    dt = New DataTable
                    ' Load reads the whole reader into the table, and each member gets a fresh
                    ' table, so rows from the previous member are not carried over.
                    dt.Load(cm.ExecuteReader())
                    dt.TableName = "TABLALECTURA"
                    vColegiados = vColegiados & cadenavalores
                    For Each vFila In dt.Rows
                        If IsDBNull(vFila!vuAparejador) = False Then
                            If vFila!vuAparejador Then
                                txtaparejador = "Aparejador "
                                aparejador = True
                            End If
                        End If

                        If aparejador = False Then
                            If IsDBNull(vFila!vuArquitectoTecnico) = False Then
                                If vFila!vuArquitectoTecnico Then
                                    txtaparejador = "Arquitecto Técnico "
                                    aparejador = True
                                End If
                            End If
                        End If

                        If aparejador = False Then
                            If IsDBNull(vFila!vuIngenieroEdificacion) = False Then
                                If vFila!vuIngenieroEdificacion Then
                                    txtaparejador = "Ingeniero de Edificación "
                                    aparejador = True
                                End If
                            End If
                        End If

                        ' Clearing the flag after each row means the next row goes through all
                        ' three title checks again.
                        If aparejador = True Then
                            vColegiados = vColegiados & txtaparejador
                            aparejador = False
                        End If

                        If IsDBNull(vFila!sexo) = False Then
                            If UCase(vFila!sexo) = "HOMBRE" Then
                                vColegiados = vColegiados & " D. "
                            Else
                                vColegiados = vColegiados & " Dña. "
                            End If
                        End If
                    Next

                    dt = Nothing
                    cm = Nothing

                    ' Setting the separator only after the first name means " y " goes between
                    ' members and never at the start of the text.
                    vColegiados = vColegiados & funcionesAgentes.SacarNombre(Me.GridColegiados.Rows(i - 1).Cells(2).Value) & " " & funcionesAgentes.SacarApellidos(Me.GridColegiados.Rows(i - 1).Cells(2).Value)
                    cadenavalores = " y "

                Next i
            End If

            ' The text written to a bookmark's Range replaces the placeholder text in the template
            ' at that position.
            wrdDoc.Bookmarks.Item("colegiado").Range.Text = vColegiados

            Dim cadena1, cadena2 As String

            cadena2 = Me.CnewVia.Text + " " + Me.CnewDireccion.Text + ", " + CnewNumero.Text + " " + _
                   CnewPiso.Text + "-" + CnewPuerta.Text + " " + CnewPortal.Text + " " + CnewEscalera.Text

            cadena1 = " de " + Me.Municipio.Text + ", " + Me.Provincia.Text

            wrdDoc.Bookmarks.Item("emplazamiento").Range.Text = Me.ClaseTrabajo.Text + " en " + Trim(cadena2) + cadena1

            Dim propietarios As String
            cadenavalores = ""
            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count
                    propietarios = propietarios & cadenavalores & Me.GridPropietarios.Rows(i - 1).Cells(2).Value
                    cadenavalores = " y "
                Next i
            End If

            wrdDoc.Bookmarks.Item("promotor").Range.Text = propietarios

            wrdDoc.Bookmarks.Item("expediente").Range.Text = Me.CodExpediente.Text

            ' The save covers the copy opened from rutafichero, so the template in
            ' G_PathReportsNET is left as it was.
            wrdDoc.SaveAs()
            wrdDoc.close()
            appWord.quit()
        Catch ex As Exception
            CerrarWord(appWord)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaPromotor.docx")
            ' This uses the same log tag and function label as the inspection variant, so entries
            ' from both functions look the same in the log.
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaPromotor", False)

            ' A False result tells the caller that the file at rutafichero may exist but has not
            ' been fully filled.
            res = False
        End Try

        Return res

    End Function
End Class

' Fills a copy of a Word template for a notice that works on a site are resuming, writing contract
' and member data from the form's grids, text boxes and the database into named bookmarks. Word is
' driven through late-bound COM objects: the copy is opened, each bookmark's range text is
' replaced, and then the copy is saved, closed and Word quits. The method returns False after any
' failure and True otherwise. A click handler on the LIE and LOE check boxes records a cancelling
' history movement when a box is cleared, and marks the form as modified.
Imports System.Data.SqlClient

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    Private Function ImprimirReanudacionColegiado(ByVal rutafichero As String,
                                                   ByVal indice As Integer,
                                                   ByVal fechaP As String,
                                                   ByVal fechaR As String,
                                                   Optional ByVal documento As String = "RENUNCIA") As Boolean

        Dim rc As Boolean = True
        Dim W_APP, W_DOC As Object

        Try
            ' The output name adds the 1-based index, so "C:\out\" with indice 2 gives
            ' "C:\out\ReanudacionobraAparejadores2.docx". The template is copied so that it is
            ' never written to.
            rutafichero = rutafichero & "ReanudacionobraAparejadores" & indice & ".docx"
            FileCopy(G_PathReportsNET & "ReanudacionobraAparejadores.docx", rutafichero)

            Dim TablaLectura As New DataTable
            Dim cmdLectura As SqlCommand
            Dim sqlwt As String
            Dim Colegiado As String = ""
            Dim Propietario As String = ""
            Dim texto As String = ""
            Dim tipocolegiado As String = ""
            Dim encontrado As Boolean = False
            Dim sIn As String = ""

            W_APP = CreateObject("Word.Application")
            ' W_DOC is the opened copy, so every bookmark write below goes into that copy.
            W_DOC = W_APP.Documents.open(rutafichero)

            sqlwt = "SELECT direccion,CP,poblacion,provincia,sexo,sociedad FROM colegiados where ccolegiado=@ccolegiado"
            cmdLectura = New SqlCommand(sqlwt, CN)
            ' indice is 1-based, so the grid row is indice - 1. Cells(0) supplies the member key
            ' and Cells(2) supplies the display name.
            cmdLectura.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(indice - 1).Cells(0).Value)
            TablaLectura = New DataTable
            TablaLectura.Load(cmdLectura.ExecuteReader())
            TablaLectura.TableName = "TABLALECTURA"
            For Each DRWRow As DataRow In TablaLectura.Rows
                ' A member flagged as a company gets its grid name as it stands. Otherwise a "D."
                ' or "Dña." title is chosen from sexo and added before the name, which is split by
                ' SacarNombre and SacarApellidos. If sexo is null, no title is added.
                If IsDBNull(DRWRow("sociedad")) = False AndAlso DRWRow("sociedad") Then
                    Colegiado = Colegiado & GridColegiados.Rows(indice - 1).Cells(2).Value
                Else
                    If IsDBNull(DRWRow("sexo")) = False Then
                        If UCase(DRWRow("sexo")) = "HOMBRE" Then
                            Colegiado = Colegiado & " D. "
                        Else
                            Colegiado = Colegiado & " Dña. "
                        End If
                    End If
                    Colegiado = Colegiado & SacarNombre(GridColegiados.Rows(indice - 1).Cells(2).Value) & " " & SacarApellidos(GridColegiados.Rows(indice - 1).Cells(2).Value)
                End If
                ' Gives a block such as "Calle X 1" + CRLF + "28001 Madrid, Madrid". Null fields
                ' are left out. If no database row matches, the bookmark receives an empty string.
                If IsDBNull(DRWRow("direccion")) = False Then
                    Colegiado = Colegiado & vbCrLf & DRWRow("direccion")
                End If
                If IsDBNull(DRWRow("CP")) = False Then
                    Colegiado = Colegiado & vbCrLf & DRWRow("CP")
                End If
                If IsDBNull(DRWRow("poblacion")) = False Then
                    Colegiado = Colegiado & " " & DRWRow("poblacion")
                End If
                If IsDBNull(DRWRow("provincia")) = False Then
                    Colegiado = Colegiado & ", " & DRWRow("provincia")
                End If
            Next
            TablaLectura = Nothing : cmdLectura = Nothing
            W_DOC.Bookmarks.Item("direccioncolegiado").Range.Text = Colegiado
            Colegiado = ""
            If GridColegiados.Rows.Count > 0 Then
                ' Every member in the grid is added, joined by " y ". sIn is empty on the first
                ' pass only, so no separator comes before the first name.
                For i = 1 To GridColegiados.Rows.Count
                    sqlwt = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    cmdLectura = New SqlCommand(sqlwt, CN)
                    cmdLectura.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(i - 1).Cells(0).Value)
                    TablaLectura = New DataTable
                    TablaLectura.Load(cmdLectura.ExecuteReader())
                    TablaLectura.TableName = "TABLALECTURA"
                    Colegiado = Colegiado & sIn
                    For Each DRWRow As DataRow In TablaLectura.Rows
                        ' The degree title is picked in a fixed order of priority: Aparejador,
                        ' then Arquitecto Técnico, then Ingeniero de Edificación. If none is true,
                        ' no title is written.
                        If IsDBNull(DRWRow("vuAparejador")) = False Then
                            If DRWRow("vuAparejador") Then
                                tipocolegiado = "Aparejador "
                                encontrado = True
                            End If
                        End If
                        If encontrado = False Then
                            If IsDBNull(DRWRow("vuArquitectoTecnico")) = False Then
                                If DRWRow("vuArquitectoTecnico") Then
                                    tipocolegiado = "Arquitecto Técnico "
                                    encontrado = True
                                End If
                            End If
                        End If
                        If encontrado = False Then
                            If IsDBNull(DRWRow("vuIngenieroEdificacion")) = False Then
                                If DRWRow("vuIngenieroEdificacion") Then
                                    tipocolegiado = "Ingeniero de Edificación "
                                    encontrado = True
                                End If
                            End If
                        End If
                        If encontrado = True Then
                            Colegiado = Colegiado & tipocolegiado
                            ' encontrado is reset here so that the next member's title is chosen
                            ' again from scratch.
                            encontrado = False
                        End If
                        If IsDBNull(DRWRow("sexo")) = False Then
                            If UCase(DRWRow("sexo")) = "HOMBRE" Then
                                ' The title text ends in a space and " D. " begins with one, which
                                ' gives "Aparejador  D. " with two spaces.
                                Colegiado = Colegiado & " D. "
                            Else
                                Colegiado = Colegiado & " Dña. "
                            End If
                        End If
                    Next
                    TablaLectura = Nothing : cmdLectura = Nothing
                    ' The name is added even when no database row matched, so a member whose key
                    ' is missing still appears, without a title.
                    Colegiado = Colegiado & SacarNombre(GridColegiados.Rows(i - 1).Cells(2).Value) & " " & SacarApellidos(GridColegiados.Rows(i - 1).Cells(2).Value)
                    sIn = " y "
                Next
            End If
            W_DOC.Bookmarks.Item("colegiado").Range.Text = Colegiado
            ' Trim removes only outer spaces. Inner separators stay when fields are empty, so an
            ' empty floor and door still leave "-" in the text.
            Dim emplazamiento = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            Dim resto = " de " & Municipio.Text & ", " & Provincia.Text
            W_DOC.Bookmarks.Item("emplazamiento").Range.Text = ClaseTrabajo.Text & " en " & Trim(emplazamiento) & resto
            sIn = ""
            ' Owners come from Cells(2) of each row in the owners grid and are joined with " y ".
            ' No rows gives an empty promoter bookmark.
            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count
                    Propietario = Propietario & sIn & GridPropietarios.Rows(i - 1).Cells(2).Value
                    sIn = " y "
                Next
            End If
            W_DOC.Bookmarks.Item("promotor").Range.Text = Propietario
            W_DOC.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text
            W_DOC.Bookmarks.Item("fechaParalizacion").Range.Text = fechaP
            W_DOC.Bookmarks.Item("fechaReanudacion").Range.Text = fechaR
            ' The footer holds the college town and the long server date, then the signature block
            ' on the following lines.
            texto = G_PoblacionColegio3 & ", " & G_FechaServidor_S_larga & vbCrLf &
                        "LA SECRETARIA" & vbCrLf & vbCrLf & vbCrLf &
                        "Fdo.: Ana Torres Gil"
            W_DOC.Bookmarks.Item("pie").Range.Text = texto
            ' Saving, closing and quitting only happen on success. On an exception, CerrarWord
            ' receives the application instead, and W_APP may still be Nothing if the failure came
            ' before Word was created.
            W_DOC.SaveAs()
            W_DOC.close()
            W_APP.quit()
        Catch ex As Exception
            ' Every exception reports the same message about opening the template, whatever the
            ' real cause: a copy failure, a query error or a missing bookmark.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "ReanudacionobraAparejadores.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirReanudacionColegiado", False)
            CerrarWord(W_APP)
            rc = False
        End Try
        Return rc
    End Function

    Private Sub cchkvo_CheckedChanged(sender As Object, e As EventArgs) Handles cchkvo.CheckedChanged
    End Sub

    ''' <summary>
    ''' This handler responds to Click, and by that time Checked already shows the new state. So
    ''' Checked = False means the box has just been cleared. Branching depends on the control's Name
    ''' string.
    ''' </summary>
    Private Sub deschequeo_LIE_LOE(sender As Object, e As EventArgs) Handles chkLIE.Click, chkLOE.Click
        Dim chk = DirectCast(sender, CheckBox)
        Select Case chk.Name
            Case "chkLIE"
                If chkLIE.Checked = False Then
                    Agregar_Movimiento_Contrato("(LIE) LIBRO INCIDENCIAS ELECTRÓNICO", False, "NO PROCEDE EMISIÓN")
                    MsgBox("Se ha creado un movimiento en Historico Anulando la solicitud LIE, ACTUALIZE EL CONTRATO PARA VERLO")
                End If
            Case "chkLOE"
                If chkLOE.Checked = False Then
                    Agregar_Movimiento_Contrato("(LOE) LIBRO ÓRDENES ELECTRÓNICO", False, "NO PROCEDE EMISIÓN")
                    MsgBox("Se ha creado un movimiento en Historico Anulando la solicitud LOE, ACTUALIZE EL CONTRATO PARA VERLO")
                End If
        End Select
        ' Runs after any click, whether checking or clearing, so the form is flagged as modified
        ' and saving is enabled even when no movement was added.
        L_Modificacion = True
        cmdGuardar.Enabled = True
    End Sub

End Class

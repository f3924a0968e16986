' Fills a Word template for a promoter renunciation or work stoppage notice with the form's
' contract data. The template is copied to a per-index file and opened through late-bound Word
' automation. Its bookmarks are then overwritten with the colegiados' titles and names, the site
' address, the owners, and fields that depend on the college prefix. Each colegiado's title flags
' and sexo are read from the colegiados table over the shared connection. The file is saved in
' place and Word is quit; any exception shows a message, logs it and returns False.
Imports System.Data.SqlClient
Imports System.Web.Mail.SmtpMail
Imports System.Deployment.Application
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rutafichero is a folder prefix that gets the file name appended, and indice keeps copies
    ''' from different calls apart; for example, indice 3 with RENUNCIA gives
    ''' RenunciaPromotor3.docx. documento is compared case-insensitively, and any other value copies
    ''' nothing and opens rutafichero exactly as it was passed.
    ''' </summary>
    Private Function ImprimirRenunciaPromotor(ByVal rutafichero As String, ByVal indice As Integer, ByVal vDireccionPro As String, Optional ByVal documento As String = "RENUNCIA") As Boolean
        Dim RET As Boolean = True
        Dim CadenaSQL As String
        Dim tabla As DataTable
        Dim wdApp As Object
        Dim wdDoc As Object

        Dim NombreColegs, piece1, PoblacionProp, Propietario As String
        Dim fila As DataRow
        Try

            Select Case UCase(documento)
                Case "RENUNCIA"
                    'GENERAMOS EL DOCUMENTO PARTIENDO DEL DE PLANTILLA
                    rutafichero &= "RenunciaPromotor" & indice & ".docx"
                    FileCopy(G_PathReportsNET & "RenunciaPromotor.docx", rutafichero)
                Case "PARALIZACION"
                    'GENERAMOS EL DOCUMENTO PARTIENDO DEL DE PLANTILLA
                    rutafichero &= "ParalizacionobraPromotor" & indice & ".docx"
                    FileCopy(G_PathReportsNET & "ParalizacionobraPromotor.docx", rutafichero)
            End Select


            tabla = New DataTable

            piece1 = ""
            NombreColegs = ""
            Dim esPromotor As Boolean = False
            Propietario = ""
            Dim y As String = ""

            ' Word is created late-bound through COM, so every member call below is resolved at
            ' run time, and a bookmark name missing from the template throws into the Catch.
            wdApp = CreateObject("Word.Application")


            wdDoc = wdApp.Documents.open(rutafichero)

            wdDoc.Bookmarks.Item("direccionpromotor").Range.Text = vDireccionPro
            If GridColegiados.Rows.Count > 0 Then
                ' In each colegiado row, Cells(0) holds the code used as the query parameter and
                ' Cells(2) holds the full name that funcionesAgentes splits into first name and
                ' surnames.
                For I = 1 To GridColegiados.Rows.Count
                    '' Consulta, análisis y verificación de la existencia del colegiado
                    CadenaSQL = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(CadenaSQL, variables.cn)
                    cmd.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(I - 1).Cells(0).Value)
                    tabla = New DataTable
                    tabla.Load(cmd.ExecuteReader())
                    tabla.TableName = "TABLALECTURA"

                    NombreColegs &= y
                    ' The title checks run in a fixed priority: Aparejador first, then Arquitecto
                    ' Técnico, then Ingeniero de Edificación, each only if no earlier one matched,
                    ' and a DBNull flag counts as not set. For a row with vuAparejador True and
                    ' sexo HOMBRE, the text gets "Aparejador  D. " before the name; with no flag
                    ' set, only the honorific is added. Any sexo other than HOMBRE gives "Dña.",
                    ' and a null sexo adds neither.
                    For Each fila In tabla.Rows
                        If Not IsDBNull(fila("vuAparejador")) Then
                            If fila("vuAparejador") Then
                                piece1 = "Aparejador "
                                esPromotor = True
                            End If
                        End If
                        If Not esPromotor Then
                            If Not IsDBNull(fila("vuArquitectoTecnico")) Then
                                If fila("vuArquitectoTecnico") Then
                                    piece1 = "Arquitecto Técnico "
                                    esPromotor = True
                                End If
                            End If
                        End If
                        If Not esPromotor Then
                            If Not IsDBNull(fila("vuIngenieroEdificacion")) Then
                                If fila("vuIngenieroEdificacion") Then
                                    piece1 = "Ingeniero de Edificación "
                                    esPromotor = True
                                End If
                            End If
                        End If
                        ' The " y " separator is written before each colegiado's entry. Resetting
                        ' esPromotor lets the next row be judged on its own flags.
                        If esPromotor Then
                            NombreColegs &= piece1
                            esPromotor = False
                        End If
                        If Not IsDBNull(fila("sexo")) Then
                            If UCase(fila("sexo")) = "HOMBRE" Then
                                NombreColegs &= " D. "
                            Else
                                NombreColegs &= " Dña. "
                            End If

                        End If
                    Next


                    tabla = Nothing
                    cmd = Nothing

                    ' The name is appended even when the query returns no row, so an unknown code
                    ' still appears, just without a title or honorific.
                    NombreColegs &= funcionesAgentes.SacarNombre(GridColegiados.Rows(I - 1).Cells(2).Value) & " " & funcionesAgentes.SacarApellidos(GridColegiados.Rows(I - 1).Cells(2).Value)
                    y = " y "


                Next I
            End If

            wdDoc.Bookmarks.Item("colegiado").Range.Text = NombreColegs

            'Direccion
            Dim trozo, trozo2 As String
            ' Trim only strips the ends of the string, so empty inner fields keep their
            ' separators; for example, an empty piso and puerta still add "-".
            trozo = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " &
                    CnewPortal.Text & " " & CnewEscalera.Text

            trozo2 = " de " & Municipio.Text & ", " & Provincia.Text
            wdDoc.Bookmarks.Item("emplazamiento").Range.Text = ClaseTrabajo.Text & " en " & Trim(trozo) & trozo2

            y = ""
            'Propietarios

            If GridPropietarios.Rows.Count > 0 Then
                ' Owners are taken from Cells(2) and joined the same way as the colegiados, so
                ' rows A, B and C give "A y B y C".
                For I = 1 To GridPropietarios.Rows.Count
                    Propietario &= y & GridPropietarios.Rows(I - 1).Cells(2).Value
                    y = " y "
                Next
            End If
            ' The prefix decides which bookmarks the template must contain. CC fills only
            ' porcentaje; BZ fills promotor and, for PARALIZACION, a signature footer; CO fills
            ' promotor and a fixed footer; any other prefix fills only promotor.
            Select Case G_ProvinciaColegio_Prefijo
                Case "CC"
                    Dim porcentaje As String
                    porcentaje = funcionesGenerales.LanzarSQL_String("Select cporcObraPorEjecutar from contratos where ncontrato=" & L_ncontrato, "cn")
                    ' When the lookup returns the text "NULL", the percentage bookmark is left as
                    ' it is in the template.
                    If Not porcentaje = "NULL" Then
                        wdDoc.Bookmarks.Item("porcentaje").Range.Text = porcentaje & "%"
                    End If
                Case "BZ"
                    wdDoc.Bookmarks.Item("promotor").Range.Text = Propietario
                    If UCase(documento) = "PARALIZACION" Then

                        PoblacionProp = G_PoblacionColegio3 & ", " & G_FechaServidor_S_larga & vbCrLf &
                            "LA SECRETARIA" & vbCrLf & vbCrLf & vbCrLf & "Fdo.: Ana Ruiz Gómez"
                        wdDoc.Bookmarks.Item("pie").Range.Text = PoblacionProp
                    End If
                Case "CO"
                    wdDoc.Bookmarks.Item("promotor").Range.Text = Propietario
                    PoblacionProp = "Lo que te comunicamos para tu conocimiento y efectos." & vbCrLf &
                    G_ProvinciaColegio & ", " & G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"
                    wdDoc.Bookmarks.Item("pie").Range.Text = PoblacionProp
                Case Else

                    wdDoc.Bookmarks.Item("promotor").Range.Text = Propietario
            End Select

            wdDoc.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text
            ' SaveAs with no arguments keeps the copy's name and location, so the filled document
            ' replaces the copied template.
            wdDoc.SaveAs()

            wdDoc.close()

            wdApp.quit()

        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaPromotor.docx")
            funcionesGenerales.AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaPromotor", False)
            ' wdApp is handed to CerrarWord here because the quit above is skipped once an
            ' exception is thrown, and RET False tells the caller that no document was produced.
            CerrarWord(wdApp)
            RET = False
        End Try
        Return RET
    End Function

End Class

' Produces a Word letter renouncing a contract by copying a .docx template, opening the copy
' through late-bound Word automation and overwriting named bookmarks with data taken from the
' form. Member names come from the colegiados grid, and each one's sex is looked up in the
' colegiados table to choose the form of address. The recipient block depends on the template
' name, and the "RenunciaCliente" template also takes a percentage summed from
' contratoscolegiados. Word is started, the copy is filled, saved in place and closed, and Word
' quits; any exception closes Word through CerrarWord and makes the function return False.
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Generar documentos word"

    Private Function ImprimirRenunciaAsturias(rutafichero As String, modelo As String, ClientePromotor As String, Optional indice As String = "", Optional DireccionCliente As String = "") As Boolean
        Dim devolver As Boolean = True

        Dim sqlRenuncia As String = G_PathReportsNET & modelo & ".docx"
        ' This value is replaced inside the Try by a path that also includes indice, so the indice
        ' form is the file actually opened and saved.
        Dim docVT As String = rutafichero & modelo & ".docx"
        ' Declared outside the Try so the Catch can still hand the Word instance to CerrarWord.
        Dim wApp As Object = Nothing

        Try
            '--Copio el fichero de modelos al lugar de trabajo
            docVT = rutafichero & modelo & indice & ".docx"
            ' The template is never opened, only this copy; a failure here, for example when the
            ' target file is already open, jumps straight to the Catch.
            FileCopy(sqlRenuncia, docVT)

            Dim tbVariables As New DataTable
            Dim Direccion As String = ""
            Dim TextoColegiados As String = ""
            Dim DireccionTrabajo As String
            Dim cadenaColegiados As String
            Dim ColegiadoHM As Boolean = False
            Dim ComunicacionFin As String = ""
            Dim DireccionTXT As String = ""
            Dim Fecha As String = ""
            Dim Porcentaje As String

            Dim DireccionResumida As String
            Dim ClaseTrabajoTXT As String = ""

            Dim DireccionTrabajoOvidos As String = "DIRECCIÓN TERRITORIAL DE LA" & vbCrLf _
                & "INSPECCIÓN DE TRABAJO Y " & vbCrLf _
             & "SEGURIDAD SOCIAL" & vbCrLf _
             & "C/ Ildefonso Sánchez del Rio, 1" & vbCrLf _
             & "33001 OVIEDO"
            Dim DireccionGestor2Ovidos As String = "COLEGIO OFICIAL" & vbCrLf _
                         & "DE ARQUITECTOS DE ASTURIAS" & vbCrLf _
                         & "C/ Marqués de Gastañaga, 3" & vbCrLf _
             & "33009 OVIEDO"
            Dim Y As String = ""

            Dim wDoc As Object

            wApp = CreateObject("Word.Application")

            '--Abro el fichero de word, donde se nos crea la copia del original
            wDoc = wApp.Documents.Open(docVT)

            '---Buscamos el colegiado y lo ofrecemos
            If Me.GridColegiados.Rows.Count > 0 Then
                Dim Fila As Integer
                ' Fila runs from 1 and rows are read at Fila - 1; cell 0 holds the member code for
                ' the query and cell 2 the full name that is split into name and surnames.
                For Fila = 1 To Me.GridColegiados.Rows.Count
                    'Aqui buscamos si el colegiado es un hombre o una mujer
                    cadenaColegiados = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    Dim perColegiados = New SqlClient.SqlCommand(cadenaColegiados, cn)
                    perColegiados.Parameters.AddWithValue("@ccolegiado", Me.GridColegiados.Rows(Fila - 1).Cells(0).Value)
                    tbVariables = New DataTable
                    tbVariables.Load(perColegiados.ExecuteReader)
                    tbVariables.TableName = "TABLALECTURA"
                    For Each row As DataRow In tbVariables.Rows
                        If Not IsDBNull(row.Item("sexo")) Then
                            ' UCase makes the match case-insensitive, so "hombre" also gets "D.",
                            ' while any other non-null value gets "Dña.".
                            Select Case UCase(row.Item("sexo"))
                                Case "HOMBRE"
                                    ' Y is empty on the first pass and " y " afterwards, so two
                                    ' members give "de nuestro colegiado D. A y de nuestra
                                    ' colegiada Dña. B".
                                    TextoColegiados = TextoColegiados & Y & "de nuestro colegiado D. "
                                Case Else
                                    TextoColegiados = TextoColegiados & Y & "de nuestra colegiada Dña. "
                            End Select
                        End If
                    Next
                    tbVariables = Nothing
                    perColegiados = Nothing
                    ' The name is appended even when no row or a null sexo came back; then neither
                    ' the prefix nor the " y " separator is added before it.
                    TextoColegiados = TextoColegiados & funcionesAgentes.SacarNombre(Me.GridColegiados.Rows(Fila - 1).Cells(2).Value) & " " & funcionesAgentes.SacarApellidos(Me.GridColegiados.Rows(Fila - 1).Cells(2).Value)

                    Y = " y "
                Next

            End If

            '--Obtengo la dirección del trabajo
            DireccionTrabajo = "Ref. Expediente número " & Me.CodExpediente.Text
            ' Builds the works location as via, street, number, floor-door, portal and staircase,
            ' then municipality and postcode in brackets; empty fields leave their spaces and
            ' separators in place.
            DireccionResumida = Me.CnewVia.Text & " " & Me.CnewDireccion.Text & ", " & Me.CnewNumero.Text & " " & Me.CnewPiso.Text & "-" & Me.CnewPuerta.Text & " " & Me.CnewPortal.Text & " " & Me.CnewEscalera.Text
            DireccionResumida = DireccionResumida & ", " & Me.Municipio.Text & ", (" & Me.CodPos.Text & ")"
            ClaseTrabajoTXT = Me.ClaseTrabajo.Text
            Y = ""

            ' Only the recipient block and a few bookmarks differ per template; any other modelo
            ' value gets just the file reference plus the place-and-date line.
            Select Case modelo
                Case "RenunciaAyto"
                    DireccionTrabajo = DireccionTrabajo & vbCrLf & "AYUNTAMIENTO DE " & Me.cmbAyuntamiento.Text & vbCrLf & "A/a DEL Sr. Secretario" & vbCrLf & Me.Municipio.Text & vbCrLf & "(" & Me.CodPos.Text & ")"

                    If wDoc.Bookmarks.Exists("propietario") = True Then
                        wDoc.Bookmarks.Item("propietario").Range.Text = ClientePromotor
                    End If

                Case "RenunciaTrabajo"
                    DireccionTrabajo = DireccionTrabajo & vbCrLf & DireccionTrabajoOvidos

                    If wDoc.Bookmarks.Exists("propietario") = True Then
                        wDoc.Bookmarks.Item("propietario").Range.Text = ClientePromotor
                    End If
                    If wDoc.Bookmarks.Exists("ayuntamiento") = True Then
                        wDoc.Bookmarks.Item("ayuntamiento").Range.Text = cmbAyuntamiento.Text
                    End If


                Case "RenunciaColegioArquitectos"
                    DireccionTrabajo = DireccionTrabajo & vbCrLf & DireccionGestor2Ovidos

                    If wDoc.Bookmarks.Exists("propietario") = True Then
                        wDoc.Bookmarks.Item("propietario").Range.Text = ClientePromotor
                    End If
                    If wDoc.Bookmarks.Exists("ayuntamiento") = True Then
                        wDoc.Bookmarks.Item("ayuntamiento").Range.Text = cmbAyuntamiento.Text
                    End If

                Case "RenunciaCliente"

                    ' The sum covers every member row still on the contract.
                    Dim PorcentajeNoRenuncia As String = LanzarSQL_String("Select sum(Porcentage) from contratoscolegiados where cncontrato = " & L_ncontrato, "cn")
                    ' meto el porcentaje que queda
                    If PorcentajeNoRenuncia <> "NULL" Then

                        If wDoc.Bookmarks.Exists("porcentaje") = True Then
                            wDoc.Bookmarks.Item("porcentaje").Range.Text = PorcentajeNoRenuncia
                        End If

                    End If

                    ' For client letters the recipient address comes from the caller through
                    ' DireccionCliente instead of being fixed text.
                    DireccionTrabajo = DireccionTrabajo & vbCrLf & DireccionCliente

                    If wDoc.Bookmarks.Exists("ayuntamiento") = True Then
                        wDoc.Bookmarks.Item("ayuntamiento").Range.Text = cmbAyuntamiento.Text
                    End If

            End Select

            ' Every template ends the address block with a blank line and the long server date.
            DireccionTrabajo = DireccionTrabajo & vbCrLf & vbCrLf & "Oviedo, a " & G_FechaServidor_S_larga

            Fecha = G_FechaServidor_S_larga


            '--Inserto los datos en el word
            If wDoc.Bookmarks.Exists("direccion") = True Then
                wDoc.Bookmarks.Item("direccion").Range.Text = DireccionTrabajo
            End If
            If wDoc.Bookmarks.Exists("fecha") = True Then
                wDoc.Bookmarks.Item("fecha").Range.Text = Fecha
            End If
            If wDoc.Bookmarks.Exists("colegiado") = True Then
                wDoc.Bookmarks.Item("colegiado").Range.Text = TextoColegiados
            End If
            If wDoc.Bookmarks.Exists("tipoobra") = True Then
                wDoc.Bookmarks.Item("tipoobra").Range.Text = ClaseTrabajoTXT
            End If
            If wDoc.Bookmarks.Exists("emplazamiento") = True Then
                wDoc.Bookmarks.Item("emplazamiento").Range.Text = DireccionResumida
            End If

            ' With no arguments the document keeps the path of the copy opened above.
            wDoc.SaveAs()

            wDoc.close()
            ' Quitting here ends the Word instance on success; CerrarWord is only reached on the
            ' error path.
            wApp.quit()


        Catch ex As Exception
            CerrarWord(wApp)
            MsgBox("No pude generarse el fichero de Renuncias " & modelo & vbCrLf & "Asegurese de que está cerrado")
            ' The error is logged with the exception message under a fixed incident code and is
            ' not rethrown; the caller only sees the False result.
            AlmacenarERROR("Incidencia-402", ex.Message, "fContratos - ImprimirRenuncias", False)
            devolver = False
        End Try

        Return devolver
    End Function

#End Region

End Class

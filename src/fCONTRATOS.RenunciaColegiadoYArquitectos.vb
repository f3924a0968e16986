' Fills Word letter templates for the current contract: one fills the RENUNCIA or PARALIZACION
' template for a single member row of GridColegiados, and the other fills one letter naming every
' member in that grid. Each method copies a template from G_PathReportsNET into the given folder,
' opens the copy through late-bound Word automation, writes text into named bookmarks, then saves
' the copy and quits Word. Member details come from the colegiados table, keyed by the first cell
' of a GridColegiados row. Names come from the third cell of GridColegiados and GridPropietarios
' rows, and the address and file number come from form controls. On any exception a method shows a
' message, logs the error, closes Word through CerrarWord and returns False.
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form


#Region "ACCIONES"

    ''' <summary>
    ''' indice is 1-based, so indice = 1 reads grid row 0. rutafichero must end in a path separator
    ''' because the file name is appended directly.
    ''' </summary>
    Private Function ImprimirRenunciaColegiado(ByVal rutafichero As String,
                                             ByVal indice As Integer, Optional ByVal documento As String = "RENUNCIA") As Boolean

        ' Assigning the function name sets the return value, so a run that reaches the end without
        ' an exception returns True.
        ImprimirRenunciaColegiado = True
        ' Declared outside the Try so the Catch block can pass the Word instance, if one was
        ' started, to CerrarWord.
        Dim appWord As Object = Nothing

        Try
            ' UCase makes "paralizacion" pick the same template as "PARALIZACION". Any other value
            ' copies nothing and leaves rutafichero as the bare folder path.
            Select Case UCase(documento)
                Case "RENUNCIA"
                    ' Example: folder "C:\Out\" with indice 2 gives
                    ' "C:\Out\RenunciaColegiado2.docx", so each member gets a separate file.
                    rutafichero = rutafichero & "RenunciaColegiado" & indice & ".docx"
                    FileCopy(G_PathReportsNET & "RenunciaColegiado.docx", rutafichero)
                Case "PARALIZACION"
                    rutafichero = rutafichero & "ParalizacionobraColegiado" & indice & ".docx"
                    FileCopy(G_PathReportsNET & "ParalizacionobraColegiado.docx", rutafichero)
            End Select


            Dim Tconstruccion As New DataTable
            Dim SqlTconstruccion As SqlCommand
            Dim direccioncolegiado As String = ""
            Dim nombrecolegiado As String = ""
            Dim pie As String = ""
            Dim unionnombre As String = ""


            'ABRO MS

            Dim Word As Object
            ' CreateObject starts a separate Word instance on each call. It is quit after saving,
            ' or closed by CerrarWord if a later step throws.
            appWord = CreateObject("Word.Application")

            Word = appWord.Documents.open(rutafichero)

            Dim sql As String
            sql = "SELECT direccion,CP,poblacion,provincia,sexo,sociedad FROM colegiados where ccolegiado=@ccolegiado"
            SqlTconstruccion = New SqlCommand(sql, cn)
            ' Cell 0 of the member row is bound as a parameter to match colegiados.ccolegiado.
            SqlTconstruccion.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(indice - 1).Cells(0).Value)
            Tconstruccion = New System.Data.DataTable
            Tconstruccion.Load(SqlTconstruccion.ExecuteReader())
            Tconstruccion.TableName = "TABLALECTURA"


            ' Every matching row is appended. If no row matches, direccioncolegiado stays empty
            ' and the bookmark is cleared.
            For Each RWconstruccion As DataRow In Tconstruccion.Rows

                ' When sociedad has a value, the grid name is split with SacarNombre and
                ' SacarApellidos and prefixed with a title chosen from sexo. Any sexo other than
                ' HOMBRE gives "Dña.", and a null sexo gives no title. When sociedad is null, the
                ' grid name is used as it stands.
                If Not IsDBNull(RWconstruccion.Item("sociedad")) Then
                    If Not IsDBNull(RWconstruccion.Item("sexo")) Then
                        If UCase(RWconstruccion.Item("sexo")) = "HOMBRE" Then
                            direccioncolegiado = direccioncolegiado & " D. "
                        Else
                            direccioncolegiado = direccioncolegiado & " Dña. "
                        End If
                    End If
                    direccioncolegiado = direccioncolegiado & SacarNombre(GridColegiados.Rows(indice - 1).Cells(2).Value) & " " & SacarApellidos(GridColegiados.Rows(indice - 1).Cells(2).Value)
                Else
                    direccioncolegiado = direccioncolegiado & GridColegiados.Rows(indice - 1).Cells(2).Value
                End If

                ' The address goes on a new line after the name. The next line is built as "CP
                ' poblacion, provincia", and each null part is left out.
                If Not IsDBNull(RWconstruccion.Item("direccion")) Then
                    direccioncolegiado = direccioncolegiado & vbCrLf & RWconstruccion.Item("direccion")
                End If
                If Not IsDBNull(RWconstruccion.Item("CP")) Then
                    direccioncolegiado = direccioncolegiado & vbCrLf & RWconstruccion.Item("CP")
                End If
                If Not IsDBNull(RWconstruccion.Item("poblacion")) Then
                    direccioncolegiado = direccioncolegiado & " " & RWconstruccion.Item("poblacion")
                End If
                If Not IsDBNull(RWconstruccion.Item("provincia")) Then
                    direccioncolegiado = direccioncolegiado & ", " & RWconstruccion.Item("provincia")
                End If

            Next

            Tconstruccion = Nothing
            SqlTconstruccion = Nothing

            ' Setting Range.Text replaces the bookmarked text. A bookmark name missing from the
            ' template raises an error, which is handled by the Catch.
            Word.Bookmarks.Item("direccioncolegiado").Range.Text = direccioncolegiado

            Word.Bookmarks.Item("fechaanulado").Range.Text = FechaAnulado.Text

            Dim strdireccion As String
            Dim strmunicipio As String

            ' Empty controls still leave their separators, and Trim strips only leading and
            ' trailing spaces. Example: Calle, Mayor, 3, piso 2, puerta A, with portal and
            ' escalera empty, gives "Calle Mayor, 3 2-A".
            strdireccion = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            strmunicipio = " de " & Municipio.Text & ", " & Provincia.Text
            Word.Bookmarks.Item("emplazamiento").Range.Text = ClaseTrabajo.Text & " en " & Trim(strdireccion) & strmunicipio

            Dim i As Integer
            If GridPropietarios.Rows.Count > 0 Then

                ' unionnombre is empty before the first owner, so owners A, B and C become "A y B
                ' y C".
                For i = 1 To GridPropietarios.Rows.Count
                    nombrecolegiado = nombrecolegiado & unionnombre & GridPropietarios.Rows(i - 1).Cells(2).Value
                    unionnombre = " y "
                Next

            End If


            Word.Bookmarks.Item("promotor").Range.Text = nombrecolegiado

            Word.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text


            'Descrupar por colegios
            Dim demarcacion As String

            ' The college prefix chooses which extra bookmarks are filled. Under any other prefix
            ' none of them are written.
            Select Case variables.G_ProvinciaColegio_Prefijo
                Case "CC"
                    'demarcacion
                    demarcacion = LanzarSQL_String("Select cporcObraPorEjecutar from contratos where ncontrato=" & L_ncontrato, "cn")
                    ' The literal "NULL" marks a missing value. Any other result gets a percent
                    ' sign, so 40 becomes "40%".
                    If demarcacion <> "NULL" Then
                        Word.Bookmarks.Item("porcentaje").Range.Text = demarcacion & "%"
                    End If
                Case "BZ"
                    ' Like the choice of template above, this comparison ignores case.
                    If UCase(documento) = "PARALIZACION" Then
                        ' This footer is written only for PARALIZACION documents. It joins the
                        ' town, the long server date and a signature block, with blank lines left
                        ' for the signature.
                        pie = variables.G_PoblacionColegio3 & ", " & variables.G_FechaServidor_S_larga & vbCrLf & "LA SECRETARIA" & vbCrLf & vbCrLf & vbCrLf & "Fdo.: Ana Vidal Ruiz"
                        Word.Bookmarks.Item("pie").Range.Text = pie
                    End If
                Case "CO"
                    ' Under CO the footer is written for both document kinds.
                    pie = "Lo que te comunicamos para tu conocimiento y efectos." & vbCrLf & variables.G_ProvinciaColegio & ", " & variables.G_FechaServidor_S_larga & vbCrLf & "POR EL COLEGIO"
                    Word.Bookmarks.Item("pie").Range.Text = pie
            End Select

            ' SaveAs with no arguments saves under the document's current name, which is the copy
            ' at rutafichero.
            Word.SaveAs()
            Word.close()
            appWord.quit()

        Catch ex As Exception
            ' The message is the same whichever step failed. ex.Message is recorded through
            ' AlmacenarERROR before Word is closed.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaColegiado.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaColegiado", False)
            CerrarWord(appWord)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Builds one letter naming every member in GridColegiados. The file name has no index, so
    ''' repeated calls write to the same path.
    ''' </summary>
    Private Function ImprimirRenunciaColegioArquitectos(ByVal rutafichero As String) As Boolean

        ImprimirRenunciaColegioArquitectos = True
        Dim appWord As Object = Nothing

        Try
            rutafichero = rutafichero & "RenunciaColegioArquitectos.docx"

            FileCopy(G_PathReportsNET & "RenunciaColegioArquitectos.docx", rutafichero)

            Dim Tconstruccion As New DataTable
            Dim SqlTconstruccion As SqlCommand
            Dim consultadatos As String
            Dim cargocolegiado As String = ""
            Dim direccioncolegiado As String = ""
            Dim cargosel As Boolean = False
            Dim entidadcolegio As String = ""


            'ABRO MS

            Dim Word As Object
            appWord = CreateObject("Word.Application")

            Word = appWord.Documents.open(rutafichero)

            'ARQUITECTOS
            If GridColegiados.Rows.Count > 0 Then

                ' Each member row gets its own query, and its text is appended after the " y "
                ' separator.
                For indice As Integer = 1 To GridColegiados.Rows.Count
                    consultadatos = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, sexo FROM colegiados WHERE ccolegiado=@ccolegiado"
                    SqlTconstruccion = New SqlCommand(consultadatos, cn)
                    SqlTconstruccion.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(indice - 1).Cells(0).Value)
                    Tconstruccion = New System.Data.DataTable
                    Tconstruccion.Load(SqlTconstruccion.ExecuteReader())
                    Tconstruccion.TableName = "TABLALECTURA"

                    ' entidadcolegio is empty for the first member and " y " afterwards.
                    direccioncolegiado = direccioncolegiado & entidadcolegio

                    For Each RWconstruccion As DataRow In Tconstruccion.Rows

                        ' The qualifications are checked in a fixed order: Aparejador, then
                        ' Arquitecto Técnico, then Ingeniero de Edificación. The first true flag
                        ' wins, so a member with both of the last two flags is written as
                        ' "Arquitecto Técnico".
                        If Not IsDBNull(RWconstruccion.Item("vuAparejador")) Then
                            If CBool(RWconstruccion.Item("vuAparejador")) Then
                                cargocolegiado = "Aparejador "
                                cargosel = True
                            End If
                        End If

                        If cargosel = False Then
                            If Not IsDBNull(RWconstruccion.Item("vuArquitectoTecnico")) Then
                                If CBool(RWconstruccion.Item("vuArquitectoTecnico")) Then
                                    cargocolegiado = "Arquitecto Técnico "
                                    cargosel = True
                                End If
                            End If
                        End If

                        If cargosel = False Then
                            If Not IsDBNull(RWconstruccion.Item("vuIngenieroEdificacion")) Then
                                If CBool(RWconstruccion.Item("vuIngenieroEdificacion")) Then
                                    cargocolegiado = "Ingeniero de Edificación "
                                    cargosel = True
                                End If
                            End If
                        End If

                        ' cargosel is reset so the next member's qualification is chosen afresh.
                        If cargosel = True Then
                            direccioncolegiado = direccioncolegiado & cargocolegiado
                            cargosel = False
                        End If

                        ' The title follows the qualification. Because cargocolegiado ends with a
                        ' space and the title begins with one, the result contains a double space,
                        ' as in "Aparejador  D.".
                        If Not IsDBNull(RWconstruccion.Item("sexo")) Then
                            If UCase(RWconstruccion.Item("sexo")) = "HOMBRE" Then
                                direccioncolegiado = direccioncolegiado & " D. "
                            Else
                                direccioncolegiado = direccioncolegiado & " Dña. "
                            End If
                        End If
                    Next
                    Tconstruccion = Nothing
                    SqlTconstruccion = Nothing
                    ' The split name closes each member's entry. Two members give "Aparejador  D.
                    ' Name Surname y Arquitecto Técnico  Dña. Name Surname".
                    direccioncolegiado = direccioncolegiado & SacarNombre(GridColegiados.Rows(indice - 1).Cells(2).Value) & " " & SacarApellidos(GridColegiados.Rows(indice - 1).Cells(2).Value)
                    entidadcolegio = " y "
                Next
            End If

            ' If GridColegiados is empty, this bookmark is cleared.
            Word.Bookmarks.Item("colegiado").Range.Text = direccioncolegiado

            Dim strdireccion As String
            Dim strmunicipio As String

            strdireccion = CnewVia.Text & " " & CnewDireccion.Text & ", " & CnewNumero.Text & " " & CnewPiso.Text & "-" & CnewPuerta.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text
            strmunicipio = " de " & Municipio.Text & ", " & Provincia.Text
            Word.Bookmarks.Item("emplazamiento").Range.Text = ClaseTrabajo.Text & " en " & Trim(strdireccion) & strmunicipio


            Dim i As Integer
            Dim nombrecolegiado As String
            ' entidadcolegio is reused as the owner separator, so it is reset to empty before the
            ' first owner.
            entidadcolegio = ""
            If GridPropietarios.Rows.Count > 0 Then

                ' Owners are joined with " y " in grid order, as in the single-member letter.
                For i = 1 To GridPropietarios.Rows.Count
                    nombrecolegiado = nombrecolegiado & entidadcolegio & GridPropietarios.Rows(i - 1).Cells(2).Value
                    entidadcolegio = " y "
                Next

            End If

            Word.Bookmarks.Item("promotor").Range.Text = nombrecolegiado

            Word.Bookmarks.Item("expediente").Range.Text = CodExpediente.Text

            ' The document is saved to the copy at rutafichero, and the template is left
            ' unchanged.
            Word.SaveAs()
            Word.close()
            appWord.quit()

        Catch ex As Exception
            ' The message and the log entry name the same values whichever step failed. Word is
            ' closed and False is returned.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "RenunciaAyto.docx")
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - ImprimirRenunciaAyto", False)
            CerrarWord(appWord)
            Return False
        End Try

    End Function

#End Region


End Class

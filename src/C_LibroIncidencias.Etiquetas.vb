' Builds a one-page "NOTA INFORMATIVA" Word note about the incidents book in the grid's selected
' row, addressed to that row's work director. Two buttons share one flow: copy the report template
' to a temporary file, read the director, page range and promoter from the row, compose the body
' text, fill three bookmarks in the copy through late-bound Word automation, and show Word to the
' user. Only the title and body differ: one sends the label for a book already delivered, the
' other announces a book sent without its label. Any failure is logged with an error code specific
' to each button.
Partial Public Class C_LibroIncidencias
    Inherits Form

    ''' <summary>
    ''' Handles the case where the label itself is being sent for a book delivered earlier.
    ''' </summary>
    Private Sub cmdLibroConEtiqueta_Click(sender As System.Object, e As System.EventArgs) Handles cmdLibroConEtiqueta.Click
        Try
            ' The template is copied to a new temporary file, so filling the bookmarks never
            ' alters the shared certificados.docx.
            Dim newFileDOC As String = NuevoFicheroTemporal("doc")
            FileCopy(G_PathReportsNET & "certificados.docx", newFileDOC)

            Dim emailTarea As String = ""
            Dim emailCuerpoMensaje As String = ""
            Dim emailNombre As String = ""


            Dim emailAsunto As String = ""

            Dim selectedCount As Long
            ' The row is taken from the first selected cell. If nothing is selected, Item(0)
            ' throws, and the Catch logs the error without opening Word.
            selectedCount = GridLibroIncidencias.SelectedCells.Item(0).RowIndex

            emailTarea = "NOTA INFORMATIVA"

            Dim DIRECTORDEOBRA As String
            Dim PAGINAS As String

            Dim PROMOTOR As String


            ' A DBNull cell leaves the variable as Nothing, which joins into the text as an empty
            ' string.
            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("lidirectorobra").Value) Then
                DIRECTORDEOBRA = GridLibroIncidencias.Rows(selectedCount).Cells("lidirectorobra").Value
            End If


            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("numpagina1").Value) Then
                PAGINAS = GridLibroIncidencias.Rows(selectedCount).Cells("numpagina1").Value
            End If
            ' The page range is built as "first A last". For example, 1 and 50 give "1 A 50". If
            ' only numpagina2 is filled, the result is " A 50".
            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("numpagina2").Value) Then
                PAGINAS = PAGINAS & " A " & GridLibroIncidencias.Rows(selectedCount).Cells("numpagina2").Value
            End If


            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("lipromotor").Value) Then
                PROMOTOR = GridLibroIncidencias.Rows(selectedCount).Cells("lipromotor").Value
            End If

            ' The vbCrLf breaks become separate paragraphs inside the "Texto" bookmark.
            emailCuerpoMensaje = "D/Dña. " & DIRECTORDEOBRA & vbCrLf &
            "SE ENVÍA LA PEGATINA CORRESPONDIENTE AL LIBRO INCIDENCIAS QUE YA LE FUE ENVIADO ANTERIORMENTE, RELATIVO AL  EXPDTE. PROPIEDAD:" & vbCrLf &
            "D/Dña. " & PROMOTOR & vbCrLf &
            "PÁGINAS " & PAGINAS & vbCrLf &
            "UNA VEZ RECIBIDA SE PEGARÁ EN EL ESPACIO RESERVADO PARA ELLO EN LA PRIMERA HOJA DEL LIBRO, DEBIENDO COMPROBAR QUE LA NUMERACIÓN INDICADA EN LA ETIQUETA COINCIDA CON LAS PÁGINAS NUMERADAS DEL LIBRO."


            emailNombre = "DEPARTAMENTO DE VISADO.    "

            ' Late binding through CreateObject needs Word installed on the machine, and each
            ' click starts its own Word instance.
            Dim applicationWord = CreateObject("Word.Application")
            Dim documentWord As Object = Nothing


            documentWord = applicationWord.Documents.open(newFileDOC)
            ' Each bookmark name must exist in the template, otherwise Item throws and the Catch
            ' handles it. Setting Range.Text replaces the bookmarked content.
            documentWord.Bookmarks.Item("Titulo").Range.Text = emailTarea
            documentWord.Bookmarks.Item("Texto").Range.Text = emailCuerpoMensaje
            documentWord.Bookmarks.Item("Pie").Range.Text = emailNombre

            ' The filled document is left open and visible, so the user can review, print or save
            ' it.
            applicationWord.Visible = True
        Catch ex As Exception
            ' The code "Incidencia-309-1" identifies this button in the error log. The source
            ' label passed is the same as in the other handler.
            AlmacenarERROR("Incidencia-309-1", ex.Message, "FContratos_Confirmación", False)
        End Try

    End Sub


    ''' <summary>
    ''' Same flow as the label handler. The differences are the title, and a body that adds the
    ''' contract reference from TxtContrato and says the label will follow once the contractor is
    ''' known.
    ''' </summary>
    Private Sub cmdLibroSinEtiqueta_Click(sender As System.Object, e As System.EventArgs) Handles cmdLibroSinEtiqueta.Click
        Try
            Dim newFileDOC As String = NuevoFicheroTemporal("doc")
            FileCopy(G_PathReportsNET & "certificados.docx", newFileDOC)

            Dim emailTarea As String = ""
            Dim emailCuerpoMensaje As String = ""
            Dim emailNombre As String = ""


            Dim emailAsunto As String = ""

            Dim selectedCount As Long
            selectedCount = GridLibroIncidencias.SelectedCells.Item(0).RowIndex

            ' The title ends with "A:" and is followed by the addressee line that opens the body.
            emailTarea = "NOTA INFORMATIVA A:"

            Dim DIRECTORDEOBRA As String
            Dim PAGINAS As String

            Dim PROMOTOR As String


            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("lidirectorobra").Value) Then
                DIRECTORDEOBRA = GridLibroIncidencias.Rows(selectedCount).Cells("lidirectorobra").Value
            End If


            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("numpagina1").Value) Then
                PAGINAS = GridLibroIncidencias.Rows(selectedCount).Cells("numpagina1").Value
            End If
            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("numpagina2").Value) Then
                PAGINAS = PAGINAS & " A " & GridLibroIncidencias.Rows(selectedCount).Cells("numpagina2").Value
            End If


            If Not IsDBNull(GridLibroIncidencias.Rows(selectedCount).Cells("lipromotor").Value) Then
                PROMOTOR = GridLibroIncidencias.Rows(selectedCount).Cells("lipromotor").Value
            End If

            ' TxtContrato.Text is read directly from the form, not from the grid row. The
            ' reference is therefore whatever the text box holds at click time.
            emailCuerpoMensaje = "D/Dña. " & DIRECTORDEOBRA & vbCrLf &
            "SE ENVIA EL SIGUIENTE LIBRO DE INCIDENCIAS SIN ETIQUETA:" & vbCrLf &
            "REFERENCIA: " & TxtContrato.Text & vbCrLf &
            "PROMOTOR: " & PROMOTOR & vbCrLf &
            "PÁGINAS: " & PAGINAS & vbCrLf &
            "LA MISMA SE ENVIARÁ, UNA VEZ NOS COMUNIQUES EL NOMBRE DEL CONTRATISTA." & vbCrLf &
            "UNA VEZ RECIBIDA LA ETIQUETA SE PEGARÁ EN EL ESPACIO RESERVADO PARA ELLO EN LA PRIMERA HOJA DEL LIBRO, DEBIENDO COMPROBAR QUE LA NUMERACIÓN INDICADA EN LA ETIQUETA COINCIDAN CON LAS PÁGINAS NUMERADAS DEL LIBRO."


            emailNombre = "DEPARTAMENTO DE VISADO.    "

            Dim applicationWord = CreateObject("Word.Application")
            Dim documentWord As Object = Nothing


            documentWord = applicationWord.Documents.open(newFileDOC)
            documentWord.Bookmarks.Item("Titulo").Range.Text = emailTarea
            documentWord.Bookmarks.Item("Texto").Range.Text = emailCuerpoMensaje
            documentWord.Bookmarks.Item("Pie").Range.Text = emailNombre

            applicationWord.Visible = True
        Catch ex As Exception
            ' "Incidencia-309-2" distinguishes failures of this button from those of the label
            ' handler.
            AlmacenarERROR("Incidencia-309-2", ex.Message, "FContratos_Confirmación", False)
        End Try

    End Sub


End Class

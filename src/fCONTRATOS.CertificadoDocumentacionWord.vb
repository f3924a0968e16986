' Fills a Word certificate template with contract data taken from the form's text boxes and grids,
' using late-bound COM automation; Option Strict Off allows the untyped Word calls. The routine
' opens the given file, writes each value into a named bookmark, saves, and then shows Word to the
' user. Any failure is logged, reported with the path, and Word is closed.
Option Strict Off
Option Explicit On
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf

Imports iTextSharp.text
Imports iTextSharp.text.xml
Imports System.Data.Odbc


Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' rutaFichero must name an existing document that holds every bookmark written below, because
    ''' a missing bookmark raises an error and leads to the catch block.
    ''' </summary>
    Private Sub MelleLia_Certificado_Documentacion_Word(ByVal rutaFichero As String)
        Dim WDApp As Object
        Dim WDoc As Object = Nothing
        Dim i, j As Integer
        Dim direccion As String = ""
        Dim colegiado As String = " "
        Dim codColegiado As String = ""

        Try
            ' Create a new instance of the WordApplication object.
            WDApp = CreateObject("Word.Application")
            WDoc = WDApp.Documents.open(rutaFichero)

            ' Writes the work code and the server date on two lines; the dd.MM.yyyy format
            ' zero-pads the day and month and separates them with dots.
            WDoc.Bookmarks.Item("nExp").Range.Text = txtcodObra.Text & Chr(13) & Chr(10) & Format(G_FechaServidor_S, "dd.MM.yyyy")


            ' Several directors are joined by a line break plus 15 spaces to align them under the
            ' first; the last gets no separator. Rows "A","B" give "A", CRLF, 15 spaces, "B". An
            ' empty grid leaves the text blank.
            If Me.GridColegiados.RowCount > 1 Then
                For i = 0 To Me.GridColegiados.RowCount - 1
                    If i = Me.GridColegiados.RowCount - 1 Then
                        direccion = direccion & GridColegiados.Rows(i).Cells("NOMBRE").Value
                    Else
                        direccion = direccion & GridColegiados.Rows(i).Cells("NOMBRE").Value & "" & vbCrLf & "               "
                    End If
                Next

            ElseIf Me.GridColegiados.RowCount = 1 Then
                direccion = GridColegiados.Rows(0).Cells("NOMBRE").Value
            End If

            ' colegiado starts as one space, so several rows yield a leading space: codes 12 and
            ' 34 give " 12, 34". A single row replaces the space with that row's first cell, and
            ' an empty grid leaves the lone space.
            If Me.GridColegiados.RowCount > 1 Then
                For j = 0 To Me.GridColegiados.RowCount - 1
                    If j = Me.GridColegiados.RowCount - 1 Then
                        colegiado = colegiado & GridColegiados.Rows(j).Cells("ccolegiadooficial").Value
                    Else
                        colegiado = colegiado & GridColegiados.Rows(j).Cells("ccolegiadooficial").Value & ", "
                    End If
                Next

            ElseIf Me.GridColegiados.RowCount = 1 Then
                colegiado = GridColegiados.Rows(0).Cells(0).Value
            End If


            WDoc.Bookmarks.Item("Director").Range.Text = direccion

            WDoc.Bookmarks.Item("codColegiado").Range.Text = colegiado
            WDoc.Bookmarks.Item("Denominacion").Range.Text = Trim(ClaseTrabajo.Text)

            WDoc.Bookmarks.Item("Emplazamiento").Range.Text = CnewDireccion.Text
            ' Joins municipality, province in parentheses, and "AYTO." followed by the council
            ' name, all into one line.
            WDoc.Bookmarks.Item("Localidad").Range.Text = Trim(Municipio.Text) & " (" & Trim(Provincia.Text) & ")  AYTO. " & cmbAyuntamiento.Text

            ' Only a non-empty council overwrites the Ayuntamiento bookmark; otherwise the
            ' template's own text stays.
            If (cmbAyuntamiento.Text <> "") Then
                WDoc.Bookmarks.Item("Ayuntamiento").Range.Text = cmbAyuntamiento.Text
            End If
            WDoc.Bookmarks.Item("Fecha").Range.Text = FechaContrato.Text
            ' Takes the first owner only, so an empty owner grid throws here and is handled by the
            ' catch block.
            WDoc.Bookmarks.Item("Promotor").Range.Text = GridPropietarios.Rows(0).Cells("NOMBRE").Value
            WDoc.Bookmarks.Item("Proyectista").Range.Text = AutorArquitecto.Text

            ' The backslashes make "de" literal; the day is unpadded and the month name follows
            ' the current culture.
            WDoc.Bookmarks.Item("FechaLarga").Range.Text = Format(G_FechaServidor_S, "d \de MMMM \de yyyy")

            WDoc.SaveAs()
            ' Word is shown only after the save, leaving the filled document open for the user.
            WDApp.Visible = True

        Catch ex As Exception
            ' Logs under a fixed code, tells the user the path, then closes the document and the
            ' Word instance.
            AlmacenarERROR("Incidencia-357-2", ex.Message, "certificado_documentacion", False)
            MsgBox("No puede abrirse el fichero: " + rutaFichero)
            WDoc.close()
            CerrarWord(WDApp)
        End Try
    End Sub

End Class

' Generates an official letter to a town council by filling a Word template with data from this
' contract form, in two variants. Each variant starts Word through late-bound COM, opens the file
' at the given path, writes form fields and grid rows into named bookmarks, saves the document and
' then shows Word. The first variant writes each value into a pair of bookmarks and dates the
' letter from Vitoria-Gasteiz. The second writes each value into one bookmark and adds an address
' block. On any error, both show a message, log the incident and close Word through CerrarWord.
#Region "Imports"

Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports System.Deployment.Application

Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.xml

Imports System.Drawing.Color

Imports ClosedXML
Imports ClosedXML.Excel

#End Region

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the two-bookmark template: m3/m4, m5/m6, m7/m8, m9/m10 and m11/m12 each receive the
    ''' same text. m1 holds the upper-cased addressee and m2 the dated place line.
    ''' </summary>
    Private Sub oficio_ayto_VI(ByVal rutafichero As String)

        Dim F_DOC
        Dim F_DOC_Datos
        Dim miCodPos As String
        Dim miTexto As String = ""
        Dim Lineap As String
        Dim Lineac As String
        Dim i As Integer
        Dim datosadicionales As String
        Dim miMunicipio As String
        Dim miProvincia As String

        Try
            ' F_DOC and F_DOC_Datos have no declared type, so every Word call is resolved at run
            ' time. A bookmark name missing from the template therefore only fails when it runs,
            ' and the Catch below handles it.
            F_DOC = CreateObject("Word.Application")

            F_DOC_Datos = F_DOC.Documents.open(rutafichero)

            miCodPos = Me.CodPos.Text
            miMunicipio = UCase(Me.Municipio.Text)

            If miMunicipio = "PAMPLONA" Then
                miCodPos = "31001"
            End If

            If miMunicipio = "VITORIA  GASTEIZ" Then
                miCodPos = "01001"
            End If

            miProvincia = UCase(G_ProvinciaColegio)
            If miProvincia = "ALAVA" Then
                If Me.cmbAyuntamiento.Text <> "" Then
                    miMunicipio = Me.cmbAyuntamiento.Text
                End If
            End If

            F_DOC_Datos.Bookmarks.Item("m3").Range.Text = ClaseTrabajo.Text
            F_DOC_Datos.Bookmarks.Item("m4").Range.Text = ClaseTrabajo.Text

            datosadicionales = funcionesGenerales.F_Emplazamiento(CnewVia.Text, CnewDireccion.Text, CnewNumero.Text, CnewPortal.Text, CnewEscalera.Text, CnewPiso.Text, CnewPuerta.Text, CodPos.Text, Municipio.Text, Provincia.Text)

            F_DOC_Datos.Bookmarks.Item("m5").Range.Text = datosadicionales
            F_DOC_Datos.Bookmarks.Item("m6").Range.Text = datosadicionales

            miTexto = ""
            Lineap = ""
            ' poner los datos del propietario que viene del grid
            If Me.GridPropietarios.Rows.Count > 0 Then
                ' Each row contributes "cell1 - cell2". miTexto is empty before the first row, so
                ' line breaks go only between rows. For example, rows (A, X) and (B, Y) give "A -
                ' X" CRLF "B - Y". With an empty grid, Lineap stays "" and both bookmarks are
                ' emptied.
                For i = 1 To Me.GridPropietarios.Rows.Count
                    Lineap = Lineap & miTexto & Me.GridPropietarios.Rows.Item(i - 1).Cells(1).Value & " - " & Me.GridPropietarios.Rows.Item(i - 1).Cells(2).Value
                    miTexto = vbCrLf
                Next i
            End If

            F_DOC_Datos.Bookmarks.Item("m7").Range.Text = Lineap
            F_DOC_Datos.Bookmarks.Item("m8").Range.Text = Lineap

            miTexto = ""
            Lineac = ""
            ' poner los datos de los colegiados que vienen del grid
            If Me.GridColegiados.Rows.Count > 0 Then
                For i = 1 To Me.GridColegiados.Rows.Count
                    ' Same joining as the owners, but formatted as "(cell1) cell2". For example, a
                    ' row (123, Name) gives "(123) Name".
                    Lineac = Lineac & miTexto & "(" & Me.GridColegiados.Rows.Item(i - 1).Cells(1).Value & ") " & Me.GridColegiados.Rows.Item(i - 1).Cells(2).Value
                    miTexto = vbCrLf
                Next i
            End If

            F_DOC_Datos.Bookmarks.Item("m9").Range.Text = Lineac
            F_DOC_Datos.Bookmarks.Item("m10").Range.Text = Lineac

            ' poner datos del autor del proyecto
            F_DOC_Datos.Bookmarks.Item("m11").Range.Text = Me.AutorArquitecto.Text & " (" & Trim(Me.RefAutor.Text) & ")"
            F_DOC_Datos.Bookmarks.Item("m12").Range.Text = Me.AutorArquitecto.Text & " (" & Trim(Me.RefAutor.Text) & ")"

            F_DOC_Datos.Bookmarks.Item("m1").Range.Text = "ILMO. SR. ALCALDE-PRESIDENTE DEL AYUNTAMIENTO DE " + UCase(miMunicipio)

            ' fecha
            F_DOC_Datos.Bookmarks.Item("m2").Range.Text = "Vitoria-Gasteiz, a " + Format(G_FechaServidor_S, "dddd, d \de MMMM \de yyyy")
            ' The date in m2 escapes "d" and "e" in the format string so that "de" stays literal,
            ' and the day and month names follow the current culture. Word is made visible only
            ' after saving, so the user sees the finished letter.
            F_DOC_Datos.SaveAs()

            F_DOC.Visible = True
            Exit Sub
        Catch ex As Exception
            ' Any exception from the Try block lands here, including a missing bookmark or a
            ' failed open. It is logged under its own incident code before Word is closed.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "oficio_ayto.doc")
            funcionesGenerales.AlmacenarERROR("Incidencia-294", ex.Message, "fContratos - CartaAyuntamiento", False)
            CerrarWord(F_DOC)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Fills the single-bookmark template. Unlike the first variant, m5 and m6 are written only
    ''' when their grids have rows; otherwise the template's own text stays in place.
    ''' </summary>
    Private Sub oficio_ayto_NA(ByVal rutafichero As String)

        Dim F_DOC
        Dim F_DOC_Datos
        Dim miCodPos As String
        Dim miTexto As String = ""
        Dim Lineap As String
        Dim Lineac As String
        Dim i As Integer
        Dim miMunicipio As String
        Dim miProvincia As String

        Try
            F_DOC = CreateObject("Word.Application")

            F_DOC_Datos = F_DOC.Documents.open(rutafichero)

            miCodPos = Me.CodPos.Text
            miMunicipio = UCase(Me.Municipio.Text)

            If miMunicipio = "PAMPLONA" Then
                miCodPos = "31001"
            End If

            If miMunicipio = "VITORIA  GASTEIZ" Then
                miCodPos = "01001"
            End If

            miProvincia = UCase(G_ProvinciaColegio)

            If miProvincia = "ALAVA" Then
                If Me.cmbAyuntamiento.Text <> "" Then
                    miMunicipio = Me.cmbAyuntamiento.Text
                End If
            End If

            ' Builds the address block. For example, municipality "Pamplona" gives "PAMPLONA" CRLF
            ' "(31001) " followed by the province text. A council taken from cmbAyuntamiento is
            ' written as typed, not upper-cased.
            F_DOC_Datos.Bookmarks.Item("m1").Range.Text = miMunicipio & vbCrLf & "(" & miCodPos & ") " & Me.Provincia.Text


            F_DOC_Datos.Bookmarks.Item("m3").Range.Text = ClaseTrabajo.Text

            F_DOC_Datos.Bookmarks.Item("m4").Range.Text = funcionesGenerales.F_Emplazamiento(CnewVia.Text, CnewDireccion.Text, CnewNumero.Text, CnewPortal.Text, CnewEscalera.Text, CnewPiso.Text, CnewPuerta.Text, CodPos.Text, Municipio.Text, Provincia.Text)

            miTexto = ""
            ' poner los datos del propietario que viene del grid
            If Me.GridPropietarios.Rows.Count > 0 Then
                ' Lineap is not initialised here. Concatenating a Nothing string with & treats it
                ' as empty, so the first row still starts cleanly.
                For i = 1 To Me.GridPropietarios.Rows.Count
                    Lineap = Lineap & miTexto & Me.GridPropietarios.Rows.Item(i - 1).Cells(1).Value & " - " & Me.GridPropietarios.Rows.Item(i - 1).Cells(2).Value
                    miTexto = vbCrLf
                Next i

                F_DOC_Datos.Bookmarks.Item("m5").Range.Text = Lineap
            End If

            miTexto = ""
            ' poner los datos de los colegiados que vienen del grid
            If Me.GridColegiados.Rows.Count > 0 Then
                For i = 1 To Me.GridColegiados.Rows.Count
                    Lineac = Lineac & miTexto & "(" & Me.GridColegiados.Rows.Item(i - 1).Cells(1).Value & ") " & Me.GridColegiados.Rows.Item(i - 1).Cells(2).Value
                    miTexto = vbCrLf
                Next i

                F_DOC_Datos.Bookmarks.Item("m6").Range.Text = Lineac
            End If

            ' poner datos del autor del proyecto
            F_DOC_Datos.Bookmarks.Item("m7").Range.Text = Me.AutorArquitecto.Text & " (" & Trim(Me.RefAutor.Text) & ")"

            ' fecha
            F_DOC_Datos.Bookmarks.Item("m8").Range.Text = Format(G_FechaServidor_S, "dddd, d \de MMMM \de yyyy")

            F_DOC_Datos.SaveAs()

            F_DOC.Visible = True
            Exit Sub
        Catch ex As Exception
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "oficio_ayto.doc")
            ' Logged with a different incident code from the first variant, so failures in the two
            ' letter types can be told apart.
            funcionesGenerales.AlmacenarERROR("Incidencia-138", ex.Message, "fContratos - CartaAyuntamientoNavarra", False)
            CerrarWord(F_DOC)
            Exit Sub
        End Try

    End Sub

End Class

' Fills Word templates through late-bound COM automation, using data from the form's grids and
' text boxes, by writing each value into a named bookmark of the opened document. Both routines
' follow the same path: start Word, open the file at rutafichero, join the rows of GridColegiados
' and GridPropietarios into " y "-separated lists, set the remaining bookmarks from the address,
' case and date fields, then save and make Word visible. Any exception closes Word through
' CerrarWord, shows a message and logs the error with AlmacenarERROR.
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ' GENERAR DESIGNACION GR
    Private Sub imprimirDesignacionGR(ByVal rutafichero As String)
        ' Fich is the separator written before each appended entry: empty for the first row, then
        ' " y ", so three rows read "A y B y C".
        Dim DatosColegiado As String, Fich As String = ""
        Dim aplicacionWord, mrDoc
        Dim i As Integer, j As Integer

        Try
            ' Both variables are untyped Objects, so every Word member call is resolved at run
            ' time and needs Word installed; Word stays hidden until the document is filled.
            aplicacionWord = CreateObject("Word.Application")
            mrDoc = aplicacionWord.Documents.open(rutafichero)

            Dim Letrado As String = ""
            Dim ListaColegiadosCompleta As String = ""
            Dim CodProvincia As String = ""
            Dim ProvinciaColegiado As String = ""

            ' The bookmark is written only when the grid has rows; otherwise the template's own
            ' text is kept.
            If GridColegiados.Rows.Count() > 0 Then
                ' crear 1: colegiado - 2: apellidos coma nombre
                For j = 1 To GridColegiados.Rows.Count
                    ' The first two characters of cell 1 serve as a province prefix. For example,
                    ' "28123" gives "28", which looks up the first PUEBLOS row whose cp matches
                    ' '280%'.
                    CodProvincia = Mid(CStr(GridColegiados.Rows(j - 1).Cells(1).Value), 1, 2)
                    ' When the prefix is not numeric, ProvinciaColegiado is left empty.
                    If IsNumeric(CodProvincia) Then ProvinciaColegiado = LanzarSQL_String("SELECT TOP(1) Provincia FROM PUEBLOS WHERE cp like '" & CodProvincia & "0%'", "cn") Else ProvinciaColegiado = ""
                    ' Builds "(value of cell 1) value of cell 2" for the current row.
                    DatosColegiado = CStr("(" & GridColegiados.Rows(j - 1).Cells(1).Value & ") " & GridColegiados.Rows(j - 1).Cells(2).Value)
                    Letrado = "El Aparejador " & DatosColegiado & " adscrito al Colegio Oficial de Aparejadores de " & ProvinciaColegiado

                    ListaColegiadosCompleta = ListaColegiadosCompleta & Fich & Letrado
                    Fich = " y "
                Next
                With mrDoc
                    .Bookmarks.Item("arquitecto").Range.Text = ListaColegiadosCompleta
                End With
            End If
            ' The separator is reset so the promoter list does not start with " y ".
            Fich = ""
            ' Promotor starts as Nothing, which the & operator treats as an empty string, so the
            ' first append works.
            Dim Promotor As String
            If GridPropietarios.Rows.Count() > 0 Then
                ' crear 1: Nombre y apellidos - 2: DNI
                For i = 1 To GridPropietarios.Rows.Count
                    Promotor = Promotor & Fich & GridPropietarios.Rows(i - 1).Cells(2).Value
                    Fich = " y "
                Next
                With mrDoc
                    .Bookmarks.Item("promotor").Range.Text = Promotor
                End With
            End If

            ' Each bookmark name must exist in the template. Word raises an error for a missing
            ' name, and the Catch block below handles it.
            With mrDoc
                .Bookmarks.Item("codigo").Range.Text = CodExpediente.Text
                .Bookmarks.Item("trabajo").Range.Text = ClaseTrabajo.Text
                ' The address parts are joined with single spaces, so any empty field leaves a
                ' double space in the document.
                .Bookmarks.Item("direccion").Range.Text = CnewVia.Text & " " & _
                                                          CnewDireccion.Text & " " & _
                                                          CnewNumero.Text & " " & _
                                                          CnewPortal.Text & " " & _
                                                          CnewEscalera.Text & " " & _
                                                          CnewPiso.Text & " " & _
                                                          CnewPuerta.Text & " " & _
                                                          CodPos.Text & " " & _
                                                          Municipio.Text & " " & _
                                                          Provincia.Text
                .Bookmarks.Item("provincia").Range.Text = G_ProvinciaColegio
                ' The backslashes make "de" literal text, giving a weekday, day, month and year
                ' phrase whose names follow the current culture.
                .Bookmarks.Item("fecha").Range.Text = Format(G_FechaServidor_S, "dddd, d \de MMMM \de yyyy")
                .Bookmarks.Item("ayuntamiento").Range.Text = Municipio.Text
            End With

            ' Word is left open and visible for the user; this routine does not quit it on
            ' success.
            mrDoc.SaveAs()
            aplicacionWord.Visible = True


        Catch objException As Exception
            ' When CreateObject itself failed, aplicacionWord is still unassigned when it reaches
            ' CerrarWord.
            CerrarWord(aplicacionWord)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "designacion_ayto.doc")
            AlmacenarERROR("Incidencia-141", objException.Message, "fContratos - ImprimirDesignacionGR", False)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as imprimirDesignacionGR but with the accreditation bookmarks. Colegiados are
    ''' listed by cell 2 only, without the number or province.
    ''' </summary>
    Private Sub AcreditacionCFO_GR(ByVal rutafichero As String)

        Dim Fich As String = ""
        Dim aplicacionWord, mrDoc
        Dim i As Integer, j As Integer

        Try
            aplicacionWord = CreateObject("Word.Application")
            mrDoc = aplicacionWord.Documents.open(rutafichero)

            With mrDoc
                .Bookmarks.Item("proyectista").Range.Text = AutorArquitecto.Text
            End With

            ' The list starts as Nothing and is treated as empty by the first concatenation.
            Dim ListaColegiadosCompleta As String

            If GridColegiados.Rows.Count() > 0 Then
                ' crear 1: colegiado - 2: apellidos coma nombre
                For j = 1 To GridColegiados.Rows.Count
                    ListaColegiadosCompleta = ListaColegiadosCompleta & Fich & GridColegiados.Rows(j - 1).Cells(2).Value
                    Fich = " y "
                Next
                With mrDoc
                    .Bookmarks.Item("arquitecto").Range.Text = ListaColegiadosCompleta
                End With
            End If
            Fich = ""
            Dim Promotor As String
            If GridPropietarios.Rows.Count() > 0 Then
                ' crear 1: Nombre y apellidos - 2: DNI
                For i = 1 To GridPropietarios.Rows.Count
                    Promotor = Promotor & Fich & GridPropietarios.Rows(i - 1).Cells(2).Value
                    Fich = " y "
                Next
                With mrDoc
                    ' The owner list goes to the "propietario" bookmark instead of "promotor".
                    .Bookmarks.Item("propietario").Range.Text = Promotor
                End With
            End If

            With mrDoc
                .Bookmarks.Item("obra").Range.Text = ClaseTrabajo.Text
                ' The address is split here: street details go to "emplazamiento" and postal code,
                ' town and province go to "localidad".
                .Bookmarks.Item("emplazamiento").Range.Text = CnewVia.Text & " " & _
                                                          CnewDireccion.Text & " " & _
                                                          CnewNumero.Text & " " & _
                                                          CnewPortal.Text & " " & _
                                                          CnewEscalera.Text & " " & _
                                                          CnewPiso.Text & " " & _
                                                          CnewPuerta.Text
                .Bookmarks.Item("localidad").Range.Text = CodPos.Text & " " & _
                                                          Municipio.Text & " " & _
                                                          Provincia.Text
                .Bookmarks.Item("hojaencargo").Range.Text = CodExpediente.Text
                ' The date is prefixed with the college province and uses a two-digit day ("dd").
                .Bookmarks.Item("fecha").Range.Text = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "dd \de MMMM \de yyyy")

            End With

            mrDoc.SaveAs()
            aplicacionWord.Visible = True


        Catch objException As Exception
            ' Failure handling mirrors the designation routine, with its own incident code.
            CerrarWord(aplicacionWord)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "acreditacionCFO.doc")
            AlmacenarERROR("Incidencia-148-11", objException.Message, "fContratos - AcreditacionCFO", False)
        End Try

    End Sub
End Class

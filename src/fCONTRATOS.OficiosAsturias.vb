' Fills in a municipal notification letter from a Word template, using the contract form's fields
' and grids. OFICIOS_ASTURIAS picks a target folder, creates its "otros" subfolder if needed and
' copies the template there. It then passes the copied file to comunicacion_ayto_AS_WORD. That
' method opens the copy in Word through late-bound automation, writes text into named bookmarks,
' saves it and leaves Word visible for the user. Both methods log errors through
' funcionesGenerales.AlmacenarERROR.
Imports System.IO
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MODELO is passed to CopiaPlantillaDestino as the name for the copied file. It also selects
    ''' the wording used in comunicacion_ayto_AS_WORD.
    ''' </summary>
    Private Sub OFICIOS_ASTURIAS(ByVal MODELO As String)
        Dim QUE_RUTA_EXPEDIENTE As String, FileName As String

        Try
            ' EsDigital chooses between the cloud and desktop base/relative path pairs. A folder
            ' is set only when the relative part is non-empty.
            If EsDigital = True Then
                If Not L_RutaExpediente_Cloud = "" Then
                    QUE_RUTA_EXPEDIENTE = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud & "otros"
                    If Directory.Exists(QUE_RUTA_EXPEDIENTE) = False Then
                        Directory.CreateDirectory(QUE_RUTA_EXPEDIENTE)
                    End If
                End If
            Else
                If Not L_RutaExpediente_Desktop = "" Then
                    QUE_RUTA_EXPEDIENTE = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop & "otros"
                    If Directory.Exists(QUE_RUTA_EXPEDIENTE) = False Then
                        Directory.CreateDirectory(QUE_RUTA_EXPEDIENTE)
                    End If
                End If
            End If

            ' The path returned here is the one that gets opened and filled. The folder must
            ' already exist before this copy is made.
            FileName = CopiaPlantillaDestino(G_PathReportsNET & "oficio_ayto.docx", QUE_RUTA_EXPEDIENTE, MODELO, "docx") 'oficio_xxx  nombre que tendra la carpeta

            comunicacion_ayto_AS_WORD(FileName, MODELO)
        Catch ex As Exception
            ' Exceptions from the folder and copy steps are only logged here. The Word step
            ' catches its own errors.
            funcionesGenerales.AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - AytoDEO", False)
        End Try
    End Sub
    ''' <summary>
    ''' Word is driven through CreateObject with Object variables, so every call is late-bound.
    ''' </summary>
    Private Sub comunicacion_ayto_AS_WORD(ByVal rutafichero As String, ByVal MODELO As String)
        Dim CodigoPostal As String

        'creamos la variable para acceder a las propiedades de WORD
        Dim newExcel As Object
        'Para abrir el documento
        Dim NewBook As Object
        Dim strMunicipio As String
        Dim COLEGIADOS As String, PROPIETARIOS As String, NOMBRES_COLEGIADOS As String
        Dim SEPARADOR As String = ""
        Dim I, H As Integer
        Dim SERIE As String, PR As String

        Try
            'Creamos el objeto newExcel
            newExcel = CreateObject("Word.Application")

            'Añadimos el documento
            NewBook = newExcel.Documents.open(rutafichero)

            ' The form's postal code is overridden for three municipalities, matched exactly after
            ' upper-casing. For example, "Gijón" becomes "GIJÓN" and so gets "33201". "AVILES"
            ' only matches the unaccented spelling.
            CodigoPostal = CodPos.Text
            strMunicipio = UCase(Municipio.Text)
            If strMunicipio = "OVIEDO" Then CodigoPostal = "33009"
            If strMunicipio = "AVILES" Then CodigoPostal = "33402"
            If strMunicipio = "GIJÓN" Then CodigoPostal = "33201"

            ' Any non-empty council selection replaces the municipality text written to bookmark
            ' m1. This happens after the postal-code check, which therefore uses the Municipio
            ' field.
            If cmbAyuntamiento.Text <> "" Then strMunicipio = cmbAyuntamiento.Text

            COLEGIADOS = "Tengo el honor de comunicar a V.S. que con esta fecha se hace cargo el/los Colegiados(s):"

            ' PR and SERIE supply the role and verb-tense phrases for the letter. Only these four
            ' MODELO values set them.
            Select Case MODELO
                Case "oficio_normal"
                    PR = "de la DIRECCIÓN DE LA EJECUCIÓN DE LA OBRA de"
                    SERIE = "se han de realizar en"
                Case "oficio_ejecucion"
                    PR = "de la DIRECCIÓN DE OBRA de"
                    SERIE = "se han de realizar en"
                Case "legalizacion"
                    PR = "de las obras de LEGALIZACIÓN de"
                    SERIE = "se han realizado en"
                Case "adecuacion"
                    PR = "de la comprobación y adecuación técnica de las obras de"
                    SERIE = "se han realizado en"
            End Select

            ' Each bookmark is written only if the template contains it, so templates with fewer
            ' bookmarks still work.
            If NewBook.Bookmarks.Exists("m1") Then : NewBook.Bookmarks.Item("m1").Range.Text = strMunicipio : End If
            ' The backslashes make "de" literal, giving day, full month name and year, with the
            ' month in the current culture's language.
            If NewBook.Bookmarks.Exists("m8") Then : NewBook.Bookmarks.Item("m8").Range.Text = "Oviedo, a " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy") : End If
            If NewBook.Bookmarks.Exists("c1") Then : NewBook.Bookmarks.Item("c1").Range.Text = CodExpediente.Text : End If

            SEPARADOR = ""
            NOMBRES_COLEGIADOS = ""
            If GridColegiados.Rows.Count > 0 Then
                ' Takes the third cell of every row and joins them with " y ". The separator is
                ' empty before the first row, so rows A, B and C give "A y B y C". The loop is
                ' 1-based, hence I - 1.
                For I = 1 To GridColegiados.Rows.Count
                    NOMBRES_COLEGIADOS = NOMBRES_COLEGIADOS & SEPARADOR & GridColegiados.Rows.Item(I - 1).Cells(2).Value
                    SEPARADOR = " y "
                Next
            End If

            ' Resetting the separator keeps the owner list from starting with " y ".
            SEPARADOR = ""
            PROPIETARIOS = ""
            If GridPropietarios.Rows.Count > 0 Then
                For H = 1 To GridPropietarios.Rows.Count
                    PROPIETARIOS = PROPIETARIOS & SEPARADOR & GridPropietarios.Rows.Item(H - 1).Cells(2).Value
                    SEPARADOR = " y "
                Next
            End If

            Dim LOCALIZACION As String = F_Emplazamiento(CnewVia.Text, CnewDireccion.Text, CnewNumero.Text, CnewPortal.Text, CnewEscalera.Text, CnewPiso.Text, CnewPuerta.Text, CodPos.Text, Municipio.Text, Provincia.Text)

            If NewBook.Bookmarks.Exists("l1") Then : NewBook.Bookmarks.Item("l1").Range.Text = COLEGIADOS : End If
            If NewBook.Bookmarks.Exists("l2") Then : NewBook.Bookmarks.Item("l2").Range.Text = NOMBRES_COLEGIADOS : End If
            If NewBook.Bookmarks.Exists("l3") Then : NewBook.Bookmarks.Item("l3").Range.Text = PR : End If

            If NewBook.Bookmarks.Exists("l4") Then : NewBook.Bookmarks.Item("l4").Range.Text = ClaseTrabajo.Text : End If
            If NewBook.Bookmarks.Exists("l6") Then : NewBook.Bookmarks.Item("l6").Range.Text = PROPIETARIOS : End If
            If NewBook.Bookmarks.Exists("l7") Then : NewBook.Bookmarks.Item("l7").Range.Text = SERIE : End If
            If NewBook.Bookmarks.Exists("l8") Then : NewBook.Bookmarks.Item("l8").Range.Text = LOCALIZACION : End If

            ' The document is saved before Word is shown, so the user sees the saved, filled copy.
            NewBook.SaveAs()

            ' On success Word stays open for the user to review the letter.
            newExcel.Visible = True

        Catch ex As Exception
            ' On failure the Word instance is closed so it does not stay running hidden. The user
            ' is shown a message and the error is logged.
            CerrarWord(newExcel)
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "oficio_ayto.doc")
            funcionesGenerales.AlmacenarERROR("Incidencia-138", ex.Message, "fContratos - CartaAyuntamientoNavarra", False)
        End Try
    End Sub
End Class

' Builds a PDF certificate of professional standing for one member, looked up by official
' membership number, and then opens it. One COLEGIADOS query supplies the name, ID number,
' membership date, sex and title wording. Fixed text fragments are then placed on an A4 page, with
' a header image and a signature image at absolute positions. The finished file goes to
' funcionesGenerales.ProtegerDocumentoPDF, and the path it returns is launched. Errors raised
' after the query are shown in a message box instead of propagating.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports ClosedXML
Imports ClosedXML.Excel
Imports System
Imports System.Web
Imports System.Data
Imports System.Object
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.IO

Partial Module funcionesAgentes


    ''' <summary>
    ''' vNumCol is matched against CColegiadoOficial and also printed as the membership number. vExp
    ''' is appended as the final purpose text.
    ''' </summary>
    Sub CartaCertProfesional_v1(ByVal vNumCol As String, vExp As String)

        Dim fichCarta As String = funcionesGenerales.NuevoFicheroTemporal("pdf")
        Dim gen As String
        Dim nombre, ape1 As String
        Dim tratamiento, capacitado As String
        Dim NumDNI, FecIngreso As String
        ' vtitulacion becomes the place-and-date closing: the province, then the server date as "d
        ' de MMMM de yyyy". The backslashes keep the d of each "de" as literal text.
        Dim vtitulacion, titulacion, titColegiado As String

        'Parrafos de la carta
        vtitulacion = variables.G_ProvinciaColegio & ", " & Format(variables.G_FechaServidor_S, "d \de MMMM \de yyyy")
        gen = "D. JUAN PÉREZ EJEMPLO"
        titulacion = ", ARQUITECTO TÉCNICO, " &
        "SECRETARIO DE LA CORPORACIÓN PROFESIONAL DE VILLAEJEMPLO, " &
        "DEL QUE ES PRESIDENTE D. PEDRO GÓMEZ MUESTRA,"

        Dim certifica As String = "CERTIFICA: "

        ' These fragments are concatenated in order when the body paragraph is built. Each one
        ' carries its own leading punctuation and spacing.
        Dim certnombre As String = "Que, según los datos que obran en los archivos de este Colegio"
        Dim certcolegiado As String = ", con D.N.I. Nº "
        Dim certprofesion As String = ", figura en esta corporación como "
        Dim certfecha As String = " con el número "
        Dim certfechaingreso As String = ", desde el "
        Dim certalta As String = ". Que se encuentra al corriente de sus cuotas colegiales, plenamente "
        Dim certfin As String = " para el ejercicio profesional y no tiene incoado expediente disciplinario." & vbCrLf & vbCrLf &
        "Y para que así conste y a petición del interesado, expido la presente certificación en "
        ' This is the default validity text. It is replaced inside the loop for one province.
        Dim certlugar As String = "Este Certificado tiene treinta días de validez desde la fecha de su emisión y " & _
        "ha sido solicitado únicamente para el fin que se expone a continuación: "

        Dim sql As String = "SELECT vuAparejador, vuArquitectoTecnico, vuIngenieroEdificacion, Nombre, DNI, Acreditado, FechaColegiado, sexo,ccolegiado FROM COLEGIADOS WHERE CColegiadoOficial=@numcol"
        Dim tb As New Data.DataTable
        tb.TableName = "tablalectura"
        Dim cm As New Data.SqlClient.SqlCommand(sql, cn)
        cm.Parameters.AddWithValue("@numcol", vNumCol)
        Dim titulo, strcolegiado As String


        ' The query runs outside the Try, so a database failure here is not caught by the message
        ' box handler.
        tb.Load(cm.ExecuteReader)
        Dim imagenfirma, imagenMatasello As Image

        Try
            ' Each row overwrites the same variables, so with several matches the last one is
            ' printed. With no match they stay Nothing and concatenate as empty text.
            For Each row As DataRow In tb.Rows
                titulo = UCase(G_ProvinciaColegio)

                ' For GRANADA the validity text is longer and the title is chosen only by sex.
                ' Other provinces get the title from f_TitulacionColegiado using the internal
                ' ccolegiado code.
                If titulo = "GRANADA" Then
                    certlugar = "Este Certificado tiene treinta días de validez desde la fecha de su emisión. Si en el periodo de vigencia del presente certificado, las condiciones de colegiación variaran respecto de las que existen en el momento de la emisión, este certificado quedará sin validez. " &
                    "Ha sido solicitado únicamente para el fin que se expone a continuación: "
                    If row.Item("sexo") = "Hombre" Then
                        titColegiado = "Arquitecto Técnico"
                    Else
                        titColegiado = "Arquitecta Técnica"
                    End If
                Else
                    titColegiado = f_TitulacionColegiado(row.Item("ccolegiado"), False)
                End If

                strcolegiado = UCase(row.Item("Acreditado"))
                ' Any sexo value other than "Hombre" takes the feminine forms.
                If row.Item("sexo") = "Hombre" Then
                    tratamiento = "D. "
                    strcolegiado = " Colegiado " & strcolegiado
                    capacitado = "capacitado"
                Else
                    tratamiento = "Dña. "
                    strcolegiado = " Colegiada " & strcolegiado
                    capacitado = "capacitada"
                End If
                nombre = SacarNombre(row.Item("Nombre"))
                ape1 = SacarApellidos(row.Item("Nombre"))
                NumDNI = UCase(row.Item("DNI"))
                FecIngreso = Format(row.Item("FechaColegiado"), "d \de MMMM \de yyyy")
            Next

            ' A4 page with 36-point (half-inch) margins on every side.
            Dim doc As Document = New Document(PageSize.A4, 36, 36, 36, 36)
            Dim writer As PdfWriter = Nothing

            'Ruta de preVista PDF.
            Dim fsPdf As New FileStream(fichCarta, FileMode.Create, FileAccess.Write, FileShare.None)
            writer = PdfWriter.GetInstance(doc, fsPdf)

            doc.Open()

            imagenMatasello = Image.GetInstance(variables.G_PathReportsNET & "ModeloCarta_v1.png")
            imagenfirma = Image.GetInstance(variables.G_PathReportsNET & "firmas1.png")
            ' Coordinates are in points from the bottom-left corner. On an 842-point-high A4 page,
            ' y = 715 places the header near the top, and both images are shrunk to 24 percent.
            imagenMatasello.SetAbsolutePosition(0, 715)

            imagenMatasello.ScalePercent(24)

            doc.Add(imagenMatasello)

            ' The signature sits at a fixed spot that does not follow the text flow. The blank
            ' lines added below are what keep the paragraphs clear of it.
            imagenfirma.SetAbsolutePosition(60, 240)
            imagenfirma.ScalePercent(24)
            doc.Add(imagenfirma)


            Dim paraTxt As Paragraph = New Paragraph(15, "", Arial_12)
            paraTxt.Alignment = Element.ALIGN_JUSTIFIED

            doc.Add(paraTxt)
            ' Twelve blank lines push the first paragraph below the header image.
            For I As Integer = 0 To 11
                doc.Add(Chunk.NEWLINE)
            Next

            paraTxt = New Paragraph(15, gen & titulacion, Arial_12b)
            paraTxt.Alignment = Element.ALIGN_JUSTIFIED
            paraTxt.IndentationLeft = 40
            paraTxt.IndentationRight = 10
            doc.Add(paraTxt)


            doc.Add(Chunk.NEWLINE)

            paraTxt = New Paragraph(15, certifica, Arial_12b)
            paraTxt.Alignment = Element.ALIGN_JUSTIFIED
            paraTxt.IndentationLeft = 40
            paraTxt.IndentationRight = 10
            doc.Add(paraTxt)


            doc.Add(Chunk.NEWLINE)

            Dim pfecha As Single
            pfecha = 15

            ' Produces one justified sentence: name and title in brackets, DNI, membership number,
            ' date joined, and the "capacitado/a" wording, ending with the place and date.
            paraTxt = New Paragraph(pfecha, _
    certnombre & ", " & tratamiento & UCase(nombre) & " " & _
    UCase(ape1) & " (" & titColegiado & ")" & _
    certcolegiado & NumDNI & certprofesion & strcolegiado & _
    certfecha & vNumCol & certfechaingreso & FecIngreso & certalta & capacitado & certfin & vtitulacion _
    , Arial_12)

            paraTxt.Alignment = Element.ALIGN_JUSTIFIED
            paraTxt.IndentationLeft = 40
            paraTxt.IndentationRight = 10
            doc.Add(paraTxt)

            doc.Add(Chunk.NEWLINE)

            For I As Integer = 0 To 10
                doc.Add(Chunk.NEWLINE)
            Next

            ' The validity notice, then two line breaks, then the caller's purpose text.
            paraTxt = New Paragraph(15, _
    certlugar & vbCrLf & vbCrLf & vExp _
    , Arial_12)
            paraTxt.Alignment = Element.ALIGN_JUSTIFIED
            paraTxt.IndentationLeft = 40
            paraTxt.IndentationRight = 10
            doc.Add(paraTxt)


            ' doc.Close writes the closing PDF structures. It must come before the stream is
            ' closed and before protection reads the file.
            writer.Flush()
            doc.Close()
            fsPdf.Close()
            writer = Nothing
            doc = Nothing


            Dim rutaProtegida As String
            rutaProtegida = funcionesGenerales.ProtegerDocumentoPDF(fichCarta)
            ' Opens the protected file with the system's default handler for its type.
            System.Diagnostics.Process.Start(rutaProtegida)
        Catch ex As Exception

            ' On failure the user sees only the message, and no file is launched.
            MsgBox(ex.Message)
        End Try
    End Sub
End Module

' Produces coordinator-designation and CFO-accreditation documents for the open contract, either
' as PDF or as a copied Word template. Each menu handler first takes a temporary file path. It
' replaces that path with an "otros" subfolder of the contract's cloud or desktop folder when that
' path is set, then dispatches on the colegio's province; only "GRANADA" has a case, so other
' provinces produce nothing. imprimirDesignacionGR_PDF lays out a letter with iTextSharp from the
' form's grids and text boxes. Exceptions are passed to AlmacenarERROR and swallowed, so callers
' never see them.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

#Region "Imprimir Designacion Coordinador"


    ''' <summary>
    ''' Menu handler for the PDF coordinator designation; the actual writing is done by
    ''' oficio_ayto_GR_PDF with the "Designacion_Coordinador" variant.
    ''' </summary>
    Private Sub DesignaciónCoordinadorPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesignaciónCoordinadorPDFToolStripMenuItem.Click
        Try
            Dim L_rutaF As String
            ' The temporary path is the fallback, kept when the matching cloud or desktop path is
            ' empty.
            L_rutaF = NuevoFicheroTemporal("pdf")

            ' EsDigital selects the cloud folder; otherwise the desktop folder is used. The folder
            ' is built as base plus relative part, and "otros" is created first so the later file
            ' write has a directory to land in.
            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then
                    L_rutaF = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Directory.Exists(L_rutaF & "\otros\") = False Then Directory.CreateDirectory(L_rutaF & "\otros\")
                    L_rutaF = L_rutaF & "\otros\DesignacionCoordinador.pdf"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    L_rutaF = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Directory.Exists(L_rutaF & "\otros") = False Then Directory.CreateDirectory(L_rutaF & "\otros")
                    L_rutaF = L_rutaF & "\otros\DesignacionCoordinador.pdf"
                End If
            End If


            ' UCase makes the province match case-insensitive; any province other than GRANADA
            ' falls through silently after the folder may already have been created.
            Select Case UCase(G_ProvinciaColegio)
                Case "GRANADA"
                    oficio_ayto_GR_PDF(L_rutaF, "Designacion_Coordinador")

            End Select

        Catch ex As Exception
            ' Failures such as an unreachable folder are logged without rethrowing and without a
            ' message to the user.
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos", False)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the designation letter to rutafichero, overwriting any existing file. The text is
    ''' assembled from fixed Spanish phrases plus the GridColegiados and GridPropietarios rows and
    ''' the address text boxes of the form.
    ''' </summary>
    Private Sub imprimirDesignacionGR_PDF(rutafichero As String)

        ' The backslash escapes the "d", so the literal word "de" appears between day, month name
        ' and year; the month name follows the current culture.
        Dim No_Registro As String = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")
        Dim A_instancias_de As String = "COMUNICACIÓN DE ENCARGO PROFESIONAL DE "
        Dim Iltmo_Sr As String = "ILTMO. SR:"
        Dim Primero_texto As String = "La Corporación Profesional de Villaejemplo tiene el honor de  exponer a V.I. que, "
        Dim CabeceraTecnicos As String = "EL ARQUITECTO TÉCNICO"
        Dim ColegioTexoTecnicos As String = "adscrito al Colegio Oficial de Aparejadores y Arquitectos Técnicos de "
        Dim Ha_recibido As String = "ha comunicado a esta Corporación que ha recibido de "
        Dim CabeceraPromotor As String = "EL PROMOTOR"
        Dim Encargo As String = "el encargo profesional para "
        Dim codigo As String = "TRABAJO PROFESIONAL: "
        Dim ubicacion As String = "SITUACIÓN: "
        Dim Si_procede As String = "y así mismo, le participo que, al día de la fecha, según nos informa el colegio de procedencia del colegiado, no consta que pese sobre el colegiado inhabilitación o limitación alguna que le impida o restrinja el ejercicio de su profesión,  y que consta la existencia de seguro que cubre sus responsabilidades civiles derivadas de la actividad profesional."
        Dim a_los_efectos As String = "Lo que comunica a los efectos oportunos."
        Dim Alcalde As String = "ILTMO. SR. ALCALDE PRESIDENTE DEL EXCMO. AYUNTAMIENTO DE " & Municipio.Text & "."

        Dim Si_compareciente As String = ""

        Dim nombreArquitectoTecnico As String = ""
        Dim colegio As String = ""
        Dim nombrePromotor As String = ""
        Dim otrosP As String = ""

        ' A4 with 36-point margins on all sides.
        Dim Document1 As Document = New Document(PageSize.A4, 36, 36, 36, 36)
        Dim Writer1 As PdfWriter = Nothing
        Dim Stream1 As FileStream = Nothing


        Try

            ' FileShare.None keeps the file locked until Stream1 is closed in the final Finally
            ' block.
            Stream1 = New FileStream(rutafichero, FileMode.Create, FileAccess.Write, FileShare.None)
            Writer1 = PdfWriter.GetInstance(Document1, Stream1)

            ' The document must be opened after the writer is attached and before anything is
            ' added.
            Document1.Open()


            '-->IMAGEN
            Dim png1 As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            ' Absolute position places the header image near the top of the 842-point A4 page,
            ' scaled to 24%. It bypasses the text flow, so the seven blank lines below push the
            ' body text under it.
            png1.SetAbsolutePosition(0, 715)
            png1.ScalePercent(24)
            Document1.Add(png1)
            '-->IMAGEN

            Dim p1 As New Paragraph(15, "")
            p1.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(p1)

            For i = 0 To 6
                Document1.Add(Chunk.NEWLINE)
            Next


            Dim p5 As New Paragraph(15, A_instancias_de)
            p5.Alignment = Element.ALIGN_CENTER
            Document1.Add(p5)
            Document1.Add(Chunk.NEWLINE)


            Dim Iltmo_Sr_P As New Paragraph(15, Iltmo_Sr)
            Iltmo_Sr_P.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(Iltmo_Sr_P)

            Dim p2 As New Paragraph(15, Primero_texto)
            p2.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(p2)
            Document1.Add(Chunk.NEWLINE)


            colegio = ""
            Dim nombreArquitectoTecnicoConColegio As String = ""
            Dim ProvinciaColegioConjunto As String = ""
            Dim Si_compareciente_total As String = ""

            ' Builds one sentence naming every colegiado, joined by " y ".
            If GridColegiados.Rows.Count > 0 Then

                For i = 1 To GridColegiados.Rows.Count
                    ' The colegio code is the first two characters of cell 1. Only a numeric code
                    ' triggers the PUEBLOS lookup, which matches postal codes starting with that
                    ' code followed by "0". When the code is not numeric, ProvinciaColegioConjunto
                    ' keeps the previous row's value, or stays empty for the first row.
                    colegio = Mid(GridColegiados.Rows(i - 1).Cells(1).Value, 1, 2)
                    If IsNumeric(colegio) Then
                        ProvinciaColegioConjunto = LanzarSQL_String("SELECT TOP(1) Provincia FROM PUEBLOS WHERE cp like '" & colegio & "0%'", "cn")
                    End If
                    ' E.g. cell 1 "12345" and cell 2 "Name" give "(12345) Name".
                    nombreArquitectoTecnico = "(" & GridColegiados.Rows(i - 1).Cells(1).Value & ") " & GridColegiados.Rows(i - 1).Cells(2).Value

                    nombreArquitectoTecnicoConColegio = "El Aparejador " & nombreArquitectoTecnico & " adscrito al Colegio Oficial de Aparejadores de " & ProvinciaColegioConjunto

                    ' Si_compareciente is empty on the first pass and " y " afterwards. With two
                    ' rows this yields "El Aparejador (...) A adscrito ... de P1 y El Aparejador
                    ' (...) B adscrito ... de P2".
                    Si_compareciente_total &= Si_compareciente & nombreArquitectoTecnicoConColegio
                    Si_compareciente = " y "
                Next


            End If


            Dim p3 As New Paragraph(15, Si_compareciente_total)
            p3.Alignment = Element.ALIGN_JUSTIFIED
            p3.IndentationLeft = 10
            p3.IndentationRight = 10
            Document1.Add(p3)
            Document1.Add(Chunk.NEWLINE)

            Dim pEncargo As New Paragraph(15, Ha_recibido)
            pEncargo.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(pEncargo)
            Document1.Add(Chunk.NEWLINE)

            otrosP = ""
            ' The promoter block, including its "EL PROMOTOR" header, is omitted entirely when
            ' there are no owners; the blank line after it is still added.
            If GridPropietarios.Rows.Count > 0 Then

                For i = 1 To GridPropietarios.Rows.Count
                    ' Owner names come from cell 2 of each row, joined by " y ".
                    nombrePromotor = nombrePromotor & otrosP & GridPropietarios.Rows(i - 1).Cells(2).Value
                    otrosP = " y "
                Next

                Dim pIntervienen As New Paragraph(15, CabeceraPromotor & vbNewLine & nombrePromotor)
                pIntervienen.Alignment = Element.ALIGN_JUSTIFIED
                pIntervienen.IndentationLeft = 10
                Document1.Add(pIntervienen)

            End If
            Document1.Add(Chunk.NEWLINE)

            Dim pEsto As New Paragraph(15, Encargo)
            pEsto.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(pEsto)
            Document1.Add(Chunk.NEWLINE)

            Dim Expediente As New Paragraph(15, codigo & " " & CodExpediente.Text & " " & ClaseTrabajo.Text)
            Expediente.Alignment = Element.ALIGN_JUSTIFIED
            Expediente.IndentationLeft = 10
            Document1.Add(Expediente)
            Document1.Add(Chunk.NEWLINE)

            ' Address parts are joined with single spaces, so empty fields such as Portal or
            ' Escalera leave consecutive spaces.
            Dim Situacion As New Paragraph(15, ubicacion & CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text & " " & CodPos.Text & " (" & Municipio.Text & ") " & Provincia.Text)
            Situacion.Alignment = Element.ALIGN_JUSTIFIED
            Situacion.IndentationLeft = 10
            Document1.Add(Situacion)
            For i = 0 To 2
                Document1.Add(Chunk.NEWLINE)
            Next

            Dim pSiprocede As New Paragraph(15, Si_procede)
            pSiprocede.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(pSiprocede)

            Dim paracomunicar As New Paragraph(15, a_los_efectos)
            paracomunicar.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(paracomunicar)
            Document1.Add(Chunk.NEWLINE)


            ' The place-and-date line built from G_ProvinciaColegio and G_FechaServidor_S is
            ' centred above the mayor's salutation.
            Dim pcomo As New Paragraph(15, No_Registro)
            pcomo.Alignment = Element.ALIGN_CENTER
            Document1.Add(pcomo)

            For i = 0 To 2
                Document1.Add(Chunk.NEWLINE)
            Next

            Dim questionEsto As New Paragraph(15, Alcalde)
            questionEsto.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(questionEsto)
            Dim paraDel As New Paragraph(15, "")
            paraDel.Alignment = Element.ALIGN_JUSTIFIED
            Document1.Add(paraDel)

            ' Shown only if every step above succeeded; on an exception the error is logged
            ' instead and the partial document is still closed below.
            MsgBox("Documento generado correctamente", MsgBoxStyle.Information)


        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - OficioAytoPDF", False)
        End Try

        ' Cleanup runs whether or not building failed. Flush and Close finalise the PDF, and the
        ' Finally guarantees the file handle is released even if Close throws.
        Try
            If Writer1 IsNot Nothing Then Writer1.Flush()
            Document1.Close()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos - OficioAytoPDF", False)
        Finally
            If Stream1 IsNot Nothing Then Stream1.Close()
        End Try

        Writer1 = Nothing
        Document1 = Nothing

    End Sub

    ''' <summary>
    ''' Word variant: copies the oficio_ayto.doc template to the destination, then oficio_ayto_GR
    ''' fills it. There is no desktop branch, so a non-digital contract keeps the temporary .doc
    ''' path.
    ''' </summary>
    Private Sub DesignaciónCoordinadorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesignaciónCoordinadorToolStripMenuItem.Click
        Dim L_rutaF As String

        Try
            L_rutaF = NuevoFicheroTemporal("doc")

            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then
                    L_rutaF = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Directory.Exists(L_rutaF & "\otros\") = False Then Directory.CreateDirectory(L_rutaF & "\otros\")
                    L_rutaF = L_rutaF & "\otros\DesignacionCoordinador.doc"
                End If
            End If

            ' FileCopy must come before the Granada call because that call works on the copied
            ' file. The copy happens even when the province has no case.
            FileSystem.FileCopy(G_PathReportsNET & "oficio_ayto.doc", L_rutaF)

            Select Case UCase(G_ProvinciaColegio)
                Case "GRANADA"
                    oficio_ayto_GR(L_rutaF, "Designacion_Coordinador")

            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-146", ex.Message, "fContratos", False)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the Word designation, using the acreditacionCFO.doc template and
    ''' AcreditacionCFO_GR; here too only the cloud folder overrides the temporary path.
    ''' </summary>
    Private Sub AcreditaciónCFOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcreditaciónCFOToolStripMenuItem.Click
        Try
            Dim L_rutaF As String
            L_rutaF = NuevoFicheroTemporal("doc")

            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then
                    L_rutaF = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Directory.Exists(L_rutaF & "\otros\") = False Then Directory.CreateDirectory(L_rutaF & "\otros\")
                    L_rutaF = L_rutaF & "\otros\AcreditacionCFO.doc"
                End If
            End If

            FileSystem.FileCopy(G_PathReportsNET & "acreditacionCFO.doc", L_rutaF)

            Select Case UCase(G_ProvinciaColegio)
                Case "GRANADA"
                    AcreditacionCFO_GR(L_rutaF)
            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-147", ex.Message, "fContratos", False)
        End Try
    End Sub

    ''' <summary>
    ''' PDF accreditation: folder choice mirrors the PDF designation handler, including the desktop
    ''' branch, and writes AcreditacionCFO.pdf through AcreditacionCFO_GR_PDF.
    ''' </summary>
    Private Sub AcreditaciónCFOPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcreditaciónCFOPDFToolStripMenuItem.Click
        Try
            Dim L_rutaF As String
            L_rutaF = NuevoFicheroTemporal("pdf")

            If EsDigital = True Then
                If L_RutaExpediente_Cloud <> "" Then
                    L_rutaF = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Directory.Exists(L_rutaF & "\otros\") = False Then Directory.CreateDirectory(L_rutaF & "\otros\")
                    L_rutaF = L_rutaF & "\otros\AcreditacionCFO.pdf"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    L_rutaF = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Directory.Exists(L_rutaF & "\otros") = False Then Directory.CreateDirectory(L_rutaF & "\otros")
                    L_rutaF = L_rutaF & "\otros\AcreditacionCFO.pdf"
                End If
            End If


            ' As in the other handlers, only GRANADA produces a document.
            Select Case UCase(G_ProvinciaColegio)
                Case "GRANADA"
                    AcreditacionCFO_GR_PDF(L_rutaF)

            End Select

        Catch ex As Exception
            AlmacenarERROR("Incidencia-XX", ex.Message, "fContratos", False)
        End Try
    End Sub


#End Region
End Class

' Builds an A4 PDF certificate stating that the construction-control documentation for the
' contract open in this form has been deposited, then opens it in the system's default viewer. The
' text comes from the form's text boxes, from its two grids, from a collegiate lookup for each
' director row and from a constructor name the user types in. The output path is the contract's
' cloud or desktop folder, chosen by EsDigital, or a temporary file when that folder variable is
' empty. Content is added strictly top to bottom: header image, title, reference block, certifying
' text, directors, a framed one-column table of work details, commitment text and signature. A
' menu handler asks for a label position and a copy count and calls ImprimirEtiquetasPDF only when
' both are numeric.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Data.SqlClient
Imports ClosedXML.Excel

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------
    '--La Eldalin
    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------
    'declaracion de las rutas de los expedientes digitales de desktop & cloud
    '****************************************
    '****************************************
    '****************************************

    Private Sub LaEldalin_Certificado_Documentacion_PDF()
        '
        Me.Cursor = Cursors.WaitCursor
        '
        Dim rutaPDF As String = funcionesGenerales.NuevoFicheroTemporal("pdf")
        '
        If EsDigital = True Then
            ' The temporary path is replaced only when a cloud folder is set. The 'otros'
            ' subfolder is created on demand so that FileStream can create the file there.
            If L_RutaExpediente_Cloud <> "" Then
                rutaPDF = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                '
                If System.IO.Directory.Exists(rutaPDF & "\otros") = False Then
                    System.IO.Directory.CreateDirectory(rutaPDF & "\otros")
                End If
                '
                rutaPDF = rutaPDF & "\otros\certificado_documentacion.pdf"
            End If
        Else
            ' Desktop counterpart of the cloud branch, with the same subfolder and file name.
            If L_RutaExpediente_Desktop <> "" Then
                rutaPDF = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                '
                If System.IO.Directory.Exists(rutaPDF & "\otros") = False Then
                    System.IO.Directory.CreateDirectory(rutaPDF & "\otros")
                End If
                '
                rutaPDF = rutaPDF & "\otros\certificado_documentacion.pdf"
            End If
        End If
        '
        Dim cAgente As String = ""
        ' Filled by an InputBox inside the Try. A cancelled or empty box gives an empty string, so
        ' the Constructor row is then printed with only its label.
        Dim L_Constructor As String = ""
        ' Declared outside the Try so the Catch can release the file handle when building the PDF
        ' fails after the stream has been opened.
        Dim fsPDF As FileStream = Nothing
        '
        Try
            '---------------------------------------------------------------------------------------------------
            '--Constructor
            '---------------------------------------------------------------------------------------------------
            L_Constructor = InputBox("Introduzca el constructor: ", "Selección del constructor")
            '
            Dim cPoblacion As String = G_PoblacionColegio & ", a " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")
            ' Right-aligned two-line block under the title: the contract number, then the server
            ' date as day.month.four-digit year.
            Dim cTextoCabecera As String = "Exp. Nº " & L_ncontrato & vbCrLf & Format(G_FechaServidor_S, "dd.MM.yyyy")
            Dim cTipoCertificado As String = "CERTIFICADO DE DEPÓSITO DE DOCUMENTACIÓN DE CONTROL"
            Dim cColegioOficial As String = "El Colegio Oficial de Aparejadores, Arquitecto Técnicos e Ingenieros de Edificación de La Eldalin en cumplimiento de lo dispuesto del Decreto 28/2013, de 13 de septiembre que regula las condiciones mínimas de habitabilidad de las viviendas en la Comunidad Autónoma de La Eldalin."
            Dim cCertifica As String = "CERTIFICA:"
            Dim cDirectorEjecucion As String = "Que el/los Director/es de la ejecución de la obra:"
            Dim cDirectorEjecucion_Colegiados As String = "Colegiado/s nº/s: "
            Dim cDepositado As String = "Ha/n depositado en sus dependencias, la documentación del seguimiento del control de la obra abajo reseñada, de conformidad con lo dispuesto en el anexo II del Código Técnico de la Edificación."
            '
            Dim cDenominacion As String = " Denominación: "
            Dim cDenominacion_Texto As String = ""
            ' Left empty when ClaseTrabajo is blank, so the Denominación row then shows only its
            ' label.
            If ClaseTrabajo.Text <> "" Then cDenominacion_Texto = Trim(ClaseTrabajo.Text)
            Dim cEmplazamiento As String = " Emplazamiento: "
            ' Address parts are joined with single spaces and are not trimmed, so blank parts
            ' leave runs of spaces in the printed address.
            Dim cEmplazamiento_Texto As String = CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text
            Dim cLocalidad As String = " Localidad: "
            ' For example, municipality 'Aa' and province 'Bb' give 'Aa (Bb)  AYTO. ' followed by
            ' the council currently shown in cmbAyuntamiento.
            Dim cLocalidad_Texto As String = Trim(Municipio.Text) & " (" & Trim(Provincia.Text) & ")  AYTO. " & cmbAyuntamiento.Text
            Dim cLicencia As String = " Licencia de obras, Nº Exp.: "
            ' The two trailing spaces separate the licence number from the 'Fecha:' label, which
            ' is appended to the same table cell.
            Dim cLicencia_Texto As String = L_codExpediente & "  "
            Dim cFecha As String = "Fecha: "
            Dim cFecha_Texto As String = FechaContrato.Text
            Dim cPromotor As String = " Promotor: "
            Dim cConstructor As String = " Constructor: "
            Dim cConstructor_Texto As String = L_Constructor
            Dim cProyectista As String = " Proyectista: "
            Dim cProyectista_Arquitectos_Texto As String = AutorArquitecto.Text
            Dim cColegio_Compromiso As String = "Que el Colegio Oficial de Aparejadores, Arquitecto Técnicos e Ingenieros de Edificación de La Eldalin acepta el compromiso de mantener a cargo y bajo la responsabilidad colegial el depósito de dicha documentación y la disposición para emitir certificados sobre su contenido durante el plazo legal en el que se puedan interponer reclamaciones y ejercitar acciones judiciales."
            Dim cFinalizar As String = "Y para que conste a los efectos oportunos, expido el presente certificado en " & cPoblacion
            Dim cFirma As String = "Secretario Técnico" & vbCrLf & "Colegio Oficial de Aparejadores de La Eldalin" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "Fdo.: Andrés Molina Sáez"
            '
            Dim sufijo As String = ""
            '
            '
            Dim documento As New iTextSharp.text.Document(PageSize.A4, 36, 36, 36, 36)
            Me.Cursor = Cursors.WaitCursor
            ' FileMode.Create overwrites an earlier certificate at this path. FileShare.None locks
            ' the file, so if it is still open in a viewer this line throws, control goes to the
            ' Catch, and no new certificate is written.
            fsPDF = New FileStream(rutaPDF, FileMode.Create, FileAccess.Write, FileShare.None)
            ' The writer must be bound to the document and stream before Open. Everything added
            ' afterwards is written to fsPDF.
            Dim writer As PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(documento, fsPDF)

            ' Open must come before any Add call on the document.
            documento.Open()

            'CREO LA CABECERA DEL MODELO
            Dim jpg2 = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            ' An A4 page is 842 points high, so position 715 puts the header image at the top of
            ' the page, outside the normal text flow. Because of that, the image does not push the
            ' following content down.
            jpg2.SetAbsolutePosition(0, 715)
            jpg2.ScalePercent(24)
            documento.Add(jpg2)

            ' create a font factory
            Dim bfArial As BaseFont
            Dim bf As BaseFont
            bfArial = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
            ' Every Font below is built on this base font. It is embedded so the file looks the
            ' same on machines without Arial, and CP1252 covers the accented Spanish characters in
            ' the texts.
            bf = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
            '
            Dim colorBase = BaseColor.BLACK
            ' Font sizes: 9 pt for the reference block, 10 pt for the table rows and 11 pt for the
            ' body text and title.
            Dim fontSubject As Font = New Font(bf, 9, iTextSharp.text.Font.NORMAL, colorBase)
            Dim f1_TextoNormal As Font = New Font(bf, 10, iTextSharp.text.Font.NORMAL, colorBase)
            Dim f2_TextoNegrita As Font = New Font(bf, 10, iTextSharp.text.Font.BOLD, colorBase)
            Dim f1_8_TextoNormal As Font = New Font(bf, 11, iTextSharp.text.Font.NORMAL, colorBase)
            Dim f2_8_TextoNegrita As Font = New Font(bf, 11, iTextSharp.text.Font.BOLD, colorBase)

            ' Leading in points: 13 for body paragraphs and 17 for table rows, which gives the
            ' table cells more vertical room.
            Dim interlineadoC As Integer = 13
            Dim interlineadoT As Integer = 17

            Dim par As Paragraph

            par = New Paragraph(interlineadoC, "")
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            documento.Add(par)

            ' Seven blank lines move the title below the header image, because the flow layout
            ' does not know the image is there.
            For ii As Integer = 0 To 6
                documento.Add(Chunk.NEWLINE)
            Next
            par = New Paragraph(interlineadoC, cTipoCertificado, f2_8_TextoNegrita)
            par.Alignment = iTextSharp.text.Element.ALIGN_CENTER
            documento.Add(par)
            'espacio en blanco...
            documento.Add(Chunk.NEWLINE)
            'expediente y fecha
            par = New Paragraph(11, cTextoCabecera, fontSubject)
            ' Right alignment sets the reference and date apart from the justified body text.
            par.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
            documento.Add(par)
            'espacio en blanco...
            documento.Add(Chunk.NEWLINE)
            'Parrafo Entidad Certificadora
            par = New Paragraph(interlineadoC, cColegioOficial, f1_8_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            documento.Add(par)
            'Espacio en blanco...
            documento.Add(Chunk.NEWLINE)
            par = New Paragraph(interlineadoC, cCertifica, f2_8_TextoNegrita)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            documento.Add(par)
            documento.Add(Chunk.NEWLINE)
            '------------------------------------------------------------------------------------------------
            '-- Colegiados & Sociedad
            '------------------------------------------------------------------------------------------------
            par = New Paragraph(interlineadoC, cDirectorEjecucion, f1_8_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            ' The indentation levels rise through the body: 30 for the introductory lines and 45
            ' for each director.
            par.IndentationLeft = 30
            documento.Add(par)
            documento.Add(Chunk.NEWLINE)

            Dim cmd As SqlCommand
            Dim dt As DataTable
            cmd = New SqlCommand
            dt = New DataTable
            cAgente = ""

            ' With an empty directors grid, the director list, the collegiate-number line and the
            ' deposit statement are all left out, and the page goes straight from 'CERTIFICA:' to
            ' the details table.
            If GridColegiados.Rows.Count > 0 Then
                For kc As Integer = 1 To GridColegiados.Rows.Count
                    ' Looks up the display name by the collegiate number in column 1. Any
                    ' apostrophe is doubled so the value stays inside the SQL string literal. An
                    ' empty result falls back to the name in column 2.
                    Dim cColegiado As String = funcionesAgentes.Don_Colegiado(" where ccolegiadooficial='" & Replace(Convert.ToString(GridColegiados.Rows(kc - 1).Cells(1).Value), "'", "''") & "'", True)
                    Dim cNombre As String
                    If cColegiado <> "" Then
                        cNombre = cColegiado
                    Else
                        cNombre = GridColegiados.Rows(kc - 1).Cells(2).Value
                    End If
                    '
                    cAgente = funcionesAgentes.TitulacionColegiado(GridColegiados.Rows(kc - 1).Cells(0).Value) & " "
                    ' A space is always appended to the title, so cAgente is never empty here.
                    ' Each row therefore starts a fresh paragraph: the title in normal type, then
                    ' the name in bold.
                    If cAgente <> "" Then
                        par = New Paragraph(interlineadoC, "", f1_8_TextoNormal)
                        par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                        Dim ph As Object = New Phrase(cAgente, f1_8_TextoNormal)
                        par.Add(ph)
                    End If
                    Dim ph1 As Object = New Phrase(cNombre, f2_8_TextoNegrita)
                    par.Add(ph1)
                    ' Each director line is indented further than the surrounding statement so the
                    ' list stands out.
                    par.IndentationLeft = 45
                    documento.Add(par)

                    ' sufijo is empty before the first number and ' y ' afterwards. For example,
                    ' rows 111 and 222 give 'Colegiado/s nº/s: 111 y 222'.
                    cDirectorEjecucion_Colegiados = cDirectorEjecucion_Colegiados & sufijo & GridColegiados.Rows(kc - 1).Cells(1).Value
                    sufijo = " y "

                    'le pongo la coletilla de colegio oficial
                Next
                documento.Add(Chunk.NEWLINE)
                ' The trailing comma leads straight into the deposit paragraph that follows.
                cDirectorEjecucion_Colegiados = cDirectorEjecucion_Colegiados & " del Colegio Oficial de Aparejadores, Arquitectos Técnicos e Ingenieros de Edificación de La Eldalin,"
                par = New Paragraph(interlineadoC, cDirectorEjecucion_Colegiados, f1_8_TextoNormal)
                par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                par.IndentationLeft = 45
                documento.Add(par)

                par = New Paragraph(interlineadoC, cDepositado, f1_8_TextoNormal)
                par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                par.IndentationLeft = 30
                documento.Add(par)
            End If
            '
            '---------------------------------------------------------------------------------------------------
            '--Etiquetas
            '---------------------------------------------------------------------------------------------------
            documento.Add(Chunk.NEWLINE)
            ' Single-column table in which each cell holds one labelled field: the label in normal
            ' type and the value in bold.
            Dim tabla1 As New PdfPTable(1)
            Dim c1 As PdfPCell

            par = New Paragraph(interlineadoT, "", f1_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            '
            Dim fr As Object = New Phrase(cDenominacion, f1_TextoNormal)
            par.Add(fr)
            fr = New Phrase(cDenominacion_Texto, f2_TextoNegrita)
            par.Add(fr)
            '
            c1 = New PdfPCell(par)
            ' Only the first cell keeps its top border and only the last keeps its bottom border.
            ' The middle cells have neither, so the table looks like one framed box with no inner
            ' lines.
            c1.BorderWidthBottom = 0
            tabla1.AddCell(c1)
            '
            par = New Paragraph(interlineadoT, "", f1_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            '
            fr = New Phrase(cEmplazamiento, f1_TextoNormal)
            par.Add(fr)
            fr = New Phrase(cEmplazamiento_Texto, f2_TextoNegrita)
            par.Add(fr)
            '
            c1 = New PdfPCell(par)
            c1.BorderWidthBottom = 0
            c1.BorderWidthTop = 0
            tabla1.AddCell(c1)
            '
            par = New Paragraph(interlineadoT, "", f1_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            '
            fr = New Phrase(cLocalidad, f1_TextoNormal)
            par.Add(fr)
            fr = New Phrase(cLocalidad_Texto, f2_TextoNegrita)
            par.Add(fr)
            '
            c1 = New PdfPCell(par)
            c1.BorderWidthBottom = 0
            c1.BorderWidthTop = 0
            tabla1.AddCell(c1)
            '
            '
            '
            par = New Paragraph(interlineadoT, "", f1_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            '
            fr = New Phrase(cLicencia, f1_TextoNormal)
            par.Add(fr)
            fr = New Phrase(cLicencia_Texto, f2_TextoNegrita)
            par.Add(fr)
            '
            fr = New Phrase(cFecha, f1_TextoNormal)
            ' The licence date shares this cell with the licence number instead of getting its own
            ' row.
            par.Add(fr)
            fr = New Phrase(cFecha_Texto, f2_TextoNegrita)
            par.Add(fr)
            '
            c1 = New PdfPCell(par)
            c1.BorderWidthBottom = 0
            c1.BorderWidthTop = 0
            tabla1.AddCell(c1)
            '
            '
            Dim cPropietario As String = ""
            Dim sufijoc As String = ""
            '
            If GridPropietarios.Rows.Count > 0 Then
                For kc As Integer = 1 To GridPropietarios.Rows.Count
                    ' Promoters are taken from column 2 of GridPropietarios and joined with ' y '.
                    ' An empty grid leaves the value blank but keeps the row.
                    cPropietario = cPropietario & sufijoc & GridPropietarios.Rows(kc - 1).Cells(2).Value
                    sufijoc = " y "
                Next
            End If
            par = New Paragraph(interlineadoT, "", f1_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            fr = New Phrase(cPromotor, f1_TextoNormal)
            par.Add(fr)
            fr = New Phrase(cPropietario, f2_TextoNegrita)
            par.Add(fr)
            c1 = New PdfPCell(par)
            c1.BorderWidthBottom = 0
            c1.BorderWidthTop = 0
            tabla1.AddCell(c1)
            '
            par = New Paragraph(interlineadoT, "", f1_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            fr = New Phrase(cConstructor, f1_TextoNormal)
            par.Add(fr)
            fr = New Phrase(cConstructor_Texto, f2_TextoNegrita)
            par.Add(fr)
            c1 = New PdfPCell(par)
            c1.BorderWidthBottom = 0
            c1.BorderWidthTop = 0
            tabla1.AddCell(c1)
            '
            par = New Paragraph(interlineadoT, "", f1_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            fr = New Phrase(cProyectista, f1_TextoNormal)
            par.Add(fr)
            fr = New Phrase(cProyectista_Arquitectos_Texto, f2_TextoNegrita)
            par.Add(fr)
            ' This indentation applies only to the designer row's text inside its cell.
            par.IndentationLeft = 50
            c1 = New PdfPCell(par)
            ' Last row: the top border is removed and the bottom border kept, which closes the
            ' frame.
            c1.BorderWidthTop = 0
            tabla1.AddCell(c1)
            ' The table goes into the document only once all its cells have been added.
            documento.Add(tabla1)
            documento.Add(Chunk.NEWLINE)
            '---------------------------------------------------------------------------------------------------
            '-- Compromiso Colegio & Cierre
            '---------------------------------------------------------------------------------------------------
            par = New Paragraph(interlineadoC, cColegio_Compromiso, f1_8_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            par.IndentationLeft = 30
            documento.Add(par)
            documento.Add(Chunk.NEWLINE)

            par = New Paragraph(interlineadoC, cFinalizar, f1_8_TextoNormal)
            par.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            documento.Add(par)
            documento.Add(Chunk.NEWLINE)
            '
            '
            documento.Add(Chunk.NEWLINE)
            documento.Add(Chunk.NEWLINE)
            ' Right-aligned signature block. The four line breaks leave space for a handwritten
            ' signature above the name line.
            par = New Paragraph(interlineadoC, cFirma, f2_8_TextoNegrita)
            par.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
            documento.Add(par)

            Me.Cursor = Cursors.Default
            'confirmamos que se cierre el documento
            writer.Flush()
            ' Close finishes the PDF structure. The file has to be complete before Process.Start
            ' passes it to the default viewer.
            documento.Close()
            writer = Nothing
            documento = Nothing
            '
            System.Diagnostics.Process.Start(rutaPDF)

        Catch ex As Exception
            ' The error is logged and not rethrown. The cursor is reset and the stream disposed so
            ' the file is not left locked, and no viewer is opened.
            AlmacenarERROR("Incidencia-314", ex.Message, "oficio ayuntamiento PDF", False)
            Me.Cursor = Cursors.Default
            If fsPDF IsNot Nothing Then fsPDF.Dispose()
        End Try
    End Sub



    ''' <summary>
    ''' Asks for a label position and a number of labels, both defaulting to '1'. The labels are
    ''' printed only if both answers are numeric.
    ''' </summary>
    Private Sub EtiquetasVisadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EtiquetasVisadoToolStripMenuItem.Click
        '
        Dim cantidad As String
        Dim otraPosicion As String
        Dim cantidadCorrecta As Boolean = True
        Dim posicion As Integer
        Dim numcopias As Integer
        '
        numcopias = 1
        otraPosicion = "1"
        ' Cancelling the box returns an empty string, which IsNumeric rejects, so cancelling
        ' either prompt cancels printing.
        otraPosicion = InputBox("Escoja la posición de la etiqueta", "galvaTor", defaultResponse:="1")
        '
        If IsNumeric(otraPosicion) = True Then
            ' For example, an answer of '3' gives posicion 3. It is passed on unchecked, so any
            ' range limits are left to ImprimirEtiquetasPDF.
            posicion = CType(otraPosicion, Integer)
        Else
            cantidadCorrecta = False
        End If
        '

        cantidad = InputBox("Número de etiquetas a Imprimir", "galvaTor", defaultResponse:="1")
        '
        If IsNumeric(cantidad) = True Then
            ' numcopias starts at 1, but it only matters when this conversion succeeds, because a
            ' non-numeric answer stops the printing anyway.
            numcopias = CType(cantidad, Integer)
        Else
            cantidadCorrecta = False
        End If
        '
        If cantidadCorrecta = True Then
            '
            ImprimirEtiquetasPDF(posicion, numcopias)
            '
        End If
        '
    End Sub

End Class

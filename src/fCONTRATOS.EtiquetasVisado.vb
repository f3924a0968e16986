' Builds a PDF sheet of approval labels and handles a menu command that produces substitution
' letters from a Word template. ImprimirEtiquetasPDF lays labels out in three columns on A4 pages
' and opens the finished file. It first adds blank placeholders so printing can start partway down
' a sheet that is already partly used. It then adds one header paragraph and one approval
' paragraph per label and lets ColumnText flow them through the columns and pages. The click
' handler picks where to save and how many numbered copies to make from the intervention type,
' then fills each copy.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.IO

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saltar is the 1-based label position to start printing at, so Saltar-1 blank labels come
    ''' first; a Saltar of 1 or less adds no blanks.
    ''' </summary>
    Public Sub ImprimirEtiquetasPDF(Optional ByVal Saltar As Integer = 1, Optional ByVal NumEtiquetas As Integer = 1)
        Dim ficheroPDF As String = funcionesGenerales.NuevoFicheroTemporal("pdf")
        ' The upper bound 2 gives three columns, indices 0 to 2.
        Dim columnas(2) As listadosgenerales.stColumna
        Dim iResultado As Integer = 0
        Dim iColumna As Integer = 0
        Dim pdfDoc As Document
        Dim wri As PdfWriter
        Dim fs As FileStream = Nothing
        Dim cb As iTextSharp.text.pdf.PdfContentByte

        Try
            pdfDoc = New Document(PageSize.A4, 0, 0, 0, 0)
            fs = New FileStream(ficheroPDF, FileMode.Create, FileAccess.Write, FileShare.None)
            wri = PdfWriter.GetInstance(pdfDoc, fs)
            pdfDoc.Open()
            cb = wri.DirectContent
            Dim ct As ColumnText

            ct = New ColumnText(cb)
            ' X limits in points on a 595-point-wide A4 page, giving three columns each 175 points
            ' wide.
            columnas(0).MargenIzquierdo = 15
            columnas(0).MargenDerecho = 190
            columnas(1).MargenIzquierdo = 215
            columnas(1).MargenDerecho = 390
            columnas(2).MargenIzquierdo = 410
            columnas(2).MargenDerecho = 585

            ' The TrueType font is embedded with CP1252 so accented Spanish characters print.
            Dim bf As iTextSharp.text.pdf.BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
            Dim color As BaseColor = BaseColor.BLACK
            Dim fontEtiquetas As New Font(bf, 6.5, 0, color)

            ' Each blank label is five empty lines plus 45 points of spacing, about the height of
            ' one real label. Columns fill top to bottom, so Saltar = 4 leaves the first three
            ' slots of the left column empty.
            For i = 1 To Saltar - 1
                Dim text As String = " " & vbCrLf & " " & vbCrLf & " " & vbCrLf & " " & vbCrLf & " " & vbCrLf
                Dim paraTmp As New Paragraph(text, New Font(iTextSharp.text.Font.HELVETICA, 8))
                paraTmp.SpacingAfter = 45
                paraTmp.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                ct.AddElement(paraTmp)
            Next 'Saltar (para no pasar a una segunda etiqueta)

            For i = 1 To NumEtiquetas
                Dim text As String = "COLEGIO OFICIAL DE APAREJADORES" & vbCrLf & "Y ARQUITECTOS TÉCNICOS" & vbCrLf & "DE " & G_Provincia_s
                Dim paraTmp As New Paragraph(8.5, text, fontEtiquetas)
                paraTmp.IndentationLeft = 50
                paraTmp.Alignment = iTextSharp.text.Element.ALIGN_LEFT
                ct.AddElement(paraTmp)


                ' Keeps every label about the same height: over 70 characters are cut to 70 plus "
                ' ...", under 40 get two blank lines added, and 40 to 70 print in full. For
                ' example, an 85-character value prints its first 70 characters.
                If Len(ClaseTrabajo.Text) > 70 Then
                    text = ">>Visado a efectos reglamentarios:" & vbCrLf & "Visado: " & CodVisado.Text & " Fecha: " & G_FechaServidor_S & "  " & vbCrLf & ccodigoCSV.Text & vbCrLf & UCase(Mid(ClaseTrabajo.Text, 1, 70)) & " ..."
                ElseIf Len(ClaseTrabajo.Text) < 40 Then
                    text = ">>Visado a efectos reglamentarios:" & vbCrLf & "Visado: " & CodVisado.Text & " Fecha: " & G_FechaServidor_S & "  " & vbCrLf & ccodigoCSV.Text & vbCrLf & UCase(ClaseTrabajo.Text) & vbCrLf & vbCrLf
                Else
                    text = ">>Visado a efectos reglamentarios:" & vbCrLf & "Visado: " & CodVisado.Text & " Fecha: " & G_FechaServidor_S & "  " & vbCrLf & ccodigoCSV.Text & vbCrLf & UCase(ClaseTrabajo.Text)
                End If


                paraTmp = New Paragraph(8.5, text, fontEtiquetas)
                ' The 37 points of spacing after the label separate it from the next label's
                ' header.
                paraTmp.SpacingAfter = 37
                paraTmp.IndentationLeft = 25
                paraTmp.Alignment = iTextSharp.text.Element.ALIGN_LEFT
                ct.AddElement(paraTmp)
            Next 'NumEtiquetas

            ' iResultado starts at 0, so Go runs at least once. ct keeps any text it has not yet
            ' placed between calls, and each pass continues in the current column, from y = 15 up
            ' to 18 points below the top edge.
            While iResultado <> ColumnText.NO_MORE_TEXT
                ct.SetSimpleColumn(columnas(iColumna).MargenDerecho, 15, columnas(iColumna).MargenIzquierdo, pdfDoc.PageSize.Height - 18, 0, Element.ALIGN_JUSTIFIED)
                iResultado = ct.Go
                ' NO_MORE_COLUMN means the column is full. The loop then moves right, and after
                ' the third column it starts a new page back in column 0.
                If iResultado = ColumnText.NO_MORE_COLUMN Then
                    iColumna += 1

                    If iColumna > columnas.Length - 1 Then
                        pdfDoc.NewPage()
                        iColumna = 0 ' a la izquierda
                    End If '(iColumna > columnas.Length - 1) Then
                End If '(iResultado = ColumnText.NO_MORE_COLUMN) Then
            End While 'iResultado <> ColumnText.NO_MORE_TEXT
            ' Closing the document finishes the PDF and writes it through fs.
            pdfDoc.Close()
        Catch ex As Exception
            ' On any error the message is logged and the stream released, and the method returns
            ' without opening the file.
            AlmacenarERROR("Incidencia-96", ex.Message, "Imprimir Etiquetas", True)
            If fs IsNot Nothing Then fs.Dispose()
            Exit Sub
        End Try

        cb = Nothing
        wri = Nothing
        pdfDoc = Nothing

        ' Opens the PDF with the program the system associates with .pdf.
        Process.Start(ficheroPDF)
    End Sub

    Private Sub SustituaciónDelColegiadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SustituaciónDelColegiadoToolStripMenuItem.Click
        Try
            ' The value "C-" plus the server year plus "/00000" marks that there is no previous
            ' contract.
            If txtObraAnterior.Text = "C-" & Year(G_FechaServidor_S) & "/00000" Then
                MessageBox.Show("No existe un contrato anterior al actual")

                Exit Sub
            End If

            ' The temp file is the default target. When an expedient path exists, the target
            ' becomes the "otros" subfolder (created if missing) with the base name
            ' SustitucionColegiado, and "i.doc" is added per copy.
            Dim f_VP As String = funcionesGenerales.NuevoFicheroTemporal("doc")

            If EsDigital Then
                If L_RutaExpediente_Cloud <> "" Then
                    f_VP = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(f_VP & "otros") Then Directory.CreateDirectory(f_VP & "\otros")
                    f_VP = f_VP & "otros\SustitucionColegiado"
                End If '(L_RutaExpediente_Cloud <> "") Then
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    f_VP = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not Directory.Exists(f_VP & "otros") Then Directory.CreateDirectory(f_VP & "\otros")
                    f_VP = f_VP & "otros\SustitucionColegiado"
                End If '(L_RutaExpediente_Desktop <> "") Then
            End If '(EsDigital) Then

            Dim yessav As Boolean = True
            Dim insertar As Boolean = False

            ' Type "03" makes copies 1 to 5, and the other listed types make 1 to 3. Each copy
            ' starts from the OficioAyto.doc template and is filled with its index. Once
            ' sustitucionColegiadosWORD returns False, no further copies are made.
            If L_TipoIntervencion = "03" Then
                insertar = True

                For i = 1 To 5
                    If yessav Then
                        FileCopy(G_PathReportsNET & "OficioAyto.doc", f_VP & i & ".doc")
                        yessav = sustitucionColegiadosWORD(f_VP & i & ".doc", i)
                    End If '(yessav) Then
                Next 'i
            ElseIf L_TipoIntervencion = "11" Or L_TipoIntervencion = "13" Or L_TipoIntervencion = "14" Or L_TipoIntervencion = "16" Or L_TipoIntervencion = "17" Then
                insertar = True

                For i = 1 To 3
                    If yessav = True Then
                        FileCopy(G_PathReportsNET & "OficioAyto.doc", f_VP & i & ".doc")
                        yessav = sustitucionColegiadosWORD(f_VP & i & ".doc", i)
                    End If '(yessav) Then
                Next 'i
            End If '(L_TipoIntervencion = "03" Or L_TipoIntervencion = "11" Or L_TipoIntervencion = "13" Or L_TipoIntervencion = "14" Or L_TipoIntervencion = "16" Or L_TipoIntervencion = "17") Then

            ' Any other intervention type only gets this notice, and no files are made.
            If Not insertar Then
                MsgBox("El oficio de sustitución solo es válido para TI= 03,11,13,14,16,17", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            End If '(insertar = False) Then
        Catch ex As Exception
            AlmacenarERROR("Incidencia-337", ex.Message, "SustituaciónDelColegiadoToolStripMenuItem_Click", True)
        End Try
    End Sub
End Class

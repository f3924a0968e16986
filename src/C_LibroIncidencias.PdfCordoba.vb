' Builds a landscape A4 PDF from the selected row of GridLibroIncidencias and opens it, and also
' handles the form's buttons for requesting a new book and saving. The PDF method reads eight cell
' values, then draws the same block of labels, values and closing text twice, once into a left
' rectangle and once into a right one. Both copies are placed on the writer's direct content
' through ColumnText, so the document's zero margins play no part in the layout. The request
' method fills an OptimizaLIE object from this form's text boxes and passes it, with the form
' itself, to a modal frmOptimiza. Errors in both methods are logged through AlmacenarERROR and not
' rethrown.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class C_LibroIncidencias
    Inherits System.Windows.Forms.Form

    ' Conflicto: en el fomulario inicial (cuando se configura el proyecto) tengo la variable ncontrato
    ' La diferencia entre los dos formularios es que el ncontrato aquí está informado, mientras que en
    '  el anterior siempre está vacío. Hasta el momento por optimización lo he dejado siempre vacío cuando
    '  voy a iniciar el nuevo libro de incidencia.
    ' Esto genera un problema, la base de datos LIE está diseñada para que el ncontrato no esté vacío y tenga el
    '  formato CO_12_1234. Si M_libroincidencias esa variable ncontrato y lo relaciona en mis tablas con este ncontrato, debo
    '  en esta menú registrar el ncontrato y en el de inicio libro dejarlo vacío.

    Private Sub LibroIncidenciasPDF_CO()
        ' Hace la impresión del libro de incidencias en min() por picardia elaboradas para que le quepa todo
        '

        Dim lab1 As String = "OBRA:"
        Dim lab2 As String = "SITUACIÓN:"
        Dim lab3 As String = "PROMOTOR\ES:"
        Dim lab4 As String = "AUTOR\ES DEL PROYECTO:"
        Dim lab5 As String = "CONSTRUCTOR\ES:"
        Dim lab6 As String = "COORDINADOR\ES EN FASE DE PROYECTO:"
        Dim lab7 As String = "AUTOR\ES DEL ESTUDIO DE SEGURIDAD:"
        Dim lab8 As String = "COORDINADOR\ES DURANTE LA EJECUCIÓN:"
        ' Each value starts empty, so a DBNull cell prints as an empty line under its label. A
        ' non-null value gets three leading spaces, which indents it under its bold label.
        Dim dato1 As String = ""
        Dim dato2 As String = ""
        Dim dato3 As String = ""
        Dim dato4 As String = ""
        Dim dato5 As String = ""
        Dim dato6 As String = ""
        Dim dato7 As String = ""
        Dim dato8 As String = ""
        ' Fixed closing text printed under the eight fields in both copies, left aligned in the
        ' 8-point bold font.
        Dim Texto1 As String = "Diligencia para hacer constar que:" & vbNewLine & "Este libro de incidencias se ha expedido en cumplimiento de lo establecido en el artículo 1.3.2 del real decreto 1.2627/1997 de 24 Octubre"
        ' Appends the server's long date string, and is printed as the last, centred line of each
        ' copy.
        Dim Texto2 As String = "Córdoba a " & G_FechaServidor_S_larga
        Dim cont2 As iTextSharp.text.pdf.PdfContentByte
        Dim columna As iTextSharp.text.pdf.ColumnText
        Dim Document As iTextSharp.text.Document
        Dim controlX As Long
        Dim postY As Integer
        Dim parrafo As iTextSharp.text.Paragraph
        Dim parrafoN As iTextSharp.text.Paragraph
        Dim fuenteGrande As iTextSharp.text.Font
        Dim fuentePequeña As iTextSharp.text.Font
        Dim filltablaFont As iTextSharp.text.Font
        Dim Writer As iTextSharp.text.pdf.PdfWriter
        Dim n_ficheroerror As String

        Try
            ' With an empty grid nothing happens: no file is created and no viewer opens.
            If GridLibroIncidencias.RowCount > 0 Then
                ' Uses the row of the first selected cell. With no selected cell the indexer
                ' throws, and the Catch below logs it.
                controlX = GridLibroIncidencias.SelectedCells(0).RowIndex
                ' The & operator converts the cell value to text, so numeric cells print as well
                ' as string ones.
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("liobra").Value) Then dato1 = "   " & GridLibroIncidencias.Rows(controlX).Cells("liobra").Value
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("lidireccion").Value) Then dato2 = "   " & GridLibroIncidencias.Rows(controlX).Cells("lidireccion").Value
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("lipromotor").Value) Then dato3 = "   " & GridLibroIncidencias.Rows(controlX).Cells("lipromotor").Value
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("liproyectista").Value) Then dato4 = "   " & GridLibroIncidencias.Rows(controlX).Cells("liproyectista").Value
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("licontratista").Value) Then dato5 = "   " & GridLibroIncidencias.Rows(controlX).Cells("licontratista").Value
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("licoordinadorproyecto").Value) Then dato6 = "   " & GridLibroIncidencias.Rows(controlX).Cells("licoordinadorproyecto").Value
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("liautor").Value) Then dato7 = "   " & GridLibroIncidencias.Rows(controlX).Cells("liautor").Value
                If Not IsDBNull(GridLibroIncidencias.Rows(controlX).Cells("licoordinador").Value) Then dato8 = "   " & GridLibroIncidencias.Rows(controlX).Cells("licoordinador").Value


                ' Definimos el fichero donde almacenaremos los datos
                n_ficheroerror = funcionesGenerales.NuevoFicheroTemporal("pdf")

                ' Creamos un nuevo documento EN FORMATO  HORIZONTAL (A4.Rotate)
                Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4.Rotate(), 0.0F, 0.0F, 0.0F, 0.0F)
                'Creamos el objeto que nos va a crear el nuevo documento PDF en el sistema
                Writer = PdfWriter.GetInstance(Document, New FileStream(n_ficheroerror, FileMode.Create, FileAccess.Write, FileShare.None))

                ' The document must be open before anything is drawn. Everything written to
                ' DirectContent lands on the current page, which is the first one here.
                Document.Open()

                cont2 = Writer.DirectContent
                ' ColumnText places its elements inside an absolute rectangle that is set later
                ' with SetSimpleColumn. Elements added with AddElement put it in composite mode.
                columna = New iTextSharp.text.pdf.ColumnText(cont2)

                ' Es el la letra que vamos a imprimir por lo que tiene la página y su tamaño
                ' Debe estar ubicado en la carpeta Aplication Folder/Fuentes/
                fuentePequeña = New iTextSharp.text.Font(Me.fuente_arial, 9, iTextSharp.text.Font.ITALIC + iTextSharp.text.Font.NORMAL, Me.ColorNegro)
                ' All three fonts use fuente_arial in black: values are 9-point italic (ITALIC +
                ' NORMAL equals ITALIC, as NORMAL is 0), labels are 9-point bold, and the closing
                ' texts are 8-point bold.
                fuenteGrande = New iTextSharp.text.Font(Me.fuente_arial, 9, iTextSharp.text.Font.BOLD, Me.ColorNegro)
                filltablaFont = New iTextSharp.text.Font(Me.fuente_arial, 8, iTextSharp.text.Font.BOLD, Me.ColorNegro)

                ' postY is the leading, or line spacing in points, for the paragraphs and the
                ' column, not a vertical position. The label paragraphs below pass a literal 10,
                ' so changing postY alone does not change their spacing.
                postY = 10

                ' Each of the eight fields is a bold label paragraph, then its value in upper
                ' case, then a blank line. The order of AddElement calls is the top-to-bottom
                ' order on the page.
                parrafoN = New Paragraph(postY, lab1, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato1), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab2, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato2), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab3, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato3), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab4, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato4), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab5, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato5), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab6, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato6), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab7, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato7), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab8, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato8), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                ' A second NEWLINE leaves extra space between the last field and the closing
                ' texts.
                columna.AddElement(Chunk.NEWLINE)

                parrafo = New Paragraph(postY, Texto1, filltablaFont)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafo = New Paragraph(postY, Texto2, filltablaFont)
                parrafo.Alignment = Element.ALIGN_CENTER
                columna.AddElement(parrafo)

                ' Left copy. The corners are given as x 370/60 and y 70/525; iTextSharp takes the
                ' smaller and larger of each pair, so the box runs from x 60 to 370 and from y 70
                ' to 525. That is 310 points wide and 455 tall on the 842 by 595 page. In
                ' composite mode each paragraph's own alignment wins over the JUSTIFIED argument.
                columna.SetSimpleColumn(370, 70, 60, 525, postY, Element.ALIGN_JUSTIFIED)
                ' Go draws the queued elements. Its return status is not checked, so text that
                ' does not fit in the 455-point height is left out.
                columna.Go()

                columna = Nothing
                ' A fresh ColumnText is needed because Go has already consumed the first one's
                ' elements. The same content is then queued again for the second copy.
                columna = New iTextSharp.text.pdf.ColumnText(cont2)

                ' Repertimos la anterior

                parrafoN = New Paragraph(10, lab1, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato1), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab2, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato2), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab3, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato3), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab4, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato4), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab5, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato5), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab6, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato6), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab7, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato7), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafoN = New Paragraph(10, lab8, fuenteGrande)
                parrafoN.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafoN)
                parrafo = New Paragraph(postY, UCase(dato8), fuentePequeña)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                columna.AddElement(Chunk.NEWLINE)

                parrafo = New Paragraph(postY, Texto1, filltablaFont)
                parrafo.Alignment = Element.ALIGN_LEFT
                columna.AddElement(parrafo)
                columna.AddElement(Chunk.NEWLINE)
                parrafo = New Paragraph(postY, Texto2, filltablaFont)
                parrafo.Alignment = Element.ALIGN_CENTER
                columna.AddElement(parrafo)

                ' Right copy: x 480 to 790, the same y range, leaving a 110-point gap after the
                ' left box (370 to 480) and 52 points to the right page edge (842 - 790).
                columna.SetSimpleColumn(790, 70, 480, 525, postY, Element.ALIGN_JUSTIFIED)
                columna.Go()

                'Generamos el documento y lo cerramos
                'Aquí se concluye todo el proceso

                Writer.Flush()
                ' Closing the document finishes the PDF and closes the FileStream. That has to
                ' happen before the viewer opens the file.
                Document.Close()

                Writer = Nothing
                Document = Nothing

                ' Opens the temporary file with whatever program the system associates with PDF
                ' files.
                Process.Start(n_ficheroerror)
            End If


        Catch ex As Exception
            ' Any failure, including a missing selection or a file error, is logged under this
            ' code and the method returns quietly. In that case no viewer is started.
            AlmacenarERROR("Incidencia-343", ex.Message, "C_LibroIncidencias - LibroIncidenciasPDF_CO", False)
        End Try


    End Sub

    ''' <summary>
    ''' Starts the request for a new incidence book through the dialog below.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SOLICITAR_LIBRO_LIE()
    End Sub

    ''' <summary>
    ''' Builds the request object from this form's fields and hands it to frmOptimiza, which is
    ''' shown modally so this method waits until the dialog closes.
    ''' </summary>
    Private Sub SOLICITAR_LIBRO_LIE()
        ' Abre el formulario pa inicio libro pA NUEVO LIBRO

        Try
            Dim objLIE As New OptimizaLIE

            Dim proyecto As New Optimiza_Proyecto
            ' The contract text box feeds n_visado, so n_visado is only as filled in as that box
            ' is when the button is pressed.
            proyecto.n_visado = TxtContrato.Text
            ' n_libro is the server date's year followed directly by the book number text, with no
            ' separator; book "7" becomes the four year digits and then 7.
            proyecto.n_libro = Year(G_FechaServidor_S) & TxtNumLibro.Text
            objLIE.proyecto = proyecto

            Dim FORM As New frmOptimiza
            ' CLng throws when L_ncontrato cannot be converted to a number. The Catch then logs it
            ' and the dialog is never shown.
            FORM.L_ncontrato = CLng(L_ncontrato)
            ' Passing this form lets the dialog work with the form that opened it.
            FORM.formLibroIncidencias = Me
            FORM.txtLIEproyecto.Text = txtLIEproyecto.Text
            FORM.objLIE = objLIE

            ' ShowDialog blocks until the user closes the dialog, and Dispose then releases it, so
            ' the dialog is not reused between clicks.
            FORM.ShowDialog()
            FORM.Dispose()
        Catch ex As Exception
            ' Errors are logged with their own code and method name, keeping them apart from the
            ' PDF method's entries.
            AlmacenarERROR("Incidencia-426", ex.Message, "SOLICITAR_LIBRO_LIE", False)
        End Try
    End Sub

    ''' <summary>
    ''' Saving is delegated entirely to GuardarLibroIncidencias.
    ''' </summary>
    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
        GuardarLibroIncidencias()
    End Sub
End Class

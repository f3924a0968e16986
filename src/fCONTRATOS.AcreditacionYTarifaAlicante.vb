' Builds an accreditation PDF for a contract from the form's controls, and computes a fee (DIP)
' for a given processing type, both as members of the contract form. The PDF routine places header
' and signature images at fixed positions. It then stacks justified italic paragraphs of fixed
' text, names joined from the professionals and owners grids, and the site address fields, and
' closes the document in a second Try. The fee function picks one of three pricing routes from the
' work type (L_TipoOBRA) and the intervention type (L_TipoIntervencion), reads coefficient tables
' through BusquedaTablaMayorQue on the shared connection cn, then applies reductions, a minimum
' and fixed overrides. Errors inside the Try blocks are logged through AlmacenarERROR rather than
' rethrown.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form
#Region "variables"
#End Region


#Region "Generación de FOCUS y DOCUMENTACION de CONTRATO "
    ''' <summary>
    ''' Writes the PDF to rutafichero, replacing any existing file (FileMode.Create) and holding it
    ''' with FileShare.None until the stream closes. Paragraphs flow top-down in the order they are
    ''' added, while the two images are absolutely positioned, so the blank lines added below are
    ''' what keep the text clear of them.
    ''' </summary>
    Private Sub AcreditacionCFO_GR_PDF(ByVal rutafichero As String)
        Dim escritorPdf As PdfWriter
        Dim flujo As FileStream = Nothing
        Dim jpg As Image

        Dim firmajpg As Image

        Dim myDocument As New Document(PageSize.A4, 36, 36, 36, 36)
        Dim fuenteBase As BaseFont
        Dim prgfo As Paragraph
        Dim f As Font
        Dim colorTexto As BaseColor
        Dim saltos As Integer

        Dim i As Integer
        Dim j As Integer
        Dim DatoTitular As String
        Dim lista As String
        Dim listaPro As String
        Dim listaCole As String
        Dim EmpleadoDoc As String

        Dim Anexo As String
        Dim FechaLetra As String

        Dim texto1 As String
        Dim texto2 As String
        Dim texto3 As String
        Dim texto4 As String
        Dim texto5 As String
        Dim texto6 As String

        Dim texto7 As String
        Dim texto8 As String

        Dim prop As String
        Dim domi As String

        FechaLetra = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")

        texto1 = "La Asociación Profesional de Peritos de Valdemora, en relación con el trabajo abajo descrito, INFORMA:"
        texto2 = "QUE se ha comprobado que los Colegiados presentes en el encargo están adscritos a la Asociación Profesional de Peritos de VALDEMORA."


        texto3 = "QUE no pesa sobre los colegiados, inhabilitación o limitación alguna que le impida o restrinja el ejercicio de su profesión, y que consta la existencia de seguro que cubre sus responsabilidades civiles derivadas de la actividad profesional."
        texto4 = "QUE, en los casos exigidos para dar cumplimiento al Real Decreto 314/2006, Código Técnico de la Edificación, Anexo II, han depositado en este Colegio relación de controles realizados y sus resultados (CTE Anejo II. 3.3.B)."

        texto5 = "Proyectista: "
        texto6 = "Aparejador/Arquitecto Técnico: "
        texto7 = "DATOS DE LA OBRA: "
        prop = "Propiedad: "
        texto8 = "Obra a realizar:"
        domi = "Situación: "
        ' This assignment replaces the one above, so the printed date uses a two-digit day, e.g.
        ' 05 rather than 5; the month name follows the current culture used by Format.
        FechaLetra = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "dd \de MMMM \de yyyy")
        listaCole = ""
        lista = ""
        listaPro = ""

        Anexo = "Lo que ponemos en su conocimiento con el fin de proceder, conforme al convenio de cooperación interadministrativa entre el Colegio de Arquitectos de Granada y la Asociación Profesional de Peritos de Valdemora, al visado único de Certificados Finales de Obra (Artículo 5 del RD 1000/2010)."
        DatoTitular = "PRESIDENTE"
        EmpleadoDoc = "Fdo.: Andrés Ruiz Ejemplar"

        Try
            flujo = New FileStream(rutafichero, FileMode.Create, FileAccess.Write, FileShare.None)
            escritorPdf = PdfWriter.GetInstance(myDocument, flujo)

            myDocument.Open()

            ' File names are appended directly to G_PathReportsNET, so that path must already end
            ' with a separator.
            jpg = Image.GetInstance(G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")
            firmajpg = Image.GetInstance(G_PathReportsNET & "FirmaSinSello.png")

            ' iTextSharp coordinates are points from the bottom-left corner; on A4 (about 595 by
            ' 842 points) y=715 puts the header near the top of the page, drawn at 24% of its
            ' native size.
            jpg.SetAbsolutePosition(0, 715)
            jpg.ScalePercent(24)

            myDocument.Add(jpg)

            firmajpg.SetAbsolutePosition(220, 130)
            firmajpg.ScalePercent(24)

            myDocument.Add(firmajpg)

            ' Arial is embedded with the CP1252 encoding so Spanish accented characters in the
            ' fixed texts and form fields render correctly.
            fuenteBase = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
            colorTexto = BaseColor.BLACK

            ' The style expression 0 + 1 * Italic evaluates to plain italic, not bold.
            f = New Font(fuenteBase, 11, 0 + (1 * CInt(Font.Italic)), colorTexto)

            ' The empty paragraph followed by six newlines (the loop runs 0 to 5) pushes the first
            ' text line below the header image.
            prgfo = New Paragraph(15, "", f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)
            For saltos = 0 To 5
                myDocument.Add(Chunk.NEWLINE)
            Next
            prgfo = New Paragraph(15, texto1, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)

            myDocument.Add(Chunk.NEWLINE)
            prgfo = New Paragraph(15, texto2, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)
            myDocument.Add(Chunk.NEWLINE)

            prgfo = New Paragraph(15, texto3, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)

            myDocument.Add(Chunk.NEWLINE)
            prgfo = New Paragraph(15, texto4, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)

            myDocument.Add(Chunk.NEWLINE)

            prgfo = New Paragraph(15, texto5 & vbCrLf & AutorArquitecto.Text, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)
            ' Names come from column index 2 and are joined with " y "; because lista starts empty
            ' the first name has no separator, e.g. rows A, B, C give "A y B y C". With no rows
            ' the heading is left out entirely.
            If GridColegiados.Rows.Count > 0 Then
                For i = 1 To GridColegiados.Rows.Count
                    listaCole = listaCole & lista & GridColegiados.Rows(i - 1).Cells(2).Value
                    lista = " y "
                Next
                prgfo = New Paragraph(15, texto6 & vbCrLf & listaCole, f)
                prgfo.Alignment = Element.ALIGN_JUSTIFIED
                myDocument.Add(prgfo)
            End If


            prgfo = New Paragraph(15, texto7, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)


            ' The separator is reset so the owners list does not begin with " y " left over from
            ' the professionals loop.
            lista = ""
            If GridPropietarios.Rows.Count > 0 Then
                For i = 1 To GridPropietarios.Rows.Count
                    listaPro = listaPro & lista & GridPropietarios.Rows(i - 1).Cells(2).Value
                    lista = " y "
                Next
                prgfo = New Paragraph(15, prop & listaPro, f)
                prgfo.Alignment = Element.ALIGN_JUSTIFIED
                myDocument.Add(prgfo)
            End If

            ' texto8 is a local assigned at the top of the method, so the work type text is
            ' appended once per generated document.
            texto8 = texto8 & " " & ClaseTrabajo.Text

            prgfo = New Paragraph(15, texto8, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)

            ' Address parts are joined with single spaces, so empty fields leave runs of spaces in
            ' the printed line.
            prgfo = New Paragraph(15, domi & CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            prgfo.IndentationLeft = 40
            myDocument.Add(prgfo)

            prgfo = New Paragraph(15, "Localidad: " & CodPos.Text & " (" & Municipio.Text & ") " & Provincia.Text, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            prgfo.IndentationLeft = 40
            myDocument.Add(prgfo)

            prgfo = New Paragraph(15, "Hoja de Encargo: " & CodExpediente.Text, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            prgfo.IndentationLeft = 40
            myDocument.Add(prgfo)

            myDocument.Add(Chunk.NEWLINE)
            prgfo = New Paragraph(15, Anexo, f)
            prgfo.Alignment = Element.ALIGN_JUSTIFIED
            myDocument.Add(prgfo)

            prgfo = New Paragraph(15, FechaLetra, f)
            prgfo.Alignment = Element.ALIGN_CENTER
            myDocument.Add(prgfo)

            ' Nine blank lines leave room for the signature image placed at y=130 before the title
            ' and name lines are printed beneath it.
            For j = 0 To 8
                myDocument.Add(Chunk.NEWLINE)
            Next

            prgfo = New Paragraph(15, DatoTitular, f)
            prgfo.Alignment = Element.ALIGN_CENTER
            myDocument.Add(prgfo)

            prgfo = New Paragraph(15, EmpleadoDoc, f)
            prgfo.Alignment = Element.ALIGN_CENTER
            myDocument.Add(prgfo)

            ' Reached only when every element was added without an exception; otherwise the error
            ' is logged and no confirmation is shown.
            MsgBox("Documento generado correctamente", MsgBoxStyle.Information)

        Catch ex As Exception
            AlmacenarERROR("Incidencia-215", ex.Message, "fContratos - OficioAytoPDF", False)
        End Try

        '... and close the document
        ' Close runs outside the Try so the file is closed even when adding content failed.
        Try
            ' escritorPdf is only set once GetInstance succeeds. Closing the iTextSharp document
            ' finishes the PDF and closes the underlying stream; if closing fails, the stream is
            ' closed directly so the file handle is released.
            If escritorPdf IsNot Nothing Then escritorPdf.Flush()
            myDocument.Close()
        Catch exCierre As Exception
            AlmacenarERROR("Incidencia-215", exCierre.Message, "fContratos - OficioAytoPDF", False)
            If flujo IsNot Nothing Then flujo.Close()
        End Try
        escritorPdf = Nothing
        myDocument = Nothing

    End Sub

    ''' <summary>
    ''' vTramite is compared with "VISADO" and "REGISTRO"; any other value takes the non-VISADO
    ''' branch in the flat route but the non-REGISTRO branch in the table route. seEncuentra stays
    ''' True while no route has priced the work yet, and each route sets it False so later routes
    ''' are skipped.
    ''' </summary>
    Function CalcularDIP_Alicante(ByVal vTramite As String) As Double

        Dim cn1_comm As New SqlCommand

        Dim vTablaMusaat As New DataTable
        Dim vTarifa As String
        Dim tarifa_d As Double
        Dim Kb_d As Double
        Dim DIP As Double
        Dim Coeficiente As Double

        Dim PresupuestoObra As Double
        Dim Superf As Double
        Dim Vol As Double
        Dim Query As String
        Dim QueryTipo As String
        Dim QueryTipoAnd As String
        Dim tarifaXO As String
        Dim ContadorTarifa As Integer
        Dim seEncuentra As Boolean

        Dim VisadoRedac As Double
        Dim VisadoSinRedac As Double
        Dim RegistroRedac As Double
        Dim SinRegistroRedacc As Double


        Dim ImporteMin As Double
        Dim ImporteConIvaDIP As Double
        DIP = 0
        ImporteMin = 0

        VisadoRedac = 0.8063
        VisadoSinRedac = 0.7638
        RegistroRedac = 0.5347
        SinRegistroRedacc = 0.5644

        vTarifa = ""
        tarifa_d = 0
        Kb_d = 0
        ' These conversions run before the Try, so empty or non-numeric text raises an exception
        ' to the caller instead of being logged.
        PresupuestoObra = CDbl(PRESUPUESTO.Text)
        Superf = CDbl(SUPERFICIE.Text)
        Vol = CDbl(VOLUMEN.Text)
        QueryTipo = ""
        tarifaXO = ""
        QueryTipoAnd = ""
        seEncuentra = True

        Try

            Coeficiente = 0

            ImporteMin = G_DIP_Min
            ' For REGISTRO the minimum is 70% of G_DIP_Min rounded to cents, e.g. 100 becomes 70.
            If vTramite = "REGISTRO" Then
                ImporteMin = Math.Round(G_DIP_Min * 0.7, 2)
            End If
            ' Work types 90 to 95 get a flat price: volume up to 10000 takes the minimum, larger
            ' volumes take 40 times the coefficient, e.g. 40 × 0.7638 = 30.552, which the minimum
            ' check further down may raise.
            If L_TipoOBRA = "90" Or L_TipoOBRA = "91" Or L_TipoOBRA = "92" Or L_TipoOBRA = "93" Or L_TipoOBRA = "94" Or L_TipoOBRA = "95" Then

                If vTramite = "VISADO" Then
                    Coeficiente = VisadoSinRedac
                    If L_TipoIntervencion = "11" Or L_TipoIntervencion = "12" Or L_TipoIntervencion = "15" Then
                        Coeficiente = VisadoRedac
                    End If
                Else
                    Coeficiente = RegistroRedac
                    If L_TipoIntervencion = "11" Or L_TipoIntervencion = "12" Or L_TipoIntervencion = "15" Then
                        Coeficiente = SinRegistroRedacc
                    End If
                End If
                If Vol <= 10000 Then
                    DIP = ImporteMin
                Else
                    DIP = 40 * Coeficiente
                End If

                seEncuentra = False
            End If

            If seEncuentra = True Then
                ' Intervention types 01 to 05 are priced as budget × K/100 × C × coefficient. For
                ' example, a budget of 100000 with K 2, C 1.5 and coefficient 0.7638 gives 100000
                ' × 0.02 × 1.5 × 0.7638 = 2291.4.
                If L_TipoIntervencion = "01" Or L_TipoIntervencion = "02" Or L_TipoIntervencion = "03" Or L_TipoIntervencion = "04" Or L_TipoIntervencion = "05" Then
                    If vTramite = "VISADO" Then
                        Coeficiente = VisadoSinRedac
                    Else
                        Coeficiente = RegistroRedac
                    End If

                    Query = "Select KRDS,PEM from KRDS_MUSAAT order by PEM Asc"
                    Kb_d = BusquedaTablaMayorQue(Query, PresupuestoObra)
                    Query = "Select CRDS,IP from CRDS_MUSAAT order by IP Asc"
                    ' The intervention code is converted to a number for the lookup, so "03" is
                    ' matched as 3 against the IP bounds.
                    tarifa_d = BusquedaTablaMayorQue(Query, CDbl(L_TipoIntervencion))

                    DIP = PresupuestoObra * ((Kb_d / 100)) * tarifa_d * Coeficiente
                    seEncuentra = False

                End If
            End If

            If seEncuentra = True Then
                ' The WHERE clause is assembled only from non-empty codes. Intervention types 31
                ' to 33 replace the IP parameter with the literal IP='14', which is why @IP is
                ' added only when QueryTipo contains it.
                If L_TipoIntervencion <> "" And L_TipoIntervencion <> "0" And L_TipoIntervencion <> "00" Then
                    QueryTipo = " IP=@IP"
                    QueryTipoAnd = " AND "
                End If
                If L_TipoIntervencion = "31" Or L_TipoIntervencion = "32" Or L_TipoIntervencion = "33" Then
                    QueryTipo = " IP='14'"
                    QueryTipoAnd = " AND "
                End If

                If L_TipoOBRA <> "" And L_TipoOBRA <> "0" And L_TipoOBRA <> "00" Then
                    ' When no IP filter was set QueryTipoAnd is still empty, so a type-only filter
                    ' becomes "WHERE  [TO]=@TO" with no leading AND.
                    tarifaXO = QueryTipoAnd & " [TO]=@TO"
                    QueryTipoAnd = " AND "
                End If

                If QueryTipoAnd <> "" Then
                    Query = "select * from C_MUSAAT WHERE " & QueryTipo & tarifaXO
                    cn1_comm = New SqlCommand(Query, cn)
                    If QueryTipo.Contains("@IP") Then cn1_comm.Parameters.AddWithValue("@IP", L_TipoIntervencion)
                    If tarifaXO <> "" Then cn1_comm.Parameters.AddWithValue("@TO", L_TipoOBRA)
                    vTablaMusaat.Load(cn1_comm.ExecuteReader)


                    ContadorTarifa = 0
                    ' Exactly one matching row is expected. With zero rows, vTarifa stays empty
                    ' and tarifa_d and Coeficiente stay 0, so DIP becomes 0 and is raised to the
                    ' minimum; with several rows the user is warned and 0 is returned.
                    For Each fila As DataRow In vTablaMusaat.Rows
                        vTarifa = fila("Tarifa")
                        tarifa_d = fila("C")
                        If vTramite = "REGISTRO" Then
                            Coeficiente = fila("CoeficienteRedap")
                        Else
                            Coeficiente = fila("CoeficienteVisado")
                        End If

                        ContadorTarifa = ContadorTarifa + 1
                    Next

                    vTablaMusaat = Nothing
                    cn1_comm = Nothing

                    If ContadorTarifa < 1 Then
                    ElseIf ContadorTarifa > 1 Then
                        MsgBox("Más de una tarifa encontrada, especifique IP y TO, ambas.", MsgBoxStyle.Exclamation)
                        seEncuentra = False
                        Return 0
                    End If
                Else
                    seEncuentra = False
                    MsgBox("Necesarios IP y/o TO para calcular la Tarifa", MsgBoxStyle.Exclamation)
                    Return 0
                End If

            End If

            If seEncuentra = True Then
                ' Tariff "a" looks up K by surface and tariff "b" by budget. A zero surface with
                ' work types 31 to 33 uses the fixed K 0.097 instead of the table.
                If vTarifa = "a" Then
                    Query = "Select Ka, Superficie from KA_MUSAAT order by Superficie Asc"
                    If Superf = 0 And (L_TipoOBRA = "31" Or L_TipoOBRA = "32" Or L_TipoOBRA = "33") Then
                        Kb_d = 0.097
                    Else
                        Kb_d = BusquedaTablaMayorQue(Query, Superf)
                    End If
                End If

                If vTarifa = "b" Then
                    Query = "Select Kb,PEM from KB_MUSAAT order by PEM Asc"
                    Kb_d = BusquedaTablaMayorQue(Query, PresupuestoObra)
                End If

                DIP = PresupuestoObra * ((Kb_d / 100)) * tarifa_d * Coeficiente
            End If
            ' Intervention types 31 to 33 keep 20% of the price, and VISADO is also scaled by
            ' 0.9/0.95; e.g. 1000 gives 200 for REGISTRO and about 189.47 for VISADO.
            If L_TipoIntervencion = "31" Or L_TipoIntervencion = "32" Or L_TipoIntervencion = "33" Then
                If vTramite = "REGISTRO" Then
                    DIP = (DIP * 0.2)
                Else
                    DIP = DIP / 0.95 * 0.9 * 0.2
                End If
            End If
            ' The Tipo checkbox halves the price before the minimum is applied.
            If Tipo.Checked = True Then DIP = DIP * 0.5

            ' The minimum is applied before the checks below, so the 20% cut and the type 78
            ' override can still return less than ImporteMin.
            If DIP < ImporteMin Then
                DIP = ImporteMin
            End If

            ' IVA is added only to test the 300 threshold; the returned DIP excludes it. For
            ' example, DIP 250 with IVA 21 gives 302.5, so with both Tipo and DirecEjec checked
            ' DIP becomes 50.
            ImporteConIvaDIP = DIP + DIP * G_IVA / 100
            If ImporteConIvaDIP < 300 Then

            Else
                If Tipo.Checked = True Then
                    If DirecEjec.Checked = True Then
                        DIP = DIP * 0.2


                    End If
                End If
            End If

            ' Intervention type 78 replaces any computed price with a fixed 5 for REGISTRO or 10
            ' otherwise.
            If L_TipoIntervencion = "78" Then
                If vTramite = "REGISTRO" Then
                    DIP = 5
                Else
                    DIP = 10
                End If
            End If

        Catch ex As Exception

            AlmacenarERROR("Incidencia-155-1", ex.Message, "fContratos", False)
            seEncuentra = False
            MsgBox("Incidencia al calcular Tarifa")

        End Try
        Return DIP

    End Function

    ''' <summary>
    ''' The query must return K in column 0 and an ascending bound in column 1. The loop returns the
    ''' K of the first row whose bound is at least the value; past the last bound it keeps the last
    ''' row's K, and an empty table or an error returns 0. With bounds 100, 500 and 1000 holding K
    ''' 3, 2 and 1, a value of 600 gives 1 and 2000 also gives 1.
    ''' </summary>
    Function BusquedaTablaMayorQue(ByVal query As String, ByVal sup_o_pres As Double) As Double
        Dim cn1_comm As New SqlCommand
        Dim vtabla As New DataTable
        Dim valor As Double
        Dim ImporteMax As Double
        Dim ImporteMin As Double
        Dim KMusaat As Double
        ImporteMax = 0
        ImporteMin = 0
        KMusaat = 0
        valor = 0
        Try

            cn1_comm = New SqlCommand(query, cn)
            vtabla.Load(cn1_comm.ExecuteReader)

            For Each fila As DataRow In vtabla.Rows

                KMusaat = fila(0)
                valor = fila(1)
                If sup_o_pres <= valor Then
                    Exit For
                End If
            Next

        Catch ex As Exception
            AlmacenarERROR("Incidencia-156", ex.Message, "fContratos", False)
        End Try
        Return KMusaat
    End Function

    ''' <summary>
    ''' Opens the dialog modally with the expedient code and contract number, and passes this form
    ''' in FormContrato so the dialog can refer back to it.
    ''' </summary>
    Private Sub MUSAATFechaRenunciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MUSAATFechaRenunciaToolStripMenuItem.Click
        Dim frm As New C_MUSAAT(CodExpediente.Text, L_ncontrato)
        frm.FormContrato = Me
        frm.ShowDialog()
    End Sub

    Private Sub LibrosDeIncidenciasToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub Provincia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Provincia.SelectedIndexChanged

    End Sub

    Private Sub RefAutor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RefAutor.SelectedIndexChanged

    End Sub

    Private Sub Observaciones_TextChanged(sender As Object, e As EventArgs) Handles Observaciones.TextChanged

    End Sub

    Private Sub CnewNumero_TextChanged(sender As Object, e As EventArgs) Handles CnewNumero.TextChanged

    End Sub
#End Region
End Class

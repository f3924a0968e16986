' Two routines build cover documents for the contract loaded in an fCONTRATOS form, both reading
' its colegiados and owners grids by column index and joining the rows with " y ".
' LO_ImprimirModeloCat fills named bookmarks in a Word template driven through late-bound COM
' automation. It checks each colegiado against the colegiados table on the shared connection cn,
' and the status found chooses the certification paragraphs written into the template. CD_CARATULA
' draws a one-page PDF cover with iTextSharp into a temporary file and then opens that file. Both
' depend on globals such as G_FechaServidor_S and the report path and province values.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module cont_funciones


    ''' <summary>
    ''' RutaFichero is the Word template to open. The shared connection cn must already be open,
    ''' because ExecuteReader runs on it for each numeric colegiado key.
    ''' </summary>
    Public Sub LO_ImprimirModeloCat(ByVal fcontrato As fCONTRATOS, ByVal RutaFichero As String)
        Dim oHoja As Object
        Dim oApp As Object
        Dim Colegiados As String, Propietarios As String, TextoTitular As String, PoderDo As String
        Dim Vinculacion As String

        Dim SQL As String
        Dim mycolegiado As String
        Dim miComando As New SqlClient.SqlCommand
        Dim numero As Integer
        Dim ACREDITADO As Boolean, EJERCIENTE As Boolean, ALTA As Boolean
        Dim Tabla As New DataTable
        Dim Separador As String
        Dim vinculo As Boolean

        ' Starting the separator empty keeps a leading " y " off the first name. It is set to " y
        ' " after each row.
        Separador = ""
        vinculo = False
        ACREDITADO = False
        EJERCIENTE = False
        ALTA = False
        Try
            ' ** Creamos una instancia de Word y abrimos el modelo
            oApp = CreateObject("Word.Application")

            oHoja = oApp.Documents.open(RutaFichero)


            If (fcontrato.GridColegiados.Rows.Count > 0) Then

                ' Cell 1 goes in parentheses and cell 2 follows it. Rows ("12","Ana") and
                ' ("34","Luis") give "(12) Ana y (34) Luis".
                For numero = 1 To fcontrato.GridColegiados.Rows.Count

                    Colegiados = Colegiados + Separador + "(" & fcontrato.GridColegiados.Rows(numero - 1).Cells.Item(1).Value & ") " & fcontrato.GridColegiados.Rows(numero - 1).Cells.Item(2).Value

                    ' Only a numeric cell 0 is looked up in the database. A row without one is
                    ' still added to the text but is not checked.
                    If IsNumeric(fcontrato.GridColegiados.Rows(numero - 1).Cells.Item(0).Value) Then
                        'Busco datos sobre el colegiado
                        SQL = "Select ccolegiadooficial,Acreditado,situacion,cejerciente from colegiados where ccolegiado=@ccolegiado"
                        miComando = New SqlClient.SqlCommand(SQL, cn)
                        miComando.Parameters.AddWithValue("@ccolegiado", fcontrato.GridColegiados.Rows(numero - 1).Cells.Item(0).Value)
                        ' The same DataTable is reused for every colegiado. Clearing it first
                        ' keeps the previous lookup's rows out of this one.
                        Tabla.Clear()
                        Tabla.Load(miComando.ExecuteReader)

                        For Each rw As DataRow In Tabla.Rows
                            mycolegiado = CStr(rw("ccolegiadooficial"))

                            ' RESIDENTE or NO RESIDENTE sets Vinculacion to "Colegiado", and
                            ' ACREDITADO sets it to "Acreditado". Any other value leaves it as an
                            ' earlier row set it, so the last matching row decides the text chosen
                            ' below.
                            If Not IsDBNull(rw("Acreditado")) Then
                                If UCase(rw("Acreditado")) = "RESIDENTE" Or UCase(rw("Acreditado")) = "NO RESIDENTE" Then
                                    vinculo = True
                                    Vinculacion = "Colegiado"
                                ElseIf UCase(rw("Acreditado")) = "ACREDITADO" Then
                                    ACREDITADO = True
                                    Vinculacion = "Acreditado"
                                End If

                            End If

                            ' A non-ALTA situation only raises a warning and does not stop the
                            ' document. The message uses whatever Vinculacion holds at that point.
                            If Not IsDBNull(rw("Situacion")) Then
                                If UCase(rw("Situacion")) = "ALTA" Then
                                    ALTA = True
                                Else
                                    MsgBox("¡Atención!. Situación del " & Vinculacion & " " & mycolegiado & " BAJA")
                                End If
                            End If

                            If Not IsDBNull(rw("cEjerciente")) Then
                                If UCase(rw("cEjerciente")) = "EJERCIENTE" Then
                                    EJERCIENTE = True
                                Else
                                    MsgBox("¡Atención!. Situación del " & Vinculacion & " " & mycolegiado & "  NO EJERCIENTE.")
                                End If

                            End If


                        Next
                    End If
                    Separador = " y "
                Next
            End If

            Separador = ""
            If fcontrato.GridPropietarios.Rows.Count > 0 Then
                For numero = 1 To fcontrato.GridPropietarios.Rows.Count
                    ' Each owner becomes "name con NIF value", from cells 2 and 1. Two owners give
                    ' "A con NIF 1 y B con NIF 2".
                    Propietarios = Propietarios + Separador & fcontrato.GridPropietarios.Rows(numero - 1).Cells.Item(2).Value & " con NIF " & fcontrato.GridPropietarios.Rows(numero - 1).Cells.Item(1).Value
                    Separador = " y "
                Next
            End If

            ' Only "Acreditado" selects the first pair of paragraphs. "Colegiado", or no match at
            ' all, falls to Case Else.
            Select Case Vinculacion
                Case "Acreditado"
                    TextoTitular = "Que ha sido comprobada la identidad y habilitación profesional de el/los autor/es del trabajo, quien/es se halla/n debidamente colegiado/s, que no incurre/n en causa de inhabilitación según consta en la ventanilla única de la Arquitectura Técnica con fecha ______________, y que han declarado no estar afectos a incompatibilidad para el servicio profesional objeto de visado."
                    PoderDo = "Que arreglo a los mecanismos de comunicación y cooperación administrativa legalmente previstos, las referidas comprobaciones de la corrección e integridad formal del trabajo profesional sometido a visado colegial, han sido efectuadas por el Colegio Oficial de Aparejadores, Arquitectos Técnicos e Ingenieros de la Edificación de La Rioja mediante informe de fecha _________."
                Case Else
                    TextoTitular = "Que ha sido comprobada la identidad y habilitación profesional de el/los autor/es del trabajo, quien/es se halla/n debidamente colegiado/s que no incurren en causa de inhabilitación y que han declarado no estar afectos a incompatibilidad para el servicio profesional objeto de visado."
                    PoderDo = "Que han sido comprobadas la corrección e integridad formal de la documentación del trabajo profesional, de acuerdo con la normativa aplicable al trabajo de que se trata en base a lo definido en el artículo 6.1.3b y el anexo I del Real Decreto 314/2006 de 17 de marzo, y la legislación vigente en la Comunidad Autónoma de La Rioja. Todo ello según el procedimiento de comprobación propio del departamento de visados del Colegio Oficial de Aparejadores, Arquitectos Técnicos e Ingenieros de la Edificación de La Rioja."
            End Select

            ' Each bookmark must exist in the template. A missing name throws, and the Catch below
            ' closes Word.
            oHoja.Bookmarks.Item("codigo").Range.Text = fcontrato.CodExpediente.Text
            oHoja.Bookmarks.Item("fecha").Range.Text = Format(G_FechaServidor_S, "dd/MM/yyyy")
            oHoja.Bookmarks.Item("autor").Range.Text = Propietarios

            oHoja.Bookmarks.Item("clasetrabajo").Range.Text = fcontrato.ClaseTrabajo.Text
            oHoja.Bookmarks.Item("actuacion").Range.Text = "Actuación " & fcontrato.txtTI.Text
            oHoja.Bookmarks.Item("direccion").Range.Text = String.Concat(fcontrato.CnewVia.Text, " ", fcontrato.CnewDireccion.Text, " ", fcontrato.CnewNumero.Text, " ", fcontrato.CnewPortal.Text, " ", fcontrato.CnewEscalera.Text, " ", fcontrato.CnewPiso.Text, " ", fcontrato.CnewPuerta.Text, " ", fcontrato.CodPos.Text, " ", fcontrato.Municipio.Text, " ", fcontrato.Provincia.Text)
            oHoja.Bookmarks.Item("colegiado").Range.Text = Colegiados
            oHoja.Bookmarks.Item("texto1").Range.Text = TextoTitular
            oHoja.Bookmarks.Item("texto2").Range.Text = PoderDo
            oHoja.SaveAs()

            ' Word is shown only after every bookmark has been filled and the document saved. On
            ' an error it is closed through CerrarWord instead.
            oApp.Visible = True


        Catch ex As Exception

            MsgBox("Ocurrió incidencia: " & ex.Message)
            ' The error is logged as well as shown to the user.
            AlmacenarERROR("Incidencia-323-2", ex.Message, "LO_imprimir CAT - contFunciones", False)
            CerrarWord(oApp)

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the Word routine, the owner list here holds names only, and colegiados are not
    ''' checked against the database.
    ''' </summary>
    Public Sub CD_CARATULA(ByVal fcontrato As fCONTRATOS)
        Dim sTitular As String

        Dim cb As PdfContentByte
        Dim document As Document

        Dim Fichero As String
        Dim pdfWrite As PdfWriter
        Dim fuentes, fuentes_bold As BaseFont
        Dim Titular As String, sFecha As String, Colegiados As String, Propietarios As String, PoderDo As String
        Dim Separador As String
        Dim numero As Integer

        Colegiados = ""
        Propietarios = ""
        PoderDo = ""


        sFecha = G_ProvinciaColegio & ", " & Format(G_FechaServidor_S, "d \de MMMM \de yyyy")

        Separador = ""
        ' The page is A4 with 36-point margins on every side. Text and image positions below are
        ' in points from the bottom-left corner.
        document = New Document(PageSize.A4, 36, 36, 36, 36)
        Try
            Fichero = NuevoFicheroTemporal("pdf")
            ' The temporary file is opened with FileShare.None, so nothing else can open it until
            ' document.Close releases the stream.
            pdfWrite = PdfWriter.GetInstance(document, New FileStream(Fichero, FileMode.Create, FileAccess.Write, FileShare.None))

            Dim image As iTextSharp.text.Image

            document.Open()
            ' The shield image is placed at (200,700) and scaled to 24 percent, to the left of the
            ' heading text drawn at x 230.
            image = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "certificado_escudo.png")
            image.SetAbsolutePosition(200, 700)
            image.ScalePercent(24)
            document.Add(image)


            Dim Colegio As String
            ' Only LA RIOJA asks for a contractor name. Elsewhere Titular stays Nothing, which VB
            ' compares equal to "", so the CONTRATISTA block is left out.
            Select Case UCase(G_ProvinciaColegio)
                Case "LA RIOJA"
                    Colegio = "ARQUITECTOS TÉCNICOS E ING. DE EDIF."
                    Titular = InputBox("CONTRATISTA", "CONTRATISTA", "")
                Case Else
                    Colegio = "Y ARQUITECTOS TÉCNICOS"

            End Select


            fuentes = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            fuentes_bold = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            cb = pdfWrite.DirectContent
            Dim ct As New ColumnText(cb)
            ' The heading lines are drawn at fixed coordinates 10 points apart, from y 720 down to
            ' 675.
            cb.BeginText()

            cb.SetFontAndSize(fuentes_bold, 8)
            cb.SetTextMatrix(230, 720)
            cb.ShowText("COLEGIO OFICIAL DE APAREJADORES")
            cb.SetTextMatrix(230, 710)
            cb.ShowText(Colegio)
            cb.SetTextMatrix(230, 700)
            cb.ShowText("DE " & G_Provincia_s)
            Dim Mifecha As String = ""
            ' The visado date is added only when the text parses as a date. Otherwise the contract
            ' line ends after the code.
            If IsDate(fcontrato.FechaVisado.Text) Then Mifecha = " - F.VISADO: " & fcontrato.FechaVisado.Text
            cb.SetTextMatrix(205, 685)
            cb.ShowText("CONTRATO: " & fcontrato.CodExpediente.Text & Mifecha)
            ' The C.F.O. line is drawn only when its date text parses. When it does not, that
            ' position is left blank.
            If IsDate(fcontrato.FechaCertificado.Text) Then
                cb.SetTextMatrix(205, 675)
                cb.ShowText("FECHA C.F.O.: " & fcontrato.FechaCertificado.Text)
            End If
            cb.EndText()

            Colegio = ""


            'pasamos listas
            If (fcontrato.GridColegiados.Rows.Count > 0) Then
                For numero = 1 To fcontrato.GridColegiados.Rows.Count
                    Colegiados = Colegiados + Separador + "(" & fcontrato.GridColegiados.Rows(numero - 1).Cells.Item(1).Value & ") " & fcontrato.GridColegiados.Rows(numero - 1).Cells.Item(2).Value
                    Separador = " y "
                Next
            End If

            Separador = ""

            If fcontrato.GridPropietarios.Rows.Count > 0 Then
                For numero = 1 To fcontrato.GridPropietarios.Rows.Count
                    Propietarios = Propietarios + Separador & fcontrato.GridPropietarios.Rows(numero - 1).Cells.Item(2).Value
                    Separador = " y "
                Next
            End If

            ' Each non-empty list becomes a labelled block with CRLF line breaks. Empty lists add
            ' nothing, so absent sections leave no heading.
            If Propietarios <> "" Then Propietarios = "PROPIEDAD:" + Chr(13) + Chr(10) + "  - " & Propietarios + Chr(13) + Chr(10)
            If Titular <> "" Then Titular = "CONTRATISTA:" + Chr(13) + Chr(10) + "  - " & Titular + Chr(13) + Chr(10)
            If Colegiados <> "" Then Colegiados = "DIRECTOR DE EJECUCIÓN MATERIAL:" + Chr(13) + Chr(10) + "  - " & Colegiados


            sTitular = Propietarios + Titular + Colegiados
            If sTitular <> "" Then

                ' The column runs from x 200 to 420 and from y 605 down to 170, with a 10-point
                ' leading. Text that does not fit in that box is not drawn.
                ct.SetSimpleColumn(New Phrase(New Chunk(sTitular, FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL))), 200, 605, 420, 170, 10, Element.ALIGN_LEFT)
                ct.Go()

            End If


        Catch ex As Exception
            ' Any drawing failure is only logged. Execution still reaches the closing block, so
            ' the PDF is finalized with whatever was drawn.
            AlmacenarERROR("Incidencia-215", ex.Message, "fContratos - OficioAytoPDF", False)
        End Try

        ' Closing sits in its own Try so the document is closed even after a drawing error. If
        ' closing fails, the routine returns without opening the file.
        Try
            If pdfWrite IsNot Nothing Then pdfWrite.Flush()
            document.Close()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-215", ex.Message, "fContratos - OficioAytoPDF", False)
            Return
        End Try

        pdfWrite = Nothing
        document = Nothing

        ' The finished PDF is opened with the application the system associates with the pdf
        ' extension.
        Process.Start(Fichero)

    End Sub


End Module

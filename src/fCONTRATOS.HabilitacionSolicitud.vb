' Builds two documents for a contract file and wires the menu items that produce them.
' ComunicacionRecepcionSolicitudVisado copies a Word template from G_PathReportsNET into a target
' folder, opens the copy through late-bound COM automation, fills its bookmarks from the form's
' grids and fields, and saves it. HABILITACION_SOLICITUD_CC reads the contract row from the
' database, combines it with the owners grid, lays out a PDF with iTextSharp, writes it either to
' a temporary file or to the contract's "otros" folder, and opens it. Both methods log failures
' through AlmacenarERROR and do not rethrow.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Path


Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Imports System.Diagnostics

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the template copy and the Word fill-in both succeed. vRutaFichero
    ''' must already end with a path separator, because the file name is appended to it directly,
    ''' for example "C:\exp\" &amp; "plantilla.docx".
    ''' </summary>
    Private Function ComunicacionRecepcionSolicitudVisado(vRutaFichero As String, Fichero_procesar As String) As Boolean
        Dim IsCorrecto As Boolean = True
        Try
            ' From here on vRutaFichero holds the full destination path, and that copy is the file
            ' Word opens and fills, so the template in G_PathReportsNET stays untouched.
            vRutaFichero = vRutaFichero & Fichero_procesar
            FileCopy(G_PathReportsNET & Fichero_procesar, vRutaFichero)
        Catch ex As Exception
            IsCorrecto = False
            ' Any exception from the copy ends up here. Exit Function then returns False, because
            ' the function's result was never assigned, and Word is not started.
            AlmacenarERROR("Incidencia-296-1", ex.Message, "fContratos - ComunicacionRecepcionSolicitudVisado", False)
            MsgBox(" El fichero ya existe debe ser borrado previamente")
            Exit Function
        End Try

        Dim appWord As Object = Nothing
        Try

            ' Late binding through CreateObject needs Word installed on the machine but no
            ' compile-time Office reference. All later calls on appWord and appdoc are resolved at
            ' run time.
            appWord = CreateObject("Word.Application")
            Dim appdoc As Object


            appdoc = appWord.Documents.open(vRutaFichero)

            Dim i As Integer

            Dim Registro_Comunicacion As String = ""
            Dim Nombre_Colegiados As String = ""
            Dim CodExp As String = ""
            Dim NombreColegiado As String = ""
            Dim nombre_propietarios As String = ""

            ' Builds one line naming every colegiado, with Nombre_Colegiados used only as the
            ' separator: empty on the first pass and " y " afterwards. With codes 123 and 456 the
            ' result is "(123) Name1 y (456) Name2".
            If GridColegiados.Rows.Count > 0 Then
                For i = 1 To GridColegiados.Rows.Count
                    ' Single quotes in the grid code are doubled so the value stays inside the
                    ' quoted literal of the WHERE fragment passed to Don_Colegiado.
                    NombreColegiado = Don_Colegiado("Where ccolegiadooficial='" & Convert.ToString(GridColegiados.Rows(i - 1).Cells(1).Value).Replace("'", "''") & "'", True)
                    Registro_Comunicacion = Registro_Comunicacion & Nombre_Colegiados & "(" & GridColegiados.Rows(i - 1).Cells(1).Value & ") " & NombreColegiado
                    Nombre_Colegiados = " y "
                Next i
            End If
            ' The separator is reset so the first owner gets no leading " y ". Owners are read
            ' from column 2 of GridPropietarios and each is prefixed with "D/Dª ".
            Nombre_Colegiados = ""
            For i = 0 To GridPropietarios.RowCount - 1
                nombre_propietarios = nombre_propietarios & Nombre_Colegiados & "D/Dª " & Trim(GridPropietarios.Rows(i).Cells(2).Value)
                Nombre_Colegiados = " y "
            Next i

            ' Each named bookmark has to exist in the template. If one is absent, the Word call
            ' fails and control drops to the Catch, which closes Word and returns False.
            appdoc.Bookmarks.Item("fecha").Range.Text = G_ProvinciaColegio & ", " & G_FechaServidor_S_larga
            appdoc.Bookmarks.Item("contrato").Range.Text = Me.CodExpediente.Text
            appdoc.Bookmarks.Item("nombre").Range.Text = Registro_Comunicacion
            appdoc.Bookmarks.Item("propietarios").Range.Text = nombre_propietarios
            appdoc.Bookmarks.Item("obra1").Range.Text = ClaseTrabajo.Text

            ' The document was opened from the copied path, so saving writes the filled data into
            ' the copy. Word is then quit so no background instance stays open.
            appdoc.SaveAs()
            appdoc.close()
            appWord.quit()

        Catch ex As Exception
            ' appWord is still Nothing if CreateObject itself failed, and that value is what
            ' reaches CerrarWord.
            CerrarWord(appWord)
            MsgBox("No puede abrirse el fichero: " + G_PathReportsNET & "ComunicacionRecepcionSolicitudVisado.docx")
            AlmacenarERROR("Incidencia-296-2", ex.Message, "fContratos - ComunicacionRecepcionSolicitudVisado", False)
            IsCorrecto = False
        End Try
        ComunicacionRecepcionSolicitudVisado = IsCorrecto
    End Function

    Private Sub HabilitaciónSolicitudToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HabilitaciónSolicitudToolStripMenuItem.Click
        ' The menu click only forwards to the PDF builder, which handles its own errors and
        ' cursor.
        HABILITACION_SOLICITUD_CC()
    End Sub


    Private Sub HabilitacionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HabilitacionToolStripMenuItem.Click
        ' The server date is offered as the default. Cancelling returns an empty string, which
        ' fails IsDate, so nothing runs. The confirmed value is passed on as the text the user
        ' typed.
        Dim Fecha_Actual_Solicitud = Microsoft.VisualBasic.InputBox("Fecha de solicitud:", "Confirmación de habilitación", G_FechaServidor_S)
        If IsDate(Fecha_Actual_Solicitud) Then
            HABILITACION_CONFIRMACION_CC(Fecha_Actual_Solicitud)
        End If
    End Sub

    ''' <summary>
    ''' Output path rules: by default a new temporary .pdf is used. If the contract has a folder for
    ''' the current mode, the file becomes
    ''' &lt;base&gt;&lt;folder&gt;\otros\habilitacion_solicitud.pdf, and the "otros" subfolder is
    ''' created on demand.
    ''' </summary>
    Private Sub HABILITACION_SOLICITUD_CC()
        'Habilitación Profesional
        Dim fsPdf As FileStream = Nothing
        Try
            ' The wait cursor is restored both at the end of the Try and in the Catch.
            Me.Cursor = Cursors.WaitCursor

            Dim L_RutadeSave As String = NuevoFicheroTemporal("pdf")

            ' EsDigital chooses between the cloud and desktop folder pairs. When the selected
            ' relative path is empty, the temporary file from NuevoFicheroTemporal is kept. For
            ' example, base "D:\Exp\" with folder "E\001" gives
            ' D:\Exp\E\001\otros\habilitacion_solicitud.pdf.
            If EsDigital Then
                If L_RutaExpediente_Cloud <> "" Then
                    L_RutadeSave = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                    If Not Directory.Exists(L_RutadeSave & "\otros") Then
                        Directory.CreateDirectory(L_RutadeSave & "\otros")
                    End If
                    L_RutadeSave = L_RutadeSave & "\otros\habilitacion_solicitud.pdf"
                End If
            Else
                If L_RutaExpediente_Desktop <> "" Then
                    L_RutadeSave = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                    If Not Directory.Exists(L_RutadeSave & "\otros") Then
                        Directory.CreateDirectory(L_RutadeSave & "\otros")
                    End If
                    L_RutadeSave = L_RutadeSave & "\otros\habilitacion_solicitud.pdf"
                End If
            End If

            'variables que almacenan los datos de la obra
            Dim AutorArquitecto As String
            Dim CodExpediente As String
            Dim nombreobra As String
            Dim cProvincia As String
            Dim Direccion As String
            Dim Localidad As String

            Dim REFAUTOR As String

            Dim Dr As DataRow

            Dim Propietarios As String
            Dim i As Integer
            'variables para las fuentes del documento
            Dim bf As iTextSharp.text.pdf.BaseFont
            Dim fontGeneral_Grande As iTextSharp.text.Font
            Dim fontGeneral As iTextSharp.text.Font
            Dim fontGeneral_bold As iTextSharp.text.Font
            Dim fontGeneral_pequeña As iTextSharp.text.Font

            Dim color As BaseColor

            Dim dt_municipio As DataTable
            Dim dt_alternativo As DataTable

            Dim cmd_municipio As SqlCommand

            Dim writer As iTextSharp.text.pdf.PdfWriter

            'ESTRUCTURA DEL PDF
            Dim t_titulo As String
            Dim t_obra As String
            Dim t_solicita As String
            Dim t_tituloObra As String
            Dim t_nombre_obra As String
            Dim t_Registro As String
            Dim t_NExpe As String
            Dim t_Direcc As String
            Dim t_Clase As String
            Dim t_Estado As String
            Dim t_Munic As String
            Dim t_Provin As String
            Dim t_NombreProvin As String
            Dim Promotor As String
            Dim t_ColAct As String
            Dim t_Autor_CODCOLEG As String
            Dim t_Colabora As String
            Dim t_Commun As String
            Dim t_MAIL As String
            Dim t_fecha As String
            Dim t_comunica As String
            Dim t_final As String

            ' The Arial file is loaded from the reports folder with Cp1252 encoding and embedded
            ' in the PDF, so accented Spanish characters such as Ó and Á render on machines
            ' without that font.
            bf = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", "Cp1252", iTextSharp.text.pdf.BaseFont.EMBEDDED)
            color = iTextSharp.text.BaseColor.BLACK
            ' In iTextSharp, style 1 is bold and 0 is normal. The title is 14 pt bold, body text
            ' is 12 pt normal or bold, and the footer is 9 pt bold.
            fontGeneral_Grande = New iTextSharp.text.Font(bf, 14, 1, color)
            fontGeneral = New iTextSharp.text.Font(bf, 12, 0, color)
            fontGeneral_bold = New iTextSharp.text.Font(bf, 12, 1, color)
            fontGeneral_pequeña = New iTextSharp.text.Font(bf, 9, 1, color)

            dt_municipio = New DataTable()
            dt_alternativo = New DataTable()

            ' A single contract row is expected. If several come back, later rows overwrite
            ' earlier values column by column. If none come back, every work field stays Nothing
            ' and the PDF shows empty values after the labels.
            Dim Sql As String = "select * from contratos where ncontrato = " & L_ncontrato

            cmd_municipio = New SqlCommand(Sql, cn)
            dt_alternativo = New DataTable()
            ' Load consumes the reader into dt_alternativo. cmd_municipio is built on the shared
            ' connection cn, which must already be open.
            dt_alternativo.Load(cmd_municipio.ExecuteReader)

            ' Only non-null columns are copied. The address is assembled as via, space, street
            ' name, then ", " and portal, so "C/", "Mayor" and "3" give "C/ Mayor, 3".
            For Each Dr In dt_alternativo.Rows
                If Not IsDBNull(Dr("claseTrabajo")) Then
                    nombreobra = Dr("claseTrabajo")
                End If
                If Not IsDBNull(Dr("cnewvia")) Then
                    Direccion = Dr("cnewvia") & " "
                End If
                If Not IsDBNull(Dr("cnewdireccion")) Then
                    Direccion = Direccion & Dr("cnewdireccion")
                End If
                If Not IsDBNull(Dr("cnewportal")) Then
                    Direccion = Direccion & ", " & Dr("cnewportal")
                End If
                If Not IsDBNull(Dr("municipio")) Then
                    Localidad = Dr("municipio")
                End If
                If Not IsDBNull(Dr("provincia")) Then
                    cProvincia = Dr("provincia")
                End If
                If Not IsDBNull(Dr("codexpediente")) Then
                    CodExpediente = Dr("codexpediente")
                End If

                If Not IsDBNull(Dr("REFAUTOR")) Then
                    REFAUTOR = Dr("REFAUTOR")
                End If

                If Not IsDBNull(Dr("AutorArquitecto")) Then
                    AutorArquitecto = Dr("AutorArquitecto")
                End If

            Next

            'Propietarios
            For i = 0 To GridPropietarios.RowCount - 1
                ' Propietarios starts as Nothing, which compares equal to "" in VB, so the first
                ' owner has no leading comma. Two owners A and B produce "A, B".
                If Propietarios = "" Then
                    Propietarios = Trim(GridPropietarios.Rows(i).Cells(2).Value)
                Else
                    Propietarios = Propietarios & ", " & Trim(GridPropietarios.Rows(i).Cells(2).Value)
                End If
            Next i

            t_titulo = "SOLICITUD DE HABILITACIÓN AL COLEGIO DE ADSCRIPCIÓN"

            t_obra = "COLEGIO OFICIAL DE ARQUITECTOS DE EXTREMADURA" & vbNewLine & "C/. Gral. Ezponda, 9" & vbNewLine & "CACERES"

            t_solicita = "Se ha formalizado ante el " & G_NombreColegio & ", solicitud de visado del trabajo profesional consistente en:"

            t_tituloObra = "TÍTULO OBRA: "
            t_nombre_obra = nombreobra

            t_Registro = "REGISTRO: "
            t_NExpe = CodExpediente

            t_Direcc = "CALLE: "
            t_Clase = Direccion

            t_Estado = "LOCALIDAD: "
            t_Munic = Localidad

            t_Provin = "    PROVINCIA: "
            t_NombreProvin = cProvincia

            Promotor = "PROMOTOR: " & Propietarios

            t_ColAct = "    En dicho expediente se encuentra el siguiente trabajo suscrito por el "
            ' The author line is the professional reference followed by the name, and it is
            ' printed in bold inside the request sentence.
            t_Autor_CODCOLEG = REFAUTOR & ", " & AutorArquitecto
            t_Colabora = ", por lo que de conformidad con el Real Decreto 1.000/2010 de 5 de agosto, se solicita por parte del Colegio Oficial de Arquitectos de Extremadura "
            t_Commun = "se compruebe la identidad y habilitación profesional del autor del CERTIFICADO FINAL DE OBRA"
            t_MAIL = ", y se comunique"

            t_fecha = "En Cáceres a " & G_FechaServidor_S_larga

            t_comunica = ""

            t_final = "Una vez cumplimentada en la diligencia, se ruega reenvío al fax 900-000000 o al e-mail registro@colegio.example"

            Dim doc As iTextSharp.text.Document

            ' A4 page with 65-point side margins and 36-point top and bottom margins.
            doc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 65, 65, 36, 36)
            ' FileMode.Create overwrites an earlier habilitacion_solicitud.pdf. FileShare.None
            ' makes this throw if the file is still open, for example in a viewer from an earlier
            ' run; the exception is logged and shown at the final Catch.
            fsPdf = New FileStream(L_RutadeSave, FileMode.Create, FileAccess.Write, FileShare.None)
            ' The writer is bound to fsPdf, so every doc.Add from here on is written to the file
            ' at L_RutadeSave.
            writer = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fsPdf)

            doc.Open()
            Dim cb As iTextSharp.text.pdf.PdfContentByte
            Dim pImagen As iTextSharp.text.Image
            Dim pParrafo As iTextSharp.text.Paragraph
            Dim pFrase As iTextSharp.text.Phrase

            cb = writer.DirectContent

            ' UNDERLYING places the header image behind the text flow instead of pushing text
            ' down. It is scaled to 23.5 % of its native size.
            pImagen = iTextSharp.text.Image.GetInstance(G_PathReportsNET & "habilitacion.png")
            pImagen.Alignment = iTextSharp.text.Image.UNDERLYING
            pImagen.ScalePercent(23.5)
            doc.Add(pImagen)

            ' An empty paragraph with 30-point leading plus the four NEWLINE chunks below moves
            ' the body text down below the header artwork.
            pParrafo = New iTextSharp.text.Paragraph(30, "")
            doc.Add(pParrafo)

            For i = 0 To 3
                doc.Add(iTextSharp.text.Chunk.NEWLINE)
            Next i

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ''''''''            Escribiendo            ''''
            ''''''''''''''''''''''''''''''''''''''''''''''''

            pParrafo = New iTextSharp.text.Paragraph(12, t_titulo, fontGeneral_Grande)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)
            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            pParrafo = New iTextSharp.text.Paragraph(12, t_obra, fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            pParrafo = New iTextSharp.text.Paragraph(14, t_solicita, fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)
            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            ' Each data line is one justified paragraph with 14-point leading that joins a bold
            ' label phrase and a normal-weight value phrase.
            pParrafo = New iTextSharp.text.Paragraph(14, "", fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED

            pFrase = New iTextSharp.text.Phrase(t_tituloObra, fontGeneral_bold)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_nombre_obra, fontGeneral)
            pParrafo.Add(pFrase)
            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            pParrafo = New iTextSharp.text.Paragraph(14, "", fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            pFrase = New iTextSharp.text.Phrase(t_Registro, fontGeneral_bold)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_NExpe, fontGeneral)
            pParrafo.Add(pFrase)

            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            pParrafo = New iTextSharp.text.Paragraph(14, "", fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            pFrase = New iTextSharp.text.Phrase(t_Direcc, fontGeneral_bold)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_Clase, fontGeneral)
            pParrafo.Add(pFrase)
            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            ' Locality and province share one line. The leading spaces in t_Provin separate the
            ' province label from the locality value.
            pParrafo = New iTextSharp.text.Paragraph(14, "", fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            pFrase = New iTextSharp.text.Phrase(t_Estado, fontGeneral_bold)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_Munic, fontGeneral)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_Provin, fontGeneral_bold)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_NombreProvin, fontGeneral)
            pParrafo.Add(pFrase)
            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            pParrafo = New iTextSharp.text.Paragraph(14, Promotor, fontGeneral_bold)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)
            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            ' The request sentence alternates fonts phrase by phrase: normal text, bold author,
            ' normal text, bold certificate wording, then the normal closing fragment.
            pParrafo = New iTextSharp.text.Paragraph(14, t_ColAct, fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            pFrase = New iTextSharp.text.Phrase(t_Autor_CODCOLEG, fontGeneral_bold)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_Colabora, fontGeneral)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_Commun, fontGeneral_bold)
            pParrafo.Add(pFrase)

            pFrase = New iTextSharp.text.Phrase(t_MAIL, fontGeneral)
            pParrafo.Add(pFrase)

            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            pParrafo = New iTextSharp.text.Paragraph(14, t_fecha, fontGeneral_bold)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            doc.Add(pParrafo)

            pParrafo = New iTextSharp.text.Paragraph(14, "")
            doc.Add(pParrafo)

            ''''''''''''''''''''''''''''''''''''''''''''''''
            '''''''' Fin del Escrito  Encabezamiento  ''''''
            ''''''''''''''''''''''''''''''''''''''''''''''''


            For i = 0 To 2
                doc.Add(iTextSharp.text.Chunk.NEWLINE)
            Next i

            ' t_comunica is an empty string, so this paragraph only contributes vertical space
            ' before the footer.
            pParrafo = New iTextSharp.text.Paragraph(14, t_comunica, fontGeneral)
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED

            doc.Add(pParrafo)

            doc.Add(iTextSharp.text.Chunk.NEWLINE)
            doc.Add(iTextSharp.text.Chunk.NEWLINE)
            doc.Add(iTextSharp.text.Chunk.NEWLINE)
            doc.Add(iTextSharp.text.Chunk.NEWLINE)
            doc.Add(iTextSharp.text.Chunk.NEWLINE)

            'FINAL DEL DOCUMENTO DE PEDIDO DE VISADO

            pParrafo = New iTextSharp.text.Paragraph(14, t_final, fontGeneral_pequeña)
            ' The footer uses the 9-point bold font and is justified across the page width.
            pParrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            doc.Add(pParrafo)

            ' The PDF has to be flushed and closed before Process.Start, otherwise the viewer
            ' would open an incomplete or still-locked file.
            writer.Flush()
            'guardo el documento
            doc.Close()
            writer.Close()

            writer = Nothing
            doc = Nothing

            ' The PDF is opened with whatever application the system associates with .pdf files.
            Process.Start(L_RutadeSave)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Closing the stream on failure releases the file handle, so a later run can recreate
            ' the same path. Without it, the FileShare.None open would keep failing.
            If fsPdf IsNot Nothing Then fsPdf.Close()
            Me.Cursor = Cursors.Default
            AlmacenarERROR("Incidencia-151", ex.Message, "FContratos_Solicitud", True)
        End Try
    End Sub

End Class

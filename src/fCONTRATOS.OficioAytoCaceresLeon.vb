' Builds two kinds of PDF letter to a town council from the contract form, using iTextSharp. The
' first is a general communication that lists the assigned members and the works address. The
' second is a León notice assembled from the contract's database row. The menu handler picks the
' output path and then dispatches on the college's province: León goes to
' comunicacion_ayuntamiento_LE and Badajoz to comunicacion_ayuntamiento_bz. Both builders read the
' form's member grid and query through the shared connection variables.cn, which must already be
' open. Failures are logged with funcionesGenerales.AlmacenarERROR and not rethrown.
Imports System.IO
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the PDF to nombrearchivo + "oficioayto" + indice + ".pdf" by plain concatenation, so
    ''' nombrearchivo must already end in a folder separator. For example, "C:\tmp\" with indice 2
    ''' gives "C:\tmp\oficioayto2.pdf". vProp is printed as an indented block after the opening
    ''' sentence. The function returns True unless an exception is caught.
    ''' </summary>
    Private Function oficio_ayto_CC_PDF(ByVal nombrearchivo As String, vProp As String, indice As Integer) As Boolean
        Dim vObjeto As String, vProy As String, vSalida As String
        Dim vRefVisado As String
        Dim retorno As Boolean = True
        Dim vLitro As String
        ' Left indentation in points for body paragraphs; the owner and member blocks add another
        ' 40, giving 80.
        Dim V_Dcorta As Integer = 40
        ' Place-and-date line. The backslashes keep the "d" of "de" literal rather than inserting
        ' the day number again, and the month name follows the current culture.
        vLitro = variables.G_ProvinciaColegio & ", " & Format(variables.G_FechaServidor_S, "d \de MMMM \de yyyy")
        vObjeto = "COMUNICACIÓN"

        vProy = "DIRECCIÓN DE EJECUCIÓN MATERIAL"
        vSalida = "SALIDA Nº AYTO - "
        vRefVisado = ""

        Dim vContenido As String = "Tengo el honor de comunicarle a V.S que: "
        Dim colegiados1 As String = "ha/n designado ante este Colegio y en esta fecha, al/los Colegiado/s: "
        Dim DenominacionEncargo As String = "Aparejador / Arquitecto Técnico / Ingeniero de Edificación de las obras de "
        Dim ParrafoFinal As String = " que han de realizarse en "

        Dim vFirmante As String = "EL PRESIDENTE"
        Dim VdirigidoA As String = "AL ALCALDE PRESIDENTE DEL AYUNTAMIENTO DE "
        Dim vColegiados As String = ""

        ' The reference line uses the visado code when Cctp is checked, otherwise the expediente
        ' code when cchkRedap is checked, and otherwise stays empty. An empty reference is still
        ' added as a blank paragraph.
        If Me.Cctp.Checked = True Then
            vRefVisado = "Referencia: " & Me.CodVisado.Text
        ElseIf Me.cchkRedap.Checked = True Then
            vRefVisado = "Referencia: " & Me.CodExpediente.Text
        End If

        ' The intervention type code replaces the default heading: "14", "11" or "13", and "03" to
        ' "05" each pick a text. Any other code keeps the heading set above.
        If L_TipoIntervencion = "14" Then
            vProy = "DIRECCIÓN DE EJECUCIÓN MATERIAL DE OBRA"
        ElseIf L_TipoIntervencion = "11" Or L_TipoIntervencion = "13" Then
            vProy = "DIRECCIÓN FACULTATIVA" & vbNewLine & "(DIRECCIÓN DE OBRA y DIRECCIÓN DE EJECUCIÓN MATERIAL DE OBRA)"
        ElseIf L_TipoIntervencion = "03" Or L_TipoIntervencion = "04" Or L_TipoIntervencion = "05" Then
            vProy = "COORDINACIÓN DE SEGURIDAD y SALUD"
        End If


        ' A4 page with 36-point margins on every side.
        Dim oDoc As New Document(PageSize.A4, 36, 36, 36, 36)
        Dim pdfw As PdfWriter = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            nombrearchivo = nombrearchivo + "oficioayto" & indice & ".pdf"
            ' FileMode.Create overwrites an existing file. FileShare.None makes the call fail if
            ' the file is already open elsewhere, and the catch below then returns False.
            pdfw = PdfWriter.GetInstance(oDoc, New FileStream(nombrearchivo, FileMode.Create, FileAccess.Write, FileShare.None))
            oDoc.Open()

            ' The stamp background sits at an absolute position (40, 110) from the bottom-left
            ' corner and is scaled to 24%, so it takes no space in the text flow.
            Dim im4 As Image = Image.GetInstance(variables.G_PathReportsNET & "fondo_sello_ayuntamiento.png")
            im4.SetAbsolutePosition(40, 110)
            im4.ScalePercent(24)
            oDoc.Add(im4)

            ' The CP1252 encoding with an embedded font lets Spanish accented characters render in
            ' the PDF.
            Dim bfArial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
            Dim Color_16 As BaseColor = BaseColor.BLACK

            ' The variable names do not match the sizes: font8 is 10 pt, font10 is 12 pt and
            ' font18 is 16 pt.
            Dim font8 As Font = New Font(bfArial, 10, iTextSharp.text.Font.ITALIC, Color_16)
            Dim font10 As Font = New Font(bfArial, 12, iTextSharp.text.Font.ITALIC, Color_16)
            Dim font18 As Font = New Font(bfArial, 16, iTextSharp.text.Font.BOLD, Color_16)
            Dim font12 As Font = New Font(bfArial, 12, iTextSharp.text.Font.BOLD, Color_16)
            Dim Parrafo As Paragraph

            ' An empty paragraph followed by seven blank lines pushes the title down the page.
            Parrafo = New Paragraph(15, "")
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            oDoc.Add(Parrafo)

            For x As Integer = 0 To 6
                oDoc.Add(Chunk.NEWLINE)
            Next

            Parrafo = New Paragraph(15, vObjeto, font18)
            Parrafo.Alignment = Element.ALIGN_CENTER
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)

            Parrafo = New Paragraph(15, vProy, font12)
            Parrafo.Alignment = Element.ALIGN_CENTER
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)

            Parrafo = New Paragraph(15, vLitro, font10)
            Parrafo.Alignment = Element.ALIGN_RIGHT
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)

            Parrafo = New Paragraph(15, vRefVisado, font10)
            Parrafo.Alignment = Element.ALIGN_LEFT
            Parrafo.IndentationLeft = V_Dcorta
            oDoc.Add(Parrafo)
            For x As Integer = 0 To 2  'línea en blanco
                oDoc.Add(Chunk.NEWLINE)
            Next

            Parrafo = New Paragraph(15, vContenido, font10)
            Parrafo.Alignment = Element.ALIGN_LEFT
            Parrafo.IndentationLeft = V_Dcorta
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)

            Parrafo = New Paragraph(15, vProp, font10)
            Parrafo.Alignment = Element.ALIGN_LEFT
            Parrafo.IndentationLeft = V_Dcorta + 40
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)


            Dim Archivo As String = ""

            'por si fuesen más de un colegiado
            '----------------------------------
            Dim npropietarios As Integer = 0
            Dim vNboi As String = ""
            Dim ccoi As Long = 0
            Dim wColegiadoOficial As String
            Dim cmdColegiado As New SqlCommand
            Dim dtColegiado As New DataTable
            ' Each grid row supplies a member number in column 1, a code in column 0 (used as the
            ' society code) and a fallback name in column 2. A row flagged as a society expands
            ' into all of its members; any other row yields a single member.
            If GridColegiados.Rows.Count > 0 Then
                For npropietarios = 1 To GridColegiados.Rows.Count
                    Dim cmdSociedad As New SqlCommand("SELECT Sociedad FROM COLEGIADOS WHERE ccolegiadooficial=@ccolegiadooficial", variables.cn)
                    cmdSociedad.Parameters.AddWithValue("@ccolegiadooficial", Convert.ToString(GridColegiados.Rows(npropietarios - 1).Cells(1).Value))
                    Dim vSociedad As Object = cmdSociedad.ExecuteScalar()
                    ' A missing or NULL Sociedad value counts as not a society.
                    Dim wAgrupado As Boolean = vSociedad IsNot Nothing AndAlso Not IsDBNull(vSociedad) AndAlso CBool(vSociedad)
                    If wAgrupado = True Then  'buscar los no de colegiado que conforman la sociedad
                        Try
                            ' Joins the society's membership table to COLEGIADOS, so each member
                            ' contributes one line of the form "name - Colegiado Nº number".
                            Dim sql As String = "Select codcolegiado,ccolegiadooficial from SOCIEDADCOLEGIADOS,COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CODSOCIEDAD=@codsociedad"
                            cmdColegiado = New SqlCommand(sql, variables.cn)
                            cmdColegiado.Parameters.AddWithValue("@codsociedad", GridColegiados.Rows(npropietarios - 1).Cells(0).Value)
                            dtColegiado = New DataTable
                            dtColegiado.Load(cmdColegiado.ExecuteReader)
                            For Each filaColegiado As DataRow In dtColegiado.Rows()
                                ccoi = filaColegiado.Item("codcolegiado")
                                wColegiadoOficial = filaColegiado.Item("ccolegiadooficial")


                                Archivo = funcionesAgentes.Don_Colegiado(" where ccolegiado=" & ccoi, True)
                                vColegiados = vColegiados & vNboi & Archivo & " - Colegiado Nº " & wColegiadoOficial
                                ' vNboi is empty for the first entry and a newline afterwards,
                                ' which separates the list by lines without a leading blank line.
                                vNboi = vbNewLine
                            Next
                            dtColegiado = Nothing
                            cmdColegiado = Nothing
                        Catch ex As Exception
                            funcionesGenerales.AlmacenarERROR("Incidencia-253-2", ex.Message, "OFICIO AYTO - Sociedades", False)
                        End Try
                    Else
                        Dim wcolegiado As String = ""
                        Dim cmdCodigo As New SqlCommand("SELECT ccolegiado FROM COLEGIADOS WHERE ccolegiadooficial=@ccolegiadooficial", variables.cn)
                        cmdCodigo.Parameters.AddWithValue("@ccolegiadooficial", Convert.ToString(GridColegiados.Rows(npropietarios - 1).Cells(1).Value))
                        Dim vCodigo As Object = cmdCodigo.ExecuteScalar()
                        ' When the number matches no record, or Don_Colegiado returns an empty
                        ' string, the name falls back to grid column 2.
                        If vCodigo IsNot Nothing AndAlso Not IsDBNull(vCodigo) Then
                            wcolegiado = funcionesAgentes.Don_Colegiado(" where ccolegiado=" & CLng(vCodigo), True)
                        End If
                        If wcolegiado <> "" Then
                            Archivo = wcolegiado
                        Else
                            Archivo = GridColegiados.Rows(npropietarios - 1).Cells(2).Value
                        End If

                        vColegiados = vColegiados & vNboi & Archivo & " - Colegiado Nº " & GridColegiados.Rows(npropietarios - 1).Cells(1).Value
                        vNboi = vbNewLine

                    End If
                Next
            End If
            Parrafo = New Paragraph(15, colegiados1, font10)
            Parrafo.Alignment = Element.ALIGN_LEFT
            Parrafo.IndentationLeft = V_Dcorta
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)

            Parrafo = New Paragraph(15, vColegiados, font10)
            Parrafo.Alignment = Element.ALIGN_LEFT
            Parrafo.IndentationLeft = V_Dcorta + 40
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)

            ' Address parts are joined with single spaces, so empty fields leave repeated spaces
            ' in the text.
            Parrafo = New Paragraph(15, DenominacionEncargo & Me.ClaseTrabajo.Text & ParrafoFinal & Me.CnewVia.Text & " " & Me.CnewDireccion.Text & " " & Me.CnewNumero.Text & " " & Me.CnewPortal.Text & " " & Me.CnewEscalera.Text & " " & Me.CnewPiso.Text & " " & Me.CnewPuerta.Text & " " & Trim(Me.Municipio.Text) & " (" & Trim(Me.Provincia.Text) & ")", font12)
            Parrafo.Alignment = Element.ALIGN_LEFT
            Parrafo.IndentationLeft = V_Dcorta
            oDoc.Add(Parrafo)
            ' Seventeen blank lines in total push the addressee line towards the foot of the page.
            For x As Integer = 0 To 11
                oDoc.Add(Chunk.NEWLINE)
            Next

            For x As Integer = 0 To 4
                oDoc.Add(Chunk.NEWLINE)
            Next
            Parrafo = New Paragraph(15, VdirigidoA & Trim(Me.Municipio.Text) & " (" & Trim(Me.Provincia.Text) & ")", font10)
            Parrafo.Alignment = Element.ALIGN_CENTER
            Parrafo.IndentationLeft = V_Dcorta
            oDoc.Add(Parrafo)

        Catch vbEx As Exception
            funcionesGenerales.AlmacenarERROR("Incidencia-253-1", vbEx.Message(), "fContratos - oficio_ayto_CC_PDF", False)
            retorno = False
        End Try
        Me.Cursor = Cursors.Default

        ' The return value is set before cleanup. Closing the document runs even after an error,
        ' so the file opened above is released.
        oficio_ayto_CC_PDF = retorno
        If pdfw IsNot Nothing Then
            pdfw.Flush()
        End If
        oDoc.Close()
        pdfw = Nothing
        oDoc = Nothing
    End Function

    ''' <summary>
    ''' vRuta starts as a temporary file. When the record's folder is known (cloud if EsDigital,
    ''' desktop otherwise), vRuta becomes base + relative path + "\otros\comunicacion_ayto", with no
    ''' extension, and vRutaDocumentoCC becomes that "otros" folder. If the folder is not known,
    ''' vRutaDocumentoCC stays empty.
    ''' </summary>
    Private Sub ComunicaciónAyuntamientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComunicaciónAyuntamientoToolStripMenuItem.Click


        Dim vRuta As String = funcionesGenerales.NuevoFicheroTemporal("pdf")
        Dim vRutaDocumentoCC As String = ""


        Dim vResult As Boolean = False

        If EsDigital = True Then
            If L_RutaExpediente_Cloud = "" Then
            Else
                vRuta = L_RutaExpediente_Cloud_Base & L_RutaExpediente_Cloud
                ' The "otros" subfolder is created before any file is written into it.
                If Not System.IO.Directory.Exists(vRuta & "\otros") Then
                    System.IO.Directory.CreateDirectory(vRuta & "\otros")
                End If
                vRutaDocumentoCC = vRuta & "\otros\"
                vRuta = vRuta & "\otros\" & "comunicacion_ayto"
            End If
        Else
            If L_RutaExpediente_Desktop = "" Then
            Else
                vRuta = L_RutaExpediente_Desktop_Base & L_RutaExpediente_Desktop
                If Not System.IO.Directory.Exists(vRuta & "\otros") Then
                    System.IO.Directory.CreateDirectory(vRuta & "\otros")
                End If
                vRutaDocumentoCC = vRuta & "\otros\"
                vRuta = vRuta & "\otros\" & "comunicacion_ayto"
            End If
        End If

        ' Matching is case-insensitive because of UCase. Any province other than the two listed
        ' produces no document.
        Select Case UCase(variables.G_ProvinciaColegio)

            Case "BADAJOZ"
                comunicacion_ayuntamiento_bz(vRuta, vRutaDocumentoCC)

            Case "LEON"
                ' Only the León branch appends ".pdf"; the Badajoz routine receives the path
                ' exactly as built above.
                comunicacion_ayuntamiento_LE(vRuta & ".pdf", vRutaDocumentoCC)


        End Select

    End Sub

    ''' <summary>
    ''' Takes the council name from the combo or from a prompt and reads the contract fields by
    ''' L_ncontrato. It comma-joins the owners and members from the grids, writes the PDF to
    ''' vRutaDocumento and then opens it with the associated viewer.
    ''' </summary>
    Private Sub comunicacion_ayuntamiento_LE(ByVal vRutaDocumento As String, ByVal vRutaDocumentoCC As String)

        Dim vRef As String, vObjeto As String, vExpCol As String, vSituacion As String
        Dim vSituacionOb As String

        Dim vdireccion As String = ""
        Dim ColegiadoID As String = ""
        Dim colppio As String = ""

        Dim Copropietarios As String = ""


        Dim vAyto As String = ""


        If cmbAyuntamiento.Text <> "" Then
            vAyto = cmbAyuntamiento.Text
        Else
            ' InputBox returns an empty string when cancelled, which leaves the addressee line
            ' ending at the fixed prefix.
            vAyto = InputBox("Municipio de ", "Municipio de")

        End If

        Me.Cursor = Cursors.WaitCursor

        Dim bfArial As BaseFont = BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        Dim Color_16 As BaseColor = BaseColor.BLACK

        Dim v_Tcorta As Integer = 14
        ' In iTextSharp's Font, style 1 is bold and 0 is normal.
        Dim font_tc As Font = New Font(bfArial, 14, 1, Color_16)

        Dim font_10 As Font = New Font(bfArial, 12, 0, Color_16)
        Dim font_10b As Font = New Font(bfArial, 12, 1, Color_16)

        Dim cmdPropietarios As SqlCommand
        Dim dtPropietarios As DataTable


        dtPropietarios = New DataTable
        Dim LSQL As String = "select * from contratos where ncontrato = @ncontrato"
        cmdPropietarios = New SqlCommand(LSQL, variables.cn)
        cmdPropietarios.Parameters.AddWithValue("@ncontrato", L_ncontrato)
        dtPropietarios = New DataTable
        dtPropietarios.Load(cmdPropietarios.ExecuteReader)
        ' If several rows come back, later rows overwrite the earlier values. With no row, the
        ' fields stay empty and print as blanks.
        For Each fila As DataRow In dtPropietarios.Rows()


            If Not IsDBNull(fila.Item("codexpediente")) Then
                vExpCol = CStr(fila.Item("codexpediente"))
            End If

            If Not IsDBNull(fila.Item("clasetrabajo")) Then
                vSituacionOb = CStr(fila.Item("clasetrabajo"))
            End If

            If Not IsDBNull(fila.Item("cnewvia")) Then
                ' Builds the address as "via direccion, portal", for example "C/" + "Ancha" + "3"
                ' gives "C/ Ancha, 3". The portal is added only when it is non-empty.
                vdireccion = CStr(fila.Item("cnewvia")) & " "
            End If

            If Not IsDBNull(fila.Item("cnewdireccion")) Then
                vdireccion = vdireccion & fila.Item("cnewdireccion")
            End If


            If Not IsDBNull(fila.Item("cnewportal")) = True AndAlso (Not fila.Item("cnewportal") = "") Then
                vdireccion = vdireccion & ", " & fila.Item("cnewportal")
            End If

            ' Builds the locality as "codpos - municipio (provincia)", for example "24001 - X
            ' (Y)". Each part is skipped when NULL.
            If Not IsDBNull(fila.Item("codpos")) Then
                colppio = fila.Item("codpos")
            End If


            If Not IsDBNull(fila.Item("municipio")) Then
                colppio = colppio & " - " & fila.Item("municipio")
            End If
            If Not IsDBNull(fila.Item("provincia")) Then
                colppio = colppio & " (" & fila.Item("provincia") & ")"
            End If

            If Not IsDBNull(fila.Item("autorarquitecto")) Then
                ColegiadoID = fila.Item("autorarquitecto")
            End If

            If Not IsDBNull(fila.Item("cestadodigital")) Then
                ' The status text comes from funcionesContratos.F_EstadoContrato_1 applied to the
                ' digital state column.
                vSituacion = funcionesContratos.F_EstadoContrato_1(fila.Item("cestadodigital"))
            End If


        Next

        dtPropietarios = Nothing
        cmdPropietarios = Nothing


        For i As Integer = 0 To GridPropietarios.RowCount - 1

            ' Owners from grid column 2 are trimmed and joined with ", ", for example "A, B".
            If Copropietarios = "" Then
                Copropietarios = Trim(CStr(GridPropietarios.Rows(i).Cells(2).Value))
            Else
                Copropietarios = Copropietarios & ", " & Trim(CStr(GridPropietarios.Rows(i).Cells(2).Value))
            End If

        Next


        For i As Integer = 0 To GridColegiados.RowCount - 1

            ' vRef begins as Nothing, which compares equal to "" in VB, so the first member starts
            ' the list. A result looks like "Name - Nº 12, Name2 - Nº 34". The member code in
            ' column 0 goes through CodigoNumerico, so a non-numeric cell becomes 0.
            If vRef = "" Then
                vRef = funcionesAgentes.Don_Colegiado("where ccolegiado = " & CodigoNumerico(GridColegiados.Rows(i).Cells(0).Value), True)
                vRef = vRef + " - Nº " & GridColegiados.Rows(i).Cells(1).Value
            Else
                vRef = vRef + ", " + funcionesAgentes.Don_Colegiado("where ccolegiado = " & CodigoNumerico(GridColegiados.Rows(i).Cells(0).Value), True)
                vRef = vRef + " - Nº " & GridColegiados.Rows(i).Cells(1).Value
            End If

        Next


        Dim fsDocumento As FileStream = Nothing
        Try


            vObjeto = "COMUNICACIÓN AYUNTAMIENTO"
            Dim vContenido As String = "En cumplimiento de la normativa colegial, comunicamos que con esta fecha " &
                                       "ha sido VISADA en este Colegio Oficial la intervención profesional que " &
                                       "a continuación se expresa:"

            ' Each labelled field is followed by a blank line to space out the block.
            Dim vRuego As String = "Colegiado/s: " & vRef & vbNewLine & vbNewLine &
                                    "Denominación del Encargo: " & vSituacionOb & vbNewLine & vbNewLine &
                                    "Expediente Colegial: " & vExpCol & vbNewLine & vbNewLine &
                                    "Emplazamiento: " & vdireccion & vbNewLine & vbNewLine &
                                    "Localidad y Municipio: " & colppio & vbNewLine & vbNewLine &
                                    "Promotor (Propiedad): " & Copropietarios & vbNewLine & vbNewLine &
                                    "Situación: " & vSituacion & vbNewLine & vbNewLine &
                                   "Autor del Proyecto: " & ColegiadoID & vbNewLine & vbNewLine &
                                    "Lo que se hace constar a efectos oportunos."

            Dim vFinal As String = "LEÓN, " & variables.G_FechaServidor_S_larga
            Dim vFirmante As String = "EL SECRETARIO,"
            Dim vDiligencia As String = "Fdº Dª. MARÍA LÓPEZ SANZ"
            Dim vDirigido As String = "ILTMO. SR. ALCALDE PRESIDENTE EL EXCMO. AYUNTAMIENTO DE " & vAyto

            ' A4 page with 65-point side margins and 36-point top and bottom margins.
            Dim oDoc As New Document(PageSize.A4, 65, 65, 36, 36)
            ' The stream is held in its own variable so the catch block can close it if building
            ' the PDF fails.
            fsDocumento = New FileStream(vRutaDocumento, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim pdfw As PdfWriter = PdfWriter.GetInstance(oDoc, fsDocumento)
            oDoc.Open()

            Dim pdfContentByte As PdfContentByte = pdfw.DirectContent


            'TABLAS CABECERA
            '---------------

            Dim im4 As Image = Image.GetInstance(variables.G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg")

            ' The header image is scaled to 20% and flows as the first element of the page.
            im4.ScalePercent(20)
            oDoc.Add(im4)

            Dim Parrafo As Paragraph

            ' v_Tcorta is the 14-point leading used for every paragraph in this letter.
            Parrafo = New Paragraph(v_Tcorta, vObjeto, font_tc)
            Parrafo.Alignment = Element.ALIGN_CENTER
            oDoc.Add(Parrafo)

            oDoc.Add(Chunk.NEWLINE)
            oDoc.Add(Chunk.NEWLINE)


            Parrafo = New Paragraph(v_Tcorta, vContenido, font_10)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)
            oDoc.Add(Chunk.NEWLINE)


            Parrafo = New Paragraph(v_Tcorta, vRuego, font_10)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)
            oDoc.Add(Chunk.NEWLINE)


            Parrafo = New Paragraph(v_Tcorta, vFinal, font_10)
            Parrafo.Alignment = Element.ALIGN_RIGHT
            oDoc.Add(Parrafo)
            oDoc.Add(Chunk.NEWLINE)


            Parrafo = New Paragraph(v_Tcorta, vFirmante, font_10)
            Parrafo.Alignment = Element.ALIGN_CENTER
            oDoc.Add(Parrafo)
            For i As Integer = 0 To 5
                oDoc.Add(Chunk.NEWLINE)
            Next

            Parrafo = New Paragraph(v_Tcorta, vDiligencia, font_10)
            Parrafo.Alignment = Element.ALIGN_CENTER
            oDoc.Add(Parrafo)
            For i As Integer = 0 To 3
                oDoc.Add(Chunk.NEWLINE)
            Next

            Parrafo = New Paragraph(v_Tcorta, vDirigido, font_10)
            Parrafo.Alignment = Element.ALIGN_JUSTIFIED
            oDoc.Add(Parrafo)

            ' The document and writer are closed before Process.Start, so the viewer opens a
            ' complete file.
            pdfw.Flush()
            oDoc.Close()
            pdfw.Close()
            pdfw = Nothing
            oDoc = Nothing

            Process.Start(vRutaDocumento)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' On error the stream is closed so the file is not left locked. The user sees only a
            ' short identifier, and the exception text goes to the error log.
            If fsDocumento IsNot Nothing Then fsDocumento.Close()
            Me.Cursor = Cursors.Default
            MsgBox("ComunicadoAytoLeon")
            funcionesGenerales.AlmacenarERROR("Incidencia-151", ex.Message, "FContratos_ComunicadoAytoLeón", False)
        End Try

    End Sub

    ''' <summary>
    ''' Parses any value to a Long and returns 0 when parsing fails. For example, "42" gives 42,
    ''' while "12a" or Nothing (converted to "") gives 0.
    ''' </summary>
    Private Shared Function CodigoNumerico(ByVal valor As Object) As Long
        Dim codigo As Long = 0
        Long.TryParse(Convert.ToString(valor), codigo)
        Return codigo
    End Function


End Class

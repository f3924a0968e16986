' Builds and opens a PDF notice to a town council reporting that one or more registered members
' have been engaged to direct the execution of a building work. Each row of GridColegiados is
' looked up in COLEGIADOS, or, when the member is a firm, through contratoscolegiados, and a
' paragraph of identity and incompatibility text is added to comunicado1. Each owner in
' GridPropietarios is then added to intervienetodos, and the work's address is assembled from the
' form's text boxes. These strings are merged into one body paragraph and written with iTextSharp
' over a background image, with the addressee line fixed at the page foot. The SqlConnection cn
' must be open before the call, because every query runs ExecuteReader on it.
Imports System.IO
Imports System.Data.SqlClient

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Correcto starts True and is cleared when a firm lookup fails; that failure is logged and the
    ''' loop goes on with the next member. Correcto is copied to the result only after the whole
    ''' document has been built.
    ''' </summary>
    Private Function oficio_ayto_te_PDF(ByVal rutaarchivo As String) As Boolean
        'añadir sociedades
        Dim Correcto = True
        Dim da_png_sello As String

        Dim G_FechaAlta = variables.G_ProvinciaColegio & ", " & Format(variables.G_FechaServidor_S, "d \de MMMM \de yyyy")

        Dim cm As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim Doc As Document
        Dim pageNumber As Integer

        Dim Titulo As String
        Dim nropreg As String
        Dim CodVisadoTexto As String
        Dim textooficio2 As String


        Dim SConsulta As String

        Dim TextoTitular As String
        Dim DomicilioTitular As String
        Dim MunicipioTitular As String
        Dim PoblacionTitular As String
        Dim face As String
        Dim E_mail As String
        Dim Telef As String
        Dim firma As String

        Dim neweje As String
        Dim negrem As String
        Dim newtranne As String
        Dim ntomopa As String
        Dim ytomopa As String
        Dim ProvinciaTitular As String
        Dim Titulocabecera As String
        ' nombre_representante is shared across the owner loop and is only overwritten by a
        ' non-null value, so the body shows the last owner's representative that was found.
        Dim nombre_representante As String = ""
        Dim firmante_acta As String = ""
        Dim incompatibilidad As String = ""
        Dim textoincompatibilidad As String
        Dim c_clase_inmueble As String = ""
        Dim c_visado_encargo As String = ""
        Dim codigo As String = ""
        Dim director_obra1 As String
        ' comunicado1 gathers one block per member row, an identity line followed by an
        ' incompatibility line, in grid order.
        Dim comunicado1 As String = ""

        'tabla: CONTRATOS ID
        nropreg = ""
        CodVisadoTexto = ""

        'tabla: COLEGIADOS
        Dim ccodigocsvTexto As String = ""

        'buscamos los datos de contratos


        If CodExpediente.Text <> "" Then
            ' The CodExpediente box only decides whether the line appears; the number shown comes
            ' from L_codExpediente.
            nropreg = "Nº Registro: " & L_codExpediente
        End If

        If CodVisado.Text <> "" Then
            CodVisadoTexto = "Nº Visado: " & CodVisado.Text
        End If

        ' As with the registry line, the box's text only gates the line, and the value printed is
        ' L_ccodigoCEV.
        If ccodigoCSV.Text <> "" Then
            ccodigocsvTexto = "Cód. CSV: " & L_ccodigoCEV
        End If

        ' The vbCrLf breaks make the heading three centred lines in the title font.
        Titulocabecera = "OFICIO DE NOTIFICACIÓN" & vbCrLf & "DE ENCARGO DE" & vbCrLf & "DIRECTOR DE LA EJECUCIÓN DE LA OBRA"

        ntomopa = "Nº Registro: "

        ytomopa = "Nº Visado: "

        neweje = "Tengo el honor de comunicarle a V.S que: "
        negrem = "ha/n designado ante este Colegio y en esta fecha, al/los Colegiado/s: "
        newtranne = "Aparejador / Arquitecto Técnico / Ingeniero de Edificación de las obras de "
        firma = "EL PRESIDENTE"

        ' buscamos los datos del  Contratante
        TextoTitular = ""
        face = ""
        E_mail = ""
        Telef = ""
        PoblacionTitular = ""
        DomicilioTitular = ""
        MunicipioTitular = ""
        ProvinciaTitular = ""

        Dim intervienetodos As String = ""

        'buscamos los datos del director de la obra 1

        director_obra1 = ""


        ' A4 page with 36-point margins on every side; the footer column below uses the same
        ' 36-point left offset plus 4.
        Doc = New Document(PageSize.A4, 36, 36, 36, 36)
        pageNumber = 40
        Dim fsPdf As FileStream = Nothing

        Try

            ' The wait cursor is restored both at the end of the success path and in the outer
            ' Catch.
            Cursor = Cursors.WaitCursor

            'buscamos incompatibilidades
            If GridColegiados.Rows.Count > 0 Then
                ' The counter is 1-based, so every cell access subtracts 1. Cells(0) holds the
                ' internal member code and Cells(1) the official member number.
                For fila = 1 To GridColegiados.Rows.Count
                    ' Single quotes are doubled so the official number stays one SQL string
                    ' literal. The query runs on the connection named "cn".
                    Dim resultadobusccole As String = LanzarSQL_String("SELECT Sociedad FROM COLEGIADOS WHERE ccolegiadooficial='" & Convert.ToString(GridColegiados.Rows(fila - 1).Cells(1).Value).Replace("'", "''") & "'", "cn")
                    ' The Sociedad value comes back as text and is read with CBool. "NULL", which
                    ' comes back for a null value or no row, is treated as not a firm.
                    If resultadobusccole <> "NULL" AndAlso CBool(resultadobusccole) Then
                        'realizamos la busqueda para cuando es una sociedad profesional
                        Try
                            Titulo = "Select ccolegiado, nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo from SOCIEDADCOLEGIADOS, COLEGIADOS WHERE CODCOLEGIADO=CCOLEGIADO AND CODSOCIEDAD=" & GridColegiados.Rows(fila - 1).Cells(0).Value
                            'para que coja propiedad y porcentaje de la tabla contratoscolegiados
                            Titulo = "Select ccolegiado, nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo from colegiados, contratoscolegiados WHERE CC_CLAVE=@cc_clave"
                            ' Each of the five contract slots pairs a member column with its
                            ' percentage column, and a slot counts only when its percentage is
                            ' above zero.
                            Dim SConsulta1 As String = Titulo & "  AND CColegiado=cColegiado1  and cPorcentaje1>0 "
                            Dim SConsulta2 As String = Titulo & "  AND CColegiado=cColegiado2  and cPorcentaje2>0 "
                            Dim SConsulta3 As String = Titulo & "  AND CColegiado=cColegiado3  and cPorcentaje3>0 "
                            Dim SConsulta4 As String = Titulo & "  AND CColegiado=cColegiado4  and cPorcentaje4>0 "
                            Dim SConsulta5 As String = Titulo & "  AND CColegiado=cColegiado5  and cPorcentaje5>0 "

                            ' UNION joins the five slots and drops duplicate rows. For example,
                            ' with cColegiado1 = 7 at 60%, cColegiado2 = 9 at 40% and the other
                            ' percentages at 0, the result has two rows. SQL Server lets the
                            ' single @cc_clave parameter serve all five parts.
                            SConsulta = SConsulta1 & " UNION " & SConsulta2 & " UNION " & SConsulta3 & " UNION " & SConsulta4 & " UNION " & SConsulta5

                            dt = New DataTable
                            cm = New SqlClient.SqlCommand(SConsulta, cn)
                            ' The key is read from the grid column named "cc_clave", not by
                            ' position.
                            cm.Parameters.AddWithValue("@cc_clave", GridColegiados.Rows(fila - 1).Cells("cc_clave").Value)
                            dt.Load(cm.ExecuteReader)

                            For Each dr As DataRow In dt.Rows
                                If IsDBNull(dr.Item("nombre")) = False Then
                                    ' Firm members start their line with "- " and no line break,
                                    ' while individual members start with a line break. This is
                                    ' the only difference in the identity text the two branches
                                    ' build.
                                    firmante_acta = firmante_acta & "- " & Don_Colegiado(" WHERE ccolegiado=" & dr.Item("ccolegiado"), True)
                                End If
                                If IsDBNull(dr.Item("CColegiadoOficial")) = False Then
                                    firmante_acta = firmante_acta & " (Nº. colegiado: " & dr.Item("CColegiadoOficial") & ")"
                                End If
                                If IsDBNull(dr.Item("dni")) = False Then
                                    firmante_acta = firmante_acta & " con N.I.F. " & dr.Item("dni")
                                End If
                                If IsDBNull(dr.Item("direccion")) = False Then
                                    firmante_acta = firmante_acta & " y domicilio en " & dr.Item("direccion")
                                End If
                                If IsDBNull(dr.Item("poblacion")) = False Then
                                    firmante_acta = firmante_acta & " " & dr.Item("poblacion")
                                End If
                                If IsDBNull(dr.Item("provincia")) = False Then
                                    firmante_acta = firmante_acta & " " & dr.Item("provincia")
                                End If
                                If IsDBNull(dr.Item("cp")) = False Then
                                    firmante_acta = firmante_acta & " (C.P.: " & dr.Item("cp") & ")"
                                End If
                                'sacamos incompatibilidades de los organismos
                                If (IsDBNull(dr.Item("Incom_Activo")) = False AndAlso dr.Item("Incom_Activo")) Then
                                    ' When the flag is active but no organisation is recorded,
                                    ' the incompatibility is stated without listing organisms.
                                    If IsDBNull(dr.Item("Incom_Organismo")) = False Then
                                        incompatibilidad = " - Presenta Incompatibilidad en los siguientes organismos: " & dr.Item("Incom_Organismo")
                                    Else
                                        incompatibilidad = " - Presenta Incompatibilidad."
                                    End If
                                End If

                                ' When no incompatibility was found, the fixed declaration that
                                ' the member does not serve the public administration is used.
                                If incompatibilidad <> "" Then
                                    textoincompatibilidad = incompatibilidad
                                Else
                                    textoincompatibilidad = " - Quien tiene presentada ante este Colegio Oficial declaración responsable de que No presta servicios para la Administración Pública, por lo que no está afecto por la Ley de Incompatibilidades de los Funcionarios Públicos."
                                End If

                                comunicado1 = comunicado1 & firmante_acta & vbCrLf & textoincompatibilidad & vbCrLf
                                ' Both accumulators are cleared after each row, so one member's
                                ' text or incompatibility never carries over to the next.
                                firmante_acta = ""
                                incompatibilidad = ""
                            Next
                            dt = Nothing
                            cm = Nothing


                        Catch ex As Exception
                            ' Only this firm branch has its own handler. An error in the
                            ' individual-member branch goes to the outer Catch and stops the whole
                            ' document.
                            AlmacenarERROR("Incidencia-253-2", ex.Message, "OFICIO AYTO - Sociedades", False)
                            Correcto = False
                        End Try
                    Else
                        ' A single member is looked up by the internal code in Cells(0), so
                        ' normally one row comes back.
                        Titulo = "Select ccolegiado, nombre, ccolegiadooficial, dni, direccion, poblacion, provincia, cp, incom_activo, incom_descripcion, incom_organismo from COLEGIADOS WHERE CCOLEGIADO =@ccolegiado"
                        cm = New SqlClient.SqlCommand(Titulo, cn)
                        cm.Parameters.AddWithValue("@ccolegiado", GridColegiados.Rows(fila - 1).Cells(0).Value)
                        dt = New DataTable
                        dt.Load(cm.ExecuteReader)
                        For Each dr As DataRow In dt.Rows
                            If IsDBNull(dr.Item("nombre")) = False Then
                                ' A leading line break separates this member from the previous
                                ' block in comunicado1.
                                firmante_acta = firmante_acta & vbCrLf & Don_Colegiado(" WHERE ccolegiado=" & dr.Item("ccolegiado"), True)
                            End If
                            If IsDBNull(dr.Item("CColegiadoOficial")) = False Then
                                firmante_acta = firmante_acta & " (Nº. colegiado: " & dr.Item("CColegiadoOficial") & ")"
                            End If
                            If IsDBNull(dr.Item("dni")) = False Then
                                firmante_acta = firmante_acta & " con N.I.F. " & dr.Item("dni")
                            End If
                            If IsDBNull(dr.Item("direccion")) = False Then
                                firmante_acta = firmante_acta & " y domicilio en " & dr.Item("direccion")
                            End If
                            If IsDBNull(dr.Item("poblacion")) = False Then
                                firmante_acta = firmante_acta & " " & dr.Item("poblacion")
                            End If
                            If IsDBNull(dr.Item("provincia")) = False Then
                                firmante_acta = firmante_acta & " " & dr.Item("provincia")
                            End If
                            If IsDBNull(dr.Item("cp")) = False Then
                                firmante_acta = firmante_acta & " (C.P.: " & dr.Item("cp") & ")"
                            End If

                            'sacamos incompatibilidades
                            If (IsDBNull(dr.Item("Incom_Activo")) = False AndAlso dr.Item("Incom_Activo")) Then
                                If IsDBNull(dr.Item("Incom_Organismo")) = False Then
                                    incompatibilidad = " - Presenta Incompatibilidad en los siguientes organismos: " & dr.Item("Incom_Organismo")
                                Else
                                    incompatibilidad = " - Presenta Incompatibilidad."
                                End If
                            End If


                            If incompatibilidad <> "" Then
                                textoincompatibilidad = incompatibilidad
                            Else
                                textoincompatibilidad = " - Quien tiene presentada ante este Colegio Oficial declaración responsable de que No presta servicios para la Administración Pública, por lo que no está afecto por la Ley de Incompatibilidades de los Funcionarios Públicos."
                            End If

                            ' Same layout as the firm branch: the identity line, then the
                            ' incompatibility line, each ending in a line break.
                            comunicado1 = comunicado1 & firmante_acta & vbCrLf & textoincompatibilidad & vbCrLf
                            firmante_acta = ""
                            incompatibilidad = ""
                        Next
                        dt = Nothing
                        cm = Nothing
                    End If
                Next
            End If

            'buscamos los datos del  propietario
            'esto solo se ejecuta si tiene propietarios
            For fila = 0 To GridPropietarios.RowCount - 1
                ' The fields are reset for every owner, so a null column prints empty instead of
                ' repeating the previous owner's value.
                TextoTitular = ""
                DomicilioTitular = ""
                PoblacionTitular = ""
                MunicipioTitular = ""
                ProvinciaTitular = ""
                Titulo = "Select Nombre, Direccion, CP, municipio, Provincia, nombre_representante from PROPIETARIOS WHERE codpropietario=@codpropietario"
                cm = New SqlClient.SqlCommand(Titulo, cn)
                ' The owner key is read from the grid column named "CODPROPIETARIO".
                cm.Parameters.AddWithValue("@codpropietario", GridPropietarios.Rows(fila).Cells("CODPROPIETARIO").Value)
                dt = New DataTable
                dt.Load(cm.ExecuteReader)

                ' One row is expected per owner code. If several come back, the last row's
                ' non-null values win.
                For Each dr As DataRow In dt.Rows
                    If IsDBNull(dr.Item("nombre_representante")) = False Then
                        nombre_representante = dr.Item("nombre_representante")
                    End If
                    If IsDBNull(dr.Item("Nombre")) = False Then
                        TextoTitular = dr.Item("Nombre")
                    End If
                    If IsDBNull(dr.Item("Direccion")) = False Then
                        DomicilioTitular = "Domicilio.: " & dr.Item("Direccion")
                    End If
                    If IsDBNull(dr.Item("CP")) = False Then
                        PoblacionTitular = dr.Item("CP")
                    End If
                    If IsDBNull(dr.Item("municipio")) = False Then
                        MunicipioTitular = Trim(dr.Item("municipio"))
                    End If
                    E_mail = ""
                    If IsDBNull(dr.Item("Provincia")) = False Then
                        ProvinciaTitular = dr.Item("Provincia")
                    End If

                Next
                ' A blank line separates consecutive owners inside the same block.
                If intervienetodos <> "" Then intervienetodos = intervienetodos & vbCrLf
                intervienetodos = intervienetodos & TextoTitular & vbCrLf & DomicilioTitular & vbCrLf & "Población.: " & PoblacionTitular & " - " & MunicipioTitular & " - " & ProvinciaTitular
                dt = Nothing
                cm = Nothing
            Next

            ' Each owner's block has three lines, even when fields are empty. For example,
            ' "Ana Pérez / Domicilio.: C/ Sol 3 / Población.: 38001 - La Laguna - Tenerife". With
            ' no owner the block is built here and its last line is just "Población.:  -  - ".
            If intervienetodos = "" Then intervienetodos = TextoTitular & vbCrLf & DomicilioTitular & vbCrLf & "Población.: " & PoblacionTitular & " - " & MunicipioTitular & " - " & ProvinciaTitular


            'localizamos la dirección del inmuebles, municipio
            If ClaseTrabajo.Text <> "" Then
                ' The work description is built line by line and each part is added only when its
                ' box has text. For example, "Vivienda", "C/", "Sol", "3", "La Laguna" and
                ' "Tenerife" give "Título: Vivienda", then "Dirección: C/ Sol, 3", then
                ' "Localidad: La Laguna - Tenerife". If the title is empty, the text starts with a
                ' line break.
                c_clase_inmueble = "Título: " & ClaseTrabajo.Text
            End If

            If CnewVia.Text <> "" Then
                c_clase_inmueble = c_clase_inmueble & vbCrLf & "Dirección: " & CnewVia.Text
            End If
            If CnewDireccion.Text <> "" Then
                c_clase_inmueble = c_clase_inmueble & " " & CnewDireccion.Text
            End If

            If CnewNumero.Text <> "" Then
                c_clase_inmueble = c_clase_inmueble & ", " & CnewNumero.Text
            End If

            If Municipio.Text <> "" Then
                c_clase_inmueble = c_clase_inmueble & vbCrLf & "Localidad: " & Trim(Municipio.Text)
            End If

            If Provincia.Text <> "" Then
                c_clase_inmueble = c_clase_inmueble & " - " & Trim(Provincia.Text)
            End If

            'localizamos el autor del proyecto
            c_visado_encargo = ""

            ' The leading ": " makes the architect's name read as a suffix after RefAutor.Text in
            ' the body.
            If AutorArquitecto.Text <> "" Then
                codigo = ": " & AutorArquitecto.Text
            End If


            'hacemos el pdf

            Dim Periodista As String

            'comprobamos que exista el archivo
            Periodista = ExisteFichero(rutaarchivo, "oficioayto", "pdf")

            Dim oWrite As PdfWriter
            ' FileMode.Create overwrites an existing file, and FileShare.None keeps other
            ' processes out of it while it is written.
            fsPdf = New FileStream(Periodista, FileMode.Create, FileAccess.Write, FileShare.None)
            oWrite = PdfWriter.GetInstance(Doc, fsPdf)

            Doc.Open()

            ' The background is placed at an absolute position (x 40, y 0) at 24% scale, so it
            ' takes no space in the text flow.
            Dim png_fondo As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(variables.G_PathReportsNET & "fondo_sello_ayuntamiento.png")
            png_fondo.SetAbsolutePosition(40, 0)
            png_fondo.ScalePercent(24.0F)
            Doc.Add(png_fondo)

            ' Arial is embedded with the Cp1252 encoding so that Spanish characters such as "Ó",
            ' "ñ" and "º" are drawn correctly.
            Dim bf As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", "Cp1252", iTextSharp.text.pdf.BaseFont.EMBEDDED)

            Dim cNegro As BaseColor = BaseColor.BLACK
            Dim cAzul As BaseColor = BaseColor.BLUE
            'titulo del colegio

            Dim fuenteTitulo As New iTextSharp.text.Font(bf, 12, iTextSharp.text.Font.BOLD, cNegro)
            Dim fuenteNormal As New iTextSharp.text.Font(bf, 10, iTextSharp.text.Font.NORMAL, cNegro)
            Dim fuenteNegrita As New iTextSharp.text.Font(bf, 10, iTextSharp.text.Font.BOLD, cNegro)
            Dim fuenteCursiva As New iTextSharp.text.Font(bf, 10, iTextSharp.text.Font.ITALIC, cAzul)
            Dim fuenteTituloNormal As New iTextSharp.text.Font(bf, 12, iTextSharp.text.Font.BOLDITALIC, cNegro)
            Dim fuenteTituloNegrita As New iTextSharp.text.Font(bf, 12, iTextSharp.text.Font.UNDERLINE, cNegro)


            ' An empty 15-point-leading paragraph and six newlines push the heading down the page.
            Dim p1 As New iTextSharp.text.Paragraph(15, "")
            p1.Alignment = Element.ALIGN_JUSTIFIED
            Doc.Add(p1)

            For salto = 0 To 5
                Doc.Add(Chunk.NEWLINE)
            Next salto

            p1 = New iTextSharp.text.Paragraph(15, Titulocabecera, fuenteTitulo)
            p1.Alignment = Element.ALIGN_CENTER
            Doc.Add(p1)

            p1 = New iTextSharp.text.Paragraph(15, nropreg & vbCrLf & CodVisadoTexto & vbCrLf & ccodigocsvTexto, fuenteNormal)
            p1.Alignment = Element.ALIGN_CENTER
            Doc.Add(p1)

            ' crear link en itextSharp

            Dim linea As New iTextSharp.text.Chunk("Verificación de Documentos")
            ' SetAnchor makes the chunk a clickable link in the PDF; the visible text stays
            ' "Verificación de Documentos".
            linea.SetAnchor(New Uri("http://intranet.colegio.example:81/verificacion/verificacion.asp"))


            p1 = New iTextSharp.text.Paragraph(15, "", fuenteCursiva)
            p1.Alignment = Element.ALIGN_CENTER
            p1.Add(linea)
            Doc.Add(p1)

            ' For these intervention codes the lines about the project author and the project's
            ' visado number are left out of the body.
            If L_TipoIntervencion = "11" Or L_TipoIntervencion = "13" Or L_TipoIntervencion = "16" Then
                textooficio2 = "Por el presente comunicado a V.I. que:" & vbCrLf & comunicado1 & vbCrLf & "Ha/n asumido y le/s ha sido contratado por:" & vbCrLf & nombre_representante & " en representación de " & intervienetodos & vbCrLf & vbCrLf & _
                    "La dirección como Arquitecto Técnico de la siguiente Obra:" & vbCrLf & c_clase_inmueble & vbCrLf & "Lo que comunico a V.I. a los efectos legales correspondientes."
            Else
                textooficio2 = "Por el presente comunicado a V.I. que:" & vbCrLf & comunicado1 & vbCrLf & "Ha/n asumido y le/s ha sido contratado por:" & vbCrLf & nombre_representante & " en representación de " & intervienetodos & vbCrLf & vbCrLf & _
                    "La dirección como Arquitecto Técnico de la siguiente Obra:" & vbCrLf & c_clase_inmueble & vbCrLf & "Según proyecto del " & RefAutor.Text & codigo & vbCrLf & "Con Visado Proyecto Nº " & txtTexto1.Text & vbCrLf & "Lo que comunico a V.I. a los efectos legales correspondientes."
            End If

            ' The whole body is one left-aligned paragraph, and the vbCrLf breaks inside
            ' textooficio2 act as its line breaks.
            p1 = New iTextSharp.text.Paragraph(15, textooficio2, fuenteNormal)
            p1.Alignment = Element.ALIGN_LEFT
            Doc.Add(p1)

            Doc.Add(Chunk.NEWLINE)
            ' The place is fixed text, and the long date comes from G_FechaServidor_S_larga.
            p1 = New iTextSharp.text.Paragraph(15, "En Sta. Cruz de Tenerife - Tenerife, " & G_FechaServidor_S_larga, fuenteNegrita)
            p1.Alignment = Element.ALIGN_LEFT
            Doc.Add(p1)

            Dim cb As PdfContentByte
            Dim ct As iTextSharp.text.pdf.ColumnText

            'colocamos el membrete de la propiedad al pie de pagina:

            cb = oWrite.DirectContent
            ct = New iTextSharp.text.pdf.ColumnText(cb)
            ' The column spans y 1 to 50 at the bottom of the page, outside the 36-point text
            ' margin. Its right edge of 1000 lies past the A4 width of 595 points, so the
            ' addressee line is not wrapped before the page edge.
            ct.SetSimpleColumn(36 + 4, 1 + 0, 1000, 36 + 14)
            p1 = New iTextSharp.text.Paragraph(15, "ILMO. SR. ALCALDE PRESIDENTE DEL AYUNTAMIENTO DE " & cmbAyuntamiento.Text, fuenteNegrita)
            p1.Alignment = Element.ALIGN_LEFT
            ct.AddText(p1)
            ' Go() draws the column right away on the page's direct content, so its position does
            ' not depend on how long the body is.
            ct.Go()

            Cursor = Cursors.Default

            ' The result is set before closing, so it holds the firm-lookup status once the file
            ' is complete.
            oficio_ayto_te_PDF = Correcto

            oWrite.Flush()
            ' Doc.Close finishes writing the PDF, so it must come before the file is opened below.
            Doc.Close()
            oWrite = Nothing
            Doc = Nothing

            ' Process.Start hands the file to the shell, which opens it in the default PDF viewer.
            System.Diagnostics.Process.Start(Periodista)

        Catch ex As Exception
            ' The stream is closed here so that a failed build does not leave the output file
            ' locked.
            AlmacenarERROR("Incidencia-253-1", ex.Message, "fContratos - oficio_ayto_CC_PDF", True)
            Cursor = Cursors.Default
            If fsPdf IsNot Nothing Then fsPdf.Close()

            Correcto = False
        End Try

    End Function

    ''' <summary>
    ''' The menu item only calls Reanudacion_Obras_Badajoz, with no arguments.
    ''' </summary>
    Private Sub ReanudaciónDeObrasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReanudaciónDeObrasToolStripMenuItem.Click

        Reanudacion_Obras_Badajoz()

    End Sub

End Class

' Builds one PDF letter for each row of a 347 spreadsheet of third-party operation totals, then
' reports the outcome in a text file. The search button fills txtRuta, and Button2 passes that
' path to leerPDF. leerPDF opens the workbook through Excel automation, builds a class_Agente_347
' for each data row and hands it to ImprimirPDF_347. ImprimirPDF_347 looks up the recipient's
' address in the database, picks a letterhead and a file code, and writes the letter into
' G_Carpeta_EMAIL_Masivo. Each letter that fails adds a line to a warnings list, which leerPDF
' writes to a temporary text file and opens at the end.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Imports System.IO
Partial Public Class econ_mod347
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtRuta As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Reads a fixed layout: B4 holds the header that selects the letterhead, B5 holds the year,
    ''' and rows 10 to 1000 hold one recipient each in columns A to J.
    ''' </summary>
    Private Function leerPDF(ByVal fichero As String) As Boolean
        Dim Exito As Boolean = True
        Dim Registro As String
        Dim REgistro2 As String
        Dim Texto As String
        Dim Documento As Boolean
        Dim CodTipoAgente As String
        Dim TIpoRegistro As String
        Dim agentes As class_Agente_347
        Dim TipoAgente As String
        Dim nombreFIchero As String
        Dim RegistrosLeidos As Long = 0
        ' The warnings list starts with one element, its heading line, and grows one slot at a
        ' time through ReDim Preserve.
        Dim AVISOS(0) As String


        nombreFIchero = NuevoNombreFicheroTemporal("txt")
        REgistro = "COAAT"
        AVISOS(0) = "-------------------------AVISOS-----------------------------"
        ' Declared outside the Try so that the Catch can still close the Excel instance if
        ' anything after CreateObject throws.
        Dim myExcel As Object = Nothing
        Try
            If (System.IO.File.Exists(fichero) = True) Then
                myExcel = CreateObject("Excel.Application")
                Dim workbook = myExcel.Workbooks.open(fichero)
                Dim worksheet = myExcel.Worksheets(1)

                REgistro = Trim(worksheet.Range("B4").Value)
                Dim i As Integer

                ' Every row in this range is visited; blank rows are skipped rather than ending
                ' the loop, so a gap in the sheet does not lose later rows.
                For i = 10 To 1000


                    CodTipoAgente = Trim(worksheet.Range("A" & i).Value)
                    TIpoRegistro = Trim(worksheet.Range("A" & i).Value)

                    ' Skips empty cells and any repeated column heading "Nº COL".
                    If (CodTipoAgente <> "" And CodTipoAgente <> "Nº COL") Then
                        REgistro2 = Mid(CodTipoAgente, 1, 3)


                        TipoAgente = "Colegiado"
                        ' A client code carries a "CL-" prefix that is stripped before the lookup,
                        ' e.g. "CL-123" gives Mid("CL-123", 4, 3) = "123". A colegiado's code is
                        ' the whole cell.
                        If (REgistro2 = "CL-") Then
                            TipoAgente = "Cliente"
                            REgistro2 = Trim(worksheet.Range("A" & i).Value)
                            TIpoRegistro = Mid(REgistro2, 4, Len(REgistro2) - 3)
                        End If
                        agentes = New class_Agente_347
                        agentes.encabezado = REgistro
                        agentes.ejercicio = Trim(worksheet.Range("B5").Value)
                        agentes.codigo = TIpoRegistro
                        agentes.tipoAgente = TipoAgente
                        agentes.Nombre = worksheet.Range("B" & i).Value
                        agentes.NIF = worksheet.Range("C" & i).Value
                        agentes.CP = worksheet.Range("D" & i).Value
                        agentes.Anual = worksheet.Range("E" & i).Value

                        agentes.T1 = worksheet.Range("F" & i).Value
                        agentes.T2 = worksheet.Range("G" & i).Value
                        agentes.T3 = worksheet.Range("H" & i).Value
                        agentes.T4 = worksheet.Range("I" & i).Value

                        ' Column J selects the letter variant: "B" (any case) means sales with the
                        ' 3.005,06 € threshold, "C" means mediation with 300,51 €. Any other value
                        ' leaves both fields unset, and the file code then gets "_".
                        REgistro2 = worksheet.Range("J" & i).Value
                        Texto = UCase(REgistro2)
                        If Texto = "B" Then
                            agentes.VentasMediacion = "Ventas"
                            agentes.importeMaximo = "3.005,06 €"
                        ElseIf Texto = "C" Then
                            agentes.VentasMediacion = "Mediacion"
                            agentes.importeMaximo = "300,51 €"
                        End If
                        ' A False result becomes a warning line naming the row. Only successful
                        ' letters are counted in the summary.
                        Documento = ImprimirPDF_347(agentes)

                        If Documento = False Then
                            ReDim Preserve AVISOS(UBound(AVISOS) + 1)
                            AVISOS(UBound(AVISOS)) = agentes.tipoAgente & " (" & agentes.codigo & ") " & agentes.Nombre & " No se le ha generado el PDF de Carta, revíselo"
                        Else
                            RegistrosLeidos += 1
                        End If
                    End If
                Next
                ReDim Preserve AVISOS(UBound(AVISOS) + 1)
                AVISOS(UBound(AVISOS)) = "------------------------------------------------------------"
                ReDim Preserve AVISOS(UBound(AVISOS) + 1)
                AVISOS(UBound(AVISOS)) = "IMPRIMIDOS " & RegistrosLeidos & " registros"
                ReDim Preserve AVISOS(UBound(AVISOS) + 1)
                AVISOS(UBound(AVISOS)) = " *** PUEDE IR A Listados/Envío Email Masivos para enviarlos por email***"

                ' The warnings, the separator and the printed count are appended in one call once
                ' the loop has finished.
                Call F_VolcadoValores(nombreFIchero, AVISOS, OpenMode.Append, 0)

                workbook.Close()
                workbook = Nothing
                worksheet = Nothing
                CerrarExcel(myExcel)
                ' Opens the report with whatever program is associated with .txt files.
                Process.Start(nombreFIchero)
            Else
                ' When the path does not exist, only a message is shown and no report file is
                ' written.
                MsgBox("Fichero " & fichero & " no se encuentra", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            CerrarExcel(myExcel)
            AlmacenarERROR("Incidencia-403", ex.Message, "econ_mod347 - LEER EXCEL", True)
        End Try

        Return Exito
    End Function
    ''' <summary>
    ''' Returns True only after the document, writer and stream have all been closed. Any exception
    ''' is logged and turned into False, which leerPDF reports as a warning for that row.
    ''' </summary>
    Private Function ImprimirPDF_347(ByVal agente As class_Agente_347) As Boolean
        ' The TrueType font is embedded with the CP1252 encoding so that Spanish characters such
        ' as "ñ" and accented vowels render in the letter.
        Dim ffont As BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", BaseFont.CP1252, BaseFont.EMBEDDED)
        Dim colorLetra As BaseColor
        colorLetra = BaseColor.BLACK
        Dim fuentePeque As New iTextSharp.text.Font(ffont, 10, iTextSharp.text.Font.NORMAL, colorLetra)
        Dim fuentePedeidoCAB_1 As New iTextSharp.text.Font(ffont, 10, iTextSharp.text.Font.BOLD, colorLetra)
        Dim fuentePedeidoCAB_1P As New iTextSharp.text.Font(ffont, 12, iTextSharp.text.Font.BOLD, colorLetra)
        Dim fuentePedeidoCAB_1N As New iTextSharp.text.Font(ffont, 12, iTextSharp.text.Font.NORMAL, colorLetra)
        Dim CMDPed As New SqlCommand
        Dim TABLApED As New DataTable
        Dim Exito As Boolean = False
        Dim fiche_final As String
        Dim EncabezadoLogo As String
        Dim Poblacion As String
        Dim CodigoEncabezado As String
        Dim textoTitulo = ""
        Dim direccion As String
        Dim CP As String
        Dim texto As String = ""

        Dim DatosAnexo As String = ""

        ' The folder path is joined directly to the file name at the later concatenation, so it
        ' must already end with a path separator for the letter to land inside it.
        fiche_final = G_Carpeta_EMAIL_Masivo
        EncabezadoLogo = G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg"
        Poblacion = G_PoblacionColegio & ", a " & G_FechaServidor_S_larga
        CodigoEncabezado = "TCS"

        Try


            Dim Encabezado As String = agente.encabezado
            Dim Ventamediacion As String = agente.VentasMediacion
            Dim SQL As String


            ' Header from B4: "COAAT", "AGENCIA" and "FUNDACIÓN" each choose their own letterhead
            ' image and code. Any other text keeps the colegio image but gets code "T_".
            Select Case Encabezado
                Case "COAAT"
                    EncabezadoLogo = G_PathReportsNET & "EncabezadoGeneralColegio_v1.jpg"
                    CodigoEncabezado = "TC"
                Case "AGENCIA"
                    EncabezadoLogo = G_PathReportsNET & "EncabezadoGeneralAgencia_v1.jpg"
                    CodigoEncabezado = "TA"
                Case "FUNDACIÓN"
                    EncabezadoLogo = G_PathReportsNET & "EncabezadoGeneralFundacion_v1.jpg"
                    CodigoEncabezado = "TF"
                Case Else
                    CodigoEncabezado = "T_"
            End Select
            ' The operation type adds a third character, e.g. "AGENCIA" with Ventas gives "TAV",
            ' and an unknown header with an empty J gives "T__".
            Select Case Ventamediacion
                Case "Ventas"
                    CodigoEncabezado = CodigoEncabezado + "V"
                Case "Mediacion"
                    CodigoEncabezado = CodigoEncabezado + "M"
                Case Else
                    CodigoEncabezado = CodigoEncabezado + "_"
            End Select

            ' "L" marks clients and "C" colegiados. The prefix decides both the table that is
            ' queried and the first letter of the file name.
            If agente.tipoAgente = "Cliente" Then
                textoTitulo = "L"
                SQL = "Select direccion,CP,LOCALIDAD , PROVINCIA from clientes where ccliente=@codigo"
            Else
                textoTitulo = "C"
                SQL = "Select direccion,CP,POBLACION AS LOCALIDAD, PROVINCIA from colegiados where ccolegiadooficial=@codigo"
            End If
            If textoTitulo <> "" Then
                CMDPed = New SqlCommand(SQL, cn)
                CMDPed.Parameters.AddWithValue("@codigo", agente.codigo)
                ' ExecuteReader needs the shared connection cn to be open already.
                TABLApED.Load(CMDPed.ExecuteReader)
                ' If several rows match, the last one wins. If none match, direccion and CP stay
                ' Nothing and add nothing to the address block.
                For Each row As DataRow In TABLApED.Rows
                    direccion = row.Item("direccion")
                    ' Despite its name, CP ends up as "locality(province)". The postal-code column
                    ' is fetched but not used.
                    CP = row.Item("LOCALIDAD") & "(" & row.Item("PROVINCIA") & ")"
                Next
                TABLApED = Nothing
                CMDPed = Nothing

                textoTitulo = textoTitulo & PonerrellenocadIzq(agente.codigo, 8, "0")

                ' File name is prefix, PonerrellenocadIzq(codigo, 8, "0"), header code and ".pdf".
                ' For a client whose header is "AGENCIA" with sales, it ends in "TAV.pdf".
                fiche_final = fiche_final & textoTitulo & CodigoEncabezado & ".pdf"
                'Creando el fichero
                Dim documento As Document
                Dim escritorPDF As PdfWriter
                Dim imagen As iTextSharp.text.Image


                'Creando el documento
                documento = New Document(PageSize.A4, 36, 36, 36, 36)
                ' With FileShare.None, a letter that is open in another program makes this throw,
                ' and that row is reported as failed.
                ' The PDF library's writer flushes the stream it is given but does not close it.
                Dim flujoPDF As New FileStream(fiche_final, FileMode.Create, FileAccess.Write, FileShare.None)
                escritorPDF = PdfWriter.GetInstance(documento, flujoPDF)
                'Abriendo el documento
                documento.Open()

                imagen = iTextSharp.text.Image.GetInstance(EncabezadoLogo)

                ' The image is placed at an absolute position 710 points up an A4 page, 842 points
                ' tall, so it does not move the text flow. The blank lines added below push the
                ' text past the logo.
                imagen.SetAbsolutePosition(0, 710)
                imagen.ScalePercent(24.8)

                documento.Add(imagen)


                Dim paragrafo As iTextSharp.text.Paragraph
                paragrafo = New iTextSharp.text.Paragraph(15, "")

                paragrafo.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
                documento.Add(paragrafo)
                For i As Integer = 0 To 6
                    documento.Add(Chunk.NEWLINE)
                Next
                ' Recipient block is right-aligned in bold with a tighter 12-point leading: name,
                ' street, locality with province, then the colegio's town and the server date.
                paragrafo = New iTextSharp.text.Paragraph(12, agente.Nombre & vbCrLf & direccion & vbCrLf & CP & vbCrLf & Poblacion, fuentePedeidoCAB_1)
                paragrafo.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
                documento.Add(paragrafo)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)


                texto = "Muy señores nuestros:" & vbCrLf
                ' importeMaximo is empty when column J was neither "B" nor "C".
                texto = texto & "Comunicamos que cumpliendo la vigente normativa en relacción a la declaración anual de operaciones realizadas con terceros superiores a " & agente.importeMaximo & ". (Mod 347) correspondientes a "
                texto = texto & agente.VentasMediacion
                DatosAnexo = " presentaremos ante la Delegación de Hacienda el volumen de operaciones con Vd.(s) durante el ejercicio " & agente.ejercicio & " y que asciende a la cantidad total de:"
                texto = texto & DatosAnexo & agente.Anual & " €."
                paragrafo = New iTextSharp.text.Paragraph(15, texto, fuentePedeidoCAB_1N)
                paragrafo.Alignment = iTextSharp.text.Element.ALIGN_LEFT
                documento.Add(paragrafo)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)

                ' The four quarter amounts are printed exactly as read from columns F to I.
                texto = "Desglose por trimestres:" & vbCrLf & "1º: " & agente.T1 & " €" & vbCrLf & "2º: " & agente.T2 & " €" & vbCrLf & "3º: " & agente.T3 & " €" & vbCrLf & "4º: " & agente.T4 & " €"
                paragrafo = New iTextSharp.text.Paragraph(15, texto)
                paragrafo.Alignment = iTextSharp.text.Element.ALIGN_LEFT
                paragrafo.IndentationLeft = 40
                documento.Add(paragrafo)
                documento.Add(Chunk.NEWLINE)
                documento.Add(Chunk.NEWLINE)

                texto = "Rogamos verifiquen este importe, y en caso de disconformidad con él o con los datos identificativos de su empresa nos lo comunique a la mayor brevedad posible"
                DatosAnexo = ""
                ' Only the "LO" province prefix appends a contact phone sentence. For every other
                ' prefix, the paragraph ends with the plain full stop.
                Select Case G_ProvinciaColegio_Prefijo

                    Case "LO" : DatosAnexo = " llamando al teléfono 900-000-000 (Contacto: Laura)"

                End Select

                texto = texto & DatosAnexo & "."
                paragrafo = New iTextSharp.text.Paragraph(15, texto)
                paragrafo.Alignment = iTextSharp.text.Element.ALIGN_LEFT
                documento.Add(paragrafo)
                'Cerrando el documento y el escritor

                escritorPDF.Flush()

                ' The document is closed before the stream so that the remaining PDF content is
                ' written while the stream is still open.
                documento.Close()
                escritorPDF.Close()
                flujoPDF.Close()

                escritorPDF = Nothing
                documento = Nothing
                Exito = True
            End If

        Catch ex As Exception
            AlmacenarERROR("Incidencia-404", ex.Message, "econ_mod347 - ImprimirPDF_347", False)
            Exito = False
        End Try

        Return Exito
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The Boolean result is ignored. The outcome is reported through the text file that
        ' leerPDF opens.
        leerPDF(txtRuta.Text)
    End Sub

    Private Sub cmd_buscar_Click(sender As Object, e As EventArgs) Handles cmd_buscar.Click
        OpenFileDialog1.Title = "Importar 347"
        ' If the box holds an existing file, the dialog starts in that file's folder. Otherwise
        ' the box's text itself is used as the starting folder.
        OpenFileDialog1.InitialDirectory = If(IO.File.Exists(txtRuta.Text), IO.Path.GetDirectoryName(txtRuta.Text), txtRuta.Text)
        OpenFileDialog1.Filter = "Todos los ficheros (*.*)|*.*|Excel (*.xls)|*.xls|CSV Contabilidad (*.csv)|*.csv|Excel 2013(*.xlsx)|*.xlsx"
        ' FilterIndex counts from 1, so the dialog opens on the "Excel (*.xls)" filter.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.ShowDialog()

        ' The dialog result is not checked, so the box takes whatever FileName the dialog holds
        ' after it closes.
        txtRuta.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AyudaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AyudaToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://ayuda.example/listados-347/")
    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        ' Opens the folder where ImprimirPDF_347 writes the letters.
        System.Diagnostics.Process.Start(G_Carpeta_EMAIL_Masivo)
    End Sub
End Class

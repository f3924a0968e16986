' Builds a one-page bilingual Basque/Spanish PDF claim letter for one record of AvisosCartas and
' returns the path of the file written. GenerarReclamacionesVI reads the notice row, then looks up
' the owner, the association member and the contract, builds address blocks and a fee total, and
' picks the letter texts by the notice model. After the row loop it lays the page out with
' iTextSharp: flowing paragraphs move the cursor down, while ColumnText boxes and tables are drawn
' at fixed page coordinates on the direct content. Model "0" is handed to listadosgenerales and no
' page is built here. Any exception shows a message box and makes the function return an empty
' string.
Partial Module cont_funciones

    ''' <summary>
    ''' Returns the full path of the PDF named after the padded member number, the "REC" tag and
    ''' vID, inside the folder vRuta. It returns an empty string when anything in the Try block
    ''' fails. Needs the shared connection cn to be open before the call, and G_PathReportsNET to
    ''' point at the folder that holds the font and header image.
    ''' </summary>
    Public Function GenerarReclamacionesVI(vID As Long, vRuta As String) As String
        ' In VB.NET every name in each of these Dim lists takes the type given at its end, so all
        ' of them are Strings. The row loop fills them, and the page layout after the loop reads
        ' them.
        Dim mes_nom, referenciaAviso, p_col_of, p_nom_arqui, p_dir_med, p_importe_minuta As String
        Dim p_nom_cli, p_titulo_pase, p_minuta, p_visado, p_gastos, p_titular, p_nom_prop_aux As String
        Dim p_nom_sec, p_fecha_pase, p_articulo_pase, p_string_1, p_string_2 As String
        Dim p_copropietarios, p_nom_minuta_comp, p_nom_minuta, nombre, p_nom, p_estado As String

        Dim col_2, col_2_b, col_1, col_1_b As iTextSharp.text.Font
        Dim color_negro As iTextSharp.text.BaseColor
        ' Arial is loaded from the reports folder with the Windows Cp1252 encoding, which covers
        ' the accented letters and the euro sign used in the texts. The True argument embeds the
        ' font in the PDF, so the output does not depend on the reader's fonts.
        Dim bf_arial As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(G_PathReportsNET & "fuentes/arial.ttf", "Cp1252", True)
        color_negro = iTextSharp.text.BaseColor.BLACK
        ' Two sizes are used: the 10 pt fonts (col_2, col_2_b) for the letter body and tables, and
        ' the 8 pt fonts (col_1, col_1_b) for the bank and opening-hours footer.
        col_2 = New iTextSharp.text.Font(bf_arial, 10, iTextSharp.text.Font.NORMAL, color_negro)
        col_2_b = New iTextSharp.text.Font(bf_arial, 10, iTextSharp.text.Font.BOLD, color_negro)
        col_1 = New iTextSharp.text.Font(bf_arial, 8, iTextSharp.text.Font.NORMAL, color_negro)
        col_1_b = New iTextSharp.text.Font(bf_arial, 8, iTextSharp.text.Font.BOLD, color_negro)

        Dim dt_aux As DataTable
        Dim dt_aux2 As DataTable
        Dim cmd, cmd2 As SqlClient.SqlCommand
        Dim dir_arq, p_nscolegiado, p_ruta_file, p_ncontrato As String
        ' Fixed tag placed between the member number and vID in the output file name.
        Dim tipo_rec As String = "REC"

        ' Stays empty until a notice row is read. If no row matches vID, the FileStream
        ' constructor below receives an empty path and throws, so the Catch returns "".
        p_ruta_file = ""
        dt_aux = New DataTable
        dt_aux2 = New DataTable

        Dim sql As String
        Dim G_CB As iTextSharp.text.pdf.PdfContentByte
        Dim dtcimp As DataColumn
        Dim ct As iTextSharp.text.pdf.ColumnText
        Dim logo_colegio As iTextSharp.text.Image
        Dim G_pdf As iTextSharp.text.Document
        Dim ptimp As iTextSharp.text.pdf.PdfPTable
        Dim dr_aux As DataRow
        Dim paraf As iTextSharp.text.Paragraph
        Dim G_pw As iTextSharp.text.pdf.PdfWriter
        Dim fs_pdf As System.IO.FileStream = Nothing
        Dim dtimp As DataTable
        Dim dtr As DataRow
        Dim rwtimp As DataRow
        Dim col As DataColumn
        Dim cell As iTextSharp.text.pdf.PdfPCell
        Dim dtr2_aux As DataRow
        Dim dcol2 As DataColumn
        Dim cell2 As iTextSharp.text.pdf.PdfPCell

        ' Picks the month word used only in the Basque date line, from the server date. The
        ' Spanish date line uses G_FechaServidor_S_larga instead.
        Select Case variables.G_FechaServidor_S.Month
            Case 1
                mes_nom = "Urtarrilaren"
            Case 2
                mes_nom = "Otsailaren"
            Case 3
                mes_nom = "Martxoaren"
            Case 4
                mes_nom = "Apirilaren"
            Case 5
                mes_nom = "Maiatzaren"
            Case 6
                mes_nom = "Ekainaren"
            Case 7
                mes_nom = "Uztailaren"
            Case 8
                mes_nom = "Abuztuaren"
            Case 9
                mes_nom = "Irailaren"
            Case 10
                mes_nom = "Urriaren"
            Case 11
                mes_nom = "Azaroaren"
            Case 12
                mes_nom = "Abenduaren"
        End Select

        Try
            '20170706.incluir la reclamacion definitiva
            sql = "SELECT * FROM AvisosCartas WHERE id=" & vID
            ' vID is a Long, so concatenating it can only add digits to the query. Only the outer
            ' SELECT is built this way; the lookups below use parameters.
            cmd = New SqlClient.SqlCommand(sql, cn)

            dt_aux = New DataTable
            dt_aux.Load(cmd.ExecuteReader)

            dt_aux.TableName = "TABLALECTURA"
            'GENERAMOS CADA UNO DE LOS AVISOS QUE CORRESPONDAN

            For Each dtr In dt_aux.Rows
                'obtenemos El Numero de aviso
                referenciaAviso = dtr("ACModelo")
                'COMPROBAMOS cual es el cliente
                sql = "SELECT nombre,direccion,municipio,cp,provincia FROM propietarios WHERE codpropietario=@codpropietario"

                ' Owner lookup keyed by the notice's ACCodPropietario. Its columns are assembled
                ' into the addressee block for models 1 to 3.
                cmd2 = New SqlClient.SqlCommand(sql, cn)
                cmd2.Parameters.AddWithValue("@codpropietario", dtr("ACCodPropietario"))
                dt_aux2 = New DataTable
                dt_aux2.Load(cmd2.ExecuteReader)
                dt_aux2.TableName = "TABLALECTURAAUX"

                ' Builds nombre as the name, then the street, then "postcode - town", then the
                ' province, each part on its own line and trimmed. A null column is just left out.
                ' For example, a null address with cp 01001 and town Vitoria gives "name" +
                ' newline + "01001 - Vitoria". p_nom keeps the bare name for the model 4 reference
                ' table.
                For Each dtr_aux As DataRow In dt_aux2.Rows
                    If Not IsDBNull(dtr_aux("nombre")) Then
                        nombre = dtr_aux("nombre")
                        p_nom = dtr_aux("nombre")
                    End If
                    If Not IsDBNull(dtr_aux("direccion")) Then
                        nombre = nombre + vbNewLine + Trim(dtr_aux("direccion"))
                    End If
                    If Not IsDBNull(dtr_aux("cp")) Then
                        nombre = nombre + vbNewLine + Trim(dtr_aux("cp"))
                    End If
                    If Not IsDBNull(dtr_aux("municipio")) Then
                        nombre = nombre + " - " & Trim(dtr_aux("municipio"))
                    End If
                    If Not IsDBNull(dtr_aux("provincia")) Then
                        nombre = nombre + vbNewLine + Trim(dtr_aux("provincia"))
                    End If
                Next
                dt_aux2 = Nothing
                cmd2 = Nothing
                'COMPROBAMOS cual es el COLEGIADO 
                sql = "SELECT nombre,ccolegiadooficial,direccion,CP,poblacion,provincia FROM colegiados WHERE ccolegiado=@ccolegiado"
                ' Member lookup keyed by ACCColegiado. It supplies the member's display name, the
                ' official member number and the address block that only model 4 uses.
                cmd2 = New SqlClient.SqlCommand(sql, cn)
                cmd2.Parameters.AddWithValue("@ccolegiado", dtr("ACCColegiado"))
                dt_aux2 = New DataTable
                dt_aux2.Load(cmd2.ExecuteReader)
                dt_aux2.TableName = "TABLALECTURAAUX"

                dir_arq = ""

                ' dir_arq is the member's address block, and only model "4" prints it. Here the
                ' order is postcode " - " town, with the province on a separate line after it. The
                ' name is the SacarNombre result, a space, then the SacarApellidos result.
                For Each dtr_aux As DataRow In dt_aux2.Rows
                    If Not IsDBNull(dtr_aux("nombre")) Then
                        p_nom_arqui = funcionesAgentes.SacarNombre(dtr_aux("nombre"))
                        p_nom_arqui = p_nom_arqui + " " + funcionesAgentes.SacarApellidos(dtr_aux("nombre"))
                    End If
                    dir_arq = p_nom_arqui
                    ' The official number is read here only so it can go into the output file name
                    ' below.
                    If Not IsDBNull(dtr_aux("ccolegiadooficial")) Then
                        p_col_of = dtr_aux("ccolegiadooficial")
                    End If

                    If Not IsDBNull(dtr_aux("direccion")) Then
                        dir_arq = dir_arq + vbNewLine + Trim(dtr_aux("direccion"))
                    End If
                    If Not IsDBNull(dtr_aux("CP")) Then
                        dir_arq = dir_arq + vbNewLine + Trim(dtr_aux("CP"))
                    End If
                    If Not IsDBNull(dtr_aux("poblacion")) Then
                        dir_arq = dir_arq + " - " & Trim(dtr_aux("poblacion"))
                    End If
                    If Not IsDBNull(dtr_aux("provincia")) Then
                        dir_arq = dir_arq + vbNewLine + Trim(dtr_aux("provincia"))
                    End If

                Next
                dt_aux2 = Nothing
                cmd2 = Nothing

                'Poner rellenocadizq
                p_col_of = PonerrellenocadIzq(p_col_of, 8, "0")
                ' Example: with vRuta "D:\out", padded number P and vID 57, the path is "D:\out\C"
                ' & P & "REC57.pdf". Model "0" also writes to this same path.
                p_ruta_file = vRuta & "\C" & p_col_of & tipo_rec & vID & ".pdf"
                ' The contract number is both the key for the works lookup and the first value in
                ' the reference block.
                p_ncontrato = dtr("ACNContrato")

                'DATOS DE LAS OBRAS
                sql = "SELECT codexpediente, clasetrabajo, cnewvia,cnewdireccion,cnewnumero,cnewpiso,cnewpuerta,cnewportal,cnewescalera ,codpos, Municipio " _
                   & " FROM contratos WHERE ncontrato=@ncontrato"
                ' Works lookup for the notice's contract. It gives the work type (p_estado) and
                ' the site address (p_dir_med) shown in the reference block.
                cmd2 = New SqlClient.SqlCommand(sql, cn)
                cmd2.Parameters.AddWithValue("@ncontrato", p_ncontrato)
                dt_aux2 = New DataTable
                dt_aux2.Load(cmd2.ExecuteReader)

                dt_aux2.TableName = "TABLALECTURAAUX"

                For Each dtr_aux As DataRow In dt_aux2.Rows
                    If Not IsDBNull(dtr_aux("codexpediente")) Then
                        p_nscolegiado = dtr_aux("codexpediente")
                    End If
                    If Not IsDBNull(dtr_aux("clasetrabajo")) Then
                        p_estado = Trim(dtr_aux("clasetrabajo"))
                    End If

                    If Not IsDBNull(dtr_aux("Municipio")) Then
                        ' The site address begins with the town and a line break, then street type
                        ' and name, ", number", then floor, door, portal and stairway, each after
                        ' a space. Example: "Vitoria" + newline + "C/ Mayor, 5 2 A". A null part
                        ' is skipped along with its separator.
                        p_dir_med = dtr_aux("Municipio") & vbNewLine
                    End If
                    If Not IsDBNull(dtr_aux("cnewvia")) Then
                        p_dir_med = p_dir_med & dtr_aux("cnewvia")
                    End If

                    If Not IsDBNull(dtr_aux("cnewdireccion")) Then
                        p_dir_med = p_dir_med & " " & dtr_aux("cnewdireccion")
                    End If
                    If Not IsDBNull(dtr_aux("cnewnumero")) Then
                        p_dir_med = p_dir_med & ", " & dtr_aux("cnewnumero")
                    End If
                    If Not IsDBNull(dtr_aux("cnewpiso")) Then
                        p_dir_med = p_dir_med & " " & dtr_aux("cnewpiso")
                    End If
                    If Not IsDBNull(dtr_aux("cnewpuerta")) Then
                        p_dir_med = p_dir_med & " " & dtr_aux("cnewpuerta")
                    End If
                    If Not IsDBNull(dtr_aux("cnewportal")) Then
                        p_dir_med = p_dir_med & " " & dtr_aux("cnewportal")
                    End If
                    If Not IsDBNull(dtr_aux("cnewescalera")) Then
                        p_dir_med = p_dir_med & " " & dtr_aux("cnewescalera")
                    End If

                Next

                dt_aux2 = Nothing
                cmd2 = Nothing

                'PONEMOS LA FORMULA DE CALCULO
                Dim c_importe As Double = 0
                Dim c_iva As Double = 0
                Dim c_irpf As Double = 0
                ' A null amount, VAT or withholding rate counts as zero, so a notice with only
                ' ACImporte set shows that amount unchanged.
                If Not IsDBNull(dtr("ACImporte")) Then c_importe = dtr("ACImporte")
                If Not IsDBNull(dtr("ACIva")) Then c_iva = dtr("ACIva")
                If Not IsDBNull(dtr("ACIrpf")) Then c_irpf = dtr("ACIrpf")

                ' VAT is added and withholding subtracted, each rounded to cents before the final
                ' rounding. Example: amount 1000, VAT 21, withholding 15 gives 1000 + 210.00 -
                ' 150.00 = 1060.00.
                c_importe = Math.Round((c_importe) + Math.Round((c_importe * c_iva / 100), 2) - Math.Round((c_importe * c_irpf / 100), 2), 2)

                ' The format's group and decimal separators come from the current culture, so 1060
                ' prints as "1.060,00 €" under a Spanish culture.
                p_importe_minuta = Format(c_importe, "##,##0.00 €")


                If IsDBNull(referenciaAviso) = False Then
                    ' ACModelo picks the letter. "0" is delegated elsewhere; "1", "2" and "3" are
                    ' the first, second and third claims to the owner; "4" is the letter to the
                    ' member after those three. For any other value none of these texts is set in
                    ' this pass.
                    Select Case referenciaAviso
                        Case "0"

                            ' Model "0" uses the shared notice printer with the same query, output
                            ' path and a named image. The function returns straight away, so the
                            ' rest of the loop and the page layout below never run for this model.
                            Call listadosgenerales.imprimir_AvisosPropietarios_v1_Alava("SELECT * FROM AVISOSCARTAS WHERE id=" & vID, p_ruta_file, "Factura_NORRAVIA_v1.png", False)
                            Return p_ruta_file
                        Case "1"
                            ' Models 1 to 3 use identical texts. Only the two title strings
                            ' differ, so an edit to the shared letter body has to be repeated in
                            ' all three branches.
                            p_nom_cli = nombre
                            p_titulo_pase = "LEHEN ERREKLAMAZIOA"
                            p_nom_sec = "PRIMERA RECLAMACION"
                            ' The Basque date is built as year, "(e)ko", month word, day, "(e)an".
                            ' The Spanish date uses the server's long date string. They are
                            ' printed on the same line, left and right.
                            p_fecha_pase = "Vitoria-Gasteiz, " & G_FechaServidor_S.Year & " (e)ko " & mes_nom & " " & G_FechaServidor_S.Day & " (e)an"
                            p_articulo_pase = "Vitoria-Gasteiz, a " & G_FechaServidor_S_larga
                            p_string_1 = "Jaun agurgarria:" & vbNewLine & "Honen bidez, jakinarazten dizugu Arabako Aparejadore eta Arkitekto Teknikoen Elkarte honetan duzula, zeure esku, zehazten den espedieteari dagokion agiri-sorta. Adostutako banku-txeke baten bitartez ordain dezakezu agiri-sorta hori, gure bulegoetan, edo dirua guri sartuz, behean aipatzen ditugun edozein bankuetako batean:"
                            p_string_2 = "Estimado Sr.:" & vbNewLine & "Por la presente le notificamos que tiene a su disposición en este Colegio Oficial de Aparejadores y Arquitectos Técnicos de Alava, la documentación correspondiente al expediente que se detalla, que podrá hacer efectiva mediante cheque bancario conformado, efectivo en nuestras oficinas o ingreso a nuestro nombre en cualquier entidad bancaria de las que abajo indicamos"
                            p_copropietarios = "Elkartearen izenean,"
                            p_nom_minuta_comp = "Por el Colegio,"
                            p_nom_minuta = "Erreferentzia jartzea erregutzen dizugu" & vbNewLine & "Arkitekto teknikoa" & vbNewLine & "Lana edo eginkizuna" & vbNewLine & "Egoera"
                            ' Four values that line up with the four label lines in p_nom_minuta
                            ' and p_visado: contract, member name, work type, site address. The
                            ' site address adds its own line break after the town.
                            p_minuta = p_ncontrato + vbNewLine + p_nom_arqui + vbNewLine + p_estado + vbNewLine + p_dir_med
                            p_visado = "Rogamos haga constar la referencia" & vbNewLine & "Arquitecto tecnico" & vbNewLine & "Obra o encargo" & vbNewLine & "Situación"
                            p_gastos = "C/C: Banco Guipuzcoano, Caja Vita-Vital Kutxa"
                            p_titular = "HERRITARRENTZAKO ORDUTEGIA: 09:30etik 13:30era"
                            p_nom_prop_aux = "HORARIO AL PUBLICO DE 9,30 A 13,30 HORAS"
                        Case "2"

                            p_nom_cli = nombre
                            p_titulo_pase = "BIGARREN ERREKLAMAZIOA"
                            p_nom_sec = "SEGUNDA RECLAMACION"
                            p_fecha_pase = "Vitoria-Gasteiz, " & G_FechaServidor_S.Year & " (e)ko " & mes_nom & " " & G_FechaServidor_S.Day & " (e)an"
                            p_articulo_pase = "Vitoria-Gasteiz, a " & G_FechaServidor_S_larga
                            p_string_1 = "Jaun agurgarria:" & vbNewLine & "Honen bidez, jakinarazten dizugu Arabako Aparejadore eta Arkitekto Teknikoen Elkarte honetan duzula, zeure esku, zehazten den espedieteari dagokion agiri-sorta. Adostutako banku-txeke baten bitartez ordain dezakezu agiri-sorta hori, gure bulegoetan, edo dirua guri sartuz, behean aipatzen ditugun edozein bankuetako batean:"
                            p_string_2 = "Estimado Sr.:" & vbNewLine & "Por la presente le notificamos que tiene a su disposición en este Colegio Oficial de Aparejadores y Arquitectos Técnicos de Alava, la documentación correspondiente al expediente que se detalla, que podrá hacer efectiva mediante cheque bancario conformado, efectivo en nuestras oficinas o ingreso a nuestro nombre en cualquier entidad bancaria de las que abajo indicamos"
                            p_copropietarios = "Elkartearen izenean,"
                            p_nom_minuta_comp = "Por el Colegio,"
                            p_nom_minuta = "Erreferentzia jartzea erregutzen dizugu" & vbNewLine & "Arkitekto teknikoa" & vbNewLine & "Lana edo eginkizuna" & vbNewLine & "Egoera"
                            p_minuta = p_ncontrato + vbNewLine + p_nom_arqui + vbNewLine + p_estado + vbNewLine + p_dir_med
                            p_visado = "Rogamos haga constar la referencia" & vbNewLine & "Arquitecto tecnico" & vbNewLine & "Obra o encargo" & vbNewLine & "Situación"
                            p_gastos = "C/C: Banco Guipuzcoano, Caja Vita-Vital Kutxa"
                            p_titular = "HERRITARRENTZAKO ORDUTEGIA: 09:30etik 13:30era"
                            p_nom_prop_aux = "HORARIO AL PUBLICO DE 9,30 A 13,30 HORAS"

                        Case "3"

                            p_nom_cli = nombre
                            p_titulo_pase = "HIRUGARREN ERREKLAMAZIOA"
                            p_nom_sec = "TERCERA RECLAMACION"
                            p_fecha_pase = "Vitoria-Gasteiz, " & G_FechaServidor_S.Year & " (e)ko " & mes_nom & " " & G_FechaServidor_S.Day & " (e)an"
                            p_articulo_pase = "Vitoria-Gasteiz, a " & G_FechaServidor_S_larga
                            p_string_1 = "Jaun agurgarria:" & vbNewLine & "Honen bidez, jakinarazten dizugu Arabako Aparejadore eta Arkitekto Teknikoen Elkarte honetan duzula, zeure esku, zehazten den espedieteari dagokion agiri-sorta. Adostutako banku-txeke baten bitartez ordain dezakezu agiri-sorta hori, gure bulegoetan, edo dirua guri sartuz, behean aipatzen ditugun edozein bankuetako batean:"
                            p_string_2 = "Estimado Sr.:" & vbNewLine & "Por la presente le notificamos que tiene a su disposición en este Colegio Oficial de Aparejadores y Arquitectos Técnicos de Alava, la documentación correspondiente al expediente que se detalla, que podrá hacer efectiva mediante cheque bancario conformado, efectivo en nuestras oficinas o ingreso a nuestro nombre en cualquier entidad bancaria de las que abajo indicamos"
                            p_copropietarios = "Elkartearen izenean,"
                            p_nom_minuta_comp = "Por el Colegio,"
                            p_nom_minuta = "Erreferentzia jartzea erregutzen dizugu" & vbNewLine & "Arkitekto teknikoa" & vbNewLine & "Lana edo eginkizuna" & vbNewLine & "Egoera"
                            p_minuta = p_ncontrato + vbNewLine + p_nom_arqui + vbNewLine + p_estado + vbNewLine + p_dir_med
                            p_visado = "Rogamos haga constar la referencia" & vbNewLine & "Arquitecto tecnico" & vbNewLine & "Obra o encargo" & vbNewLine & "Situación"
                            p_gastos = "C/C: Banco Guipuzcoano, Caja Vita-Vital Kutxa"
                            p_titular = "HERRITARRENTZAKO ORDUTEGIA: 09:30etik 13:30era"
                            p_nom_prop_aux = "HORARIO AL PUBLICO DE 9,30 A 13,30 HORAS"
                        Case "4"
                            ' Model 4 is addressed to the member instead of the owner, so the
                            ' address block is dir_arq and no claim title is printed.
                            p_nom_cli = dir_arq
                            p_titulo_pase = ""
                            p_nom_sec = ""
                            p_fecha_pase = "Vitoria-Gasteiz, " & G_FechaServidor_S.Year & " (e)ko " & mes_nom & " " & G_FechaServidor_S.Day & " (e)an"
                            p_articulo_pase = "Vitoria-Gasteiz, a " & G_FechaServidor_S_larga
                            p_string_1 = "Lagun agurgarria:" & vbNewLine & vbNewLine & "Jasorik ondasun horrek Elkarte honek ezarririk dituen hiru jakinarazpenak, behean datorren espedienteari dagokion igiri-sorta erretiratzea eska dezazuen, eta inongo erantzunik ez denez jaso, erregutzen dizugu adieraz diezaguzula zein egoeratan dagoen lana edo eginkizuna, eta ea hasi behar dugun dakokion Ordainsarien Kontua bidaltzen, kontuen erreklamazio-prozesuari ekin ahal izateko." & vbNewLine & vbNewLine & vbNewLine & "Zure erantzunaren zain gauden bitartean, jaso ezazu gure agurra."
                            p_string_2 = "Estimado compañero:" & vbNewLine & vbNewLine & "Habiendo recibido la propiedad las tres comunicaciones establecidas por este Colegio para recabar la retirada de la documentación correspondiente al expediente que abajo se indica, y no habiendo recibido respuesta alguna, te rogamos nos indiques la situación en la que se encuentra la obra o encargo, y si debemos proceder a expedir la Minuta de Honorarios correspondiente, para así poder iniciar el proceso de reclamaciones de minutas." & vbNewLine & vbNewLine & "A la espera de tu contestación, recibe un saludo."
                            p_copropietarios = "Elkartearen izenean,"
                            p_nom_minuta_comp = "Por el Colegio,"
                            p_nom_minuta = "Erreferentzia" & vbNewLine & "Jabea" & vbNewLine & "Lana edo eginkizuna" & vbNewLine & "Egoera"
                            ' In this model the second reference line is the owner's bare name,
                            ' matching the "Propietario" label, instead of the member's name.
                            p_minuta = p_ncontrato + vbNewLine + p_nom + vbNewLine + p_estado + vbNewLine + p_dir_med
                            p_visado = "Referencia" & vbNewLine & "Propietario" & vbNewLine & "Obra o encargo" & vbNewLine & "Situación"
                            p_gastos = "C/C: Banco Guipuzcoano, Caja Vita-Vital Kutxa"
                            p_titular = "HERRITARRENTZAKO ORDUTEGIA: 09:30etik 13:30era"
                            p_nom_prop_aux = "HORARIO AL PUBLICO DE 9,30 A 13,30 HORAS"

                    End Select
                End If

            Next
            ' The PDF is built once, after the loop, from whatever values the last processed row
            ' left in the local strings.
            dt_aux = Nothing
            cmd = Nothing

            'CREAMOS EL DOCUMENTO PDF
            G_pdf = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 40, 40, 36, 36)

            ' FileMode.Create overwrites an existing file with the same name. FileShare.None makes
            ' the open fail, and so go to the Catch, if another process holds the file.
            fs_pdf = New System.IO.FileStream(p_ruta_file, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            G_pw = iTextSharp.text.pdf.PdfWriter.GetInstance(G_pdf, fs_pdf)

            ' The document must be open before DirectContent is used and before anything is added.
            G_pdf.Open()

            ' The ColumnText boxes and tables below are drawn on this layer at absolute
            ' coordinates. They do not move the flowing cursor, which is why blank lines are added
            ' to step the flow past them.
            G_CB = G_pw.DirectContent

            logo_colegio = iTextSharp.text.Image.GetInstance(G_PathReportsNET + "EncabezadoGeneralColegio_v1.jpg")
            ' Absolute position in points from the bottom-left corner of the page, scaled to 18
            ' percent. The header image sits at the top of the page no matter where the flow
            ' cursor is.
            logo_colegio.SetAbsolutePosition(70, 703)
            logo_colegio.ScalePercent(18.0F) 'REDUCIR
            G_pdf.Add(logo_colegio)

            ''' INCLUIMOS LOS AVISOS

            paraf = New iTextSharp.text.Paragraph(30, "")
            ' The empty paragraph and the four newlines push the flowing text below the header
            ' image before the address block.
            G_pdf.Add(paraf)

            For i As Integer = 0 To 3
                G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
            Next

            paraf = New iTextSharp.text.Paragraph(15, p_nom_cli, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            ' The 230 pt left indent puts the addressee block on the right half of the page, where
            ' a window envelope would show it.
            paraf.IndentationLeft = 230
            G_pdf.Add(paraf)
            G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
            G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
            paraf = New iTextSharp.text.Paragraph(15, p_titulo_pase, col_2_b)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_LEFT

            G_pdf.Add(paraf)
            ' A leading of 0 puts this right-aligned Spanish title on the same line as the Basque
            ' title just added. The same trick pairs the dates, the signatures and the footer
            ' hours.
            paraf = New iTextSharp.text.Paragraph(0, p_nom_sec, col_2_b)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
            G_pdf.Add(paraf)

            paraf = New iTextSharp.text.Paragraph(30, p_fecha_pase, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            G_pdf.Add(paraf)
            paraf = New iTextSharp.text.Paragraph(0, p_articulo_pase, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
            G_pdf.Add(paraf)
            paraf = New iTextSharp.text.Paragraph(30, "")
            G_pdf.Add(paraf)


            G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
            ' The Basque body goes in a box from x 40 to 280 and y 353 to 533. iTextSharp orders
            ' the corner values itself, so the swapped x values still give that box. Text that
            ' does not fit in the box is not drawn.
            ct = New iTextSharp.text.pdf.ColumnText(G_CB)
            paraf = New iTextSharp.text.Paragraph(12, p_string_1, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            ct.AddElement(paraf)
            ct.SetSimpleColumn(280, 353, 40, 533, 12, iTextSharp.text.Element.ALIGN_JUSTIFIED)
            ct.Go()


            ct = New iTextSharp.text.pdf.ColumnText(G_CB)
            paraf = New iTextSharp.text.Paragraph(12, p_string_2, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_JUSTIFIED
            ct.AddElement(paraf)
            ' The Spanish body takes the matching right-hand box, x 310 to 560, at the same
            ' height, so the two languages sit side by side.
            ct.SetSimpleColumn(560, 353, 310, 533, 12, iTextSharp.text.Element.ALIGN_JUSTIFIED)
            ct.Go()

            paraf = New iTextSharp.text.Paragraph(15, "")
            G_pdf.Add(paraf)

            ' referenciaAviso is a String compared with the number 3, which VB converts. The third
            ' claim gets ten newlines and every other model seven, to set the signature height
            ' under the body boxes.
            If referenciaAviso = 3 Then
                For i As Integer = 0 To 9
                    G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
                Next
            Else
                For i As Integer = 0 To 6
                    G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
                Next
            End If

            paraf = New iTextSharp.text.Paragraph(15, p_copropietarios, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
            ' The right indent of 280 keeps the Basque signature line in the left half. The
            ' Spanish line that follows is drawn on the same line, starting at 270 pt from the
            ' left.
            paraf.IndentationRight = 280
            G_pdf.Add(paraf)
            paraf = New iTextSharp.text.Paragraph(0, p_nom_minuta_comp, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            paraf.IndentationLeft = 270
            G_pdf.Add(paraf)
            paraf = New iTextSharp.text.Paragraph(30, "")
            G_pdf.Add(paraf)


            G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)

            ' The reference block spans y 213 to 293. Basque labels sit on the left (x 40 to 220),
            ' values are centred in bold (x 100 to 510) and Spanish labels sit on the right (x 390
            ' to 560). Each paragraph's 16 pt leading keeps the three columns on the same rows.
            ct = New iTextSharp.text.pdf.ColumnText(G_CB)
            paraf = New iTextSharp.text.Paragraph(16, p_nom_minuta, col_2)
            ct.AddElement(paraf)
            ct.SetSimpleColumn(220, 213, 40, 293, 12, iTextSharp.text.Element.ALIGN_LEFT)
            ct.Go()

            ct = New iTextSharp.text.pdf.ColumnText(G_CB)
            paraf = New iTextSharp.text.Paragraph(16, p_minuta, col_2_b)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_CENTER
            ct.AddElement(paraf)
            ct.SetSimpleColumn(510, 213, 100, 293, 12, iTextSharp.text.Element.ALIGN_CENTER)
            ct.Go()

            ct = New iTextSharp.text.pdf.ColumnText(G_CB)
            paraf = New iTextSharp.text.Paragraph(16, p_visado, col_2)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
            ct.AddElement(paraf)
            ct.SetSimpleColumn(560, 213, 390, 293, 12, iTextSharp.text.Element.ALIGN_RIGHT)
            ct.Go()

            'VOLCAMOS LA TABLA EN EL DOCUMENTO
            'DECLARAMOS LA TABLA DONDE SE MUESTRAN LOS DATOS

            dtimp = New DataTable
            dtcimp = New DataColumn

            ' The first table has two rows, the fee amount and the handling costs. Each row
            ' carries its Basque label, the amount and its Spanish label.
            dtimp.Columns.Add("c1")
            dtimp.Columns.Add("c2")
            dtimp.Columns.Add("c3")

            dr_aux = dtimp.NewRow
            dr_aux("c1") = "KONTUAREN ZENBATEKOA"
            dr_aux("c2") = p_importe_minuta
            dr_aux("c3") = "IMPORTE MINUTA"

            dtimp.Rows.Add(dr_aux)

            dr_aux = dtimp.NewRow
            dr_aux("c1") = "IZAPIDETZE GASTUAK"
            ' Handling costs are a fixed zero text, so the total row below repeats
            ' p_importe_minuta as it is.
            dr_aux("c2") = "0,00 €"
            dr_aux("c3") = "GASTOS TRAMITACION"

            dtimp.Rows.Add(dr_aux)

            ptimp = New iTextSharp.text.pdf.PdfPTable(dtimp.Columns.Count)

            ' WriteSelectedRows needs an absolute width. A4 is 595 pt wide, so this is 515 pt,
            ' split 2:3:2 into about 147, 221 and 147 pt.
            ptimp.TotalWidth = G_CB.PdfDocument.PageSize.Width - 80
            ptimp.SetWidths(New Single() {2, 3, 2})

            For Each rwtimp In dtimp.Rows
                For Each col In dtimp.Columns
                    cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(CStr(rwtimp(col)), col_2))
                    cell.Colspan = 1
                    cell.Padding = 3
                    If col.ColumnName = "c1" Then
                        cell.HorizontalAlignment = 0 'iTextSharp.text.Element.ALIGN_LEFT
                    Else
                        If col.ColumnName = "c2" Then
                            cell.HorizontalAlignment = 1 'iTextSharp.text.Element.ALIGN_CENTER
                        Else
                            cell.HorizontalAlignment = 2 'iTextSharp.text.Element.ALIGN_RIGHT
                        End If
                    End If
                    cell.VerticalAlignment = iTextSharp.text.Element.ALIGN_MIDDLE
                    ptimp.AddCell(cell)
                Next
            Next

            ' Rows 0 to -1 mean all rows. The table's top-left corner is at x 40, y 193, just
            ' under the reference block.
            ptimp.WriteSelectedRows(0, -1, 40, 193, G_CB)

            dtimp = New DataTable
            dtcimp = New DataColumn

            dtimp.Columns.Add("c1")
            dtimp.Columns.Add("c2")
            dtimp.Columns.Add("c3")

            dr_aux = dtimp.NewRow
            ' The total table is drawn separately so it can use the bold font. Its top is at y
            ' 143, below the two-row table.
            dr_aux("c1") = "ORDAINDU BEHARREKOA, GUZTIRA"
            dr_aux("c2") = p_importe_minuta
            dr_aux("c3") = "TOTAL A ABONAR"

            dtimp.Rows.Add(dr_aux)

            ptimp = New iTextSharp.text.pdf.PdfPTable(dtimp.Columns.Count)

            ptimp.TotalWidth = G_CB.PdfDocument.PageSize.Width - 80
            ptimp.SetWidths(New Single() {2, 3, 2})

            For Each dtr2_aux In dtimp.Rows
                For Each dcol2 In dtimp.Columns
                    cell2 = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(CStr(dtr2_aux(dcol2)), col_2_b))
                    cell2.Colspan = 1
                    cell2.Padding = 3
                    If dcol2.ColumnName = "c1" Then
                        cell2.HorizontalAlignment = 0 'iTextSharp.text.Element.ALIGN_LEFT
                    Else
                        If dcol2.ColumnName = "c2" Then
                            cell2.HorizontalAlignment = 1 'iTextSharp.text.Element.ALIGN_CENTER
                        Else
                            cell2.HorizontalAlignment = 2 'iTextSharp.text.Element.ALIGN_RIGHT
                        End If
                    End If
                    cell2.VerticalAlignment = iTextSharp.text.Element.ALIGN_MIDDLE
                    ptimp.AddCell(cell2)
                Next
            Next

            ptimp.WriteSelectedRows(0, -1, 40, 143, G_CB)

            paraf = New iTextSharp.text.Paragraph(15, "")
            G_pdf.Add(paraf)

            ' The third claim gets fifteen newlines and every other model nineteen, to move the
            ' flowing cursor down to the footer area below the absolute tables.
            If referenciaAviso = 3 Then

                For i As Integer = 0 To (14)
                    G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
                Next
            Else

                For i As Integer = 0 To (18)
                    G_pdf.Add(iTextSharp.text.Chunk.NEWLINE)
                Next
            End If

            ' The footer prints the bank line in 8 pt, then the Basque and Spanish opening hours
            ' in bold on one shared line.
            paraf = New iTextSharp.text.Paragraph(15, p_gastos, col_1)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            G_pdf.Add(paraf)
            paraf = New iTextSharp.text.Paragraph(25, p_titular, col_1_b)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_LEFT
            G_pdf.Add(paraf)
            paraf = New iTextSharp.text.Paragraph(0, p_nom_prop_aux, col_1_b)
            paraf.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
            G_pdf.Add(paraf)

            ' Closing the document finishes the PDF. iTextSharp's writer closes the output stream
            ' by default, so fs_pdf is closed here too.
            G_pw.Flush()
            G_pdf.Close()
            G_pw.Close()
            G_pw = Nothing
            G_pdf = Nothing
        Catch ex As Exception
            ' The stream is closed only if it was opened. A partly written file can stay at the
            ' path, while the caller receives "" and the user sees the exception message.
            If fs_pdf IsNot Nothing Then fs_pdf.Close()
            MsgBox(ex.Message)
            p_ruta_file = ""
        End Try

        ' Path of the generated file, or "" when the Catch ran.
        Return p_ruta_file
    End Function

End Module
